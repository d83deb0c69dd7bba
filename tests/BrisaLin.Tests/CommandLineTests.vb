Imports System.Threading

''' <summary>
''' The command-line switches as BasStartup.Main reads them from the command line of BrisaLin.exe
''' (run here as a separate process on its own data folder; the settings file shows what it did).
''' </summary>
Public Class CommandLineTests

    Private Shared Function ReadSetting(ByVal sProgramData As String, ByVal sName As String) As String
        Try
            Dim doc As XDocument = XDocument.Load(Path.Combine(sProgramData, "BrisaLin", "Settings.xml"))
            Dim el As XElement = doc.Root.Elements("Setting").FirstOrDefault(Function(e) CStr(e.Attribute("Name")) = sName)
            Return If(el Is Nothing, Nothing, CStr(el.Attribute("Value")))
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is System.Xml.XmlException
            Return Nothing ' being written
        End Try
    End Function

    ''' <summary>
    ''' Starts BrisaLin.exe with args on a data folder whose settings name the server LocalTest, waits
    ''' until it has connected to its database (it then saves the database path) and a few seconds
    ''' more, stops it and returns the server it left in the settings.
    ''' </summary>
    Private Shared Function ServerAfterStart(ByVal args As String) As String
        Dim sProgramData As String = TestProgram.MakeStartFolder(TestProgram.SettingsXml("Server", "LocalTest"))
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BrisaLin.exe") & """ " & args)
        info.UseShellExecute = False
        info.EnvironmentVariables("PROGRAMDATA") = sProgramData
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim proc As Process = Process.Start(info)
        Try
            Dim until As Date = Now.AddSeconds(90)
            Do While String.IsNullOrEmpty(ReadSetting(sProgramData, "Database")) AndAlso Now < until AndAlso Not proc.HasExited
                Thread.Sleep(250)
            Loop
            Assert.False(String.IsNullOrEmpty(ReadSetting(sProgramData, "Database")), "BrisaLin did not connect to its database")
            Thread.Sleep(5000)
            Return ReadSetting(sProgramData, "Server")
        Finally
            If Not proc.HasExited Then proc.Kill()
            proc.WaitForExit()
        End Try
    End Function

    <Fact>
    Public Sub BrisaLinDev_KeepsTheServerSetting()
        Assert.Equal("LocalTest", ServerAfterStart("BrisaLinDev"))
    End Sub

    <Fact>
    Public Sub WithoutBrisaLinDev_TheServerIsForced()
        Assert.Equal("FarmSync.Example", ServerAfterStart("Settings.XML"))
    End Sub

End Class
