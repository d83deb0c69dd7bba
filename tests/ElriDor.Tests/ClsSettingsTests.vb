''' <summary>
''' These tests check that settings round-trip through an XML file in the test folder that
''' UseAppDataFolder points PROGRAMDATA at. Loading with no file is expected to write the defaults.
''' Saving and then loading should restore values of several types. Loading again should discard
''' unsaved edits but keep the licence values. Saving should also mirror SpanishTranslation where
''' GetSetting reads it. Most tests delete the file first so they start from the defaults.
''' </summary>
Public Class ClsSettingsTests

    <Fact>
    Public Sub Load_WithoutSettingsFile_CreatesItWithTheDefaults()
        UseAppDataFolder()
        If File.Exists(SettingsFile) Then File.Delete(SettingsFile)

        Dim settings As New ClsSettings
        settings.Load()

        Assert.True(File.Exists(SettingsFile))
        ' The file's root is expected to hold Setting elements with Name and Value attributes.
        ' ToDictionary throws on a repeated name, so this also checks that each setting is written
        ' once.
        Dim saved = XDocument.Load(SettingsFile).Root.Elements("Setting").ToDictionary(Function(e) e.Attribute("Name").Value, Function(e) e.Attribute("Value").Value)
        Assert.Equal("BrisaLin", saved("Server"))
        Assert.Equal("sa", saved("UserID"))
        Assert.Equal("True", saved("HideBreedType2"))
        Assert.Equal("eDbAccess", saved("DatabaseType"))
        ' Licence values such as MONTHS_PER_LICENSE are not expected in the file.
        Assert.False(saved.ContainsKey("MONTHS_PER_LICENSE"))
    End Sub

    <Fact>
    Public Sub Save_ThenLoad_GivesBackEveryKindOfValue()
        UseAppDataFolder()
        If File.Exists(SettingsFile) Then File.Delete(SettingsFile)
        Dim settings As New ClsSettings
        settings.ShowSplash = True
        ' The values cover a Boolean, a negative Integer, a fractional Double, a path with
        ' backslashes, a Date with seconds, an enum and a hex colour.
        settings.LockDown = -2
        settings.OpeningBalance = 1234.5
        settings.Database = "C:\Data\Farm.mdb"
        settings.LastCheckForUpdate = New Date(2024, 3, 5, 14, 30, 15)
        settings.DatabaseType = ClsSettings.EDatabaseType.eDbSQLServer
        settings.SecondRowTabActiveColour = &H80FF80
        settings.Save()

        Dim loaded As New ClsSettings
        loaded.Load()

        Assert.True(loaded.ShowSplash)
        Assert.Equal(-2, loaded.LockDown)
        Assert.Equal(1234.5, loaded.OpeningBalance)
        Assert.Equal("C:\Data\Farm.mdb", loaded.Database)
        Assert.Equal(New Date(2024, 3, 5, 14, 30, 15), loaded.LastCheckForUpdate)
        Assert.Equal(ClsSettings.EDatabaseType.eDbSQLServer, loaded.DatabaseType)
        Assert.Equal(&H80FF80, loaded.SecondRowTabActiveColour)
        ' Server was never set, so it should come back as the default that a new ClsSettings
        ' writes.
        Assert.Equal("BrisaLin", loaded.Server)
    End Sub

    <Fact>
    Public Sub Load_ReplacesUnsavedChangesButKeepsTheLicenceValues()
        UseAppDataFolder()
        If File.Exists(SettingsFile) Then File.Delete(SettingsFile)
        Dim settings As New ClsSettings
        settings.Load()
        settings.MONTHS_PER_LICENSE = 12
        settings.FREE_AREAS_PER_LICENSE = 3
        settings.UserID = "changed but not saved"

        ' Reloading from the file is expected to restore UserID to "sa" while keeping the licence
        ' values set in memory.
        settings.Load()

        Assert.Equal("sa", settings.UserID)
        Assert.Equal(12, settings.MONTHS_PER_LICENSE)
        Assert.Equal(3, settings.FREE_AREAS_PER_LICENSE)
    End Sub

    <Fact>
    Public Sub Save_PutsSpanishTranslationWhereTheUpdaterReadsIt()
        UseAppDataFolder()
        Dim settings As New ClsSettings
        settings.SpanishTranslation = True
        settings.Save()
        ' GetSetting is Visual Basic's per-user application settings store. The default passed is
        ' the opposite of the expected value, so a value that was never written fails the
        ' assertion.
        Assert.True(CBool(GetSetting("BRISALIN", "Settings", "SpanishTranslation", "False")))

        settings.SpanishTranslation = False
        settings.Save()
        Assert.False(CBool(GetSetting("BRISALIN", "Settings", "SpanishTranslation", "True")))
    End Sub

End Class
