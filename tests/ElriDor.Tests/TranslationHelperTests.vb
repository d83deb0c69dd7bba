''' <summary>
''' These tests check translation lookups against a small SQLite Translation table opened on the
''' global connection. The SpanishTranslation setting switches between returning English unchanged
''' and looking texts up in the table, with accelerator "&amp;" handled on both sides. The fallback
''' lookup is expected to work from its own list even with the connection closed.
''' </summary>
Public Class TranslationHelperTests

    Private ReadOnly mGlobal As ClsGlobal = NewGlobal()

    Public Sub New()
        OpenDatabase(mGlobal,
            "CREATE TABLE [Translation] (ID INTEGER PRIMARY KEY AUTOINCREMENT, English TEXT COLLATE NOCASE, Spanish TEXT COLLATE NOCASE)",
            "INSERT INTO [Translation] (English, Spanish) VALUES ('Cancel', 'Cancelar')",
            "INSERT INTO [Translation] (English, Spanish) VALUES ('Save & Exit', 'Guardar & Salir')",
            "INSERT INTO [Translation] (English, Spanish) VALUES ('Farm', NULL)")
        ' The translation cache is shared across test instances, so it is cleared here and each
        ' test reads this table afresh.
        TranslationHelper.ClearTranslations()
    End Sub

    <Fact>
    Public Sub SpanishOff_LeavesEveryTextInEnglish()
        mGlobal.Settings.SpanishTranslation = False

        Assert.Equal("Cancel", TranslationHelper.TranslateIfNecessary("Cancel"))
        Assert.Equal("Cancel|Save & Exit", TranslationHelper.TranslateDelimitedTextIfNecessary("Cancel|Save & Exit", "|"))
        Assert.Equal("Loading static data into memory", TranslationHelper.TranslateIfNecessaryFallback("Loading static data into memory"))
        ' With Spanish off, no translation dictionary is built, so Nothing comes back.
        Assert.Null(TranslationHelper.GetEnglishSpanishTranslations())
    End Sub

    <Fact>
    Public Sub SpanishOn_TranslatesFromTheTranslationTable()
        mGlobal.Settings.SpanishTranslation = True

        Assert.Equal("Cancelar", TranslationHelper.TranslateIfNecessary("Cancel"))
        ' Accelerators are dropped for the lookup, and an "&" in the answer is doubled.
        Assert.Equal("Cancelar", TranslationHelper.TranslateIfNecessary("&Cancel"))
        ' "Save && E&xit" loses its accelerator and matches "Save & Exit". The "&" in the Spanish
        ' answer is then doubled.
        Assert.Equal("Guardar && Salir", TranslationHelper.TranslateIfNecessary("Save && E&xit"))
        ' No row, or a row without Spanish: unchanged.
        Assert.Equal("Farm", TranslationHelper.TranslateIfNecessary("Farm"))
        Assert.Equal("Unknown text", TranslationHelper.TranslateIfNecessary("Unknown text"))
        Assert.Equal("Cancelar|Unknown", TranslationHelper.TranslateDelimitedTextIfNecessary("Cancel|Unknown", "|"))
        Assert.Equal("Cancel", TranslationHelper.TranslateBackToEnglish("Cancelar"))
        ' The count is 2 because the Farm row, whose Spanish is NULL, is left out of the
        ' dictionary.
        Assert.Equal(2, TranslationHelper.GetEnglishSpanishTranslations().Count)
    End Sub

    <Fact>
    Public Sub SpanishOn_FallbackTranslatesWithoutTheDatabase()
        mGlobal.Settings.SpanishTranslation = True
        ' Closing the connection shows that the fallback answers without the database.
        mGlobal.ADOGlobalConn.Close()

        Assert.Equal("Cargando datos estáticos en la memoria", TranslationHelper.TranslateIfNecessaryFallback("Loading static data into memory"))
        Assert.Equal("Not in the list", TranslationHelper.TranslateIfNecessaryFallback("Not in the list"))
    End Sub

End Class
