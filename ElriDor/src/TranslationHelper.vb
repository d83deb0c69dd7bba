''' <summary>
''' Turns English interface text into Spanish when GlobalObj.Settings.SpanishTranslation is on, and
''' returns it unchanged otherwise. The main table is a shared dictionary loaded from the
''' Translation table on first use. It is kept until ClearTranslations sets it back to Nothing, and
''' the next lookup reloads it. Lookups match whole strings, retrying with menu accelerator
''' ampersands removed. A fixed in-code table serves TranslateIfNecessaryFallback, which never
''' touches the database. TranslateBackToEnglish does the reverse lookup whatever the setting.
''' </summary>
Public Class TranslationHelper

    ''' <summary>
    ''' Nothing means not loaded yet, and InstantiateTranslationsIfNecessary fills it on the next
    ''' translation call.
    ''' </summary>
    Private Shared englishSpanishTranslations As Dictionary(Of String, String) = Nothing

    ''' <summary>
    ''' Keys match only exact whole strings, so entries containing {0} are found only when the text
    ''' is looked up before the placeholder is filled in.
    ''' </summary>
    Private Shared englishSpanishTranslationsFallback As Dictionary(Of String, String) = New Dictionary(Of String, String) From {
        {"Another instance of {0} is already running.", "Ya se está ejecutando otra instancia de {0}."},
        {
            "Only one instance may be run at one time - this instance will close.",
            "Sólo se puede ejecutar una instancia a la vez - esta instancia se cerrará."
        },
        {
            "Do you want the other instance to close as well?", "¿Quiere que también se cierre la otra instancia?"
        },
        {"Synchronise Attempts = {0}", "Intentos de sincronización = {0}"},
        {"A previous Synchronise is incomplete !", "Una de sincronización anterior es incompleta!"},
        {
            "NB: All data entry/viewing will be restricted until a successful Synchronise is made.",
            "Por favor nota, toda entrada o visualización de datos estará restringida hasta que se realice una sincronización exitosa."
        },
        {"Cannot find database: {0}", "No se puede encontrar la base de datos: {0}"},
        {
            "BrisaLin can't open database [{0}] while another user has it open.",
            "BrisaLin no puede abrir la base de datos [{0}] mientras otro usuario la tenga abierta."
        },
        {"Connecting to local database...", "Conectando a la base de datos local..."},
        {"Could Not connect to the local database", "No se pudo conectar a la base de datos local"},
        {
            "Your Database is not compatable with this release of BrisaLin. Please wait while we upgrade database...",
            "Su base de datos no es compatible con esta versión de BrisaLin.  Espere mientras actualizamos la base de datos."
        },
        {
            "You will have to restart BrisaLin after the update. Click 'NO' to ignore version warning, or Cancel to quit.",
            "Tendrá que reiniciar BrisaLin después de la actualización.  Seleccione NO para ignorar la advertencia de versión o Cancelar para salir."
        },
        {
            "Successful Upgrade - The program will end now.",
            "Actualización exitosa - el programa finalizará ahora."
        },
        {
            "Please restart BrisaLin and click 'Yes' when prompted to update Static Data.",
            "Por favor, reinicie BrisaLin y haga clic en 'Sí' cuando se le solicite para actualizar datos estáticos."
        },
        {
            "Update facility failed. Please contact support at support@helpdesk.example",
            "Error al actualizar la base de datos.  Por favor, póngase en contacto con el soporte en support@helpdesk.example"
        },
        {"Loading static data into memory", "Cargando datos estáticos en la memoria"},
        {"Building BrisaLin data structures", "Construyendo estructuras de datos de BrisaLin"},
        {"Connecting to Access database...", "Conectando a la base de datos de Access..."}
    }

    ''' <summary>
    ''' The next call that needs the table reloads it from the database, picking up any rows changed
    ''' since the last load.
    ''' </summary>
    Public    Shared Sub ClearTranslations()
        englishSpanishTranslations = Nothing

    End Sub

    ''' <summary>
    ''' Returns Nothing when translation is off, so callers must check for it. When it is on, the
    ''' shared dictionary itself is returned, and any change a caller makes affects every later
    ''' lookup.
    ''' </summary>
    Public Shared Function GetEnglishSpanishTranslations() As Dictionary(Of String, String)
        If GlobalObj.Settings.SpanishTranslation Then
            InstantiateTranslationsIfNecessary()
            Return englishSpanishTranslations
        End If


        Return Nothing
    End Function

    ''' <summary>
    ''' Looks up the whole string through TranslateTextPart. Text with no entry, and null or empty
    ''' input, comes back unchanged.
    ''' </summary>
    Public Shared Function TranslateIfNecessary(ByVal englishText As String) As String
        If String.IsNullOrEmpty(englishText) Then Return englishText

        Dim result As String = englishText

        If GlobalObj.Settings.SpanishTranslation Then

            InstantiateTranslationsIfNecessary()

            'Translate entire text if possible
            result = TranslateTextPart(englishText)
        End If

        Return result
    End Function


    ''' <summary>
    ''' Uses only the fixed fallback table, with an exact key match and no accelerator handling. It
    ''' works without loading the database table.
    ''' </summary>
    Public Shared Function TranslateIfNecessaryFallback(ByVal englishText As String) As String
        If String.IsNullOrEmpty(englishText) Then Return englishText

        Dim result As String = englishText

        If GlobalObj.Settings.SpanishTranslation Then
            'Translate entire text if possible
            If englishSpanishTranslationsFallback.ContainsKey(englishText) Then
                result = englishSpanishTranslationsFallback(englishText)
            End If
        End If

        Return result
    End Function


    ''' <summary>
    ''' Translates each delimited piece on its own and joins them with the same delimiter. For
    ''' example, "Open|Close" with "|" translates "Open" and "Close" separately.
    ''' StringSplitOptions.None keeps empty pieces, so "a||b" still rebuilds with both delimiters.
    ''' </summary>
    Public Shared Function TranslateDelimitedTextIfNecessary(ByVal englishText As String, ByVal delim As String) As String
        If String.IsNullOrEmpty(englishText) Then Return englishText

        Dim result As String = englishText

        If GlobalObj.Settings.SpanishTranslation Then

            InstantiateTranslationsIfNecessary()

            'Separate text into parts and translate each part
            Dim englishTextParts As String() = englishText.Split(New String() {delim}, StringSplitOptions.None)
            Dim translatedText As String = String.Empty

            For i As Integer = 0 To englishTextParts.Length - 1
                'Translate each part separated by the delimiter if possible
                englishTextParts(i) = TranslateTextPart(englishTextParts(i))

                If i <> 0 Then translatedText &= delim
                translatedText &= englishTextParts(i)
            Next

            result = translatedText
        End If

        'Done
        Return result
    End Function


    ''' <summary>
    ''' Scans the values in dictionary order and returns the key of the first exact match. If
    ''' several English keys share one Spanish text, the first one enumerated is returned. This runs
    ''' even when translation is off, and text with no match is returned as given.
    ''' </summary>
    Public Shared Function TranslateBackToEnglish(ByVal translatedTextPart As String) As String
        If String.IsNullOrEmpty(translatedTextPart) Then Return translatedTextPart

        Dim result As String = translatedTextPart

        InstantiateTranslationsIfNecessary()

        'Translate if possible
        For Each trans As KeyValuePair(Of String, String) In englishSpanishTranslations
            If translatedTextPart = trans.Value Then
                result = trans.Key
                Exit For
            End If
        Next

        Return result
    End Function


    ''' <summary>
    ''' Checks each entry for an exact match and an accelerator-free match in one pass. The first
    ''' matching entry in enumeration order wins, even if a later entry matches exactly.
    ''' </summary>
    Private Shared Function TranslateTextPart(ByVal englishTextPart As String) As String
        If String.IsNullOrEmpty(englishTextPart) Then Return englishTextPart

        Dim result As String = englishTextPart 'Init to untranslated text just in case not translatable
        ' Drops single accelerator ampersands and turns an escaped "&&" into one literal "&". The
        ' marker keeps "&&" from being stripped too. For example, "&Save && Exit" becomes "Save &
        ' Exit".
        Dim accelEnglishTextPart As String =
                englishTextPart.Replace("&&", "*****DOUBLEAMPERSAND*****").Replace("&", String.Empty).Replace(
                    "*****DOUBLEAMPERSAND*****", "&")

        'Translate if possible
        For Each trans As KeyValuePair(Of String, String) In englishSpanishTranslations
            If englishTextPart = trans.Key Then
                'Found a match to the entire string
                result = trans.Value
                Exit For

            ElseIf accelEnglishTextPart = trans.Key Then 'Try without accelerator
                'Got a match if accelerator is removed, so escape any ampersands in the translation
                result = trans.Value.Replace("&", "&&")
                Exit For
            End If
        Next

        Return result
    End Function


    ''' <summary>
    ''' Loads every Translation row into the dictionary once. The dictionary is assigned before the
    ''' query runs, so if the load fails part-way it stays partly filled and is not Nothing. No
    ''' reload then happens until ClearTranslations.
    ''' </summary>
    Private Shared Sub InstantiateTranslationsIfNecessary()
        On Error GoTo SubErr

        If englishSpanishTranslations Is Nothing Then
            englishSpanishTranslations = New Dictionary(Of String, String)

            Dim command As New ADODB.Command
            command.ActiveConnection = GlobalObj.ADOGlobalConn
            command.CommandText = "SELECT English, Spanish FROM [Translation]"

            Dim rs As ADODB.Recordset = command.Execute

            Dim englishText As String
            Dim spanishText As String
            While rs.EOF = False
                ' ?.ToString gives Nothing for a Nothing value and an empty string for a database
                ' null. The check below skips rows with either.
                englishText = rs.Fields("English").Value?.ToString()
                spanishText = rs.Fields("Spanish").Value?.ToString()

                If String.IsNullOrEmpty(englishText) Or String.IsNullOrEmpty(spanishText) Then
                    rs.MoveNext()
                    Continue While
                End If

                ' When English text repeats, the first row read is kept and later rows are
                ' ignored.
                If Not englishSpanishTranslations.ContainsKey(englishText) Then
                    englishSpanishTranslations.Add(englishText, spanishText)
                End If

                rs.MoveNext()
            End While

            rs.Close()
            rs = Nothing
            command = Nothing
        End If


        Exit Sub

SubErr:
        ' Resets the cursor, reports the error with its source, and ends the method through
        ' SubExit.
        Cursor.Current = Cursors.Default
        RecordError(Err.Description & vbCrLf & "Source: TranslationHelper - InstantiateTranslationsIfNecessary" &
                    Err.Source _
            , MsgBoxStyle.Critical)
        Resume SubExit

SubExit:
    End Sub


End Class
