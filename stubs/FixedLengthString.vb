' Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility), which is not
' on this machine: only the FixedLengthString members that src/Module1.vb uses.
Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Class FixedLengthString
        Private ReadOnly length As Integer
        Private text As String

        Public Sub New(ByVal length As Integer)
            Me.length = length
            Value = ""
        End Sub

        Public Property Value As String
            Get
                Return text
            End Get
            Set(ByVal newValue As String)
                text = Left(newValue & Space(length), length)
            End Set
        End Property
    End Class
End Namespace
