''' <summary>
''' The fonts, colours and page options of the printed reports. GetReportsettings reads them from
''' the application's stored settings; a value never stored keeps the default below. Colours are
''' OLE colours.
''' </summary>
Public Class ClsFormat
    ''' <summary>
    ''' Every key is read from this one section of the application's stored settings.
    ''' </summary>
    Private Const _section As String = "ReportSettings"

    Public RPHdrFontName As String = "Arial"
    Public RPHdrFontSize As Integer = 14
    Public RPHdrFontBold As Boolean = True
    Public RPHdrFontItalic As Boolean = False
    ''' <summary>
    ''' OLE colour 0 is black, and &amp;HFFFFFF below is white.
    ''' </summary>
    Public RPHdrColor As Integer = 0

    Public RPFtrFontName As String = "Arial"
    Public RPFtrFontSize As Integer = 8
    Public RPFtrFontBold As Boolean = False
    Public RPFtrFontItalic As Boolean = False
    Public RPFtrColor As Integer = 0
    Public RPFtrAlignment As C1.C1Preview.AlignVertEnum = C1.C1Preview.AlignVertEnum.Bottom
    ''' <summary>
    ''' The number of the first page; Nothing prints no page numbers.
    ''' </summary>
    Public RPFtrPageNumber As Integer? = 1

    Public RPBackColor As Integer = &HFFFFFF
    Public RPShowMargins As Boolean = False

    Public Sub GetReportsettings(ByVal appName As String)
        ' Each read passes the current field value as the default, so calling this on a fresh
        ' object leaves a value that was never stored at its initial default.
        RPHdrFontName = GetSetting(appName, _section, "RPHdrFontName", RPHdrFontName)
        ' Values are stored as text and converted back with CInt and CBool, so stored text that
        ' cannot be converted makes the read fail with an exception.
        RPHdrFontSize = CInt(GetSetting(appName, _section, "RPHdrFontSize", CStr(RPHdrFontSize)))
        RPHdrFontBold = CBool(GetSetting(appName, _section, "RPHdrFontBold", CStr(RPHdrFontBold)))
        RPHdrFontItalic = CBool(GetSetting(appName, _section, "RPHdrFontItalic", CStr(RPHdrFontItalic)))
        RPHdrColor = CInt(GetSetting(appName, _section, "RPHdrColor", CStr(RPHdrColor)))

        RPFtrFontName = GetSetting(appName, _section, "RPFtrFontName", RPFtrFontName)
        RPFtrFontSize = CInt(GetSetting(appName, _section, "RPFtrFontSize", CStr(RPFtrFontSize)))
        RPFtrFontBold = CBool(GetSetting(appName, _section, "RPFtrFontBold", CStr(RPFtrFontBold)))
        RPFtrFontItalic = CBool(GetSetting(appName, _section, "RPFtrFontItalic", CStr(RPFtrFontItalic)))
        RPFtrColor = CInt(GetSetting(appName, _section, "RPFtrColor", CStr(RPFtrColor)))
        ' The alignment is stored as the integer value of its enum member and cast back.
        RPFtrAlignment = CType(CInt(GetSetting(appName, _section, "RPFtrAlignment", CStr(CInt(RPFtrAlignment)))), C1.C1Preview.AlignVertEnum)
        Dim pageNumber As String = GetSetting(appName, _section, "RPFtrPageNumber", CStr(RPFtrPageNumber))
        ' An empty stored value turns page numbers off; any other value is read as the number of
        ' the first page.
        If pageNumber = "" Then RPFtrPageNumber = Nothing Else RPFtrPageNumber = CInt(pageNumber)

        RPBackColor = CInt(GetSetting(appName, _section, "RPBackColor", CStr(RPBackColor)))
        RPShowMargins = CBool(GetSetting(appName, _section, "RPShowMargins", CStr(RPShowMargins)))
    End Sub
End Class
