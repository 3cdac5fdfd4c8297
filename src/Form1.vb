' Collects an output file name, a second file name and two option checkboxes, stores the options
' in Module1's shared flags before calling Main_Renamed with both names, and ends the program
' outright on Cancel.
Option Strict Off
Option Explicit On
Friend Class Form1
	Inherits System.Windows.Forms.Form
	Private filenameout As String
	Private filename2 As String
	Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
		' Closing the form alone would not stop the program; the End that follows terminates it at
		' once.
		Me.Close()
		End
	End Sub
	
	Private Sub MakeNetlist_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MakeNetlist.Click
		OptionSortNets = CBool(Check1.CheckState)
		OptionP = CBool(Check2.CheckState)
		filenameout = Text1.Text
		filename2 = Text2.Text
		Me.Close()
		Main_Renamed(filenameout, filename2)
	End Sub
	
	Private Sub Text1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
	End Sub
	
	Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
		
	End Sub
End Class
