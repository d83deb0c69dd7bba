Imports System.Globalization
Imports System.IO
Imports System.Reflection

''' <summary>
''' The per-machine settings, kept in Settings.xml in the application data folder. Each property
''' below is one &lt;Setting Name Value&gt; element; form positions are &lt;Form&gt; elements in
''' the same file. A missing file is created with the defaults below. The licence values are
''' filled from the database by ClsGlobal.LoadStaticData and are never read from or written to
''' the file, so Load leaves them as they are.
''' </summary>
Public Class ClsSettings

    Enum EDatabaseType
        eDbAccess
        eDbSQLServer
    End Enum

    Private Const C_SettingsFile As String = "Settings.xml"

    ''' <summary>
    ''' Set from the database, not from the settings file.
    ''' </summary>
    Private Shared ReadOnly msNotSaved() As String = {"DAYS_PER_ANNUALREPORT_LICENSE", "DAYS_PER_UPGRADETOPHYSICAL_LICENSE", "FREE_AREAS_PER_LICENSE", "MONTHS_PER_LICENSE", "MONTHS_THAT_UPGRADE_ALLOWED"}

#Region " Settings "
    Public Property DebugMode As Boolean = False
    Public Property ShowSplash As Boolean = False
    Public Property SpanishTranslation As Boolean = False
    Public Property EnglishTranslation As Boolean = True
    Public Property ShowHelpText As Boolean = True
    Public Property ShowMainMenu As Boolean = True
    Public Property Reserved As Boolean = False
    Public Property RefreshStaticDue As Boolean = False
    Public Property HideBreedType2 As Boolean = True
    Public Property HideCashFlowMilkProdScreen As Boolean = True
    Public Property HideReportFinancials As Boolean = False
    Public Property HideReportBalanceRoll As Boolean = False
    Public Property HideReportBalanceMarket As Boolean = False
    Public Property CompressDB As Boolean = False
    Public Property YearTabsShowIcons As Boolean = False
    Public Property YearTabsEquiSpaced As Boolean = False
    Public Property BrisaLinSpecialImport As Boolean = False
    Public Property CheckForUpdates As Boolean = False
    Public Property PickUpWorkTables As Boolean = False
    Public Property Advanced As Boolean = False
    Public Property TwoPassMethod As Boolean = False
    Public Property ShowAnimation As Boolean = False
    Public Property ImmediateCalculations As Boolean = False
    Public Property DebugSkipSynchDetails As Boolean = False

    ''' <summary>
    ''' Count of synchronisations that did not complete; data entry is restricted while it is not 0.
    ''' </summary>
    Public Property LockDown As Integer = 0

    ' OLE colours (BGR), read through ColorTranslator.FromOle. The topmost (year) tabs carry white captions.
    Public Property TopmostTabActiveColour As Integer = &H800000
    Public Property TopmostTabInActiveColour As Integer = &H808080
    Public Property SecondRowTabActiveColour As Integer = &HC0FFFF
    Public Property SecondRowTabInActiveColour As Integer = &HE0E0E0
    Public Property SideRowTabActiveColour As Integer = &HFFFFFF
    Public Property SideRowTabInActiveColour As Integer = &HE0E0E0
    Public Property FinancialOnlyColour As Integer = &HC0FFFF
    Public Property PhysicalColour As Integer = &HFFFFC0

    ' Tab heights in twips.
    Public Property TopmostTabHeight As Integer = 375
    Public Property TopmostTabHeightIcons As Integer = 600
    Public Property SecondRowTabHeight As Integer = 375
    Public Property SecondRowTabHeightIcons As Integer = 600
    Public Property SideRowTabHeight As Integer = 375

    Public Property CalculationDepth As Integer = 0
    Public Property YearStart As Integer = 0
    Public Property OpeningBalance As Double = 0

    Public Property PrintMultipleReportFilenameClashHandling As Integer = 0
    Public Property PrintMultipleReportShowPrintPreview As Boolean = False
    Public Property PrintMultipleReportIds As String = ""
    Public Property PrintMultipleReportSaveLocation As String = ""
    Public Property PrintMultipleReportFilenameSuffix As String = ""

    ''' <summary>
    ''' Path of the local database; empty means the Database folder of the application data folder.
    ''' </summary>
    Public Property Database As String = ""
    Public Property AccessPassword As String = ""
    Public Property Server As String = "BrisaLin"
    Public Property UserID As String = "sa"
    Public Property LogoPath As String = ""
    Public Property ImportPath As String = ""
    Public Property Locality As String = ""
    Public Property LastCheckForUpdate As Date = Date.MinValue
    Public Property DatabaseType As EDatabaseType = EDatabaseType.eDbAccess

    ' Licence values (see msNotSaved).
    Public Property DAYS_PER_ANNUALREPORT_LICENSE As Integer
    Public Property DAYS_PER_UPGRADETOPHYSICAL_LICENSE As Integer
    Public Property FREE_AREAS_PER_LICENSE As Integer
    Public Property MONTHS_PER_LICENSE As Integer
    Public Property MONTHS_THAT_UPGRADE_ALLOWED As Integer
