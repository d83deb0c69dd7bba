''' <summary>
''' Shared ClsGlobal instance that provides the database connection and the SynchroniseCancel flag.
''' </summary>
Module UpgradeSupport
    '''<summary>Shared instance of ElriDor.ClsGlobal</summary>
    Friend ElriDorclsGlobal_definst As ElriDor.ClsGlobal
End Module
