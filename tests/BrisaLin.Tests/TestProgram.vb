Imports System.Threading

''' <summary>
''' BrisaLin started in this process on a data folder as the start command prepares it, the way the
''' application framework starts it: the FrmMain default instance, whose constructor runs
''' BasStartup.Main. The window lives on its own thread; OnUi runs test code there.
''' </summary>
Friend Module TestProgram

    Private mMain As Global.BrisaLin.FrmMain
    Private mStartError As Exception

    ''' <summary>The status bar panels 0-2 and the default database path right after the start.</summary>
    Friend StartStatus(2) As String
    Friend StartDatabase As String

    ''' <summary>
    ''' A data folder made by make-data.sh (DatabaseFixture) whose Settings.xml is settingsXml.
    ''' Returns the PROGRAMDATA folder.
    ''' </summary>
    Friend Function MakeStartFolder(ByVal settingsXml As String) As String
        Dim sProgramData As String = DatabaseFixture.MakeDataFolder()
        File.WriteAllText(Path.Combine(sProgramData, "BrisaLin", "Settings.xml"), settingsXml)
        Return sProgramData
    End Function

    Friend Function SettingsXml(ByVal ParamArray nameValues() As String) As String
        Dim doc As New XElement("Settings")
        For i As Integer = 0 To nameValues.Length - 2 Step 2
            doc.Add(New XElement("Setting", New XAttribute("Name", nameValues(i)), New XAttribute("Value", nameValues(i + 1))))
        Next
        Return doc.ToString()
    End Function

    ''' <summary>
    ''' BrisaLin started once for this test run on a fresh data folder with default settings.
    ''' </summary>
    Friend ReadOnly Property StartedMain() As Global.BrisaLin.FrmMain
        Get
            If mMain Is Nothing AndAlso mStartError Is Nothing Then
                Environment.SetEnvironmentVariable("PROGRAMDATA", MakeStartFolder(SettingsXml()))
                Dim ready As New ManualResetEvent(False)
                Dim ui As New Thread(Sub()
                                         Try
                                             mMain = Global.BrisaLin.My.MyProject.Forms.FrmMain
                                             For i As Integer = 0 To 2
                                                 StartStatus(i) = mMain.SbStatusBar.Items(i).Text
                                             Next
                                             StartDatabase = ElriDor.ClsGlobal.GetAppDataPath() & "Database\BrisaLin.mdb"
                                         Catch ex As Exception
                                             mStartError = ex
                                         End Try
                                         ready.Set()
                                         If mMain IsNot Nothing Then Application.Run(mMain)
                                     End Sub)
                ui.IsBackground = True
                ui.SetApartmentState(ApartmentState.STA)
                ui.Start()
                ready.WaitOne()
            End If
            If mStartError IsNot Nothing Then Throw New InvalidOperationException("BrisaLin did not start", mStartError)
            Return mMain
        End Get
    End Property

    ''' <summary>
    ''' Runs body on the thread of the started program's window.
    ''' </summary>
    Friend Sub OnUi(ByVal body As Action)
        StartedMain.Invoke(body)
    End Sub

End Module
