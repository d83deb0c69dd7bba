''' <summary>
''' Shows a report in a print preview, from which it can be printed or saved. When
''' ImmediatePdfSaveLocation is set, the report is written there as a PDF and the window closes by
''' itself.
''' </summary>
Public Class FrmPrint
    Inherits Form

    Private WithEvents C1PrintPreviewControl1 As C1.Win.C1Preview.C1PrintPreviewControl
    Private _reportToPreview As Report
    Private _immediatePdfSaveLocation As String
    Private _doc As C1.C1Preview.C1PrintDocument

    Public Sub New()
        MyBase.New()
        Me.Text = TranslateIfNecessary("Print Preview")
        Me.Size = New Size(900, 700)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.C1PrintPreviewControl1 = New C1.Win.C1Preview.C1PrintPreviewControl
        Me.C1PrintPreviewControl1.Dock = DockStyle.Fill
        Me.Controls.Add(Me.C1PrintPreviewControl1)
    End Sub

    ''' <summary>
    ''' MakeDoc is called again while it returns a message (it has shrunk a font to fit the page),
    ''' up to 100 more times, as the charts preview does.
    ''' </summary>
    Private Sub FrmPrint_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim sLastErrorMessage As String = ""
        Dim lErrorCount As Integer = 0
        _doc = New C1.C1Preview.C1PrintDocument
        Dim sMessage As String = _reportToPreview.MakeDoc(_doc)
        Do While sMessage <> ""
            sLastErrorMessage = sMessage
            If lErrorCount = 100 Then
                MessageBox.Show("An error occured while trying to format your Report." & Environment.NewLine & "Please contact support@vendor.example about this problem.",
                                "BrisaLin Reports", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                _doc = Nothing
                Exit Do
            End If
            lErrorCount += 1
            sMessage = _reportToPreview.MakeDoc(_doc)
        Loop

        If _doc IsNot Nothing AndAlso String.IsNullOrEmpty(_immediatePdfSaveLocation) Then
            If sLastErrorMessage <> "" Then
                MessageBox.Show(sLastErrorMessage, "BrisaLin Reports", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
            C1PrintPreviewControl1.Document = _doc
        End If
    End Sub

    ''' <summary>
    ''' A report whose logos failed their check (SuccessfullyLoaded False; the check has shown its
    ''' message) is neither previewed, printed nor saved: the window is not shown.
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult
        If Not _reportToPreview.SuccessfullyLoaded Then Return DialogResult.Cancel
        Return MyBase.ShowDialog()
    End Function

    Private Sub FrmPrint_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If _doc Is Nothing Then
            Me.Close()
        ElseIf Not String.IsNullOrEmpty(_immediatePdfSaveLocation) Then
            _doc.Export(_immediatePdfSaveLocation)
            Me.Close()
        End If
    End Sub

    Private Sub FrmPrint_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        _reportToPreview.CleanUp()
    End Sub

    Public Property ReportToPreview() As Report
        Get
            Return _reportToPreview
        End Get
        Set(ByVal value As Report)
            _reportToPreview = value
        End Set
    End Property

    Public Property ImmediatePdfSaveLocation() As String
        Get
            Return _immediatePdfSaveLocation
        End Get
        Set(ByVal value As String)
            _immediatePdfSaveLocation = value
        End Set
    End Property
End Class
