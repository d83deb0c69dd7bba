Imports C1.Win.C1FlexGrid.Classic
Imports CalroMex

''' <summary>
''' Five columns with HiddenColumns = 2, so the report is expected to print only columns 3 and 4: a
''' header row and one data row.
''' </summary>
Public Class FrmPrintTests
    Implements IClassFixture(Of GlobalFixture)

    <Fact>
    Public Sub ImmediateSaveWritesThePdfAndCloses()
        Dim g As New C1FlexGridClassic
        g.Cols = 5
        g.Rows = 2
        g.TextMatrix(0, 3) = "Stock"
        g.TextMatrix(1, 3) = "Ewes"
        g.TextMatrix(1, 4) = "12"
        ' A GUID in the name keeps each run's file separate in the shared temp folder, and the
        ' Finally block deletes it.
        Dim pdf As String = IO.Path.Combine(IO.Path.GetTempPath(), "calromex-" & Guid.NewGuid().ToString("N") & ".pdf")
        Dim frm As New FrmPrint
        ' Behind the logo check, as a report that passed it.
        frm.ReportToPreview = New ReportGrid(New ClsFormat) With {.Grid = g, .HiddenColumns = 2, .SuccessfullyLoaded = True}
        ' With a save location set, the form is expected to write the PDF and close itself as soon
        ' as it is shown, so ShowDialog returns with no user input.
        frm.ImmediatePdfSaveLocation = pdf
        ' Should the window wait for the user, this closes it and the test fails.
        Dim timedOut As Boolean = False
        ' A Windows Forms timer ticks on the message loop that ShowDialog runs, so its handler can
        ' close the modal form from the same thread.
        Dim timer As New Windows.Forms.Timer With {.Interval = 30000}
        AddHandler timer.Tick, Sub()
                                   timedOut = True
                                   frm.Close()
                               End Sub
        Try
            timer.Start()
            frm.ShowDialog()
            timer.Stop()

            Assert.False(timedOut)
            ' Every PDF file begins with the four bytes "%PDF", so reading them as text checks
            ' that a real PDF was written.
            Assert.StartsWith("%PDF", IO.File.ReadAllText(pdf).Substring(0, 4))
        Finally
            IO.File.Delete(pdf)
        End Try
    End Sub

    <Fact>
    Public Sub ReportThatFailedTheLogoCheckIsNeitherShownNorSaved()
        Dim pdf As String = IO.Path.Combine(IO.Path.GetTempPath(), "calromex-" & Guid.NewGuid().ToString("N") & ".pdf")
        Dim frm As New FrmPrint
        ' SuccessfullyLoaded is left unset here. The test expects ShowDialog to return Cancel, the
        ' form not to stay visible, and no file to be written.
        frm.ReportToPreview = New ReportGrid(New ClsFormat) With {.Grid = New C1FlexGridClassic, .HiddenColumns = 2}
        frm.ImmediatePdfSaveLocation = pdf

        Assert.Equal(Windows.Forms.DialogResult.Cancel, frm.ShowDialog())

        Assert.False(frm.Visible)
        Assert.False(IO.File.Exists(pdf))
    End Sub
End Class
