''' <summary>
''' What the year tests add to DatabaseFixture: the status bar and progress bar the calculations
''' report to (FrmMain gives them to ClsGlobal at the start), and year values written as the
''' program stores them.
''' </summary>
Friend Module YearFixture

    Friend Sub UseProgressControls()
        With UpgradeSupport.ElriDorclsGlobal_definst
            If .ProgressBar Is Nothing Then .ProgressBar = New System.Windows.Forms.ProgressBar
            If .StatusBar Is Nothing Then
                Dim bar As New System.Windows.Forms.StatusStrip
                bar.Items.Add(New System.Windows.Forms.ToolStripStatusLabel)
                .StatusBar = bar
            End If
        End With
    End Sub

    ''' <summary>Stores a year value and reloads the year's values that the calculations read.</summary>
    Friend Sub SetValue(ByVal iYear As Integer, ByVal iDynamicFieldId As Integer, ByVal sValue As String)
        Conn().Execute("INSERT INTO DynamicFieldYear (YearID, DynamicFieldID, Value) VALUES (" & iYear & ", " & iDynamicFieldId & ", '" & sValue & "')")
        UpgradeSupport.ElriDorclsGlobal_definst.LoadDynamicFieldYearValues(iYear)
    End Sub

    ''' <summary>
    ''' YearControl shows Images/cogs.gif from the program's folder while it saves; under the test
    ''' runner that folder is the runner's (or its shadow copy), so the image is put there.
    ''' </summary>
    Friend Sub ProvideProgramImages()
        Dim sTarget As String = Path.Combine(Global.BrisaLin.My.MyProject.Application.Info.DirectoryPath, "Images")
        If File.Exists(Path.Combine(sTarget, "cogs.gif")) Then Exit Sub
        Dim sSource As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Images")
        If Not Directory.Exists(sSource) Then sSource = Path.Combine(Path.GetDirectoryName(GetType(YearFixture).Assembly.Location), "Images")
        Directory.CreateDirectory(sTarget)
        For Each sFile As String In Directory.GetFiles(sSource)
            File.Copy(sFile, Path.Combine(sTarget, Path.GetFileName(sFile)), True)
        Next
    End Sub

    '''<summary>Closes the program's global connection again, so a later test starts as the program does.</summary>
    Friend Sub CloseDatabase()
        If Conn().State = ADODB.ObjectStateEnum.adStateOpen Then Conn().Close()
    End Sub

    ''' <summary>
    ''' Answers each message box the program shows on this thread with what answer gives for its
    ''' caption, and notes its text.
    ''' </summary>
    Friend Function AnswerMessageBoxes(ByVal messages As List(Of String), ByVal answer As Func(Of String, DialogResult)) As System.Windows.Forms.Timer
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If frm.GetType().Name = "MessageBoxForm" AndAlso frm.DialogResult = DialogResult.None Then
                        Dim text As System.Reflection.FieldInfo = frm.GetType().GetField("msgbox_text", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
                        messages.Add(If(text Is Nothing, frm.Text, CStr(text.GetValue(frm))))
                        frm.DialogResult = answer(frm.Text)
                    End If
                Next
            End Sub
        timer.Start()
        Return timer
    End Function

    Friend Function StoredValue(ByVal iYear As Integer, ByVal iDynamicFieldId As Integer) As String
        Dim rs As ADODB.Recordset = Conn().Execute("SELECT Value FROM DynamicFieldYear WHERE YearID = " & iYear & " AND DynamicFieldID = " & iDynamicFieldId)
        If rs.EOF Then Return Nothing
        Return CStr(rs.Fields(0).Value)
    End Function

End Module
