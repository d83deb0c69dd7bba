''' <summary>
''' Translates English interface text into Spanish when a stored registry setting is on, using an
''' English-to-Spanish dictionary held in a shared field and built the first time it is needed. Each
''' public translate method reads the setting on every call, builds the dictionary if needed, and
''' passes text to TranslateTextPart. TranslateTextPart matches whole strings, either exactly or
''' after removing single ampersands used as menu mnemonic markers. Delimited text is split,
''' translated part by part, and rejoined with the same delimiter. TranslateBackToEnglish looks up
''' by value and builds the dictionary whatever the setting, while ClearTranslations drops the
''' dictionary so the next translating call rebuilds it.
''' </summary>
Public Class TranslationHelper
    ''' <summary>
    ''' Used when the registry has no SpanishTranslation key, so translation stays off until that
    ''' setting is stored.
    ''' </summary>
    Private Const DEFAULT_SPANISH_TRANSLATION As Boolean = False

    ''' <summary>
    ''' Stays Nothing until a translating call or a reverse lookup builds it; ClearTranslations sets
    ''' it back to Nothing.
    ''' </summary>
    Private Shared englishSpanishTranslations As Dictionary(Of String, String) = Nothing

    Public Shared ReadOnly Property SpanishTranslation As Boolean
        Get
            ' The registry is read on every access rather than cached, so a changed setting
            ' applies on the next call; the default False reaches CBool as the string "False", and
            ' a stored string that CBool cannot convert raises InvalidCastException.
            Return CBool(loadSetting("SpanishTranslation", DEFAULT_SPANISH_TRANSLATION))
        End Get
    End Property

    ''' <summary>
    ''' Reads from the Visual Basic registry area for application "BRISALIN", section "Settings". If
    ''' the key is missing, vdefault is returned as a string.
    ''' </summary>
    Private Shared Function loadSetting(ByVal skey As String, Optional ByVal vdefault As Object = Nothing) As String
        Return GetSetting("BRISALIN", "Settings", skey, vdefault)
    End Function

    Public Shared Sub ClearTranslations()
        ' Nothing is rebuilt here; the next call that needs the dictionary builds it again.
        englishSpanishTranslations = Nothing
    End Sub

    Public Shared Function GetEnglishSpanishTranslations() As Dictionary(Of String, String)
        ' When the setting is off the dictionary is neither built nor returned, so callers must
        ' handle a Nothing result.
        If SpanishTranslation Then
            'We are translating, so ensure translations are instantiated.
            InstantiateTranslationsIfNecessary()
            Return englishSpanishTranslations
        Else
            'We are not translating, so don't instantiate translations, and return Nothing.
            Return Nothing
        End If
    End Function

    Public Shared Function TranslateIfNecessary( _
            ByVal englishText As String) _
        As String
        If String.IsNullOrEmpty(englishText) Then
            ' Nothing or an empty string comes back unchanged without reading the setting or
            ' building the dictionary.
            Return englishText
        Else
            Dim translatedText As String = englishText
            If SpanishTranslation Then
                'We are translating, so ensure translations are instantiated.
                InstantiateTranslationsIfNecessary()

                ' Only the whole string is matched, never a substring, so "Exit" becomes "Salida"
                ' but "Exit now" is returned unchanged.
                translatedText = TranslateTextPart(englishText)
            End If
            Return translatedText
        End If
    End Function

    Public Shared Function TranslateDelimitedTextIfNecessary( _
            ByVal englishText As String, _
            ByVal delim As Char) _
        As String

        If String.IsNullOrEmpty(englishText) Then
            Return englishText
        Else
            Dim translatedText As String = englishText
            If SpanishTranslation Then
                'We are translating, so ensure translations are instantiated.
                InstantiateTranslationsIfNecessary()

                'Break up the text into delimited parts, translate
                'each part and recombine them.
                Dim englishTextParts() As String = englishText.Split(New Char() {delim})
                ' Example with delimiter '|': "File||Exit" splits into "File", "", "Exit", which
                ' become "Ficha|" + "" + "|Salida" = "Ficha||Salida", so empty parts and the
                ' delimiter count are kept.
                translatedText = String.Empty
                For textPartIndex As Integer = 0 To englishTextParts.Length - 1
                    englishTextParts(textPartIndex) = TranslateTextPart(englishTextParts(textPartIndex))

                    'Add the translated text part to the result.
                    If textPartIndex <> 0 Then
                        ' The delimiter goes before every part except the first, so n parts give
                        ' n-1 delimiters, matching what Split removed.
                        translatedText &= CStr(delim)
                    End If

                    translatedText &= englishTextParts(textPartIndex)
                Next
            End If
            Return translatedText
        End If
    End Function

    Public Shared Function TranslateBackToEnglish( _
            ByVal translatedTextPart As String) _
        As String
        If String.IsNullOrEmpty(translatedTextPart) Then
            Return translatedTextPart
        Else
            ' Unmatched text is returned as given, and a match returns the plain key, so mnemonic
            ' ampersands are not restored: "Salida" gives "Exit", not "E&xit".
            Dim englishText As String = translatedTextPart

            'Ensure translations are instantiated.
            InstantiateTranslationsIfNecessary()

            'Translate the text part.
            For Each entry As KeyValuePair(Of String, String) In englishSpanishTranslations
                ' The scan runs in enumeration order and stops at the first value that matches, so
                ' if two keys shared a value, the one enumerated first would be returned.
                If translatedTextPart = entry.Value Then
                    'Found the translated text part. Return the English version.
                    englishText = entry.Key
                    Exit For
                End If
            Next

            Return englishText
        End If
    End Function

    Private Shared Function TranslateTextPart( _
            ByVal englishTextPart As String) _
        As String
        If String.IsNullOrEmpty(englishTextPart) Then
            Return englishTextPart
        Else
            ' The dictionary must already be built; every caller runs
            ' InstantiateTranslationsIfNecessary first, because looping over a Nothing dictionary
            ' would throw NullReferenceException.
            Dim translatedTextPart As String = englishTextPart

            'Translate the text part.
            For Each entry As KeyValuePair(Of String, String) In englishSpanishTranslations
                ' The exact match is tried first. Otherwise each "&&" (a literal ampersand) is
                ' protected with a placeholder, single "&" mnemonics are removed, and the
                ' placeholder becomes "&", so "&Cancel" matches "Cancel" and yields "Cancelar".
                ' Any "&" in that Spanish value is then doubled so it still shows as a literal
                ' ampersand.
                If englishTextPart = entry.Key Then
                    'Found the translated text part. Use it for the translated result.
                    translatedTextPart = entry.Value
                    Exit For
                ElseIf englishTextPart.Replace("&&", "*****DOUBLEAMPERSAND*****").Replace("&", String.Empty).Replace("*****DOUBLEAMPERSAND*****", "&") = entry.Key Then
                    'Found the translated text part. Use it for the translated result.
                    translatedTextPart = entry.Value.Replace("&", "&&")
                    Exit For
                End If
            Next

            ' If no entry matches, the English part is returned unchanged, ampersands included.
            Return translatedTextPart
        End If
    End Function

    Private Shared Sub InstantiateTranslationsIfNecessary()
        ' The dictionary is built only while the field is Nothing, so later calls reuse the same
        ' instance until ClearTranslations. Keys must be unique, because a duplicate in the
        ' initializer makes Add throw ArgumentException. Keys containing {0} mean callers must
        ' translate the format string before passing it to String.Format.
        If englishSpanishTranslations Is Nothing Then
            'Define English-Spanish translations.
            englishSpanishTranslations = New Dictionary(Of String, String) From { _
                {"File", "Ficha"}, _
                {"Update", "Actualizar"}, _
                {"Stop", "Detener"}, _
                {"Exit", "Salida"}, _
                {"About", "Acerca de"}, _
                {"Current Version: {0}", "Versión actual: {0}"}, _
                {"Updated Version: {0}", "Versión actualizada: {0}"}, _
                {"Ready", "Listo"}, _
                {"Start BrisaLin", "Iniciar BrisaLin"}, _
                {"BrisaLin Updater", "BrisaLin – Actualizador"}, _
                {"Updating Updater...", "Actualizando el actualizador..."}, _
                {"Downloading Updated Version Info...", "Descargar información actualizada de la versión…"}, _
                {"Updated Version Info Downloaded.", "Información de versión actualizada descargada."}, _
                {"BrisaLin Updater needs updating.", "BrisaLin actualizador necesita una actualización."}, _
                {"Press Ok to update or Cancel to exit this updater.", "Seleccionar OK para actualizar o Cancelar para salir de este actualizador."}, _
                {"Ok", "OK"}, _
                {"Cancel", "Cancelar"}, _
                {"You have the most up-to-date version of BrisaLin.", "Usted tiene la versión más actualizada de BrisaLin."}, _
                {"Download cancelled.  Update was not completed.", "Descarga cancelada.  La actualización no se completó."}, _
                {"Download Complete.  Now installing...", "Descarga completa.  Ahora instalando…"}, _
                {"Downloading...", "Descargando…"}, _
                {"BrisaLin Updater Version: {0}", "Versión de actualización de BrisaLin: {0}"}, _
                {"C1.C1Zip.2 Version: {0}", "C1.C1Zip.2 Versión: {0}"}, _
                {"About BrisaLin Updater", "Acerca de BrisaLin actualizador"}, _
                {"Failed to download {0}", "Error al descargar {0}"}, _
                {"Failed to download {0} 5 times.", "Error al descargar {0} 5 veces"}, _
                {"Error deleting {0}", "Error al eliminar {0}"}, _
                {"Error starting {0}", "Error al iniciar {0}"}, _
                {"Error writing {0}", "Error al escribir {0}"}, _
                {"Error reading {0}", "Error al leer {0}"}, _
                {"Error downloading to {0}", "Error al descargar al {0}"}, _
                {"A file may already exist and be in use.", "Una ficha puede ya existir y estar en uso."}, _
                {"Error in recordError() - Detailed Error log:", "Error en el registro Error() - Registro detallado de errores:"}, _
                {"BrisaLin.exe is missing.", "BrisaLin.exe no se encuentra."}, _
                {"Please reinstall BrisaLin using the latest install file found at http://www.farmupdates.example", "Por favor, vuelva a instalar BrisaLin usando el último archivo de instalación que se encuentra en http://www.farmupdates.example"}, _
                {"Error accessing {0}", "Error al acceder {0}"}, _
                {"Error in unzipAllFiles()", "Error al descomprimir todos los archivos()"}, _
                {"Check ""UpdaterLog.txt"" for detailed error messages.", "Consulte ""UpdaterLog.txt"" para ver mensajes de error detallados."}, _
                {"Please try again later or check ""UpdaterLog.txt"" for detailed error messages.", "Por favor, intente nuevamente más tarde o consulte ""UpdaterLog.txt"" para ver mensajes de error detallados."}, _
                {"Please check your internet connection and try again.", "Por favor, compruebe su conexión a Internet y vuelve a intentarlo."}}
        End If
    End Sub
End Class