#End Region

    Private Shared Function SettingsFile() As String
        Return ClsGlobal.GetAppDataPath() & C_SettingsFile
    End Function

    Private Shared Function LoadDocument() As XDocument
        If File.Exists(SettingsFile()) Then
            Return XDocument.Load(SettingsFile())
        End If
        Return New XDocument(New XElement("Settings"))
    End Function

    Private Function SavedProperties() As List(Of PropertyInfo)
        SavedProperties = New List(Of PropertyInfo)
        For Each prop As PropertyInfo In Me.GetType().GetProperties()
            If prop.CanWrite And Array.IndexOf(msNotSaved, prop.Name) < 0 Then SavedProperties.Add(prop)
        Next
    End Function

    ''' <summary>
    ''' Reads the settings file. A setting the file lacks keeps its current value; a missing file is
    ''' created from the current (default) values.
    ''' </summary>
    Public Sub Load()
        On Error GoTo MsgError
        If Not File.Exists(SettingsFile()) Then
            Save()
            Exit Sub
        End If

        Dim doc As XDocument = XDocument.Load(SettingsFile())
        For Each prop As PropertyInfo In SavedProperties()
            Dim el As XElement = FindElement(doc, "Setting", "Name", prop.Name)
            If el IsNot Nothing Then
                Dim sValue As String = el.Attribute("Value").Value
                If prop.PropertyType.IsEnum Then
                    prop.SetValue(Me, [Enum].Parse(prop.PropertyType, sValue))
                ElseIf prop.PropertyType Is GetType(Date) Then
                    prop.SetValue(Me, Date.ParseExact(sValue, "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture))
                Else
                    prop.SetValue(Me, Convert.ChangeType(sValue, prop.PropertyType, CultureInfo.InvariantCulture))
                End If
            End If
        Next
        Exit Sub
MsgError:
        ClsGlobal.RecordError("clsSettings: Load " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes every setting to the settings file, keeping the form positions in it. The updater
    ''' (ElvaNo) reads SpanishTranslation from the registry, so it is written there too.
    ''' </summary>
    Public Sub Save()
        On Error GoTo MsgError
        Dim doc As XDocument = LoadDocument()
        For Each prop As PropertyInfo In SavedProperties()
            Dim value As Object = prop.GetValue(Me)
            Dim sValue As String
            If TypeOf value Is Date Then
                sValue = CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Else
                sValue = Convert.ToString(value, CultureInfo.InvariantCulture)
            End If
            Dim el As XElement = FindElement(doc, "Setting", "Name", prop.Name)
            If el Is Nothing Then
                el = New XElement("Setting", New XAttribute("Name", prop.Name))
                doc.Root.Add(el)
            End If
            el.SetAttributeValue("Value", sValue)
        Next
        doc.Save(SettingsFile())

        SaveSetting("BRISALIN", "Settings", "SpanishTranslation", CStr(SpanishTranslation))
        Exit Sub
MsgError:
        ClsGlobal.RecordError("clsSettings: Save " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Puts the form where it was last saved under sKey and its name. With nothing saved, the
    ''' defaults (twips) are used; -1 keeps the designer's value.
    ''' </summary>
    Public Shared Sub LoadFormSettings(ByVal sKey As String, ByVal frm As Form, Optional ByVal lLeft As Integer = -1, Optional ByVal lTop As Integer = -1, Optional ByVal lWidth As Integer = -1, Optional ByVal lHeight As Integer = -1)
        On Error GoTo MsgError
        Dim el As XElement = FindElement(LoadDocument(), "Form", "Key", sKey & "\" & frm.Name)
        If el IsNot Nothing Then
            frm.StartPosition = FormStartPosition.Manual
            SetSavedBounds(frm, New Rectangle(CInt(el.Attribute("Left").Value), CInt(el.Attribute("Top").Value), CInt(el.Attribute("Width").Value), CInt(el.Attribute("Height").Value)))
            frm.WindowState = [Enum].Parse(GetType(FormWindowState), el.Attribute("WindowState").Value)
        Else
            Dim g As Graphics = frm.CreateGraphics()
            If lLeft <> -1 Or lTop <> -1 Then frm.StartPosition = FormStartPosition.Manual
            If lLeft <> -1 Then frm.Left = CInt(lLeft * g.DpiX / 1440)
            If lTop <> -1 Then frm.Top = CInt(lTop * g.DpiY / 1440)
            If lWidth <> -1 Then frm.Width = CInt(lWidth * g.DpiX / 1440)
            If lHeight <> -1 Then frm.Height = CInt(lHeight * g.DpiY / 1440)
            g.Dispose()
        End If
        Exit Sub
MsgError:
        ClsGlobal.RecordError("clsSettings: LoadFormSettings " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Saves the form's normal (not maximised) bounds and its window state under sKey and its name.
    ''' A minimised form is saved as normal.
    ''' </summary>
    Public Shared Sub SaveFormSettings(ByVal sKey As String, ByVal frm As Form)
        On Error GoTo MsgError
        Dim doc As XDocument = LoadDocument()
        Dim el As XElement = FindElement(doc, "Form", "Key", sKey & "\" & frm.Name)
        If el Is Nothing Then
            el = New XElement("Form", New XAttribute("Key", sKey & "\" & frm.Name))
            doc.Root.Add(el)
        End If
        Dim bounds As Rectangle = If(frm.WindowState = FormWindowState.Normal, frm.Bounds, frm.RestoreBounds)
        el.SetAttributeValue("Left", bounds.Left)
        el.SetAttributeValue("Top", bounds.Top)
        el.SetAttributeValue("Width", bounds.Width)
        el.SetAttributeValue("Height", bounds.Height)
        el.SetAttributeValue("WindowState", If(frm.WindowState = FormWindowState.Maximized, FormWindowState.Maximized, FormWindowState.Normal).ToString())
        doc.Save(SettingsFile())
        Exit Sub
MsgError:
        ClsGlobal.RecordError("clsSettings: SaveFormSettings " & vbCrLf & Err.Source & vbCrLf & Err.Description, MsgBoxStyle.Critical)
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Saved bounds are those of the scaled form: a form that still scales itself (AutoScaleBaseSize) as
    ''' it loads gets them after that, when it loads.
    ''' </summary>
    Private Shared Sub SetSavedBounds(ByVal frm As Form, ByVal bounds As Rectangle)
        If frm.AutoScale Then
            AddHandler frm.Load, Sub() frm.Bounds = bounds
        Else
            frm.Bounds = bounds
        End If
    End Sub

    Private Shared Function FindElement(ByVal doc As XDocument, ByVal sElement As String, ByVal sAttribute As String, ByVal sValue As String) As XElement
        For Each el As XElement In doc.Root.Elements(sElement)
            If CStr(el.Attribute(sAttribute)) = sValue Then Return el
        Next
        Return Nothing
    End Function

End Class
