' Holds application-wide state and helpers: a shared ADO connection with cached recordsets
' (locale, dynamic fields, help text, substitution tokens), number formatting and parsing that
' shows values in the display culture but stores them in the saving culture, key filters for
' numeric and formula entry, grid column-width files, error logging and array utilities. The
' constructor loads settings, creates an unopened connection and publishes the instance as
' GlobalObj, which shared members such as LoadGrid, SaveGrid and StringToDouble use. Once the
' connection is open, LoadStaticData, GetTokenExchangeTable and LoadDynamicFieldYearValues fill
' the caches that FetchConstant, SubstituteTokens and GetFormattedData read, and UnloadAll closes
' them.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.IO
Imports System.Security.Cryptography
Imports System.Math
Imports System.Globalization
Imports System.Xml

Imports C1.Win.C1FlexGrid.Classic
Imports ADODB
Imports ADOR
Imports ElriDor.modCommon

''' <summary>
''' The ProgId attribute fixes the COM name under which this class is exposed to COM clients. Within
''' .NET code, the instance most recently built by New is reachable through GlobalObj, because the
''' constructor assigns itself there.
''' </summary>
<System.Runtime.InteropServices.ProgId("ClsGlobal_NET.ClsGlobal")> Public Class ClsGlobal

    ''' <summary>
    ''' Outcome codes for a synchronise run: negative for an error, zero for success and one when
    ''' the user cancelled.
    ''' </summary>
    Enum ESynchronise
        eSYNC_ERROR = -1
        eSYNC_OK = 0
        eSYNC_CANCELLED = 1
    End Enum

    ''' <summary>
    ''' The numbering skips 5, so the values cannot be treated as a dense range running 0 to 8.
    ''' </summary>
    Enum InTypes
        ValNull = 0
        ValString = 1
        ValXString = 2
        ValBinary = 3
        ValDWord = 4
        ValLink = 6
        ValMultiString = 7
        ValResList = 8
    End Enum

    ''' <summary>
    ''' estOther and estOther2 are the two values that SubstituteTokens checks when choosing which
    ''' CalculationId 3 token rows apply; any other stock type gets none of those rows.
    ''' </summary>
    Enum EstStockType
        estDairy = 1
        estSheep = 2
        estBeef = 3
        estOther = 4
        estAll = 5
        estOther2 = 6
        'never added to DB
        estCrop = 7
    End Enum

    ''' <summary>
    ''' No explicit values are given, so members number from 0 in declaration order, and inserting a
    ''' member shifts every later value.
    ''' </summary>
    Enum EmEditMode
        emNew
        emEdit
        emDelete
        emCopy
        emRollover
        emSpecialFunction
        emClientChoose
        emNone
        NOCURRENTRECORD
        emFullDelete
        emModeFunctional
        EditYearBFinancial
        EditYearBPhysical
    End Enum

    ''' <summary>
    ''' Every failure code is negative and erOK is zero, so callers can test success with a
    ''' comparison against zero.
    ''' </summary>
    Enum ErResult
        erFAIL_CANCELLED = -1
        erFAIL_INSTANCE_ID = -2
        erFAIL_HT_NOT_CLEAR = -3
        erFAIL_RETRIEVE_USER = -4
        erFAIL_PWD_INCORRECT = -5
        erFAIL_INSERT_HOLDING_TABLE = -6
        erFAIL_USER_DOESNT_EXIST = -7
        erFAIL_USER_EXISTS_LOCALLY = -8
        erFAIL_PROCESS_ERROR = -9
        erOK = 0
    End Enum

    Enum ExmExecMode
        exmAdmin
        exmBrisaLin
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so a default (zero) value of this enum matches none of the modes.
    ''' </summary>
    Enum EcmConnectMode
        ecmSynch = 1
        ecmCheckUnique = 2
        ecmCheckDetails = 3
        ecmCheckHoldingTable = 4
    End Enum

    ''' <summary>
    ''' Line-length threshold used by SplitToolTip; a tooltip line is broken only after it grows
    ''' past this many characters.
    ''' </summary>
    Const MAX_LENGTH As Integer = 70

    ''' <summary>
    ''' Set by GetTokenExchangeTable to the text of the "$" token row followed by one space.
    ''' FixedFormat compares the start of user input against it to strip a leading currency symbol.
    ''' </summary>
    Dim GsCurrencySymbol As String = ""
    Public GsCommand As String = ""
    ''' <summary>
    ''' Other-animal names remembered by every SubstituteTokens call. The formatting methods pass
    ''' them back into SubstituteTokens, so the names from the last explicit call stay in effect.
    ''' </summary>
    Private msOtherName As String = ""
    Private msOther2Name As String = ""

#Region " Public Class Properties Variables "
    ''' <summary>
    ''' Disconnected token recordset loaded by GetTokenExchangeTable. While it is Nothing,
    ''' SubstituteTokens performs only the placeholder replacements and skips the table.
    ''' </summary>
    Private mRsTokenTable As ADOR.Recordset
    Private mobjProgressBar As ProgressBar
    Private mobjStatusBar As StatusStrip
    Private mbCancelRollover As Boolean
    Private mbInCalculations As Boolean
    Private mbGodMode As Boolean
    ''' <summary>
    ''' Gate for GetServerTime; while False, the next read queries the server offset again. The
    ''' public GotServerTime setter can clear it to force a refresh.
    ''' </summary>
    Private mbGotServerTime As Boolean
    Private mbSynchroniseCancel As Boolean
    ''' <summary>
    ''' Created by the constructor but not opened in this class; every query here assumes another
    ''' part of the program has opened it.
    ''' </summary>
    Private mobjADOGlobalConn As ADODB.Connection
    Private mobjSettings As ClsSettings
#End Region

#Region " Private Class Variables "
    ''' <summary>
    ''' Cached copy of the HELPTEXT table, loaded on first use by SetHelpText or
    ''' SetColSizingHelpText and then reused by all of them.
    ''' </summary>
    Private mrsHelpText As ADOR.Recordset
    ''' <summary>
    ''' Cached column-sizing tip. An empty value makes SetColSizingHelpText look it up again, so a
    ''' missing database row is searched for on every call.
    ''' </summary>
    Private msColumnSizingToolTip As String = ""
#End Region

#Region " Public Shared Properties "
    ''' <summary>
    ''' Always ends with a backslash so callers can append a file name directly; an empty folder
    ''' path becomes "\" alone.
    ''' </summary>
    Public Shared ReadOnly Property GetSystemDirectory() As String
        Get
            Dim s As String = Environment.GetFolderPath(Environment.SpecialFolder.System)
            If s.Length > 0 Then
                If Not s.EndsWith("\") Then s &= "\"
            Else
                s = "\"
            End If
            Return (s)
        End Get
    End Property


    Public Shared ReadOnly Property GetWindowsDirectory() As String
        Get
            ' Reads the machine-level windir variable rather than the process copy, then applies
            ' the same trailing-backslash rule as GetSystemDirectory.
            Dim s As String = Environment.GetEnvironmentVariable("windir", EnvironmentVariableTarget.Machine)
            If s.Length > 0 Then
                If Not s.EndsWith("\") Then s &= "\"
            Else
                s = "\"
            End If
            Return (s)
        End Get
    End Property

#End Region

#Region " Public Class Properties "
    ''' <summary>
    ''' ProgressBar and PgProgressBar read and write the same field, so setting either one changes
    ''' what both return.
    ''' </summary>
    Public Property ProgressBar() As ProgressBar
        Get
            ProgressBar = mobjProgressBar
        End Get
        Set(ByVal Value As ProgressBar)
            mobjProgressBar = Value
        End Set
    End Property

    Public Property PgProgressBar() As ProgressBar
        Get
            PgProgressBar = mobjProgressBar
        End Get
        Set(ByVal Value As ProgressBar)
            mobjProgressBar = Value
        End Set
    End Property

    ''' <summary>
    ''' StatusBar and SbStatus are two names for one field; assigning through one is visible through
    ''' the other.
    ''' </summary>
    Public Property StatusBar() As StatusStrip
        Get
            StatusBar = mobjStatusBar
        End Get
        Set(ByVal Value As StatusStrip)
            mobjStatusBar = Value
        End Set
    End Property

    Public Property SbStatus() As StatusStrip
        Get
            SbStatus = mobjStatusBar
        End Get
        Set(ByVal Value As StatusStrip)
            mobjStatusBar = Value
        End Set
    End Property

    Public Property InCalculations() As Boolean
        Get
            InCalculations = mbInCalculations
        End Get
        Set(ByVal Value As Boolean)
            mbInCalculations = Value
        End Set
    End Property

    Public Property CancelRollover() As Boolean
        Get
            CancelRollover = mbCancelRollover
        End Get
        Set(ByVal Value As Boolean)
            mbCancelRollover = Value
        End Set
    End Property

    Public Property GodMode() As Boolean
        Get
            GodMode = mbGodMode
        End Get
        Set(ByVal Value As Boolean)
            mbGodMode = Value
        End Set
    End Property

    Public Property GotServerTime() As Boolean
        Get
            GotServerTime = mbGotServerTime
        End Get
        Set(ByVal Value As Boolean)
            mbGotServerTime = Value
        End Set
    End Property

    Public Property SynchroniseCancel() As Boolean
        Get
            SynchroniseCancel = mbSynchroniseCancel
        End Get
        Set(ByVal Value As Boolean)
            mbSynchroniseCancel = Value
        End Set
    End Property


    Public Property ADOGlobalConn() As ADODB.Connection
        Get
            ADOGlobalConn = mobjADOGlobalConn
        End Get
        Set(ByVal value As ADODB.Connection)
            mobjADOGlobalConn = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only reference to the ClsSettings object created and loaded in the constructor; callers
    ''' change its members rather than replace it.
    ''' </summary>
    Public ReadOnly Property Settings() As ClsSettings
        Get
            Settings = mobjSettings
        End Get
    End Property


    Private msAppPath As String = ""
    Public Property AppPath() As String
        Get
            AppPath = msAppPath
        End Get
        Set(ByVal Value As String)
            msAppPath = Value
        End Set
    End Property

    Private msAppTitle As String = ""
    Public Property AppTitle() As String
        Get
            AppTitle = msAppTitle
        End Get
        Set(ByVal Value As String)
            msAppTitle = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the colour from Settings each time, so a change to SecondRowTabActiveColour takes
    ''' effect on the next read.
    ''' </summary>
    Public ReadOnly Property ConstHIGHLIGHT_BACKCOLOR() As Integer
        Get
            ConstHIGHLIGHT_BACKCOLOR = Settings.SecondRowTabActiveColour
        End Get
    End Property

    ''' <summary>
    ''' Culture used to parse what the user types and to format what is shown; the saving culture
    ''' below is used for stored values.
    ''' </summary>
    Public Shared ReadOnly Property ConstFormatProviderForDisplay() As System.Globalization.CultureInfo
        Get
            Return FormatProviderCurrent
        End Get
    End Property

    ''' <summary>
    ''' Culture for values written to storage. FixedFormat, FetchConstant and the one-argument
    ''' DoubleParse use it so stored numbers do not depend on the user's regional settings.
    ''' </summary>
    Public Shared ReadOnly Property ConstFormatProviderForSaving() As System.Globalization.CultureInfo
        Get
            Return FormatProviderEnglishAustralia
        End Get
    End Property

    ''' <summary>
    ''' The four separator properties expose the display and saving separators that NumericKey,
    ''' RemoveExtraDecimals and FixedFormat swap between.
    ''' </summary>
    Public Shared ReadOnly Property ConstDecimalSeparatorForDisplay() As String
        Get
            Return FormatProviderCurrent.NumberFormat.NumberDecimalSeparator
        End Get
    End Property

    Public Shared ReadOnly Property ConstDecimalSeparatorForSaving() As String
        Get
            Return FormatProviderEnglishAustralia.NumberFormat.NumberDecimalSeparator
        End Get
    End Property

    Public Shared ReadOnly Property ConstGroupSeparatorForDisplay() As String
        Get
            Return FormatProviderCurrent.NumberFormat.NumberGroupSeparator
        End Get
    End Property

    Public Shared ReadOnly Property ConstGroupSeparatorForSaving() As String
        Get
            Return FormatProviderEnglishAustralia.NumberFormat.NumberGroupSeparator
        End Get
    End Property

    ''' <summary>
    ''' Two-section .NET pattern: the part before the semicolon formats positive values and the part
    ''' after it negatives, which show in parentheses without a minus sign. With a comma group
    ''' separator, -1234.4 formats as "($ 1,234)".
    ''' </summary>
    Public Shared ReadOnly Property ConstFMT_Dollars() As String
        Get
            Return "{0:$ #,###,##0;($ #,###,##0)}"
        End Get
    End Property

    ''' <summary>
    ''' Tenths with a cent sign; 12.34 gives "12.3 ¢" and -12.34 gives " (12.3 ¢)", as the negative
    ''' section begins with a space.
    ''' </summary>
    Public Shared ReadOnly Property ConstFMT_Cents() As String
        Get
            Return "{0:#0.0 ¢; (#0.0 ¢)}"
        End Get
    End Property

    Public Shared ReadOnly Property ConstFMT_Currency() As String
        Get
            Return "{0:$ #,###,##0.00;($ #,###,##0.00)}"
        End Get
    End Property

    Public Shared ReadOnly Property ConstFMT_Currency3() As String
        Get
            Return "{0:$ #,###,##0.000;($ #,###,##0.000)}"
        End Get
    End Property

    Public Shared ReadOnly Property ConstFMT_Currency4() As String
        Get
            Return "{0:$ #,###,##0.0000;($ #,###,##0.0000)}"
        End Get
    End Property

    ''' <summary>
    ''' Accounting0 to Accounting4 all return the same zero-decimal pattern;
    ''' GetFormattedDataAccounting carries its own pattern for each precision and does not read
    ''' these.
    ''' </summary>
    Public Shared ReadOnly Property ConstFMT_Accounting0() As String
        Get
            Return "{0:$ #,###,##0;($ #,###,##0)}"
        End Get
    End Property

    Public Shared ReadOnly Property ConstFMT_Accounting1() As String
        Get
            Return "{0:$ #,###,##0;($ #,###,##0)}"
        End Get
    End Property

    Public Shared ReadOnly Property ConstFMT_Accounting2() As String
        Get
            Return "{0:$ #,###,##0;($ #,###,##0)}"
        End Get
    End Property

    Public Shared ReadOnly Property ConstFMT_Accounting3() As String
        Get
            Return "{0:$ #,###,##0;($ #,###,##0)}"
        End Get
    End Property

    Public Shared ReadOnly Property ConstFMT_Accounting4() As String
        Get
            Return "{0:$ #,###,##0;($ #,###,##0)}"
        End Get
    End Property

    ''' <summary>
    ''' The % in a .NET custom pattern multiplies by 100, so a stored fraction of 0.1234 displays as
    ''' "12.3 %"; the later variants add one decimal each.
    ''' </summary>
    Public Shared ReadOnly Property ConstFMT_Percent() As String
        Get
            Return "{0:0.0 %}"
        End Get
    End Property

    Public Shared ReadOnly Property ConstFMT_Percent2() As String
        Get
            Return "{0:0.00 %}"
        End Get
    End Property

    Public Shared ReadOnly Property ConstFMT_Percent3() As String
        Get
            Return "{0:0.000 %}"
        End Get
    End Property

    Public Shared ReadOnly Property ConstFMT_Percent4() As String
        Get
            Return "{0:0.0000 %}"
        End Get
    End Property

    ''' <summary>
    ''' Single, Double, Treble and Quadruple give one to four decimals with negatives in
    ''' parentheses; GetFormattedData repeats these literal patterns rather than reading the
    ''' properties.
    ''' </summary>
    Public Shared ReadOnly Property ConstFMT_Single() As String
        Get
            Return "{0:#,###,##0.0;(#,###,##0.0)}"
        End Get
    End Property

    Public Shared ReadOnly Property ConstFMT_Double() As String
        Get
            Return "{0:#,###,##0.00;(#,###,##0.00)}"
        End Get
    End Property

    Public Shared ReadOnly Property ConstFMT_Treble() As String
        Get
            Return "{0:#,###,##0.000;(#,###,##0.000)}"
        End Get
    End Property

    Public Shared ReadOnly Property ConstFMT_Quadruple() As String
        Get
            Return "{0:#,###,##0.0000;(#,###,##0.0000)}"
        End Get
    End Property

    ''' <summary>
    ''' Whole numbers with grouping; the negative section starts with a space, so -5 becomes " (5)".
    ''' </summary>
    Public Shared ReadOnly Property ConstFMT_Long() As String
        Get
            Return "{0:#,###,##0; (#,###,##0)}"
        End Get
    End Property

    Public Shared ReadOnly Property StandardControlGap As Integer
        Get
            Return 8
        End Get
    End Property

    ''' <summary>
    ''' Filled from the database by SetColSizingHelpText; the setter lets callers replace it
    ''' directly.
    ''' </summary>
    Public Property ColumnSizingToolTip() As String
        Get
            Return msColumnSizingToolTip
        End Get
        Set(ByVal Value As String)
            msColumnSizingToolTip = Value
        End Set
    End Property
#End Region

#Region " Public Class Property Variables "
    ''' <summary>
    ''' Cached recordsets: locale, dynamic fields and dependencies come from LoadStaticData, year
    ''' and month values from LoadDynamicFieldYearValues, and UnloadAll closes them all.
    ''' </summary>
    Private mrsLocale As ADODB.Recordset
    Private mrsDynamicField As ADODB.Recordset
    Private mrsDynamicFieldYear As ADODB.Recordset
    Private mrsDynamicFieldDependancy As ADODB.Recordset
    Private mrsDynamicFieldMonth As ADODB.Recordset

    Public Property RSLocale() As ADODB.Recordset
        Get
            RSLocale = mrsLocale
        End Get
        Set(ByVal Value As ADODB.Recordset)
            mrsLocale = Value
        End Set
    End Property

    Public Property RSDynamicField() As ADODB.Recordset
        Get
            RSDynamicField = mrsDynamicField
        End Get
        Set(ByVal Value As ADODB.Recordset)
            mrsDynamicField = Value
        End Set
    End Property

    Public Property RSDynamicFieldYear() As ADODB.Recordset
        Get
            RSDynamicFieldYear = mrsDynamicFieldYear
        End Get
        Set(ByVal Value As ADODB.Recordset)
            mrsDynamicFieldYear = Value
        End Set
    End Property

    Public Property RSDynamicFieldDependancy() As ADODB.Recordset
        Get
            RSDynamicFieldDependancy = mrsDynamicFieldDependancy
        End Get
        Set(value As ADODB.Recordset)
            mrsDynamicFieldDependancy = value
        End Set
    End Property
    Public Property RSDynamicFieldMonth() As ADODB.Recordset
        Get
            RSDynamicFieldMonth = mrsDynamicFieldMonth
        End Get
        Set(ByVal Value As ADODB.Recordset)
            mrsDynamicFieldMonth = Value
        End Set
    End Property

    ''' <summary>
    ''' Name of the HELPTEXT column holding tooltip text; rows are matched on their Description
    ''' column.
    ''' </summary>
    Const C_RSFldHelpTxt As String = "Help Text"

#Region "Current"
    Public Shared ReadOnly Property Const_FullLicenseText() As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Fixed license-type captions returned in upper case.
    ''' </summary>
    Public Shared ReadOnly Property Const_AnnualReportText() As String
        Get
            Return "ANNUAL REPORT"
        End Get
    End Property

    Public Shared ReadOnly Property Const_UpgradeToPhysicalText() As String
        Get
            Return "PHYSICAL UPGRADE"
        End Get
    End Property
    Public Shared ReadOnly Property Const_UpgradeToFullText() As String
        Get
            Return "UPGRADE TO FULL"
        End Get
    End Property
