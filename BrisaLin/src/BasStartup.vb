Imports ElriDor
Imports ElriDor.ClsGlobal
Imports ElriDor.TranslationHelper
Imports PelreNor.BasSync
Imports System.ComponentModel
Imports C1.C1Zip
Module BasStartup

    ''' <summary>
    ''' The second argument is declared as Integer so callers can pass 0, which FindWindow treats as
    ''' a null window title; only the class name is then matched.
    ''' </summary>
    Private Declare Function findWindow Lib "user32" Alias "FindWindowA" (ByVal lpclassname As String, ByVal lpwindowname As Integer) As Integer
    ''' <summary>
    ''' SendMessage is synchronous: it returns only after the target window has handled the message,
    ''' and the call's own result is discarded by DetectExcel.
    ''' </summary>
    Private Declare Function sendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wmsg As Integer, ByVal wparam As Integer, ByVal lparam As Integer) As Integer
    Public GbCancelLicense As Boolean
    ''' <summary>
    ''' Main creates this splash form only when ShowSplash is on, and every other Hide or Show call
    ''' in this module is guarded by the same setting.
    ''' </summary>
    Private objfrmsplash As FrmSplash
    Public Enum XlConsts
        cxlRangeAutoFormatSimple = -4154
        cxlToRight = -4161
        cxlToDown = -4121
    End Enum

    ''' <summary>
    ''' These values index the Double arrays that FillFarmOrYearArray fills and
    ''' FillFarmOrYearFieldsWithArray writes back. No member has the value 23, and eOtherName and
    ''' eOther2Name are not touched by either routine here.
    ''' </summary>
    Public Enum EArea As Integer
        eAreaDairyEF = 0
        eAreaDairyYG = 1
        eAreaDairyNE = 2
        eAreaSheepEF = 3
        eAreaSheepNE = 4
        eAreaBeef_EF = 5
        eAreaBeef_NE = 6
        eAreaOtherEF = 7
        eAreaOtherNE = 8
        eAreaOtherID = 9
        eAreaEFTotal = 10
        eAreaTotArea = 11
        eAreaDairyPR = 12
        eAreaSheepPR = 13
        eAreaBeef_PR = 14
        eAreaOtherPR = 15
        ''' <summary>
        ''' Dairy effective total. It is read from AreaDairy and may grow by the young-stock area
        ''' when FillFarmOrYearArray reconciles against AreaTotal.
        ''' </summary>
        eAreaDyEFTot = 16
        eAreaOpSttus = 17
        eAreaOther2EF = 18
        eAreaOther2NE = 19
        eAreaOther2ID = 20
        eAreaCropEF = 21
        eAreaCropNE = 22
        eAreaOther2PR = 24
        eAreaCropPR = 25
        eOtherName = 26
        eOther2Name = 27
        eAreaOtherProd1Meat = 28
        eAreaOtherProd1Fibr = 29
        eAreaOtherProd1Milk = 30
        eAreaOtherProd2Meat = 31
        eAreaOtherProd2Fibr = 32
        eAreaOtherProd2Milk = 33
        eAreaSheepBeefEF = 34
        eAreaSheepBeefNE = 35
        eAreaSheepBeefPercentEF = 36
        eAreaSheepBeefPercentNE = 37
        eAreaSheepBeefPR = 38
        ''' <summary>
        ''' Read from AreaDairyYoung; it is the amount FillFarmOrYearArray folds into eAreaDyEFTot
        ''' when the stored total differs from the computed one by exactly this amount.
        ''' </summary>
        eAreaDairyYGAdj = 39
        ''' <summary>
        ''' eLastAreaEnum has the same value as eAreaDairyYGAdj (39), so an array dimensioned to it
        ''' has room for every index listed above.
        ''' </summary>
        eLastAreaEnum = 39
    End Enum

    Private frmM As FrmMain
    ''' <summary>
    ''' Main and ConnectToDB use the backing field directly (window state, status bar, menus) before
    ''' any form is created in this module, so it must be assigned through this property before Main
    ''' runs.
    ''' </summary>
    Public Property MainForm As FrmMain
        Get
            Return frmM
        End Get

        Set(ByVal value As FrmMain)
            frmM = value
        End Set
    End Property

    ''' <summary>
    ''' Starts a hidden Access instance, opens either the configured database or the given path, and
    ''' rewrites Declare Function lines in its VBA project to add PtrSafe. On any error it logs and
    ''' returns whatever instance exists, so callers can get Nothing or an instance with no database
    ''' open.
    ''' </summary>
    Public Function AccessObject(Optional ByRef sdatabasepath As String = "") As Microsoft.Office.Interop.Access.Application

        Dim obj As Microsoft.Office.Interop.Access.Application = Nothing
        On Error GoTo PROC_ERR

        obj = New Microsoft.Office.Interop.Access.Application
        ' SysCmd returns the Access version as text; Val takes the leading number, so "11.0" gives
        ' 11. From that version on, automation security is set to low before the database opens,
        ' so its macros and code are not blocked by the security prompt.
        If Val(CStr(obj.SysCmd(Microsoft.Office.Interop.Access.AcSysCmdAction.acSysCmdAccessVer))) >= 11 Then 'Added to fix the 'programatic access macro' issue in Office 2007
            Dim dval = obj.Application.AutomationSecurity
            obj.Application.AutomationSecurity = Microsoft.Office.Core.MsoAutomationSecurity.msoAutomationSecurityLow
        End If
        ' An empty path means the configured database and its configured password; any other path
        ' is opened with the fixed password given in the call.
        If sdatabasepath = "" Then
            obj.OpenCurrentDatabase(UpgradeSupport.ElriDorclsGlobal_definst.Settings.Database.Trim(), False, UpgradeSupport.ElriDorclsGlobal_definst.Settings.AccessPassword.Trim())
        Else
            obj.OpenCurrentDatabase(sdatabasepath.Trim(), False, "YOUR_DATABASE_PASSWORD")
        End If

        ' Walks every component of the active VBA project, line by line (CodeModule lines are
        ' 1-based). Each line containing both "Declare" and "Function" but not "PtrSafe" is
        ' rewritten. For example, "Private Declare Function X Lib ..." becomes "Private Declare
        ' PtrSafe Function X Lib ...", which 64-bit VBA requires. Declare Sub lines are not
        ' matched, and Replace changes every "Declare" on the line.
        If Not (obj Is Nothing) Then
            Dim aComp As Microsoft.Vbe.Interop.VBComponent
            Dim i As Integer
            For Each aComp In obj.VBE.ActiveVBProject.VBComponents
                With aComp.CodeModule
                    For i = 1 To .CountOfLines
                        Dim l = .Lines(i, 1)
                        If l.Contains("Declare") And l.Contains("Function") Then
                            If Not l.Contains("PtrSafe") Then
                                aComp.CodeModule.ReplaceLine(i, l.Replace("Declare", "Declare PtrSafe"))
                            End If
                        End If
                    Next
                End With

            Next
        End If

        ' The instance stays hidden so automation runs without showing the Access window.
        obj.Visible = False

        ' The registry flag defaults to "1", so the check runs until it passes once. If the Access
        ' major version is 9 or lower, the notice is shown on every call. Any newer version stores
        ' "0" so the check is skipped from then on, and records a second flag.
        If CDbl(Val(GetSetting("BRISALIN", "Settings", "Office2000Warning", "1"))) = 1 Then
            If CDbl(Val(CStr(obj.SysCmd(Microsoft.Office.Interop.Access.AcSysCmdAction.acSysCmdAccessVer)))) <= 9 Then
                MessageBox.Show("If you are using Office 2000, please make sure you use a new database for importing. This means the freshly installed database that came with version 3.1.20 or later.." & vbCrLf & vbCrLf & "The reason for this is that Office 2000 can't open Office XP databases - and previous versions of BrisaLin operated on Office XP." & vbCrLf & vbCrLf & "The way to do this is to synchronise all present Farm Data, then go into the BrisaLin folder (in windows explorer) and rename the database 'BrisaLin.mdb' to 'BrisaLin_SAVE.mdb'. BrisaLin will then install a new database for you to import into.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            Else
                SaveSetting("BRISALIN", "Settings", "Office2000Warning", "0")
                SaveSetting("BRISALIN", "Settings", "OfficeXPInst", "1")
            End If
        End If

        AccessObject = obj
        Exit Function

' The error path logs the source and line, then still returns obj, which may be Nothing if the
' constructor failed or a live instance if a later step failed.
PROC_ERR:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & Erl() & "AccessObject" & vbCr & "Line Number: " & Erl, MsgBoxStyle.Critical)
        AccessObject = obj
        Exit Function

        Resume Next

    End Function

    ''' <summary>
    ''' Always starts a new Excel instance; if creation fails, the error path returns Nothing
    ''' without logging.
    ''' </summary>
    Public Function ExcelObject() As Microsoft.Office.Interop.Excel.Application

        Dim obj As Microsoft.Office.Interop.Excel.Application = Nothing

        On Error GoTo PROC_ERR

        obj = New Microsoft.Office.Interop.Excel.Application

        ExcelObject = obj

        Exit Function

