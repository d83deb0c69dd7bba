Friend Module UpgradeSupport
    ''' <summary>
    ''' The caller's shared instance: set by the Report constructor and by
    ''' FrmPrintMultiple.ElriDorClsGlobal before use.
    ''' </summary>
    Friend ElriDorclsGlobal_definst As ElriDor.ClsGlobal
End Module