#End Region
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Returns the text after the last backslash, for example "C:\Data\farm.xml" gives "farm.xml".
    ''' A path without a backslash returns an empty string rather than the input, and a path ending
    ''' in a backslash also returns empty.
    ''' </summary>
    Public Shared Function GetShortFilename(ByVal sFullPath As String) As String
        GetShortFilename = String.Empty
        On Error GoTo MsgError
        If sFullPath.Contains("\") Then
            GetShortFilename = sFullPath.Substring(sFullPath.LastIndexOf("\"c) + 1)
        End If
        Exit Function
MsgError:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & "GetShortFilename" & vbCr & "Line Number: " & CStr(Erl()), MsgBoxStyle.Critical)
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Finds the hosts file in the system Drivers\etc folder, then the Windows folder, then its
    ''' I386 subfolder, and checks for the server host name. If absent, it appends a mapping line;
    ''' it returns True when the name was already present or the write reported no error. If no file
    ''' is found it shows a message and returns False.
    ''' </summary>
    Public Shared Function CheckHostsFileOk() As Boolean
        Dim bHostFound As Boolean
        Dim sbHosts As New StringBuilder
        Cursor.Current = Cursors.WaitCursor
        Dim sHostsFile As String = GetSystemDirectory & "Drivers\etc\hosts"
        If Dir(sHostsFile) = "" Then
            sHostsFile = GetWindowsDirectory & "Hosts"
            If Dir(sHostsFile) = "" Then
                If Dir(sHostsFile) = "" Then
                    sHostsFile = GetWindowsDirectory & "I386\Hosts"
                    If Dir(sHostsFile) = "" Then
                        MessageBox.Show("Cannot find the hosts file. You will not be able to Synchronise.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        GoTo ExitFunction
                    End If
                End If
            End If
        End If

        Dim fileReader As New ClsScripting
        fileReader.OpenForWriting = False
        fileReader.FileNameToOpen = sHostsFile
        ' Each line is trimmed and prefixed with a newline, so the whole file becomes one
        ' upper-cased string for the search below.
        While Not fileReader.EndOfStream
            sbHosts.Append(Environment.NewLine & fileReader.ReadLine().Trim())
        End While
        ' The search needs a space before the name, so a line where an address is followed by
        ' spaces and the name matches, while a line holding only the name does not, because
        ' trimming removed any leading space and lines are joined by newlines.
        If sbHosts.ToString().ToUpper().Contains(" BRISALIN") Then
            bHostFound = True
        End If
        fileReader.CloseStream()
        fileReader = Nothing

        If Not bHostFound Then
            Dim fileWriter As New ClsScripting
            ' A writer separate from the reader, configured to append the mapping line to the same
            ' file; writing to the hosts file normally needs administrator rights, and a failure
            ' surfaces through LastError.
            fileWriter.CreateIt(False)
            fileWriter.OpenForWriting = True
            fileWriter.FileNameToOpen = sHostsFile
            fileWriter.WriteString(Environment.NewLine & "203.0.113.65     BRISALIN")
            ' A non-empty LastError means the write failed: the message is shown and the result
            ' stays False.
            If fileWriter.LastError > "" Then
                MessageBox.Show(fileWriter.LastError, Application.ProductName)
            Else
                bHostFound = True
            End If
            fileWriter.CloseStream()
            fileWriter = Nothing
        End If
        CheckHostsFileOk = bHostFound

' Both the normal and error paths restore the default cursor set at entry.
ExitFunction:
        Cursor.Current = Cursors.Default
        Exit Function
MsgError:
        Cursor.Current = Cursors.Default
        RecordError("clsGlobal:CheckHostFielOK" & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Resume Next
    End Function

    ''' <summary>
    ''' Convenience overload that always shows the message box before logging.
    ''' </summary>
    Public Shared Sub RecordError(ByVal errTxt As String, ByVal eFlag As Microsoft.VisualBasic.MsgBoxStyle)
        RecordError(errTxt, eFlag, True)
    End Sub

    ''' <summary>
    ''' Shows the text in a message box when displayMsg is True, then appends it to Error.txt in the
    ''' application data folder, prefixed by two newlines and a day/month/year and time stamp so
    ''' each entry is separated by a blank line. The cursor is reset first so the box does not
    ''' appear under a wait cursor.
    ''' </summary>
    Public Shared Sub RecordError(ByVal errTxt As String, ByVal eFlag As Microsoft.VisualBasic.MsgBoxStyle, ByVal displayMsg As Boolean)
        ' Write the error_file1
        On Error GoTo MsgError
        Cursor.Current = Cursors.Default
        If displayMsg = True Then MsgBox(errTxt, eFlag)

        Dim fileObj As New ClsScripting
        fileObj.CreateIt(True)
        fileObj.OpenForWriting = True
        fileObj.FileNameToOpen = GetAppDataPath() & "Error.txt"
        fileObj.WriteString(Environment.NewLine & Environment.NewLine & DateTime.Now.ToString("dd/MMM/yyyy HH:mm   :") & errTxt)
        fileObj.CloseStream()

        fileObj = Nothing
        Exit Sub
