Imports System.Globalization

''' <summary>
''' Globals shared by the ElriDor classes. GlobalObj is set by the ClsGlobal constructor.
''' </summary>
Module modCommon

    Public GlobalObj As ClsGlobal

    ''' <summary>
    ''' The culture numbers are shown and typed in: the user's own.
    ''' </summary>
    Public ReadOnly Property FormatProviderCurrent() As CultureInfo
        Get
            Return CultureInfo.CurrentCulture
        End Get
    End Property

    ''' <summary>
    ''' The culture numbers are saved in, whatever the user's culture.
    ''' </summary>
    Public ReadOnly Property FormatProviderEnglishAustralia() As CultureInfo
        Get
            Return CultureInfo.GetCultureInfo("en-AU")
        End Get
    End Property

    Public Sub RecordError(ByVal errTxt As String, ByVal eFlag As Microsoft.VisualBasic.MsgBoxStyle)
        ClsGlobal.RecordError(errTxt, eFlag)
    End Sub

End Module