PROC_ERR:

        ExcelObject = obj

        Exit Function

    End Function

    ''' <summary>
    ''' Copies the current row of the recordset into arrdata by EArea index, then derives the
    ''' effective and overall totals. The array needs an upper bound of at least 39. Area fields
    ''' tolerate Null, while the product, presence and status fields go through CDbl and raise on
    ''' Null, with no handler here. The row itself may be changed (AreaDairy), so the caller decides
    ''' whether to Update it.
    ''' </summary>
    Public Function FillFarmOrYearArray(ByRef adors As ADODB.Recordset, ByRef arrdata() As Double) As Boolean

        With adors
            ' Concatenating "" turns a Null field into "", and Val("") is 0, so missing areas read
            ' as 0. Values are rounded to one decimal, for example 12.345 becomes 12.3.
            arrdata(EArea.eAreaDairyYGAdj) = Math.Round(Val(.Fields("AreaDairyYoung").Value & ""), 1)

            arrdata(EArea.eAreaDyEFTot) = Math.Round(Val(.Fields("AreaDairy").Value & ""), 1)
            arrdata(EArea.eAreaDairyNE) = Math.Round(Val(.Fields("AreaDairyNonEffective").Value & ""), 1)

            arrdata(EArea.eAreaSheepBeefEF) = Math.Round(Val(.Fields("AreaSheepBeef").Value & ""), 1)
            arrdata(EArea.eAreaSheepBeefNE) = Math.Round(Val(.Fields("AreaSheepBeefNonEffective").Value & ""), 1)
            arrdata(EArea.eAreaSheepBeefPercentEF) = Math.Round(Val(.Fields("AreaSheepBeefPercent").Value & ""), 1)
            arrdata(EArea.eAreaSheepBeefPercentNE) = Math.Round(Val(.Fields("AreaSheepBeefNonEffectivePercent").Value & ""), 1)

            arrdata(EArea.eAreaSheepEF) = Math.Round(Val(.Fields("AreaSheep").Value & ""), 1)
            arrdata(EArea.eAreaSheepNE) = Math.Round(Val(.Fields("AreaSheepNonEffective").Value & ""), 1)

            arrdata(EArea.eAreaBeef_EF) = Math.Round(Val(.Fields("AreaBeef").Value & ""), 1)
            arrdata(EArea.eAreaBeef_NE) = Math.Round(Val(.Fields("AreaBeefNonEffective").Value & ""), 1)

            arrdata(EArea.eAreaOtherEF) = Math.Round(Val(.Fields("AreaOther").Value & ""), 1)
            arrdata(EArea.eAreaOtherNE) = Math.Round(Val(.Fields("AreaOtherNOnEffective").Value & ""), 1)
            arrdata(EArea.eAreaOtherID) = Math.Round(Val(.Fields("AreaOtherTypeID").Value & ""), 1)
            arrdata(EArea.eAreaOther2EF) = Math.Round(Val(.Fields("AreaOther2").Value & ""), 1)
            arrdata(EArea.eAreaOther2NE) = Math.Round(Val(.Fields("AreaOther2NOnEffective").Value & ""), 1)
            arrdata(EArea.eAreaOther2ID) = Math.Round(Val(.Fields("AreaOther2TypeID").Value & ""), 1)

            arrdata(EArea.eAreaCropEF) = Math.Round(Val(.Fields("AreaCrop").Value & ""), 1)
            arrdata(EArea.eAreaCropNE) = Math.Round(Val(.Fields("AreaCropNOnEffective").Value & ""), 1)

            ' Unlike the area fields above, these use CDbl on the raw value, so a Null here raises
            ' an error to the caller.
            arrdata(EArea.eAreaOtherProd1Meat) = CDbl(.Fields("OtherProd1Meat").Value)
            arrdata(EArea.eAreaOtherProd1Fibr) = CDbl(.Fields("OtherProd1Fibr").Value)
            arrdata(EArea.eAreaOtherProd1Milk) = CDbl(.Fields("OtherProd1Milk").Value)
            arrdata(EArea.eAreaOtherProd2Meat) = CDbl(.Fields("OtherProd2Meat").Value)
            arrdata(EArea.eAreaOtherProd2Fibr) = CDbl(.Fields("OtherProd2Fibr").Value)
            arrdata(EArea.eAreaOtherProd2Milk) = CDbl(.Fields("OtherProd2Milk").Value)

            arrdata(EArea.eAreaDairyPR) = CDbl(.Fields("DairyPresent").Value)
            arrdata(EArea.eAreaSheepBeefPR) = CDbl(.Fields("SheepBeefPresent").Value)
            arrdata(EArea.eAreaSheepPR) = CDbl(.Fields("SheepPresent").Value)
            arrdata(EArea.eAreaBeef_PR) = CDbl(.Fields("BeefPresent").Value)
            arrdata(EArea.eAreaOtherPR) = CDbl(.Fields("OtherPresent").Value)
            arrdata(EArea.eAreaOther2PR) = CDbl(.Fields("Other2Present").Value)
            arrdata(EArea.eAreaCropPR) = CDbl(.Fields("CropPresent").Value)

            ' Effective total = dairy + sheep + beef + other + other2 + crop effective areas. The
            ' combined sheep-beef fields are not part of it. For example, 100 + 20 + 5 + 0 + 0 + 0
            ' gives 125.0.
            arrdata(EArea.eAreaEFTotal) = Math.Round(arrdata(EArea.eAreaDyEFTot) + arrdata(EArea.eAreaSheepEF) + arrdata(EArea.eAreaBeef_EF) + arrdata(EArea.eAreaOtherEF) + arrdata(EArea.eAreaOther2EF) + arrdata(EArea.eAreaCropEF), 1)
            ' Overall total = effective total + the six non-effective areas. Continuing the
            ' example, 125 + 10 + 5 gives 140.0.
            arrdata(EArea.eAreaTotArea) = Math.Round(arrdata(EArea.eAreaEFTotal) + arrdata(EArea.eAreaDairyNE) + arrdata(EArea.eAreaSheepNE) + arrdata(EArea.eAreaBeef_NE) + arrdata(EArea.eAreaOther2NE) + arrdata(EArea.eAreaCropNE) + arrdata(EArea.eAreaOtherNE), 1)

            ' This is the total stored in the row, used only to detect whether the young-stock
            ' area was left out of AreaDairy.
            Dim sum_area_nes As Double = Math.Round(Val(.Fields("AreaTotal").Value), 1)
            ' Both sides go through the same format string, so they are compared as text at one
            ' decimal and tiny floating-point differences do not block the match. Example: stored
            ' 150.0, computed 140.0, young 10.0. The difference of 10.0 equals the young area, so
            ' dairy effective rises by 10 and the totals become 135 and 150.
            If sum_area_nes <> arrdata(EArea.eAreaTotArea) Then
                If (sum_area_nes - arrdata(EArea.eAreaTotArea)).ToString("{0:###0.0}") = arrdata(EArea.eAreaDairyYGAdj).ToString("{0:###0.0}") Then
                    arrdata(EArea.eAreaDyEFTot) += arrdata(EArea.eAreaDairyYGAdj)
                    ' The adjusted dairy figure is written back into the open row; it persists
                    ' only if the caller updates the recordset.
                    .Fields("AreaDairy").Value = arrdata(EArea.eAreaDyEFTot)
                    ' The totals are recomputed with the new dairy value; unlike the first pass,
                    ' these sums are not rounded.
                    arrdata(EArea.eAreaEFTotal) = arrdata(EArea.eAreaDyEFTot) + arrdata(EArea.eAreaSheepEF) + arrdata(EArea.eAreaBeef_EF) + arrdata(EArea.eAreaOtherEF) + arrdata(EArea.eAreaOther2EF) + arrdata(EArea.eAreaCropEF)
                    arrdata(EArea.eAreaTotArea) = arrdata(EArea.eAreaEFTotal) + arrdata(EArea.eAreaDairyNE) + arrdata(EArea.eAreaSheepNE) + arrdata(EArea.eAreaBeef_NE) + arrdata(EArea.eAreaOther2NE) + arrdata(EArea.eAreaCropNE) + arrdata(EArea.eAreaOtherNE)
                End If
            End If

            arrdata(EArea.eAreaOpSttus) = CDbl(.Fields("OperatorStatus").Value)
        End With

        Exit Function

    End Function

    ''' <summary>
    ''' Reverse of FillFarmOrYearArray: writes the array back into the current row's fields, without
    ''' rounding. AreaDairy receives the possibly adjusted dairy total, and AreaTotal receives
    ''' eAreaTotArea. eAreaEFTotal and eAreaOpSttus are not written, and the caller must call Update
    ''' to save.
    ''' </summary>
    Public Function FillFarmOrYearFieldsWithArray(ByRef adors As ADODB.Recordset, ByRef marrdata() As Double) As Boolean

        With adors

            .Fields("AreaDairy").Value = marrdata(EArea.eAreaDyEFTot)
            .Fields("AreaDairyYoung").Value = marrdata(EArea.eAreaDairyYGAdj)
            .Fields("AreaDairyNonEffective").Value = marrdata(EArea.eAreaDairyNE)

            .Fields("AreaSheepBeef").Value = marrdata(EArea.eAreaSheepBeefEF)
            .Fields("AreaSheepBeefNonEffective").Value = marrdata(EArea.eAreaSheepBeefNE)
            .Fields("AreaSheepBeefPercent").Value = marrdata(EArea.eAreaSheepBeefPercentEF)
            .Fields("AreaSheepBeefNonEffectivePercent").Value = marrdata(EArea.eAreaSheepBeefPercentNE)

            .Fields("AreaSheep").Value = marrdata(EArea.eAreaSheepEF)
            .Fields("AreaSheepNonEffective").Value = marrdata(EArea.eAreaSheepNE)

            .Fields("AreaBeef").Value = marrdata(EArea.eAreaBeef_EF)
            .Fields("AreaBeefNonEffective").Value = marrdata(EArea.eAreaBeef_NE)

            .Fields("AreaOther").Value = marrdata(EArea.eAreaOtherEF)
            .Fields("AreaOtherNOnEffective").Value = marrdata(EArea.eAreaOtherNE)
            .Fields("AreaOtherTypeID").Value = marrdata(EArea.eAreaOtherID)
            .Fields("AreaOther2").Value = marrdata(EArea.eAreaOther2EF)
            .Fields("AreaOther2NOnEffective").Value = marrdata(EArea.eAreaOther2NE)
            .Fields("AreaOther2TypeID").Value = marrdata(EArea.eAreaOther2ID)

            .Fields("AreaCrop").Value = marrdata(EArea.eAreaCropEF)
            .Fields("AreaCropNOnEffective").Value = marrdata(EArea.eAreaCropNE)

            .Fields("DairyPresent").Value = marrdata(EArea.eAreaDairyPR)
            .Fields("SheepBeefPresent").Value = marrdata(EArea.eAreaSheepBeefPR)
            .Fields("SheepPresent").Value = marrdata(EArea.eAreaSheepPR)
            .Fields("BeefPresent").Value = marrdata(EArea.eAreaBeef_PR)
            .Fields("OtherPresent").Value = marrdata(EArea.eAreaOtherPR)
            .Fields("Other2Present").Value = marrdata(EArea.eAreaOther2PR)
            .Fields("CropPresent").Value = marrdata(EArea.eAreaCropPR)

            .Fields("OtherProd1Meat").Value = marrdata(EArea.eAreaOtherProd1Meat)
            .Fields("OtherProd1Fibr").Value = marrdata(EArea.eAreaOtherProd1Fibr)
            .Fields("OtherProd1Milk").Value = marrdata(EArea.eAreaOtherProd1Milk)
            .Fields("OtherProd2Meat").Value = marrdata(EArea.eAreaOtherProd2Meat)
            .Fields("OtherProd2Fibr").Value = marrdata(EArea.eAreaOtherProd2Fibr)
            .Fields("OtherProd2Milk").Value = marrdata(EArea.eAreaOtherProd2Milk)

            .Fields("AreaTotal").Value = marrdata(EArea.eAreaTotArea)

        End With

        Exit Function

    End Function

    ''' <summary>
    ''' Reuses a running Excel instance if one is registered, otherwise starts a new one. On Error
    ''' Resume Next covers the whole body, so later failures are skipped rather than routed to the
    ''' error label.
    ''' </summary>
    Public Function GetExcel() As Microsoft.Office.Interop.Excel.Application

        Dim xlapp As Microsoft.Office.Interop.Excel.Application = Nothing

        On Error Resume Next

        ' GetActiveObject raises when no Excel instance is in the running object table; Resume
        ' Next turns that into a non-zero Err.Number, tested below.
        xlapp = Runtime.InteropServices.Marshal.GetActiveObject("Excel.Application")

        If Err.Number <> 0 Then
            Err.Clear()
            xlapp = New Microsoft.Office.Interop.Excel.Application

        End If

        ' Runs after xlapp is obtained, so a newly started instance's main window can already be
        ' found.
        DetectExcel()

        GetExcel = xlapp
        Exit Function

