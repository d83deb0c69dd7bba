''' <summary>
''' Provides the single ClsGlobal instance shared by code across the project.
''' </summary>
Friend Module UpgradeSupport
    Friend ElriDorclsGlobal_definst As New ElriDor.ClsGlobal
End Module
