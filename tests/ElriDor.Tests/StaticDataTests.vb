''' <summary>
''' ClsGlobal's static data, on a database made from the program's own schema, saved queries and
''' static data.
''' </summary>
Public Class StaticDataTests

    Private ReadOnly mGlobal As ClsGlobal = NewGlobal()

    Public Sub New()
        ' The database is built by running the schema, saved-query and static-data scripts in
        ' order, plus one Translation row that the cache test changes.
        OpenDatabase(mGlobal, DatabaseSql("Schema.sql"), DatabaseSql("Queries.sql"), DatabaseSql("StaticData.sql"),
                     "INSERT INTO [Translation] (English, Spanish) VALUES ('Cancel', 'Cancelar')")
        ' Locality "AU" is expected to make LoadStaticData select the AU locale row.
        mGlobal.Settings.Locality = "AU"
    End Sub

    <Fact>
    Public Sub LoadStaticData_ReadsDynamicFieldsLocaleAndLicenceSettings()
        mGlobal.LoadStaticData()

        Assert.False(mGlobal.RSDynamicField.EOF)
        Assert.False(mGlobal.RSDynamicFieldDependancy.EOF)
        Assert.Equal("AU", mGlobal.RSLocale.Fields("Locale.Name").Value)
        ' These licence numbers are expected to come from rows of the static data's Settings
        ' table.
        Assert.Equal(63, mGlobal.Settings.DAYS_PER_ANNUALREPORT_LICENSE)
        Assert.Equal(63, mGlobal.Settings.DAYS_PER_UPGRADETOPHYSICAL_LICENSE)
        Assert.Equal(1, mGlobal.Settings.FREE_AREAS_PER_LICENSE)
        Assert.Equal(12, mGlobal.Settings.MONTHS_PER_LICENSE)
        Assert.Equal(10, mGlobal.Settings.MONTHS_THAT_UPGRADE_ALLOWED)
    End Sub

    <Fact>
    Public Sub LoadStaticData_LeavesALicenceValueWithoutRowAsItWas()
        ' After this row is deleted, LoadStaticData is expected to keep the 24 already in memory
        ' for that key while it still loads the other keys.
        mGlobal.ADOGlobalConn.Execute("DELETE FROM Settings WHERE Description = 'MONTHS_PER_LICENSE'")
        mGlobal.Settings.MONTHS_PER_LICENSE = 24

        mGlobal.LoadStaticData()

        Assert.Equal(24, mGlobal.Settings.MONTHS_PER_LICENSE)
        Assert.Equal(10, mGlobal.Settings.MONTHS_THAT_UPGRADE_ALLOWED)
    End Sub

    <Fact>
    Public Sub SettingsLoad_AfterLoadStaticData_KeepsTheLicenceSettings()
        mGlobal.LoadStaticData()

        ' FrmMain reloads the settings file on every activation.
        mGlobal.Settings.Load()

        ' The licence values read from the database are expected to survive a reload of the
        ' settings file.
        Assert.Equal(12, mGlobal.Settings.MONTHS_PER_LICENSE)
        Assert.Equal(63, mGlobal.Settings.DAYS_PER_ANNUALREPORT_LICENSE)
    End Sub

    <Fact>
    Public Sub LoadStaticData_ClearsTheCachedTranslations()
        mGlobal.Settings.SpanishTranslation = True
        TranslationHelper.ClearTranslations()
        ' The first lookup fills the cache. After the table changes, the old answer is still
        ' returned until LoadStaticData clears the cache.
        Assert.Equal("Cancelar", TranslationHelper.TranslateIfNecessary("Cancel"))
        mGlobal.ADOGlobalConn.Execute("UPDATE [Translation] SET Spanish = 'Anular' WHERE English = 'Cancel'")
        Assert.Equal("Cancelar", TranslationHelper.TranslateIfNecessary("Cancel"))

        mGlobal.LoadStaticData()

        Assert.Equal("Anular", TranslationHelper.TranslateIfNecessary("Cancel"))
    End Sub

    <Fact>
    Public Sub FetchConstant_ReadsTheLocaleColumnInTheSavingCulture()
        mGlobal.LoadStaticData()

        WithCulture("de-DE", Sub()
                                 ' The constant name is looked up in the given locale's column,
                                 ' and a trailing space in the name still matches. A numeric name
                                 ' is returned as it is, an empty name gives "", and results keep
                                 ' "." even under de-DE.
                                 Assert.Equal("0.28", mGlobal.FetchConstant("GroupTaxRate", "NZ"))
                                 Assert.Equal("0.3", mGlobal.FetchConstant("GroupTaxRate ", "AU"))
                                 Assert.Equal("12.5", mGlobal.FetchConstant("12.5", "AU"))
                                 Assert.Equal("", mGlobal.FetchConstant("", "AU"))
                             End Sub)
    End Sub

End Class