PROC_ERR:
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & Erl() & "GetExcel" & vbCr & "Line Number: " & Erl, MsgBoxStyle.Critical)
        Exit Function
        Resume Next

    End Function

    ''' <summary>
    ''' Looks for a top-level window of class XLMAIN and, if one exists, sends it message 1042 with
    ''' both parameters zero. When no window matches it returns without doing anything.
    ''' </summary>
    Sub DetectExcel()

        On Error GoTo PROC_ERR


        Dim hwnd As Integer
        Dim m As String

        m = "XLMAIN"
        ' FindWindow returns 0 when no window of that class exists, which is the early-exit case
        ' below.
        hwnd = findWindow(m, 0)
        If hwnd = 0 Then
            Exit Sub
        End If
        sendMessage(hwnd, 1042, 0, 0)

        Exit Sub
PROC_ERR:
        ' Without user32 (not Windows) there is no Excel window to find.
        If TypeOf Err.GetException() Is TypeLoadException Then Exit Sub
        RecordError(Err.Description & vbCr & vbCr & "Source: " & Err.Source & Erl() & "DetectExcel" & vbCr & "Line Number: " & Erl, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next

    End Sub


    ''' <summary>
    ''' Startup sequence. In order it: records application info, enforces a single instance, reads
    ''' command-line switches, wires the global status and progress bars, unpacks default grids,
    ''' connects to and cleans the local database, loads static and dynamic data, starts the
    ''' background update check, removes four report files and shows the main menu. Any error after
    ''' a step skips the remaining steps and falls to NormalExit, after logging.
    ''' </summary>
    Sub Main()
        On Error GoTo PROC_ERR

        Dim strAlreadyRunningProgName As String = ""

        Cursor.Current = Cursors.WaitCursor

        ' These globals are set first because the instance check and the rest of startup read
        ' AppTitle and GsCommand from them.
        UpgradeSupport.ElriDorclsGlobal_definst.AppPath = My.Application.Info.DirectoryPath
        UpgradeSupport.ElriDorclsGlobal_definst.AppTitle = My.Application.Info.Title
        UpgradeSupport.ElriDorclsGlobal_definst.GsCommand = Command()

        'check to see if there is already an instance of this program running
        Dim processes() As Process = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)
        ' Another instance is assumed when more than one process has this name and the first one
        ' listed did not start at the same moment as this one. Only entries 0 and 1 are considered
        ' when choosing which process to kill.
        If processes.Length > 1 And (Process.GetCurrentProcess.StartTime <> processes(0).StartTime) Then

            strAlreadyRunningProgName = UpgradeSupport.ElriDorclsGlobal_definst.AppTitle
            ' AppTitle gets a leading dot, while the message below uses the unchanged title saved
            ' in strAlreadyRunningProgName.
            UpgradeSupport.ElriDorclsGlobal_definst.AppTitle = "." & UpgradeSupport.ElriDorclsGlobal_definst.AppTitle

            ' The default button is No, so pressing Enter closes only this instance. Either way
            ' this instance ends with Environment.Exit(0).
            If MessageBox.Show(String.Format(TranslateIfNecessaryFallback("Another instance of {0} is already running."), strAlreadyRunningProgName) & vbCr & vbCr _
                               & TranslateIfNecessaryFallback("Only one instance may be run at one time - this instance will close.") & vbCr & vbCr _
                               & TranslateIfNecessaryFallback("Do you want the other instance to close as well?"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                'Other process is 0 if this one is 1 and vice versa
                If Process.GetCurrentProcess.Id = processes(0).Id Then
                    processes(1).Kill()
                Else
                    processes(0).Kill()
                End If
            End If
            'Kill this process
            Environment.Exit(0)

        End If


        Dim bcmdlineoptdev As Boolean

        ' Matching ignores case and position, so any ".xml" on the command line (for example
        ' setup.xml) counts. The flag later suppresses the Refresh Static Data prompt.
        If UpgradeSupport.ElriDorclsGlobal_definst.GsCommand.ToUpper.IndexOf(".XML") >= 0 Then
            frmM.WindowState = FormWindowState.Normal
            bcmdlineoptdev = True
        End If

        ' LockDown counts unfinished synchronise attempts. Any value above 0 shows this warning
        ' and later stops the main menu's Show call.
        If UpgradeSupport.ElriDorclsGlobal_definst.Settings.LockDown > 0 Then
            MessageBox.Show(String.Format(TranslateIfNecessaryFallback("Synchronise Attempts = {0}"), UpgradeSupport.ElriDorclsGlobal_definst.Settings.LockDown) & vbCrLf & _
                            TranslateIfNecessaryFallback("A previous Synchronise is incomplete !") & vbCr & vbCr & _
                            TranslateIfNecessaryFallback("NB: All data entry/viewing will be restricted until a successful Synchronise is made."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

        End If

        ' Library code reports progress through these globals, so they must point at the main
        ' form's controls before the database and static data load.
        UpgradeSupport.ElriDorclsGlobal_definst.StatusBar = frmM.SbStatusBar
        UpgradeSupport.ElriDorclsGlobal_definst.ProgressBar = frmM.ProgressBar1

        'Extract the Default grids IF necessary. Another way of de-coupling.
        If IO.Directory.GetFiles(GetAppDataPath() & "Grids\", "*.xml", IO.SearchOption.TopDirectoryOnly).Length = 0 Then
            If IO.File.Exists(GetAppDataPath() & "Grids\DefaultGrids.zip") Then
                Dim zipFile As New C1.C1Zip.C1ZipFile
                zipFile.Open(GetAppDataPath() & "Grids\DefaultGrids.zip")
                For Each entry In zipFile.Entries
                    zipFile.Entries.Extract(entry.FileName)
                Next
            End If

        End If

        ' With the splash on, it is shown and repainted at once so it appears before the slow
        ' connection steps; without it, the main form is brought forward instead. The main form
        ' becomes visible in both cases.
        If UpgradeSupport.ElriDorclsGlobal_definst.Settings.ShowSplash Then
            objfrmsplash = New FrmSplash()

            objfrmsplash.Activate()
            objfrmsplash.Visible = True

            objfrmsplash.Refresh()
        Else
            frmM.Activate()
        End If
        frmM.Visible = True

        Cursor.Current = Cursors.WaitCursor

        frmM.SbStatusBar.Items(0).Text = TranslateIfNecessaryFallback("Connecting to local database...")
        frmM.SbStatusBar.Refresh()

        Dim bMessageShown As Boolean
        ' The first argument is True when the command line contains the development token, which
        ' stops ConnectToDB from forcing the server setting. bMessageShown comes back True when
        ' ConnectToDB has already told the user why it failed, so the generic message appears only
        ' otherwise. Any failure ends the process.
        If ConnectToDB(UpgradeSupport.ElriDorclsGlobal_definst.GsCommand.Contains("BrisaLinDev"), bMessageShown) = False Then
            If UpgradeSupport.ElriDorclsGlobal_definst.Settings.ShowSplash Then
                objfrmsplash.Hide()
            End If
            If Not bMessageShown Then
                MessageBox.Show(TranslateIfNecessaryFallback("Could Not connect to the local database"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If
            Environment.Exit(0)
        End If

        ' ConnectToDB can return with the global connection closed; it is reopened here before the
        ' query below.
        If UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.State = ADODB.ObjectStateEnum.adStateClosed Then
            UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.Open()
        End If

        ' This runs a saved Access query by name. A Jet "Invalid SQL statement" error from this
        ' kind of call is the case that PROC_ERR handles with the Administrator hint.
        UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.Execute("qryDeleteDuplicatesInDFY")

        frmM.InitialResize()

        frmM.SbStatusBar.Items(0).Text = TranslateIfNecessaryFallback("Loading static data into memory")
        frmM.SbStatusBar.Refresh()

        ' Static data is loaded only after the connection is open and duplicates are removed, and
        ' before the dynamic field structures are built on the next step.
        UpgradeSupport.ElriDorclsGlobal_definst.LoadStaticData()

        frmM.SbStatusBar.Items(0).Text = TranslateIfNecessaryFallback("Building BrisaLin data structures")
        frmM.SbStatusBar.Refresh()

        'Load Dynamic Field Data structures
        BuildDynamicFieldDataStructures()

        If UpgradeSupport.ElriDorclsGlobal_definst.Settings.ShowSplash Then
            objfrmsplash.Hide()
            frmM.Activate()
        End If

        ' The check runs only when enabled and at least 7 days have passed since the last recorded
        ' check; for example, a check made on day 1 allows the next one from day 8. The date is
        ' stored only when the worker reports progress, so a run that fails to download is retried
        ' at the next start.
        If UpgradeSupport.ElriDorclsGlobal_definst.Settings.CheckForUpdates Then
            If UpgradeSupport.ElriDorclsGlobal_definst.Settings.LastCheckForUpdate.AddDays(7) <= Now Then
                backgroundDownloader = New BackgroundWorker
                backgroundDownloader.WorkerReportsProgress = True
                backgroundDownloader.WorkerSupportsCancellation = True
                backgroundDownloader.RunWorkerAsync()
            End If
        End If

        ' These four report files are deleted on every start whenever they exist in the DotReports
        ' folder; a missing file is simply skipped.
        Dim projectPath As String = Application.StartupPath & "\DotReports\2447-ARG - 2019 Argentina.rdr"
        If IO.File.Exists(projectPath) Then
            IO.File.Delete(projectPath)
        End If

        projectPath = Application.StartupPath & "\DotReports\2447-URU - 2019 Uruguay.rdr"
        If IO.File.Exists(projectPath) Then
            IO.File.Delete(projectPath)
        End If
        projectPath = Application.StartupPath & "\DotReports\2447-URU - 2020 Uruguay.rdr"
        If IO.File.Exists(projectPath) Then
            IO.File.Delete(projectPath)
        End If

        projectPath = Application.StartupPath & "\DotReports\2447-URU - 2021 Uruguay.rdr"
        If IO.File.Exists(projectPath) Then
            IO.File.Delete(projectPath)
        End If

        ' Setting Visible from ShowMainMenu already displays the menu form when that setting is
        ' on; the Show call below also requires LockDown to be 0.
        Dim frmFrmMainMenu As FrmMainMenu = FrmMainMenu

        FrmMainMenu.Visible = UpgradeSupport.ElriDorclsGlobal_definst.Settings.ShowMainMenu
        If FrmMainMenu.Visible Then
            FrmMainMenu.Refresh()
        End If
        If UpgradeSupport.ElriDorclsGlobal_definst.Settings.ShowMainMenu Then
            If UpgradeSupport.ElriDorclsGlobal_definst.Settings.LockDown = 0 Then FrmMainMenu.Show()
        End If

        ' The Refresh Static Data prompt appears only when it is due, debug mode is off and no
        ' .xml switch was given. Yes runs the main form's menu handler directly with an empty
        ' sender.
        If UpgradeSupport.ElriDorclsGlobal_definst.Settings.RefreshStaticDue And Not UpgradeSupport.ElriDorclsGlobal_definst.Settings.DebugMode Then
            If bcmdlineoptdev = False Then
                If MessageBox.Show(TranslateIfNecessary("You have a 'Refresh Static Data' download due. This provides the latest Layout and Format for BrisaLin.") & _
                                   vbCrLf & TranslateIfNecessary("Do you want to connect and do this now?"), _
                                   Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    frmM.MnuFileStatic_Click(Nothing, New System.EventArgs())
                End If
            End If
        End If

' Both the normal path and the error handler end here, so the status bar reads Ready and the
' cursor is restored even after a logged error.
NormalExit:
        frmM.SbStatusBar.Items(0).Text = TranslateIfNecessary("Ready")
        frmM.SbStatusBar.Refresh()

        Cursor.Current = Cursors.Default

        frmM.Activate()

        Exit Sub
' An error in any startup step lands here; the splash is hidden first so the error dialog is not
' covered.
PROC_ERR:
        Cursor.Current = Cursors.Default
        If UpgradeSupport.ElriDorclsGlobal_definst.Settings.ShowSplash Then
            objfrmsplash.Hide()
        End If
        ' This exact Jet message gets an added hint about running as Administrator and ends the
        ' process. Any other error is logged, and startup continues at NormalExit, skipping the
        ' remaining steps.
        If Err.Description = "Invalid SQL statement; expected 'DELETE', 'INSERT', 'PROCEDURE', 'SELECT', or 'UPDATE'." Then
            RecordError("Main: " & Err.Description & Environment.NewLine & "Source: " & Err.Source & Erl() & " Error line:" & Erl() & Environment.NewLine & Environment.NewLine & _
                        "This error could have been caused by not running BrisaLin as Administrator. Please try running BrisaLin as Administrator by right-clicking BrisaLin's shortcut and selecting ""Run as Administrator"" or by turning off UAC if you are running Windows Vista or above.", MsgBoxStyle.Critical)
            Environment.Exit(0)
        End If

        RecordError("Main: " & Err.Description & Environment.NewLine & "Source: " & Err.Source & Erl() & " Error line:" & Erl(), MsgBoxStyle.Critical)
        GoTo NormalExit
        Resume Next

    End Sub

    ''' <summary>
    ''' Splits GsCommand into arguments at spaces and tabs, treating text inside double quotes as
    ''' one argument and dropping the quote marks. Arguments start at index 1, and index 0 stays
    ''' Nothing. Example: a "b c" d gives (1)="a", (2)="b c", (3)="d" in an array of length 4. An
    ''' empty command line gives an array of length 1.
    ''' </summary>
    Public Function GetCommandLine(Optional ByRef maxargs As Integer = 10) As String()
        Dim s As String = ""
        ' New String(maxargs) {} has an upper bound of maxargs, so indexes 1 to maxargs can hold
        ' arguments.
        Dim cmdargs() As String = New String(maxargs) {}

        Dim args As Integer = 0
        Dim inarg As Boolean = False
        Dim cmdline As String = UpgradeSupport.ElriDorclsGlobal_definst.GsCommand
        Dim cmdlength As Integer = cmdline.Length
        Dim inquote As Boolean = False

        For position As Integer = 1 To cmdlength
            ' Loop positions are 1-based while Substring is 0-based, hence position - 1.
            s = cmdline.Substring(position - 1, 1)

            ' Handle quote mark
            If s = """" Then
                ' A quote toggles quoted mode and is replaced by "", so it adds no character. A
                ' pair of quotes "" still opens an argument and yields an empty-string entry.
                inquote = Not inquote
                s = ""
            End If

            ' If in quote, this is a normal character
            If inquote Or s <> " " And s <> vbTab Then
                If Not inarg Then
                    ' Not in an argument, but found a new character
                    ' Start a new argument
                    If args = maxargs Then Exit For
                    args += 1
                    inarg = True
                End If
                ' Add character to argument
                cmdargs(args) &= s
            Else
                inarg = False
            End If
        Next
        ' The array is trimmed to the number of arguments found; index 0 is kept.
        ReDim Preserve cmdargs(args)
        Return cmdargs
    End Function

    ''' <summary>
    ''' Opens the global ADO connection to the local Jet database. It resolves the path (setting,
    ''' then the default app-data path, then a file dialog), clears a stale lock file, checks the
    ''' schema version, forces the server setting and adds the AreaScalar column when needed. It
    ''' returns True only on reaching the end of the success path. bhush is set True when the user
    ''' has already been told why it stopped, so the caller can skip its own message.
    ''' </summary>
    Public Function ConnectToDB(ByRef bcmdlineoptdev As Boolean, Optional ByRef bhush As Boolean = False) As Boolean
        On Error GoTo PROC_ERR
        Dim rs As ADODB.Recordset
        Dim SDatabaseName As String
        Dim cmd As ADODB.Command
        Dim retVal As DialogResult

        Dim txtOldCursor As System.Windows.Forms.Cursor = Cursor.Current
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' bhush is cleared on entry so a value left by an earlier call cannot hide a failure
        ' message.
        bhush = False

        cmd = New ADODB.Command
        With UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' The database password is carried as an extended property appended to the provider
            ' string, so it takes effect when Open is called below.
            .Provider = "Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=" & UpgradeSupport.ElriDorclsGlobal_definst.Settings.AccessPassword

            SDatabaseName = UpgradeSupport.ElriDorclsGlobal_definst.Settings.Database

            ' Dir returns "" for a missing file, so both an empty setting and a stale path fall
            ' back to the default database location.
            If SDatabaseName = "" Then SDatabaseName = GetAppDataPath() & "Database\BrisaLin.mdb"
            If Dir(SDatabaseName.Trim, FileAttribute.Normal) = "" Then
                SDatabaseName = GetAppDataPath() & "Database\BrisaLin.mdb"
            End If

            ' If even the default file is missing, the user picks one. findDatabase ends the
            ' process when nothing valid is chosen, so the path stored here exists.
            If Dir(SDatabaseName.Trim, FileAttribute.Normal) = "" Then
                If UpgradeSupport.ElriDorclsGlobal_definst.Settings.ShowSplash Then
                    objfrmsplash.Hide()
                End If
                MessageBox.Show(String.Format(TranslateIfNecessaryFallback("Cannot find database: {0}"), SDatabaseName), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                SDatabaseName = findDatabase()
                UpgradeSupport.ElriDorclsGlobal_definst.Settings.Database = SDatabaseName
                If UpgradeSupport.ElriDorclsGlobal_definst.Settings.ShowSplash Then
                    objfrmsplash.Show()
                End If
            End If

            ' Outside debug mode, a .ldb file beside the .mdb (for example Farm.mdb and Farm.ldb)
            ' is treated as a lock. Deleting it fails while another process holds it open, so a
            ' lock file that is still present after the delete attempt ends the program.
            If Not UpgradeSupport.ElriDorclsGlobal_definst.Settings.DebugMode Then

                Application.DoEvents()
                If Dir(SDatabaseName.Trim.Replace(".mdb", ".ldb"), FileAttribute.Normal) <> "" Then
                    Application.DoEvents()
                    'Delete the ldb file.

                    On Error Resume Next
                    IO.File.Delete(SDatabaseName.Replace(".mdb", ".ldb"))
                    If Dir(SDatabaseName.Trim.Replace(".mdb", ".ldb"), FileAttribute.Normal) <> "" Then
                        If UpgradeSupport.ElriDorclsGlobal_definst.Settings.ShowSplash Then
                            objfrmsplash.Hide()
                        End If
                        MessageBox.Show(String.Format(TranslateIfNecessaryFallback("BrisaLin can't open database [{0}] while another user has it open."), SDatabaseName), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Environment.Exit(0)
                    End If
                    On Error GoTo PROC_ERR
                End If
            End If
            frmM.SbStatusBar.Items(0).Text = TranslateIfNecessaryFallback("Connecting to Access database...")
            frmM.SbStatusBar.Refresh()
            .Open(SDatabaseName)

            ' The resolved path is saved so the next start finds the database without falling back
            ' or prompting.
            UpgradeSupport.ElriDorclsGlobal_definst.Settings.Database = SDatabaseName
            UpgradeSupport.ElriDorclsGlobal_definst.Settings.Save()

        End With
        ' Only the newest row of the Version table, by highest ID, is used as the database
        ' version.
        cmd.CommandText = "Select Top 1 * From [Version] Order By ID DESC"
        cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        cmd.ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
        rs = New ADODB.Recordset
        rs.Open(cmd)

        ' Each dotted part is compared as an integer, so leading zeros do not matter. With the
        ' minimum 5.03.08 (5, 3, 8), a database at 5, 2, 10 needs an update because its second
        ' part 2 is below 3. A database at 5, 3, 8 or higher does not. Or does not short-circuit,
        ' so both versions need at least three numeric parts, or the error handler runs.
        Dim minVersion = minimumDatabaseVersion.Split("."c)
        Dim dbVersion = CStr(rs.Fields("Version").Value & "").Trim
        Dim dbVersion_split = dbVersion.Split("."c)
        Dim bneedtoupdate = (CInt(minVersion(0)) > CInt(dbVersion_split(0)) _
                              Or (CInt(minVersion(0)) = CInt(dbVersion_split(0)) And CInt(minVersion(1)) > CInt(dbVersion_split(1))) _
                              Or (CInt(minVersion(0)) = CInt(dbVersion_split(0)) And CInt(minVersion(1)) = CInt(dbVersion_split(1)) And CInt(minVersion(2)) > CInt(dbVersion_split(2))))
        If bneedtoupdate Then


            If UpgradeSupport.ElriDorclsGlobal_definst.Settings.ShowSplash Then
                objfrmsplash.Hide()
            End If
            ' With AutoUpg on the command line no dialog appears and the choice is taken as No.
            If UpgradeSupport.ElriDorclsGlobal_definst.GsCommand.Contains("AutoUpg") Then
                retVal = DialogResult.No
            Else
                retVal = MessageBox.Show(TranslateIfNecessaryFallback("Your Database is not compatable with this release of BrisaLin. Please wait while we upgrade database...") & vbCrLf & TranslateIfNecessaryFallback("You will have to restart BrisaLin after the update. Click 'NO' to ignore version warning, or Cancel to quit."), Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
            ' Yes closes the recordset and connection, then runs the updater. After a successful
            ' update, a static-data refresh is flagged and the function exits returning False, so
            ' Main ends without a further message. If the update fails, connecting continues.
            If retVal = DialogResult.Yes Then
                rs.Close()
                If UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn Is Nothing = False Then
                    UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.Close()
                End If

                If runUpdater() = True Then
                    MessageBox.Show(TranslateIfNecessaryFallback("Successful Upgrade - The program will end now.") & vbCrLf & TranslateIfNecessaryFallback("Please restart BrisaLin and click 'Yes' when prompted to update Static Data."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    UpgradeSupport.ElriDorclsGlobal_definst.Settings.RefreshStaticDue = True
                    UpgradeSupport.ElriDorclsGlobal_definst.Settings.Save()
                    bhush = True
                    GoTo Normalexit
                Else
                    frmM.Activate()
                    MessageBox.Show(TranslateIfNecessaryFallback("Update facility failed. Please contact support at support@farmsoftware.example"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
                End If
            ElseIf retVal = DialogResult.No Then
                If UpgradeSupport.ElriDorclsGlobal_definst.Settings.DebugMode Or UpgradeSupport.ElriDorclsGlobal_definst.GsCommand.Contains("AutoUpg") Then
                    If MessageBox.Show("Upgrade version number", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn.Execute("Update [Version] Set Version = '" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision & "'")
                    End If
                End If
            Else
                bhush = True
                GoTo Normalexit
            End If

            ' The splash is shown again only if it still exists; IsDisposed guards against a form
            ' that was closed while the dialogs were up.
            If UpgradeSupport.ElriDorclsGlobal_definst.Settings.ShowSplash AndAlso objfrmsplash.IsDisposed = False Then
                objfrmsplash.Show()
            End If
        End If
        With UpgradeSupport.ElriDorclsGlobal_definst.Settings
            If .DebugMode Then
                frmM.Text = frmM.Text
            End If

            ' The comparison ignores case. Any other server name is replaced by the fixed one and
            ' saved, unless the development flag was passed in, in which case the configured
            ' server is kept.
            If .Server.ToLower <> "farmsync.example" Then
                If bcmdlineoptdev Then
                Else
                    .Server = "FarmSync.Example"                'Forcing the the server
                    .Save()
                End If
            End If
            ' Status bar panel 1 shows the database version and path, and panel 2 shows the server
            ' in use.
            frmM.SbStatusBar.Items(1).Text = "Database v." & (rs.Fields("Version").Value & "").Trim & " " & SDatabaseName
            frmM.SbStatusBar.Items(2).Text = .Server
            frmM.SbStatusBar.Refresh()

            frmM.MnuViewMainMenu.Checked = True
            frmM.MnuViewHelpTips.Checked = .ShowHelpText
        End With
        ' This schema step runs on every connection: ADOX lists the DynamicField columns, and a
        ' Double column AreaScalar is added only if no column already has that name.
        Dim catalog As New ADOX.Catalog
        catalog.ActiveConnection = UpgradeSupport.ElriDorclsGlobal_definst.ADOGlobalConn
        catalog.Tables.Refresh()
        If catalog.Tables("DynamicField") IsNot Nothing Then
            With catalog.Tables("DynamicField")

                Dim ascolexist As Boolean = False
                For cIndex = 0 To .Columns.Count - 1

                    If .Columns.Item(cIndex).Name = "AreaScalar" Then
                        ascolexist = True
                        Exit For
                    End If
                Next

                If ascolexist = False Then
                    .Columns.Append("AreaScalar", ADOX.DataTypeEnum.adDouble)
                End If
            End With
        End If


        rs.Close()

        ' Only this line sets True; every early GoTo Normalexit leaves the function returning
        ' False.
        ConnectToDB = True '< Return true to indicate success

' Shared exit for success, early return and error paths. It restores the cursor captured on entry.
Normalexit:
        rs = Nothing
        Cursor.Current = txtOldCursor

        Exit Function
' The splash is hidden before any dialog so error and upgrade prompts stay visible.
PROC_ERR:
        Cursor.Current = Cursors.Default
        If UpgradeSupport.ElriDorclsGlobal_definst.Settings.ShowSplash Then
            objfrmsplash.Hide()
        End If
        ' A Jet password rejection is treated as a database from an older release and the updater
        ' is offered. Whatever the user picks, the function returns False. bhush is set only after
        ' a successful upgrade, so in the other cases Main also shows its generic connection
        ' message.
        If Err.Description = "Not a valid password." Then

            Dim result = MessageBox.Show(TranslateIfNecessaryFallback("Your Database is not compatable with this release of BrisaLin. Please wait while we upgrade database..."), Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            If result = DialogResult.OK Then
                If runUpdater() = True Then
                    MessageBox.Show(TranslateIfNecessaryFallback("Successful Upgrade - The program will end now.") & vbCrLf & TranslateIfNecessaryFallback("Please restart BrisaLin and click 'Yes' when prompted to update Static Data."), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    UpgradeSupport.ElriDorclsGlobal_definst.Settings.RefreshStaticDue = True
                    UpgradeSupport.ElriDorclsGlobal_definst.Settings.Save()
                    bhush = True
                    GoTo Normalexit
                Else
                    MessageBox.Show(TranslateIfNecessaryFallback("Update facility failed. Please contact support at support@farmsoftware.example"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
                End If
                GoTo Normalexit
            Else

                GoTo Normalexit
            End If

        Else
            RecordError(Err.Description & vbCrLf & _
                         "Source: " & Err.Source & Erl() & vbCrLf & _
                        "Module: Startup", MsgBoxStyle.Critical)
        End If

        GoTo Normalexit
        Resume Next
    End Function


    ''' <summary>
    ''' Shows an .mdb file dialog, starting at C:\ when the default database is missing and at the
    ''' default database otherwise. It ends the whole process if the dialog returns nothing or a
    ''' file that does not exist. It returns String.Empty only when the error handler runs.
    ''' </summary>
    Private Function findDatabase() As String
        findDatabase = String.Empty
        On Error GoTo PROC_ERR
        If Dir(GetAppDataPath() & "Database\\brisaLin.mdb", FileAttribute.Normal) = "" Then
            findDatabase = ElriDor.ClsGlobal.OpenDialog("Microsoft Access Databases (*.mdb)|*.mdb", "Find Database", "C:\")
        Else
            findDatabase = ElriDor.ClsGlobal.OpenDialog("Microsoft Access Databases (*.mdb)|*.mdb", "Find Database", GetAppDataPath() & "Database\\BrisaLin.mdb")
        End If
        If Dir(findDatabase, FileAttribute.Normal) = "" Or findDatabase = "" Then

            Environment.Exit(0)
        End If
NORMALEXIT:
        Exit Function

PROC_ERR:
        Cursor.Current = Cursors.Default
        RecordError(Err.Description & vbCrLf & _
                    "Source: " & Err.Source & Erl() & vbCrLf & _
                   "Module: Startup", MsgBoxStyle.Critical)

        GoTo NORMALEXIT
        Resume Next
    End Function

    ' The FillListBox routine is used to populate *ANY* listbox that requires a single
    ' descriptive field and a single ADO field to identify the entry selected.
    Sub FillListbox(ByRef olistbox As System.Windows.Forms.ComboBox, ByRef rsdata As ADODB.Recordset, Optional ByRef vardefault As Object = Nothing, Optional ByRef baddall As Boolean = False, Optional ByRef indexarray As Object = "")

        Dim i As Integer
        Dim lineadd As New System.Text.StringBuilder()
        Dim count As Integer
        On Error GoTo PROC_ERR

        ' Clearing the items also clears the current selection, so an unmatched vardefault leaves
        ' nothing selected.
        olistbox.Items.Clear()

        If baddall Then
            olistbox.Items.Add(New ClsListItem(0, ("<All>"), TranslateIfNecessary("<All>")))
        End If

        ' Any array passed in is replaced by a fresh one with an upper bound of 1000; its previous
        ' contents are not kept.
        If IsArray(indexarray) Then
            ReDim indexarray(1000)
        End If

        With rsdata

            If Not .EOF Then
                Do Until .EOF

                    ' 02 Mar 2011 Col 2 to max added to ListBox
                    lineadd = New System.Text.StringBuilder(CStr(.Fields(1).Value) & "")

                    'Add each group onto the chain removing any groups that are ''
                    For fieldIndex As Integer = 2 To .Fields.Count - 1
                        ' If the text so far is empty (field 1 blank or Null), the next field
                        ' starts the text instead of being appended after a tab; later empty
                        ' fields add nothing.
                        If lineadd.ToString = "" Then
                            lineadd = New System.Text.StringBuilder(CStr(.Fields(fieldIndex).Value) & "")
                        ElseIf .Fields(fieldIndex).Value & "" > "" Then
                            lineadd.Append(Chr(9) & .Fields(fieldIndex).Value & "")
                        End If
                    Next

                    ' The ID comes from field 0 when it parses as a number in the current culture;
                    ' otherwise, including Null, the item gets ID 0. CInt rounds a fractional ID.
                    If Double.TryParse(CStr(.Fields(0).Value), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture.NumberFormat, 0) Then
                        count = olistbox.Items.Add(New ClsListItem(CInt(.Fields(0).Value), lineadd.ToString, TranslateIfNecessary(lineadd.ToString)))
                    Else
                        count = olistbox.Items.Add(New ClsListItem(0, lineadd.ToString, TranslateIfNecessary(lineadd.ToString)))


                    End If
                    ' The array holds rows 0 to 1000 at first and grows by 1000 when i reaches
                    ' 1001, 2001 and so on. For example, at i = 1001 the upper bound rises from
                    ' 1000 to 2000.
                    If IsArray(indexarray) Then
                        If i Mod 1000 = 1 And i > 1 Then
                            ReDim Preserve indexarray(indexarray.GetUpperBound(0) + 1000)

                        End If
                        ' Each row stores its last field at the row's position, independent of the
                        ' "<All>" entry in the combo box.
                        indexarray.SetValue(.Fields(.Fields.Count - 1).Value, i)
                    End If

                    ' Numeric defaults (Double, Integer, Short) are compared with field 0, and
                    ' string defaults with field 1's text. Other objects are read late-bound
                    ' through a Value property with the same two rules. When several rows match,
                    ' the last one stays selected.
                    If IsNothing(vardefault) Then
                    ElseIf vardefault.GetType.Equals(GetType(Double)) Or vardefault.GetType.Equals(GetType(Int32)) Or vardefault.GetType.Equals(GetType(Int16)) Then
                        'The variant passed is either a Double, Integer OR Short - do a variant type = double compare
                        If vardefault = .Fields(0).Value Then
                            olistbox.SelectedIndex = count
                        End If
                    ElseIf vardefault.GetType.Equals(GetType(String)) Then
                        'The variant passed is a string - do a variant type = string compare
                        If vardefault = (.Fields(1).Value).ToString Then
                            olistbox.SelectedIndex = count
                        End If
                    ElseIf vardefault.Value.GetType.Equals(GetType(Double)) Or vardefault.Value.GetType.Equals(GetType(Int32)) Or vardefault.Value.GetType.Equals(GetType(Int16)) Then
                        'The variant passed is either a Double, Integer OR Short - do a variant type = double compare
                        If vardefault.Value = .Fields(0).Value Then
                            olistbox.SelectedIndex = count
                        End If
                    ElseIf vardefault.Value.GetType.Equals(GetType(String)) Then
                        'The variant passed is a string - do a variant type = string compare
                        If vardefault.Value = (.Fields(1).Value).ToString Then
                            olistbox.SelectedIndex = count
                        End If
                    End If
                    .MoveNext()
                    i += 1

                Loop
                ' After the loop, i equals the row count, so the array is trimmed to exactly one
                ' slot per row.
                If IsArray(indexarray) Then
                    ReDim Preserve indexarray(i - 1)
                End If
            End If

        End With

NORMALEXIT:
        Exit Sub

' Any error shows a message box and ends the fill, leaving the rows added so far in the combo box.
PROC_ERR:
        MessageBox.Show("Error in FillListBox." & vbCr & Err.Source & Erl() & vbCr & Err.Description & vbCrLf & "Source: " & Err.Source & Erl(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Resume NORMALEXIT
        Resume Next

    End Sub


    ''' <summary>
    ''' Returns the executable's last-write time as text in the M/d/yyyy h:mm:ss tt pattern, and
    ''' puts a three-line description (file, date, time) in m. The date is re-parsed with the
    ''' current culture. If that parse fails, the raw text is shown as the date, and the time line
    ''' shows the default Date's time.
    ''' </summary>
    Public Function ExeDateTime(ByRef m As String) As String
        ExeDateTime = String.Empty
        On Error GoTo PROC_ERR

        Dim fn As String = My.Application.Info.DirectoryPath & "\BrisaLin.exe"
        Dim dt As String = (New IO.FileInfo(fn)).LastWriteTime.ToString("M/d/yyyy h:mm:ss tt")
        If Err.Number <> 0 Then
            m = "Unable to verify EXE date and time."
        Else
            m = "File: " & fn & vbCr
            Dim parsedDate As Date
            m = m & "Date: " & If(DateTime.TryParse(dt, parsedDate), parsedDate.ToString("MM/dd/yy"), dt) & vbCr
            m = m & "Time: " & String.Format("{0:h:mm tt}", parsedDate)
        End If
        ExeDateTime = dt
NORMALEXIT:
        Exit Function

PROC_ERR:
        Cursor.Current = Cursors.Default
        RecordError(Err.Description & vbCrLf & _
                    "Source: " & Err.Source & Erl() & vbCrLf & _
                   "Module: Startup", MsgBoxStyle.Critical)

        GoTo NORMALEXIT
        Resume Next
    End Function


    ''' <summary>
    ''' Starts AccessUpdate.exe from the application folder with the argument "immediate" and waits
    ''' up to 120000 ms (2 minutes). It returns True whenever the process exits within that time,
    ''' whatever its exit code. On timeout it kills the process and returns False, and if the
    ''' process cannot be started the error is logged and False is returned.
    ''' </summary>
    Private Function runUpdater() As Boolean

        On Error GoTo PROC_ERR

        Dim info As ProcessStartInfo
        info = New ProcessStartInfo(My.Application.Info.DirectoryPath & "\AccessUpdate.exe")
        info.Arguments = "immediate"
        info.WindowStyle = ProcessWindowStyle.Normal
        Dim updater As Process = Process.Start(info)


        If updater.WaitForExit(120000) Then
            runUpdater = True
        Else
            updater.Kill()
            runUpdater = False
        End If

NORMALEXIT:
        Exit Function

PROC_ERR:
        Cursor.Current = Cursors.Default
        RecordError(Err.Description & vbCrLf & _
                    "Source: " & Err.Source & Erl() & vbCrLf & _
                   "Module: Startup - RunUpdater Function", MsgBoxStyle.Critical)
        GoTo NORMALEXIT
        Resume Next
    End Function

#Region "Update Downloader"
    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to whichever worker Main assigns here.
    ''' </summary>
    Private WithEvents backgroundDownloader As BackgroundWorker

    ''' <summary>
    ''' Runs on a worker thread. It downloads Version.txt, reads the remote version from its second
    ''' line and compares it with the application's four-part ProductVersion. It reports 1 (newer
    ''' available, file kept) or 2 (no update, file deleted); reporting is what triggers the
    ''' follow-up on the UI side.
    ''' </summary>
    Private Sub backgroundDownloader_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles backgroundDownloader.DoWork
        Dim address As String = "http://updates.example/file/application/update/Version.txt"
        Dim filename As String = Application.StartupPath & "\Version.txt"

        If IO.File.Exists(filename) Then
            IO.File.Delete(filename)
        End If

        ' The loop makes one download attempt for each count value from 0 to 5, six attempts in
        ' all, before giving up. Giving up reports no progress, so no check date is saved.
        Dim count As Integer = 0
        While (Not tryDownloadFile(address, Application.StartupPath & "\Version.txt"))
            If (count = 5) Then
                MessageBox.Show(String.Format(TranslateIfNecessary("Failed to download {0} 5 times."), address), TranslateIfNecessary("BrisaLin Update"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return
            End If
            count += 1
        End While


        ' The first line is discarded and the second must hold a dotted version with at least four
        ' numeric parts. Or is not short-circuited, so fewer parts raise an exception inside the
        ' worker.
        Dim sr As New IO.StreamReader(filename)
        Dim ln As String = sr.ReadLine
        ln = sr.ReadLine
        sr.Close()

        Dim versionnumbers = ln.Split("."c)
        Dim appnumbers = Application.ProductVersion.Split("."c)

        ' The first differing part decides, compared as integers; an equal or older remote version
        ' counts as no update.
        If (CInt(versionnumbers(0)) > CInt(appnumbers(0)) _
           Or (CInt(versionnumbers(0)) = CInt(appnumbers(0)) And CInt(versionnumbers(1)) > CInt(appnumbers(1))) _
           Or (CInt(versionnumbers(0)) = CInt(appnumbers(0)) And CInt(versionnumbers(1)) = CInt(appnumbers(1)) And CInt(versionnumbers(2)) > CInt(appnumbers(2))) _
           Or (CInt(versionnumbers(0)) = CInt(appnumbers(0)) And CInt(versionnumbers(1)) = CInt(appnumbers(1)) And CInt(versionnumbers(2)) = CInt(appnumbers(2)) And CInt(versionnumbers(3)) > CInt(appnumbers(3)))) Then
            backgroundDownloader.ReportProgress(1)
            Exit Sub
        End If
        IO.File.Delete(filename)
        backgroundDownloader.ReportProgress(2)
    End Sub

    ''' <summary>
    ''' ProgressChanged is raised on the thread that started the worker, so the dialogs and form
    ''' access here run on the UI thread. The check time is saved on every report, whatever the
    ''' result.
    ''' </summary>
    Private Sub backgroundDownloader_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles backgroundDownloader.ProgressChanged
        UpgradeSupport.ElriDorclsGlobal_definst.Settings.LastCheckForUpdate = Now
        UpgradeSupport.ElriDorclsGlobal_definst.Settings.Save()

        If e.ProgressPercentage = 1 Then
            If MessageBox.Show(TranslateIfNecessary("There is an update available for BrisaLin.") & Environment.NewLine & TranslateIfNecessary("Launching the update program will exit the main BrisaLin program.") & Environment.NewLine & TranslateIfNecessary("Are you sure you want to continue?"), TranslateIfNecessary("Launch Updater?"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' Yes finds the open main form by name, marks the update as already downloaded and
                ' to be started on exit, then closes the form.
                For Each frm As Form In Application.OpenForms
                    If frm.Name = "FrmMain" Then
                        DirectCast(frm, FrmMain).UpdateCommandLineArgs = "AlreadyDownloaded"
                        DirectCast(frm, FrmMain).StartUpdateOnExit = True
                        DirectCast(frm, FrmMain).CloseForm()
                        Exit Sub
                    End If
                Next
            Else
                'The used pressed NO so delete the version file downloaded. It will be here when we decide this particular update is not being used. 
                'It protects against multiple downloads of the SAME version. Before deleting it, we start the dot downloader.
                IO.File.Delete(Application.StartupPath & "\Version.txt")
                StartDotDownloader()
            End If
        Else
            ' With no application update, the report downloader starts straight away.
            StartDotDownloader()
        End If
    End Sub

    ''' <summary>
    ''' Returns False only for WebException and NotSupportedException, after logging them; any other
    ''' exception reaches the caller.
    ''' </summary>
    Public Function tryDownloadFile(ByVal address As String, ByVal filename As String) As Boolean
        Try
            Dim download As New System.Net.WebClient()
            download.DownloadFile(address, filename)

            Return True
        Catch ex As System.Net.WebException
            RecordError("Module: Startup - tryDownloadFile Function" & System.Environment.NewLine & ex.ToString, MsgBoxStyle.Critical, False)
            Return False
        Catch ex As System.NotSupportedException
            RecordError("Module: Startup - tryDownloadFile Function" & System.Environment.NewLine & ex.ToString, MsgBoxStyle.Critical, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Assigning to the WithEvents field attaches DownloadComplete to the handler below and
    ''' detaches it from any earlier instance.
    ''' </summary>
    Private Sub StartDotDownloader()
        frmDOT = New frmDOTUpdates()
    End Sub

    Private WithEvents frmDOT As frmDOTUpdates

    ''' <summary>
    ''' Nothing happens unless reports are waiting and the user agrees. The download is then started
    ''' before the form is shown modally.
    ''' </summary>
    Private Sub frmDOT_DownloadComplete(ByVal hasReportsToDownload As Boolean) Handles frmDOT.DownloadComplete
        If hasReportsToDownload Then
            If MessageBox.Show(TranslateIfNecessary("There are update(s) available for the DOT reports.") & System.Environment.NewLine & TranslateIfNecessary("Do you want to download them now?"), TranslateIfNecessary("Launch Updater?"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                frmDOT.StartDownload()
                frmDOT.ShowDialog()
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Compared with the newest Version row part by part as integers in ConnectToDB, so it must
    ''' keep at least three dotted numeric parts.
    ''' </summary>
    Public Const minimumDatabaseVersion As String = "5.03.08"

    Public Const TAB_COLOR_NONE As Integer = &H8000000B

    Public Const DFLDID_CalcMilkRev As Integer = 483
    Public Const DFLDID_Operator_ID As Integer = 1
    Public Const DFLDID_FranchNm As Integer = 315
    Public Const DFLDID_Consultn As Integer = 305
    Public Const DFLDID_FarmName As Integer = 306
    Public Const DFLDID_ContctNm As Integer = 307
    Public Const DFLDID_Year_Num As Integer = 309
    Public Const DFLDID_ActlBudg As Integer = 310
    Public Const DFLDID_Descript As Integer = 311
    Public Const DFLDID_DairyEff As Integer = 312
    Public Const DFLDID_DairyYng As Integer = 317
    Public Const DFLDID_DairyYngAdj As Integer = 313
    Public Const DFLDID_DairyNEf As Integer = 329
    Public Const DFLDID_SheepEff As Integer = 304
    Public Const DFLDID_SheepNEf As Integer = 318
    Public Const DFLDID_Beef_Eff As Integer = 320
    Public Const DFLDID_Beef_NEf As Integer = 321
    Public Const DFLDID_Other1Eff As Integer = 323
    Public Const DFLDID_Other1NEf As Integer = 324
    ''' <summary>
    ''' Each Other2 ID is the matching Other1 ID plus 100000, and each Crop ID is the matching
    ''' Other1 ID plus 200000. For example, 323 becomes 100323 and 200323.
    ''' </summary>
    Public Const DFLDID_Other2Eff As Integer = 100323
    Public Const DFLDID_Other2NEf As Integer = 100324
    Public Const DFLDID_CropEff As Integer = 200323
    Public Const DFLDID_CropNEf As Integer = 200324
    Public Const DFLDID_Other_ID As Integer = 328
    Public Const DFLDID_Other2_ID As Integer = 100328
    Public Const DFLDID_Crop_ID As Integer = 200328
    Public Const DFLDID_TotlArea As Integer = 327
    Public Const DFLDID_TotDryEf As Integer = 314
    Public Const DFLDID_TotDryAl As Integer = 316
    Public Const DFLDID_SheepAll As Integer = 319
    Public Const DFLDID_Beef_All As Integer = 322
    Public Const DFLDID_OtherAll As Integer = 325
    Public Const DFLDID_Other2All As Integer = 100325
    Public Const DFLDID_CropAll As Integer = 200325
    Public Const DFLDID_SBOEfftv As Integer = 326
    Public Const DFLDID_SBONonEf As Integer = 6291
    Public Const DFLDID_LicenseType As Integer = 11352
    Public Const DFLDID_OrigYearLicType As Integer = 11353
    Public Const DFLDID_OrigYear As Integer = 11354
    Public Const DFLDID_HasCombined4YearMarket As Integer = 11355
    Public Const DFLDID_PastureEnergyDairy As Integer = 8666
    Public Const DFLDID_PastureEnergySheep As Integer = 8756
    Public Const DFLDID_PastureEnergyBeef As Integer = 8850
    Public Const DFLDID_PastureEnergyOther As Integer = 8938
    Public Const START_FIN_YEAR_DYN_FLD_ID As Integer = 11187
    Public Const DFLDID_CurrencyConversionRate As Integer = 22

End Module
