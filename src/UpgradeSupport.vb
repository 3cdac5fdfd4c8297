''' <summary>
''' Holds one shared DAO database engine, created when the module is first accessed.
''' </summary>
Module UpgradeSupport
    Friend DAODBEngine_definst As New DAO.DBEngine
End Module