' If logging itself fails, the handler shows one combined message with the log path and the
' original text instead of calling RecordError again, which avoids recursion.
MsgError:
        MsgBox("Error in 'Record-Error'!" & vbNewLine & Err.Description & vbNewLine & " Error file path:" & GetAppDataPath() & "Error.txt" & vbNewLine & vbNewLine & "Calling Error Report:  " & errTxt,
				eFlag)
        Exit Sub
        Resume Next
    End Sub


    ''' <summary>
    ''' Returns local time corrected by the server's ClientAdjustment value in seconds, formatted
    ''' "dd-MMM-yyyy HH:mm:ss". The offset is queried only when mbGotServerTime is False and is then
    ''' kept in a Static local; with an adjustment of 90 and a local time of 10:00:00, the result
    ''' shows 10:01:30. An empty table or blank value gives an offset of 0, because Val of "" is 0.
    ''' </summary>
    Public ReadOnly Property GetServerTime() As String
        Get
            Static iAdjustSeconds As Integer
            On Error GoTo MsgError
            If mbGotServerTime = False Then
                Dim cmdADOCmd As New Command
                Dim rsADORs As ADODB.Recordset

                cmdADOCmd.ActiveConnection = mobjADOGlobalConn
                cmdADOCmd.CommandText = "Select ClientAdjustment From [DateTime]"
                rsADORs = cmdADOCmd.Execute
                If rsADORs.EOF = False Then
                    iAdjustSeconds = Val(rsADORs.Fields("ClientAdjustment").Value & "")
                Else
                    iAdjustSeconds = 0
                End If
                rsADORs.Close()
                rsADORs = Nothing
                cmdADOCmd = Nothing
                ' Marks the offset as loaded so later reads skip the query; clearing GotServerTime
                ' makes the next read fetch it again.
                mbGotServerTime = True
            End If
            Dim dat As DateTime = DateTime.Now
            dat = dat.AddSeconds(iAdjustSeconds)
            GetServerTime = dat.ToString(("dd-MMM-yyyy HH:mm:ss"))
            Exit Property

MsgError:
            Cursor.Current = Cursors.Default
            RecordError("clsGlobal: GetServerTime " & vbCrLf & Err.Description, MsgBoxStyle.Critical)
            Resume Next
        End Get
    End Property

    ''' <summary>
    ''' Restores column widths saved by SaveGrid. By default the file is Grids\Grid_ plus the grid
    ''' name and sIndex, with an .xml extension, under the application data folder; if it does not
    ''' exist the grid is left unchanged.
    ''' </summary>
    Public Shared Sub LoadGrid(ByRef vsflexgrid1 As C1FlexGridClassic, Optional ByVal sIndex As String = "", Optional ByVal filename As String = "")
        On Error GoTo MsgError
        Dim current As Cursor = Cursor.Current
        If filename = "" Then filename = GetAppDataPath() & "Grids\Grid_" & vsflexgrid1.Name & sIndex & ".xml"
        If Dir(filename) > "" Then
            Dim oReader As New XmlTextReader(filename)
            Dim n As Integer
            ' The two reads skip the XML declaration and the root grid element, leaving the reader
            ' just before the first col element written by SaveGrid.
            oReader.Read()
            oReader.Read()
            While (Not (oReader.EOF))
                oReader.Read()
                ' When the attribute is missing, Nothing converts to 0 under Option Strict Off;
                ' the Is Nothing test on the next line is what ends the loop, for example at the
                ' closing grid tag.
                n = oReader.GetAttribute("index")
                ' Also stops at an index beyond the grid's current column count, so a file saved
                ' from a wider grid cannot address missing columns.
                If oReader.GetAttribute("index") Is Nothing Or (n >= vsflexgrid1.Cols) Then Exit While
                vsflexgrid1.set_ColWidth(n, oReader.GetAttribute("width"))
            End While
            oReader.Close()
        End If
        Cursor.Current = current
        Exit Sub
MsgError:
        Cursor.Current = Cursors.Default
        GlobalObj.RecordError("clsGlobal: Loadgrid " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes one col element per column with its index and width, in the unindented layout
    ''' LoadGrid reads back, overwriting any earlier file. The Grids folder is not created here; if
    ''' it is absent the writer constructor fails and the error goes to RecordError.
    ''' </summary>
    Public Shared Sub SaveGrid(ByVal vsflexgrid1 As C1FlexGridClassic, Optional ByVal sIndex As String = "", Optional ByVal filename As String = "")
        Dim iCol As Integer
        On Error GoTo MsgError
        If filename = "" Then filename = GetAppDataPath() & "Grids\Grid_" & vsflexgrid1.Name & sIndex & ".xml"
        Dim oWriter As New XmlTextWriter(filename, Nothing)

        oWriter.WriteStartDocument()
        oWriter.WriteStartElement("grid")
        For iCol = 0 To (vsflexgrid1.Cols - 1)
            oWriter.WriteStartElement("col")
            oWriter.WriteStartAttribute("index")
            oWriter.WriteValue(iCol)
            oWriter.WriteEndAttribute()
            oWriter.WriteStartAttribute("width")
            oWriter.WriteValue(vsflexgrid1.get_ColWidth(iCol))
            oWriter.WriteEndAttribute()
            oWriter.WriteEndElement()
        Next
        oWriter.WriteEndElement()
        oWriter.WriteEndDocument()
        oWriter.Flush()
        oWriter.Close()
        Exit Sub
MsgError:
        Cursor.Current = Cursors.Default
        GlobalObj.RecordError("clsGlobal: SaveGrid " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub


    ''' <summary>
    ''' Formats text the user typed, parsing it with the display culture before applying the
    ''' data-type pattern.
    ''' </summary>
    Public Function GetFormattedDataFromDisplayNumber(ByVal sValue As String, ByVal sDataType As String) As String
        Return GetFormattedData(sValue, sDataType, ConstFormatProviderForDisplay)
    End Function

    ''' <summary>
    ''' Formats a stored value, parsing it with the saving culture; for example "1234.5" with type
    ''' "Double" shows as "1,234.50" where the display culture groups with commas.
    ''' </summary>
    Public Function GetFormattedDataFromSavedNumber(ByVal sValue As String, ByVal sDataType As String) As String
        Return GetFormattedData(sValue, sDataType, ConstFormatProviderForSaving)
    End Function

    ''' <summary>
    ''' Chooses a pattern from the first four characters of sDataType and formats the parsed value
    ''' with the display culture. A missing type, or one shorter than four characters, returns
    ''' sValue untouched, as do "Stri" and unknown prefixes. Text that does not parse formats as 0,
    ''' so "abc" with "Double" gives "0.00".
    ''' </summary>
    Public Function GetFormattedData(ByVal sValue As String, ByVal sDataType As String, ByVal numberParsingFormatProvder As CultureInfo) As String
        GetFormattedData = String.Empty

        On Error GoTo MsgError
        If sDataType Is Nothing OrElse sDataType.Length = 0 Then Return sValue
        Dim len As Integer = sDataType.Length
        If len < 4 Then Return sValue
        If sValue Is Nothing Then sValue = String.Empty
        ' DoubleParse also drops everything from the first "=", so formula text is cut before it
        ' is parsed.
        Dim d As Double = DoubleParse(sValue, numberParsingFormatProvder)
        Select Case sDataType.Substring(0, 4)
            Case "Inte", "Long"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:#,###,##0; (#,###,##0)}", d)
            Case "Sing"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:#,###,##0.0;(#,###,##0.0)}", d)
            Case "Doub"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:#,###,##0.00;(#,###,##0.00)}", d)
            Case "Treb"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:#,###,##0.000;(#,###,##0.000)}", d)
            Case "Quad"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:#,###,##0.0000;(#,###,##0.0000)}", d)
            ' The precision digit sits at index 8: "Currency3" gives three decimals, "Currency4"
            ' four, and plain "Currency" (length 8) or any other digit gives two.
            Case "Curr"
                'Currency(0/1/2/3/4)
                If len < 9 Then
                    ' Running the pattern through SubstituteTokens lets the token table rewrite
                    ' its text before formatting; passing the stored names back keeps msOtherName
                    ' and msOther2Name unchanged.
                    GetFormattedData = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:$ #,###,##0.00;($ #,###,##0.00)}", msOtherName, msOther2Name), d)
                Else
                    Select Case sDataType.Substring(8, 1)
                        Case "3"
                            'up to 3 decimals if necessary
                            GetFormattedData = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:$ #,###,##0.000;($ #,###,##0.000)}", msOtherName, msOther2Name), d)
                        Case "4"
                            'up to 4 decimals if necessary
                            GetFormattedData = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:$ #,###,##0.0000;($ #,###,##0.0000)}", msOtherName, msOther2Name), d)
                        Case Else
                            GetFormattedData = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:$ #,###,##0.00;($ #,###,##0.00)}", msOtherName, msOther2Name), d)
                    End Select
                End If
            Case "Doll"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:$ #,###,##0;($ #,###,##0)}", msOtherName, msOther2Name), d)
            Case "Cent"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:#0.0 ¢; (#0.0 ¢)}", msOtherName, msOther2Name), d)
            ' The accounting precision digit sits at index 10, so "Accounting3" passes "3"; a
            ' shorter type string uses zero decimals.
            Case "Acco"
                'Accounting (0/1/2/3/4)
                If len < 11 Then
                    GetFormattedData = GetFormattedDataAccounting(d, "0")
                Else
                    GetFormattedData = GetFormattedDataAccounting(d, sDataType.Substring(10, 1))
                End If
            ' The percent variants differ only in decimals (Perc 1, Perd 2, Pert 3, Perq 4) and
            ' are not passed through SubstituteTokens.
            Case "Perc"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:0.0 %}", d)
            Case "Perd"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:0.00 %}", d)
            Case "Pert"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:0.000 %}", d)
            Case "Perq"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:0.0000 %}", d)
            Case "Stri"
                GetFormattedData = sValue
            Case Else
                GetFormattedData = sValue
        End Select
        Exit Function

