''' <summary>
''' Entry point: shows Form1 modally, and the program ends when it closes.
''' </summary>
Module Startup
	Sub Main()
		My.Forms.Form1.ShowDialog()
	End Sub
End Module
