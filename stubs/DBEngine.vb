' Stand-in for the DAO COM library, which is not on this machine: src/UpgradeSupport.vb only creates
' a DBEngine.
Namespace DAO
    Public Class DBEngine
    End Class
End Namespace