MsgError:
        Cursor.Current = Cursors.Default
        GlobalObj.RecordError("clsGlobal: getFormattedData " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Same type-prefix mapping for a value that is already numeric; the difference is that a
    ''' missing, short or string type yields the number's plain display-culture text instead of an
    ''' input string.
    ''' </summary>
    Public Function GetFormattedData(ByVal dValue As Double, ByVal sDataType As String) As String
        GetFormattedData = String.Empty

        On Error GoTo MsgError
        If sDataType Is Nothing OrElse sDataType.Length = 0 Then Return dValue.ToString(ConstFormatProviderForDisplay)
        Dim len As Integer = sDataType.Length
        If len < 4 Then Return dValue.ToString(ConstFormatProviderForDisplay)
        Select Case sDataType.Substring(0, 4)
            Case "Inte", "Long"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:#,###,##0; (#,###,##0)}", dValue)
            Case "Sing"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:#,###,##0.0;(#,###,##0.0)}", dValue)
            Case "Doub"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:#,###,##0.00;(#,###,##0.00)}", dValue)
            Case "Treb"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:#,###,##0.000;(#,###,##0.000)}", dValue)
            Case "Quad"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:#,###,##0.0000;(#,###,##0.0000)}", dValue)
            Case "Curr"
                'Currency(0/1/2/3/4)
                If len < 9 Then
                    GetFormattedData = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:$ #,###,##0.00;($ #,###,##0.00)}", msOtherName, msOther2Name), dValue)
                Else
                    Select Case sDataType.Substring(8, 1)
                        Case "3"
                            'up to 3 decimals if necessary
                            GetFormattedData = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:$ #,###,##0.000;($ #,###,##0.000)}", msOtherName, msOther2Name), dValue)
                        Case "4"
                            'up to 4 decimals if necessary
                            GetFormattedData = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:$ #,###,##0.0000;($ #,###,##0.0000)}", msOtherName, msOther2Name), dValue)
                        Case Else
                            GetFormattedData = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:$ #,###,##0.00;($ #,###,##0.00)}", msOtherName, msOther2Name), dValue)
                    End Select
                End If
            Case "Doll"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:$ #,###,##0;($ #,###,##0)}", msOtherName, msOther2Name), dValue)
            Case "Cent"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:#0.0 ¢; (#0.0 ¢)}", msOtherName, msOther2Name), dValue)
            Case "Acco"
                'Accounting (0/1/2/3/4)
                If len < 11 Then
                    GetFormattedData = GetFormattedDataAccounting(dValue, "0")
                Else
                    GetFormattedData = GetFormattedDataAccounting(dValue, sDataType.Substring(10, 1))
                End If
            Case "Perc"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:0.0 %}", dValue)
            Case "Perd"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:0.00 %}", dValue)
            Case "Pert"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:0.000 %}", dValue)
            Case "Perq"
                GetFormattedData = String.Format(ConstFormatProviderForDisplay, "{0:0.0000 %}", dValue)
            Case "Stri"
                GetFormattedData = dValue.ToString(ConstFormatProviderForDisplay)
            Case Else
                GetFormattedData = dValue.ToString(ConstFormatProviderForDisplay)
        End Select
        Exit Function

MsgError:
        Cursor.Current = Cursors.Default
        GlobalObj.RecordError("clsGlobal: getFormattedData " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' A value whose magnitude is below Double.Epsilon, in effect exact zero, shows as "$ -" after
    ''' token substitution. Otherwise digits 0 to 4 pick the decimals and any other digit falls back
    ''' to none; for example 1234.567 with "2" gives "$ 1,234.57" and -5 with "0" gives "($ 5)".
    ''' </summary>
    Private Function GetFormattedDataAccounting(ByVal dValue As Double, ByVal sAccountingNumber As String) As String
        Dim sReturn As String
        If Math.Abs(dValue) < Double.Epsilon Then
            sReturn = SubstituteTokens("$ -", msOtherName, msOther2Name)
        Else
            Select Case sAccountingNumber
                Case "0"
                    sReturn = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:$ #,###,##0;($ #,###,##0)}", msOtherName, msOther2Name), dValue)
                Case "1"
                    sReturn = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:$ #,###,##0.0;($ #,###,##0.0)}", msOtherName, msOther2Name), dValue)
                Case "2"
                    sReturn = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:$ #,###,##0.00;($ #,###,##0.00)}", msOtherName, msOther2Name), dValue)
                Case "3"
                    sReturn = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:$ #,###,##0.000;($ #,###,##0.000)}", msOtherName, msOther2Name), dValue)
                Case "4"
                    sReturn = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:$ #,###,##0.0000;($ #,###,##0.0000)}", msOtherName, msOther2Name), dValue)
                Case Else
                    sReturn = String.Format(ConstFormatProviderForDisplay, SubstituteTokens("{0:$ #,###,##0;($ #,###,##0)}", msOtherName, msOther2Name), dValue)
            End Select
        End If
        Return sReturn
    End Function


    ''' <summary>
    ''' True for exactly the prefixes GetFormattedData formats as numbers, so grid alignment stays
    ''' in step with formatting; adding a numeric prefix there needs the same entry here.
    ''' </summary>
    Public Function DataTypeShouldBeRightAligned(ByVal sDataType As String) As Boolean

        If sDataType Is Nothing OrElse sDataType.Length = 0 Then Return False
        Dim len As Integer = sDataType.Length
        If len < 4 Then Return False
        Select Case sDataType.Substring(0, 4)
            Case "Inte", "Long", "Sing", "Doub", "Treb", "Quad", "Curr", "Doll", "Cent", "Acco", "Perc", "Perd", "Pert", "Perq"
                Return True
            Case "Stri"
                Return False
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Parses stored text with the saving culture; use the three-argument overload for text the
    ''' user typed.
    ''' </summary>
    Public Shared Function DoubleParse(ByVal value As String, Optional ByVal defaultValue As Double = 0) As Double
        Return DoubleParse(value, ConstFormatProviderForSaving, defaultValue)
    End Function

    ''' <summary>
    ''' Empty or Nothing input, and text that does not parse, return defaultValue rather than
    ''' raising an error. Text from the first "=" on is discarded: "12.5=3*4" parses as 12.5, while
    ''' "=3*4" becomes empty and returns the default. NumberStyles.Any also accepts currency
    ''' symbols, parentheses for negatives and exponents.
    ''' </summary>
    Public Shared Function DoubleParse(ByVal value As String, ByVal formatProvider As CultureInfo, Optional ByVal defaultValue As Double = 0) As Double
        If String.IsNullOrEmpty(value) Then
            Return defaultValue
        End If

        Dim index As Integer = value.IndexOf("="c)
        If index >= 0 Then value = value.Substring(0, index)

        Dim result As Double
        If Double.TryParse(value, NumberStyles.Any, formatProvider, result) Then
            Return result
        Else
            Return defaultValue
        End If
    End Function

    ''' <summary>
    ''' Selects all text in the given box; a call with no box does nothing.
    ''' </summary>
    Public Shared Sub Seltext(Optional ByRef oControl As TextBox = Nothing)
        On Error GoTo MsgError
        If oControl Is Nothing Then
            ' do nothing
        Else
            oControl.SelectAll()
        End If
        Exit Sub
MsgError:
        Cursor.Current = Cursors.Default
        RecordError("clsGlobal: Seltext " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Passes a key through only if it is a top-row digit or one of the listed editing and
    ''' navigation keys, and returns Keys.None for anything else. Keypad digits are not in the list;
    ''' only the keypad minus is.
    ''' </summary>
    Public Shared Function NumericKey(ByVal keyascii As Keys) As Keys
        NumericKey = Keys.None
        On Error GoTo MsgError

        Select Case keyascii
            Case Keys.D0 To Keys.D9, Keys.Delete, Keys.Back, Keys.Return, Keys.Subtract, Keys.Escape, Keys.Execute, Keys.Insert, Keys.Left, Keys.Right, Keys.Up, Keys.Down, Keys.Tab
                'allow
            Case Else
                keyascii = Keys.None
        End Select
        NumericKey = keyascii

        Exit Function
MsgError:
        Cursor.Current = Cursors.Default
        RecordError("clsGlobal: NumericKey " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Decides whether a typed character may enter a box that holds either a plain number or a
    ''' formula starting with "=". Digits and the group separator are always allowed; operators only
    ''' inside a formula; and a decimal separator only if the term under the caret has none yet.
    ''' </summary>
    Public Shared Function NumericKey(ByVal key As Char, ByVal editText As String, ByVal editSelStart As Integer, ByVal editSelText As String) As Boolean
        On Error GoTo MsgError
        Dim bAllow As Boolean = False

        ' Only the first character of each separator string is compared, so a multi-character
        ' separator is matched by its first character.
        Dim decimalSeparator As Char = ConstDecimalSeparatorForDisplay(0)
        Dim groupSeparator As Char = ConstGroupSeparatorForDisplay(0)

        Select Case key
            ' "=" may start a formula only when the box is empty, its whole text is selected for
            ' replacement, or the caret is at position 0.
            Case "="c
                If editText = "" Or editText = editSelText Or editSelStart = 0 Then
                    bAllow = True
                End If

            Case "*"c, "/"c, "("c, ")"c, "+"c
                If editText.Substring(0, Min(editText.Length, 1)) = "=" And editSelStart <> 0 Then
                    bAllow = True
                Else

                End If
            ' Minus is accepted as an operator after the start of a formula, or as a leading sign
            ' at position 0 of a plain number.
            Case "-"c
                If (editText.Substring(0, Min(editText.Length, 1)) = "=" And editSelStart <> 0) _
                        Or (editText.Substring(0, Min(editText.Length, 1)) <> "=" And editSelStart = 0) Then
                    bAllow = True
                End If
            Case "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, "9"c, "0"c, groupSeparator
                bAllow = True
            Case decimalSeparator
                ' Splits the text into terms at each operator so the decimal check looks only at
                ' the term being edited.
                Dim s() As String = editText.Split("*"c, "/"c, "("c, ")"c, "+"c, "-"c)

                ' With the caret at the end, the last term is checked: for "=1.5+2" the last term
                ' is "2", so the separator is allowed.
                If editSelStart = editText.Length Then
                    If Not s(s.Length - 1).Contains(decimalSeparator) Then bAllow = True
                Else
                    If editText = editSelText Then
                        bAllow = True
                    ElseIf editSelStart = 0 And editText.Substring(0, Min(editText.Length, 1)) = "=" Then
                        'do nothing
                    Else
                        ' Walks the terms, adding each term's length plus one for the operator it
                        ' was split at, until the running total passes the caret. For "=1.5+2"
                        ' with the caret at 3, the first step gives 5, so term "=1.5" is checked
                        ' and the separator is refused.
                        Dim n As Integer = 0
                        Dim l As Integer = 0
                        While l <= editSelStart
                            l += s(n).Length + 1
                            n += 1
                        End While
                        If Not s(n - 1).Contains(decimalSeparator) Then bAllow = True

                    End If
                End If
            ' Control characters for delete, backspace and the Ctrl+C, Ctrl+V and Ctrl+X codes (3,
            ' 22 and 24) stay allowed so copy and paste keep working in the box.
            Case ChrW(127), ChrW(Keys.Back), ChrW(Keys.Cancel), ChrW(22), ChrW(24)
                bAllow = True
            Case Else

        End Select
        NumericKey = bAllow
        Exit Function
MsgError:
        Cursor.Current = Cursors.Default
        RecordError("clsGlobal: NumericKey " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Tidies decimal separators term by term in a number or formula: a separator at the start of a
    ''' term gets a "0" inserted before it, and any second or later separator in the same term is
    ''' removed. With "." as separator, ".5+1.2.3" becomes "0.5+1.23".
    ''' </summary>
    Public Shared Function RemoveExtraDecimals(ByVal text As String) As String
        On Error GoTo MsgError
        RemoveExtraDecimals = text
        Dim decimalSeparator As String = ConstDecimalSeparatorForDisplay
        Dim i As Integer = 0
        Dim flag As Boolean = True
        Dim flag2 As Boolean = False
        While i < RemoveExtraDecimals.Length
            ' An operator starts a new term: flag marks the start of a term and flag2 records
            ' whether the current term already has a separator.
            If "*/()+-".Contains(RemoveExtraDecimals.Substring(i, 1)) Then
                flag = True
                flag2 = False
            Else
                If RemoveExtraDecimals.Substring(i, 1) = decimalSeparator And flag Then
                    ' After the insert, the loop moves on to the separator itself, now one place
                    ' later, which sets flag2 for that term. A leading "=" is not an operator, so
                    ' "=.5" gets no zero.
                    RemoveExtraDecimals = RemoveExtraDecimals.Insert(i, "0")
                ElseIf RemoveExtraDecimals.Substring(i, 1) = decimalSeparator Then
                    If flag2 Then
                        RemoveExtraDecimals = RemoveExtraDecimals.Remove(i, 1)
                        ' Stepping back one place offsets the increment below, so the character
                        ' that moved into this position is examined next.
                        i -= 1
                    Else
                        flag2 = True
                    End If
                End If
                flag = False
            End If
            i += 1
        End While
        Exit Function
MsgError:
        Cursor.Current = Cursors.Default
        RecordError("clsGlobal: RemoveExtraDecimals " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Function
        Resume Next
    End Function

#End Region

#Region " Private Methods "
    ''' <summary>
    ''' Builds the settings object and an unopened connection, loads settings from the common
    ''' settings file, and only then publishes itself as GlobalObj; if Load fails, the jump to the
    ''' handler skips that assignment.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        On Error GoTo MsgError
        mobjSettings = New ClsSettings()
        mobjADOGlobalConn = New ADODB.Connection

        ' Load the settings from the common application settings file
        mobjSettings.Load()
        GlobalObj = Me

        Exit Sub
MsgError:
        Cursor.Current = Cursors.Default
        RecordError("clsGlobal: Initialize " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns the chosen path, or an empty string if the dialog is cancelled; sFilter uses the
    ''' standard "description|pattern" syntax.
    ''' </summary>
    Public Shared Function SaveDialog(ByVal sFilter As String, ByVal sTitle As String, ByVal sInitDir As String) As String
        SaveDialog = String.Empty

        Dim dlgResult As DialogResult = DialogResult.Cancel

        On Error GoTo MsgError
        Dim dlg As New SaveFileDialog
        dlg.Filter = sFilter
        dlg.Title = sTitle
        dlg.InitialDirectory = sInitDir

        'show the dialog
        dlgResult = dlg.ShowDialog

        'check the results
        If (dlgResult = DialogResult.OK) Then
            SaveDialog = dlg.FileName
        End If

        Exit Function
MsgError:
        Cursor.Current = Cursors.Default
        RecordError("clsGlobal: saveDialog " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Same contract as SaveDialog for opening a single existing file.
    ''' </summary>
    Public Shared Function OpenDialog(ByVal sFilter As String, ByVal sTitle As String, ByVal sInitDir As String) As String
        OpenDialog = String.Empty

        Dim dlgResult As DialogResult = DialogResult.Cancel

        On Error GoTo MsgError
        Dim dlg As New OpenFileDialog
        dlg.Filter = sFilter
        dlg.Title = sTitle
        dlg.InitialDirectory = sInitDir
        dlg.Multiselect = False

        'show the dialog
        dlgResult = dlg.ShowDialog

        'check the results
        If (dlgResult = DialogResult.OK) Then
            OpenDialog = dlg.FileName
        End If

        Exit Function
MsgError:
        Cursor.Current = Cursors.Default
        RecordError("clsGlobal: OpenDialog " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Strips angle brackets from the caption (ByRef, so the caller's string changes too) and
    ''' replaces "/" with "_", then tries .bmp, .gif and .jpg in AppPath\Images and finally a .bmp
    ''' in AppPath itself, returning Nothing if none exists. For example "&lt;Cost/Head&gt;" looks
    ''' for "Cost_Head.bmp" first. Image.FromFile keeps the file open until the image is disposed.
    ''' </summary>
    Public Function GetPicture(ByRef sCaption As String) As System.Drawing.Image
        GetPicture = Nothing ' Return quickly if image not found
        On Error GoTo MsgError
        Dim current As Cursor = Cursor.Current
        Dim sFilename As String = ""

        sCaption = sCaption.Replace("<", "")
        sCaption = sCaption.Replace(">", "")

        sFilename = AppPath & "\Images\" & sCaption.Replace("/"c, "_"c) & ".bmp"
        If Dir(sFilename) > "" Then
            ' Backslashes are turned into the platform separator only for loading; the existence
            ' check uses the original string.
            GetPicture = System.Drawing.Image.FromFile(sFilename.Replace("\"c, IO.Path.DirectorySeparatorChar))
        Else
            sFilename = AppPath & "\Images\" & sCaption.Replace("/"c, "_"c) & ".gif"
            If Dir(sFilename) > "" Then
                GetPicture = System.Drawing.Image.FromFile(sFilename.Replace("\"c, IO.Path.DirectorySeparatorChar))
            Else
                sFilename = AppPath & "\Images\" & sCaption.Replace("/"c, "_"c) & ".jpg"
                If Dir(sFilename) > "" Then
                    GetPicture = System.Drawing.Image.FromFile(sFilename.Replace("\"c, IO.Path.DirectorySeparatorChar))
                Else
                    sFilename = AppPath & "\" & sCaption.Replace("/"c, "_"c) & ".bmp"
                    If Dir(sFilename) > "" Then
                        GetPicture = System.Drawing.Image.FromFile(sFilename.Replace("\"c, IO.Path.DirectorySeparatorChar))
                    Else
                        GetPicture = Nothing
                    End If
                End If
            End If
        End If

        Cursor.Current = current
        Exit Function
MsgError:
        RecordError("clsGlobal: GetPicture " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Doubles each single quote so the text can be placed inside a SQL string literal: "it's"
    ''' becomes "it''s". It does not add the enclosing quotes.
    ''' </summary>
    Public Shared Function BuildSQLString(ByVal varparam As String) As String
        BuildSQLString = String.Empty

        On Error GoTo MsgError
        If VarType(varparam) = Microsoft.VisualBasic.VariantType.String Then
            BuildSQLString = varparam.Replace("'", "''")
        Else
            BuildSQLString = varparam
        End If

        Exit Function
MsgError:
        Cursor.Current = Cursors.Default
        RecordError("clsGlobal: BuildSQLString " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Overload that only sets the balloon style and a very long auto-pop delay, without loading
    ''' help text.
    ''' </summary>
    Public Sub SetHelpText(ByRef oTT As System.Windows.Forms.ToolTip)
        oTT.IsBalloon = True
        oTT.AutoPopDelay = 500000000
    End Sub

    ''' <summary>
    ''' For every control on the form with a non-empty Tag, finds the HELPTEXT row whose Description
    ''' equals the tag and sets that row's text as the control's tooltip, translated and wrapped
    ''' when needed. On Error Resume Next makes a failing step move on to the next statement rather
    ''' than abort the whole form.
    ''' </summary>
    Public Sub SetHelpText(ByRef frm As System.Windows.Forms.Form, ByRef oTT As System.Windows.Forms.ToolTip, Optional ByVal engSpanTranslations As Dictionary(Of String, String) = Nothing)
        On Error Resume Next ' added 14.11.06 to trap new tablabels with no help text.
        Dim ctlWithTag As Windows.Forms.Control

        ' Set up the recordsets only the first time this sub is run....
        If mrsHelpText Is Nothing Then
            mrsHelpText = New ADOR.Recordset
            mrsHelpText.Open("Select * FROM HELPTEXT ", mobjADOGlobalConn, ADOR.CursorTypeEnum.adOpenDynamic, ADOR.LockTypeEnum.adLockReadOnly)
            ' Detaching the connection keeps the cached rows in memory for later calls,
            ' independent of the shared connection.
            mrsHelpText.ActiveConnection = Nothing

        End If
        Dim sHelpTxt As String
        Dim controlWalker As New ClsControlWalker(frm)

        ' Set up the tooltip control
        oTT.IsBalloon = True
        oTT.AutoPopDelay = 500000000
        If controlWalker IsNot Nothing Then
            For Each ctlWithTag In controlWalker.Controls
                Dim sCtrlTagStr As String
                sCtrlTagStr = If(ctlWithTag.Tag?.ToString(), "")
                If Not String.IsNullOrEmpty(sCtrlTagStr) Then
                    ' Find searches forward from the current row, so the cursor is rewound before
                    ' each lookup.
                    mrsHelpText.MoveFirst()
                    mrsHelpText.Find("Description='" & sCtrlTagStr & "'", 0, ADOR.SearchDirectionEnum.adSearchForward)
                    If Not mrsHelpText.EOF Then
                        sHelpTxt = If(mrsHelpText.Fields(C_RSFldHelpTxt).Value?.ToString(), "")
                        If sHelpTxt <> vbNullString Then
                            If engSpanTranslations IsNot Nothing Then
                                ' A translation replaces the whole help text only when it equals a
                                ' key exactly; if several keys matched, the last one checked would
                                ' win.
                                For Each item In engSpanTranslations
                                    If sHelpTxt = item.Key Then
                                        sHelpTxt = item.Value
                                    End If
                                Next
                            End If
                            ' Long texts are broken into lines by SplitToolTip; over 75 characters
                            ' guarantees it emits at least one line, which its final trim relies
                            ' on.
                            If sHelpTxt.Length > 75 Then sHelpTxt = SplitToolTip(sHelpTxt)
                        End If
                        If TypeName(ctlWithTag) = "Label" Then
                            oTT.SetToolTip(ctlWithTag, sHelpTxt)
                        Else
                            oTT.SetToolTip(ctlWithTag, sHelpTxt)
                        End If
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' UserControl version of the form overload, with the same lookup, translation and wrapping
    ''' rules.
    ''' </summary>
    Public Sub SetHelpText(ByRef uc As System.Windows.Forms.UserControl, ByRef oTT As System.Windows.Forms.ToolTip, Optional ByVal engSpanTranslations As Dictionary(Of String, String) = Nothing)
        On Error Resume Next ' added 14.11.06 to trap new tablabels with no help text.
        Dim ctlWithTag As Windows.Forms.Control

        ' Set up the recordsets only the first time this sub is run....
        If mrsHelpText Is Nothing Then
            mrsHelpText = New ADOR.Recordset
            mrsHelpText.Open("Select * FROM HELPTEXT ", mobjADOGlobalConn, ADOR.CursorTypeEnum.adOpenDynamic, ADOR.LockTypeEnum.adLockReadOnly)
            mrsHelpText.ActiveConnection = Nothing

        End If
        Dim sHelpTxt As String
        Dim controlWalker As New ClsControlWalker(uc)

        ' Set up the tooltip control
        oTT.IsBalloon = True
        oTT.AutoPopDelay = 500000000
        If controlWalker IsNot Nothing Then
            For Each ctlWithTag In controlWalker.Controls
                Dim sCtrlTagStr As String
                sCtrlTagStr = If(ctlWithTag.Tag?.ToString(), "")
                If Not String.IsNullOrEmpty(sCtrlTagStr) Then
                    mrsHelpText.MoveFirst()
                    mrsHelpText.Find("Description='" & sCtrlTagStr & "'", 0, ADOR.SearchDirectionEnum.adSearchForward)
                    If Not mrsHelpText.EOF Then
                        sHelpTxt = If(mrsHelpText.Fields(C_RSFldHelpTxt).Value?.ToString(), "")
                        If sHelpTxt <> vbNullString Then
                            If engSpanTranslations IsNot Nothing Then
                                For Each item In engSpanTranslations
                                    If sHelpTxt = item.Key Then
                                        sHelpTxt = item.Value
                                    End If
                                Next
                            End If
                            If sHelpTxt.Length > 75 Then sHelpTxt = SplitToolTip(sHelpTxt)
                        End If
                        If TypeName(ctlWithTag) = "Label" Then
                            oTT.SetToolTip(ctlWithTag, sHelpTxt)
                        Else
                            oTT.SetToolTip(ctlWithTag, sHelpTxt)
                        End If
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Loads the "Column Sizing" help text into msColumnSizingToolTip, sharing the HELPTEXT cache
    ''' with SetHelpText. It does nothing while a non-empty value is already held.
    ''' </summary>
    Public Sub SetColSizingHelpText()
        If msColumnSizingToolTip = "" Then
            ' Set up the recordsets only the first time this sub is run....
            If mrsHelpText Is Nothing Then
                mrsHelpText = New ADOR.Recordset
                mrsHelpText.Open("Select * FROM HELPTEXT ", mobjADOGlobalConn, ADOR.CursorTypeEnum.adOpenDynamic, ADOR.LockTypeEnum.adLockReadOnly)
                mrsHelpText.ActiveConnection = Nothing
            End If

            mrsHelpText.MoveFirst()
            mrsHelpText.Find("Description = 'Column Sizing'", 0, ADOR.SearchDirectionEnum.adSearchForward)
            If mrsHelpText.EOF Then
                msColumnSizingToolTip = ""
            Else
                msColumnSizingToolTip = If(mrsHelpText.Fields(C_RSFldHelpTxt).Value?.ToString(), "")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills the cached recordsets after the connection is open: the DynamicField table, the
    ''' dependency stored procedure and the locale rows for Settings.Locality. It then copies five
    ''' license limits from the Settings table into the Settings object and clears cached
    ''' translations. A blank Value makes CInt fail, which jumps to the handler and skips the
    ''' remaining settings and the translation reset.
    ''' </summary>
    Public Sub LoadStaticData()
        On Error GoTo MsgError

        mrsDynamicField = New ADODB.Recordset
        mrsDynamicField.Open("DynamicField", mobjADOGlobalConn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly, ADODB.CommandTypeEnum.adCmdTable)

        mrsDynamicFieldDependancy = New ADODB.Recordset
        mrsDynamicFieldDependancy.Open("DynamicFieldDependancy_Get", mobjADOGlobalConn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly, ADODB.CommandTypeEnum.adCmdStoredProc)

        Dim cmdGeneral As New Command
        cmdGeneral.ActiveConnection = mobjADOGlobalConn
        cmdGeneral.CommandText = "Locale_Get"
        ' Execute takes the stored-procedure arguments as an object array; the locality is the
        ' only argument.
        mrsLocale = cmdGeneral.Execute(, New Object() {Settings.Locality})
        cmdGeneral = Nothing

        Dim rs As ADODB.Recordset
        rs = New ADODB.RecordsetClass
        rs.Open("Select * From Settings", ADOGlobalConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        If Not rs.EOF Then
            ' Each limit is found by its Description after MoveFirst; a missing row leaves the
            ' existing Settings value unchanged.
            rs.Find("Description='DAYS_PER_ANNUALREPORT_LICENSE'", , ADODB.SearchDirectionEnum.adSearchForward)
            If Not rs.EOF Then Settings.DAYS_PER_ANNUALREPORT_LICENSE = CInt(rs.Fields("Value").Value & "")

            rs.MoveFirst()
            rs.Find("Description='DAYS_PER_UPGRADETOPHYSICAL_LICENSE'", , ADODB.SearchDirectionEnum.adSearchForward)
            If Not rs.EOF Then Settings.DAYS_PER_UPGRADETOPHYSICAL_LICENSE = CInt(rs.Fields("Value").Value & "")

            rs.MoveFirst()
            rs.Find("Description='FREE_AREAS_PER_LICENSE'", , ADODB.SearchDirectionEnum.adSearchForward)
            If Not rs.EOF Then Settings.FREE_AREAS_PER_LICENSE = CInt(rs.Fields("Value").Value & "")

            rs.MoveFirst()
            rs.Find("Description='MONTHS_PER_LICENSE'", , ADODB.SearchDirectionEnum.adSearchForward)
            If Not rs.EOF Then Settings.MONTHS_PER_LICENSE = CInt(rs.Fields("Value").Value & "")

            rs.MoveFirst()
            rs.Find("Description='MONTHS_THAT_UPGRADE_ALLOWED'", , ADODB.SearchDirectionEnum.adSearchForward)
            If Not rs.EOF Then Settings.MONTHS_THAT_UPGRADE_ALLOWED = CInt(rs.Fields("Value").Value & "")
        End If
        rs = Nothing

        'reset the op_code translations
        TranslationHelper.ClearTranslations()
        Exit Sub
MsgError:
        RecordError(Err.Description & vbCrLf & "Source: LoadStaticData " & Err.Source, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Only drops the references to three cached recordsets without closing them; the year and
    ''' dependency recordsets and the token table are kept. UnloadAll performs the full close.
    ''' </summary>
    Public Sub UnloadStaticData()
        On Error GoTo MsgError

        mrsLocale = Nothing
        mrsDynamicField = Nothing
        mrsDynamicFieldMonth = Nothing

        Exit Sub
MsgError:
        RecordError(Err.Description & vbCrLf & "Source: UnloadStaticData " & Err.Source, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Resolves a locale constant. Text that parses as a number is returned unchanged, and an empty
    ''' name returns empty. Otherwise the locale recordset is reloaded when closed, empty or for
    ''' another locale, and the column named by the constant is read. If the locale has no rows, the
    ''' constant's own text comes back.
    ''' </summary>
    Public Function FetchConstant(ByVal sConstant As String, ByVal sLocaleId As String) As String
        FetchConstant = String.Empty

        On Error GoTo MsgError
        Dim sTempStr As String

        Dim d As Double
        If Double.TryParse(sConstant, NumberStyles.Number, ConstFormatProviderForSaving, d) Then
            Return sConstant
        Else
            If sConstant > "" Then
                ' State 1 is adStateOpen; any other state reloads the locale rows for sLocaleId.
                If Not (mrsLocale.State = 1) Then
                    mrsLocale = Nothing
                    Dim mcmdGeneral As New ADODB.Command
                    mcmdGeneral.CommandText = "Locale_Get"
                    ' 4 is adCmdStoredProc.
                    mcmdGeneral.CommandType = 4
                    mcmdGeneral.ActiveConnection = ADOGlobalConn
                    mrsLocale = mcmdGeneral.Execute(, New Object() {sLocaleId})
                    mcmdGeneral = Nothing
                ElseIf mrsLocale.EOF And mrsLocale.BOF Then
                    Dim mcmdGeneral As New ADODB.Command
                    mcmdGeneral.CommandText = "Locale_Get"
                    mcmdGeneral.ActiveConnection = ADOGlobalConn
                    mrsLocale = mcmdGeneral.Execute(, New Object() {sLocaleId})
                    mcmdGeneral = Nothing
                ElseIf mrsLocale.Fields("Locale.Name").Value <> sLocaleId Then
                    mrsLocale.Close()
                    mrsLocale = Nothing
                    Dim mcmdGeneral As New ADODB.Command
                    mcmdGeneral.CommandText = "Locale_Get"
                    mcmdGeneral.ActiveConnection = ADOGlobalConn
                    mrsLocale = mcmdGeneral.Execute(, New Object() {sLocaleId})
                    mcmdGeneral = Nothing
                End If

                If mrsLocale.EOF And mrsLocale.BOF Then
                    FetchConstant = sConstant
                Else
                    ' A leading "<tag>" form returns the text after the first ">": "<x>Hello"
                    ' gives "Hello", while "<x>" alone returns an empty string.
                    If sConstant.StartsWith("<") Then
                        Dim n As Integer = 1
                        While n <= sConstant.Length
                            If Not sConstant.Substring(n - 1, 1) = ">" Then
                                n += 1
                            Else

                                Exit While
                            End If
                        End While
                        If n < sConstant.Length Then
                            FetchConstant = sConstant.Substring(n)
                        End If
                    Else
                        ' A numeric column value is re-written in the saving culture: where the
                        ' display culture writes "1.234,5", the result is "1234.5".
                        sTempStr = If(CStr(mrsLocale.Fields(sConstant.Trim()).Value), "")
                        If Double.TryParse(sTempStr, NumberStyles.Number, ConstFormatProviderForDisplay, d) Then
                            sTempStr = d.ToString(ConstFormatProviderForSaving)
                        End If
                        FetchConstant = sTempStr
                    End If
                    ' Leaves the cursor on the first row so the next call's locale-name comparison
                    ' reads a valid row.
                    mrsLocale.MoveFirst()
                End If
            End If
        End If
        Exit Function
MsgError:
        RecordError(Err.Description & vbCrLf & "Source: FetchConstant " & Err.Source, MsgBoxStyle.Critical)
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Loads the dynamic field values and monthly values for one year with batch-optimistic
    ''' locking, so rows can be edited locally and written together later. The Optimize property
    ''' asks ADO to index the key column, which speeds up Find and Filter on it.
    ''' </summary>
    Public Sub LoadDynamicFieldYearValues(ByVal iYearId As Integer)
        On Error GoTo MsgError
        mrsDynamicFieldYear = New ADODB.Recordset
        mrsDynamicFieldYear.Open("Select * From DynamicFieldYEAR Where YearId=" & iYearId, mobjADOGlobalConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic, ADODB.CommandTypeEnum.adCmdText)
        mrsDynamicFieldYear.Fields("DynamicFieldID").Properties("Optimize").Value = True

        mrsDynamicFieldMonth = New ADODB.Recordset
        mrsDynamicFieldMonth.Open("Select dfym.* From DynamicFieldYEARMonth dfym Inner Join DynamicFieldYEAR_MONTH_GETValuesBYYEAR on dfym.ID = DynamicFieldYEAR_MONTH_GETValuesBYYEAR.ID Where YearId=" & iYearId, mobjADOGlobalConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic, ADODB.CommandTypeEnum.adCmdText)
        mrsDynamicFieldMonth.Fields("DynamicFieldYearID").Properties("Optimize").Value = True

        Exit Sub
MsgError:
        RecordError(Err.Description & vbCrLf & "Source: LoadDynamicFieldYearValues " & Err.Source, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Uses stock type 0, which matches neither estOther nor estOther2, so only the placeholders
    ''' and the CalculationId 2 rows are applied.
    ''' </summary>
    Public Function SubstituteTokens(ByVal sTokenedStr As String, ByVal sOtherName As String, ByVal sOther2Name As String) As String
        Return SubstituteTokens(sTokenedStr, sOtherName, sOther2Name, 0)
    End Function

    ''' <summary>
    ''' Replaces tokens in order: lowercase &lt;o1&gt;/&lt;o2&gt; with the names as given and
    ''' uppercase &lt;O1&gt;/&lt;O2&gt; with the names in capitals, for example "&lt;O1&gt; cost"
    ''' with "Goats" gives "GOATS cost". Next, every CalculationId 2 row from the token table is
    ''' applied, then CalculationId 3 rows only for the matching other stock type whose Locale is
    ''' that name or "Default".
    ''' </summary>
    Public Function SubstituteTokens(ByVal sTokenedStr As String, ByVal sOtherName As String, ByVal sOther2Name As String, ByVal iStockTypeId As Integer) As String
        ' copy other name - in case needed in furture...
        msOtherName = sOtherName
        msOther2Name = sOther2Name

        ' substitute out first <O1> etc. (rare, but occurs for PL measures using LWE costs)
        sTokenedStr = sTokenedStr.Replace("<o1>", sOtherName).Replace("<o2>", sOther2Name).Replace("<O1>", sOtherName.ToUpper).Replace("<O2>", sOther2Name.ToUpper)

        ' he substitution of other names makes no sense if tokens not yet set up (may have NULL object reference to token table)...
        If Not mRsTokenTable Is Nothing Then
            With mRsTokenTable
                ' first, do all replacements for calculation id 2 (other name data
                .Filter = "CalculationId=2"
                If .BOF And .EOF = True Then
                    ' do nothing - skip to next filter...
                Else
                    .MoveFirst()
                End If
                While Not (.EOF)
                    Dim sToken As String = .Fields("Token").Value?.ToString()
                    Dim sReplaceString As String = .Fields("TextToSubstitute").Value?.ToString()
                    If Not String.IsNullOrEmpty(sToken) Then
                        sTokenedStr = sTokenedStr.Replace(sToken, sReplaceString)
                    End If
                    .MoveNext()
                End While

                ' now do all remaining replacements 
                .Filter = "CalculationId=3"
                If .BOF And .EOF = True Then
                    ' do nothing - skip to next filter...
                Else
                    .MoveFirst()
                End If
                While Not (.EOF)
                    Dim sToken As String = .Fields("Token").Value?.ToString()
                    If Not String.IsNullOrEmpty(sToken) Then
                        ' The remaining columns are read only for tokens that occur in the text.
                        If sTokenedStr.IndexOf(sToken) >= 0 Then
                            Dim bIsOther2 As Boolean = .Fields("IsOther2").Value
                            Dim smLocale As String = .Fields("Locale").Value?.ToString()
                            Dim sReplaceString As String = .Fields("TextToSubstitute").Value?.ToString()
                            ' Non-Other2 rows apply only to estOther and Other2 rows only to
                            ' estOther2; every other stock type, including 0, skips all
                            ' CalculationId 3 rows.
                            If iStockTypeId = EstStockType.estOther And Not bIsOther2 Then
                                If smLocale = msOtherName Or smLocale = "Default" Then
                                    sTokenedStr = sTokenedStr.Replace(sToken, sReplaceString)
                                End If
                            ElseIf iStockTypeId = EstStockType.estOther2 And bIsOther2 Then
                                If smLocale = msOther2Name Or smLocale = "Default" Then
                                    sTokenedStr = sTokenedStr.Replace(sToken, sReplaceString)
                                End If
                            Else
                                ' do nothing  for this stock type...
                            End If
                        End If
                    End If
                    .MoveNext()
                End While
            End With
        End If
        Return sTokenedStr
    End Function

    ''' <summary>
    ''' Runs GetSubstituteTokens for the locale and other names, keeps the rows as the token table
    ''' for SubstituteTokens, and warns when none come back. It also records the currency symbol
    ''' from the row whose first column is "$", then detaches the recordset from the connection.
    ''' </summary>
    Public Sub GetTokenExchangeTable(ByVal sLocaleId As String, ByVal sOtherName As String, ByVal sOther2Name As String)
        Dim mcmdGeneral As New ADODB.Command
        mcmdGeneral.ActiveConnection = ADOGlobalConn

        mcmdGeneral.CommandText = "GetSubstituteTokens"
        mcmdGeneral.CommandType = 4 'adCmdStoredProc

        mRsTokenTable = mcmdGeneral.Execute(, New Object() {sLocaleId, sOtherName, sOther2Name})
        mcmdGeneral = Nothing

        If mRsTokenTable.EOF Then
            MessageBox.Show("no substitution tokens", Application.ProductName)
        End If
        If Not mRsTokenTable Is Nothing Then
            With mRsTokenTable
                If .BOF And .EOF = True Then
                    ' do nothing - skip to next filter...
                Else
                    .MoveFirst()
                End If
                While Not (.EOF)
                    If (CStr(.Fields(0).Value) = "$") Then
                        ' The symbol is stored with one trailing space, matching the "$ " shape
                        ' that FixedFormat compares against.
                        GsCurrencySymbol = CStr((.Fields(1).Value)) & " "

                        ' Jumping to the last row makes the following MoveNext reach EOF, so the
                        ' scan stops at the first "$" row.
                        .MoveLast()
                    End If
                    .MoveNext()
                End While
            End With
        End If
        mRsTokenTable.ActiveConnection = Nothing
    End Sub

    ''' <summary>
    ''' Turns display-formatted text into saving-culture text with five decimals. It strips a
    ''' leading currency symbol (ByRef, so the caller's string changes too), parses with the display
    ''' culture, and treats a value in parentheses as negative. With symbol "$ ", "($ 1,234.5)"
    ''' becomes "-1234.50000".
    ''' </summary>
    Public Function FixedFormat(ByRef sInputStr As String) As String

        If sInputStr.Substring(0, Min(sInputStr.Length, 2)) = GsCurrencySymbol Then
            sInputStr = sInputStr.Substring(1).Trim
        End If
        ' The parenthesised form keeps the "(" and drops the symbol, so the next step sees
        ' "(1,234.5)".
        If sInputStr.Substring(0, Min(sInputStr.Length, 3)) = "(" + GsCurrencySymbol Then
            sInputStr = "(" + sInputStr.Substring(2).Trim
        End If

        Dim d As Double
        Dim sFreturn As String
        If Double.TryParse(sInputStr, NumberStyles.Number, ConstFormatProviderForDisplay, d) Then
            sFreturn = String.Format(ConstFormatProviderForSaving, "{0:0.00000}", d)
        Else
            ' NumberStyles.Number does not accept parentheses, so they are removed here and the
            ' value negated.
            If Double.TryParse(sInputStr.Replace("(", "").Replace(")", ""), NumberStyles.Number, ConstFormatProviderForDisplay, d) Then
                sFreturn = String.Format(ConstFormatProviderForSaving, "{0:0.00000}", d * -1)
            Else
                ' Text that is still not a number, such as a formula, has its separators swapped
                ' character by character. The placeholder keeps the two swaps apart: with display
                ' "," decimal and "." group, "=1.000,5*2" becomes "=1,000.5*2".
                sFreturn = sInputStr.Replace(ConstDecimalSeparatorForDisplay, "~<>~").Replace(ConstGroupSeparatorForDisplay, ConstGroupSeparatorForSaving).Replace("~<>~", ConstDecimalSeparatorForSaving)
            End If

        End If
        Return sFreturn
    End Function

    ''' <summary>
    ''' Normalises through GlobalObj.FixedFormat and parses with the saving culture; unreadable text
    ''' gives 0. It needs a constructed instance in GlobalObj.
    ''' </summary>
    Public Shared Function StringToDouble(ByRef sInputStr As String) As Double
        Return DoubleParse(GlobalObj.FixedFormat(sInputStr))
    End Function

    ''' <summary>
    ''' CInt rounds halves to the nearest even number, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Public Shared Function StringToInteger(ByRef sInputStr As String) As Integer
        Return CInt(StringToDouble(sInputStr))
    End Function

    ''' <summary>
    ''' Uses the ALLUSERSPROFILE variable as the fallback profile location.
    ''' </summary>
    Public Shared Function GetAppDataPath() As String
        Return GetAppDataPath("ALLUSERSPROFILE")
    End Function

    ''' <summary>
    ''' Chooses the application's folder under ProgramData, else under the given profile's
    ''' Application Data. A Dir lookup is tried first, then Directory.Exists; the path returned is
    ''' the last one tried, always ending in a backslash. When neither folder exists, an error box
    ''' is shown and the profile path is still returned. The Static flag shows the informational
    ''' notice at most once per process.
    ''' </summary>
    Public Shared Function GetAppDataPath(ByVal sProfile As String) As String
        Static GongTell As Boolean
        GetAppDataPath = String.Empty

        On Error GoTo MsgError

        GetAppDataPath = Environ$("PROGRAMDATA") & "\BrisaLin\"
        If Dir(GetAppDataPath, FileAttribute.Normal) = "" Then
            GetAppDataPath = Environ$(sProfile) & "\Application Data\BrisaLin\" 'sic plural
            If Dir(GetAppDataPath, FileAttribute.Normal) = "" Then
                GetAppDataPath = Environ$("PROGRAMDATA") & "\BrisaLin\"
                If Not Directory.Exists(GetAppDataPath) Then
                    GetAppDataPath = Environ$(sProfile) & "\Application Data\BrisaLin\" 'sic plural
                    If Not Directory.Exists(GetAppDataPath) Then
                        MessageBox.Show("No directory for application data:" + GetAppDataPath, Application.ProductName,
					MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Else
                        If GongTell = False Then
                            MessageBox.Show("Application directory: " + GetAppDataPath + Environment.NewLine + "was found but does not have the FileAttribute of Normal." + Environment.NewLine + "BrisaLin should still be able to function normally.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            GongTell = True
                        End If

                    End If
                Else
                    If GongTell = False Then
                        MessageBox.Show("Application directory: " + GetAppDataPath + Environment.NewLine + "was found but does not have the FileAttribute of Normal." + Environment.NewLine + "BrisaLin should still be able to function normally.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        GongTell = True
                    End If

                End If
            End If
        End If

        Exit Function
MsgError:
        ' On an unexpected error the result is an empty string, so callers that append a file name
        ' get a relative path.
        GetAppDataPath = ""
        MessageBox.Show(CStr(Err.Number) & ": Error in GetAppDataPath(). Error Description: " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Function

    ''' <summary>
    ''' Closes every cached recordset that is open (State 0 is adStateClosed) and clears all
    ''' references, including the connection and the progress and status bars. The connection itself
    ''' is not closed here. On Error Resume Next lets the remaining clean-up run when one close
    ''' fails.
    ''' </summary>
    Public Function UnloadAll()
        On Error Resume Next

        If Not mrsLocale Is Nothing Then
            If Not mrsLocale.State = 0 Then mrsLocale.Close()
        End If

        If Not mrsDynamicField Is Nothing Then
            If Not mrsDynamicField.State = 0 Then mrsDynamicField.Close()
        End If

        If Not mrsDynamicFieldYear Is Nothing Then
            If Not mrsDynamicFieldYear.State = 0 Then mrsDynamicFieldYear.Close()
        End If

        If Not mrsDynamicFieldDependancy Is Nothing Then
            If Not mrsDynamicFieldDependancy.State = 0 Then mrsDynamicFieldDependancy.Close()
        End If

        If Not mrsDynamicFieldMonth Is Nothing Then
            If Not mrsDynamicFieldMonth.State = 0 Then mrsDynamicFieldMonth.Close()
        End If

        If Not mRsTokenTable Is Nothing Then
            If Not mRsTokenTable.State = 0 Then mRsTokenTable.Close()
        End If

        If Not mrsHelpText Is Nothing Then
            If Not mrsHelpText.State = 0 Then mrsHelpText.Close()
        End If

        mobjADOGlobalConn = Nothing

        mrsLocale = Nothing
        mrsDynamicField = Nothing
        mrsDynamicFieldYear = Nothing
        mrsDynamicFieldDependancy = Nothing
        mrsDynamicFieldMonth = Nothing
        mRsTokenTable = Nothing

        mobjProgressBar = Nothing
        mobjStatusBar = Nothing

        mrsHelpText = Nothing
    End Function

    ''' <summary>
    ''' Wraps text at word boundaries: words are added with a trailing space, and once the running
    ''' line passes MAX_LENGTH it is emitted with a newline, so each emitted line is longer than 70
    ''' characters. With ten 9-letter words, the first line breaks after eight words (80 characters)
    ''' and the last two form a 20-character line.
    ''' </summary>
    Public Shared Function SplitToolTip(ByVal strOrig As String) As String
        Dim delimeter As Char = " "c
        Dim Delim As String = Environment.NewLine
        Dim str As String
        Dim strTemp As String = ""
        Dim strNewString As String = ""
        Dim Strings() As String = strOrig.Split(delimeter)
        For Each str In Strings
            strTemp = strTemp & str & delimeter
            If strTemp.Length > MAX_LENGTH Then
                strNewString = strNewString & strTemp & Delim
                strTemp = ""
            End If
        Next
        ' A leftover shorter than 8 characters is joined to the previous line by removing that
        ' line's 2-character newline; this needs at least one emitted line.
        If strTemp.Length < 8 Then strNewString = strNewString.Substring(0, strNewString.Length - 2)
        Return strNewString & strTemp
    End Function

    ''' <summary>
    ''' Appends without translating cell text.
    ''' </summary>
    Public Shared Sub LoadArray(ByVal arr As Object(,), ByRef flex As C1FlexGridClassic)
        LoadArray(arr, flex, False)
    End Sub

    ''' <summary>
    ''' The array is indexed (column, row): the second dimension gives the number of rows appended
    ''' after the grid's existing ones, and columns are widened but never reduced. An arr(2, 4)
    ''' added to a 1-row, 2-column grid gives 6 rows and 3 columns, with data in rows 1 to 5.
    ''' </summary>
    Public Shared Sub LoadArray(ByVal arr As Object(,), ByRef flex As C1FlexGridClassic, ByVal translateText As Boolean)
        If arr.Rank < 2 Then Throw New Exception("LoadArray needs at least a two-dimensional array.")
        Dim i_ As Integer = arr.GetUpperBound(1) + 1
        Dim i As Integer = arr.GetUpperBound(0) + 1

        Dim r As Integer = flex.Rows
        Dim c As Integer = flex.Cols

        flex.Rows = r + i_
        flex.Cols = Math.Max(c, i)

        For ii As Integer = 0 To i_ - 1
            For jj As Integer = 0 To i - 1
                If translateText Then
                    flex(r + ii, jj) = TranslationHelper.TranslateIfNecessary(arr(jj, ii).ToString())
                Else
                    flex(r + ii, jj) = arr(jj, ii)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Converts string entries in one column of a (column, row) array to Date using the exact
    ''' format and culture; Date values and empty strings are left as they are, and any other type
    ''' raises an exception.
    ''' </summary>
    Public Shared Sub FixDatesInArray(ByRef arr As Object(,), ByVal dateColumn As Integer, ByVal dateStringFormat As String, ByVal formatProvider As CultureInfo)
        Dim i_ As Integer = arr.GetUpperBound(1) + 1
        Dim dateType As Type = GetType(Date)
        Dim stringType As Type = GetType(String)

        For ii As Integer = 0 To i_ - 1
            Dim value As Object = arr(dateColumn, ii)
            Dim valueType As Type = value.GetType()
            If valueType IsNot dateType Then
                If valueType Is stringType Then
                    Dim stringValue As String = DirectCast(value, String)
                    If Not String.IsNullOrEmpty(stringValue) Then arr(dateColumn, ii) = Date.ParseExact(stringValue, dateStringFormat, formatProvider, DateTimeStyles.AllowWhiteSpaces)
                Else
                    Throw New Exception("Found an invalid date type of: " & valueType.ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies any array into a new array of A's element type with the same dimensions and lower
    ''' bounds, converting each element with Convert.ChangeType; for example an Object(,) of numbers
    ''' into String(,). Nothing returns Nothing, and every failure is rethrown as one generic
    ''' exception without the original as its inner exception.
    ''' </summary>
    Public Shared Function CastArray(Of A As Class)(ByVal srcArray As Array) As A
        Try
            If srcArray Is Nothing Then Return Nothing

            'Get the resulting array type
            Dim aType As Type = GetType(A)
            If Not aType.IsArray Then Throw New Exception("AIS-Exception. Array type is expected as parameter")

            'get the type of data items
            Dim itemType As Type = aType.GetElementType
            If itemType Is Nothing Then Throw New NullReferenceException("AIS-Exception. itemType for the array couldn't be resolved")

            'Collect array dimensions
            Dim dimLengths(srcArray.Rank - 1) As Integer
            Dim lBounds(srcArray.Rank - 1) As Integer
            Dim uBounds(srcArray.Rank - 1) As Integer
            For ii As Integer = 0 To srcArray.Rank - 1
                dimLengths(ii) = srcArray.GetLength(ii)
                lBounds(ii) = srcArray.GetLowerBound(ii)
                uBounds(ii) = srcArray.GetUpperBound(ii)
            Next

            'Create destination array
            Dim dstArray As Array = Array.CreateInstance(itemType, dimLengths, lBounds)

            'Create temp indexes for the calculations and decrement the last one, as long as that will be incremented first
            Dim indexes(dimLengths.Length - 1) As Integer
            Dim currPos As Integer
            Array.Copy(lBounds, indexes, lBounds.Length)
            currPos = dstArray.Rank - 1
            ' Pre-decrementing the last index makes the first CalculateIndexes call land exactly
            ' on the lower bounds.
            indexes(currPos) -= 1

            'Iterate all items updating the destination array
            currPos = CalculateIndexes(indexes, currPos, lBounds, uBounds)
            Do While currPos >= 0
                dstArray.SetValue(Convert.ChangeType(srcArray.GetValue(indexes), itemType), indexes)
                currPos = CalculateIndexes(indexes, currPos, lBounds, uBounds)
            Loop

            Return TryCast(dstArray, A)
        Catch ex As Exception
            Throw New Exception("AIS-Exception. Array casting is generating an exception")
        End Try
    End Function

    ''' <summary>
    ''' Advances the indexes like an odometer: the last dimension moves first and carries into
    ''' earlier ones when it passes its upper bound. With bounds 0..1 and 0..2, (0,2) becomes (1,0)
    ''' and returns 1; from (1,2) every dimension wraps and -1 is returned, which ends the copy
    ''' loop.
    ''' </summary>
    Private Shared Function CalculateIndexes(ByRef indexes As Integer(), ByVal pos As Integer, ByVal lBounds As Integer(), ByVal uBounds As Integer()) As Integer
        indexes(pos) += 1
        If indexes(pos) > uBounds(pos) Then
            indexes(pos) = lBounds(pos)
            pos -= 1
            If pos >= 0 Then
                pos = CalculateIndexes(indexes, pos, lBounds, uBounds)
                If pos >= 0 Then pos += 1
            End If
        End If
        Return pos
    End Function

    ''' <summary>
    ''' Hashes the file's contents and returns the MD5 digest as 32 lowercase hex characters; a
    ''' missing file raises its exception to the caller, as there is no handler here.
    ''' </summary>
    Public Shared Function MD5CalcFile(ByVal filepath As String) As String
        Using reader As New System.IO.FileStream(filepath, IO.FileMode.Open, IO.FileAccess.Read)
            Using md5 As New System.Security.Cryptography.MD5CryptoServiceProvider
                Dim hash() As Byte = md5.ComputeHash(reader)
                Return ByteArrayToString(hash)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Each byte becomes two uppercase hex digits, lowercased at the end: 0x0A gives "0a", and a
    ''' 16-byte hash gives 32 characters.
    ''' </summary>
    Private Shared Function ByteArrayToString(ByVal arrInput() As Byte) As String
        Dim sb As New System.Text.StringBuilder(arrInput.Length * 2)
        For ii As Integer = 0 To arrInput.Length - 1
            sb.Append(arrInput(ii).ToString("X2"))
        Next
        Return sb.ToString().ToLower
    End Function

#End Region


End Class
