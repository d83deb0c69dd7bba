' Owner-draws the tab headers of the year tab control and of six top and six side tab strips, and
' sizes those tabs when the form resizes. Each DrawItem handler fills the tab bounds with an
' active or normal colour, chosen by whether the tab is the control's selected one, then draws the
' caption. A tab whose ToolTipText is "Finished" is marked with an underlined font on year and top
' tabs and with a checkmark image on side tabs. The resize code pairs year tab i+1 with top strip
' i and side strip i, and does nothing unless mbResizeFlag is set.
#Region "Imports"
Imports System.Drawing.Drawing2D
Imports ElriDor
#End Region

Partial Friend Class FrmYear
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

#Region "Variables"

#End Region

	Private Sub TprYear_DrawItem(sender As Object, e As DrawItemEventArgs) Handles tprYear.DrawItem

		Dim g As Graphics = e.Graphics
		Dim tc As TabControl = sender

		' sender is an Object, so TabPages is reached through late binding here; tc is the same
		' control, typed.
		Dim tb As TabPage = sender.TabPages(e.Index)


		Dim brush As Brush
		Dim sf As New StringFormat
		' The text box is moved 2 pixels down and shortened by 2, so the caption sits slightly
		' below the tab's centre.
		Dim r As New RectangleF(e.Bounds.X, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height - 2)
		Dim f As Font
		Dim s As String

		sf.Alignment = StringAlignment.Center
		sf.LineAlignment = StringAlignment.Center

		s = TranslationHelper.TranslateIfNecessary(tb.Text)


		' The image key is the caption with ampersand mnemonics removed and trimmed; under Spanish
		' translation it is mapped back to English, so image list keys must be the English
		' captions.
		Dim imageIndex As String = tprYear.TabPages(e.Index).Text.Replace("&", "").Trim()

		If UpgradeSupport.ElriDorclsGlobal_definst.Settings.SpanishTranslation Then
			imageIndex = TranslationHelper.TranslateBackToEnglish(imageIndex)
		End If
		If tc.SelectedIndex = e.Index Then


			brush = New SolidBrush(Me.tprYearColorActive)
			g.FillRectangle(brush, e.Bounds)
			brush.Dispose()
			brush = New SolidBrush(Me.tprYearFontColor)
			If tb.ToolTipText = "Finished" Then
				f = New Font(tprYearFontActive.FontFamily, tprYearFontActive.SizeInPoints, FontStyle.Bold Or FontStyle.Underline, GraphicsUnit.Point)
			Else
				f = tprYearFontActive
			End If
			g.DrawString(s, f, brush, r, sf)
			If mbYearTabsShowIcons Then
				If tprYearImageList.Images.IndexOfKey(imageIndex) >= 0 Then
					' The icon is drawn 6 pixels from the left edge for the selected tab and 2
					' pixels for the others, always 5 pixels from the top.
					tprYearImageList.Draw(g, e.Bounds.X + 6, e.Bounds.Y + 5, tprYearImageList.Images.IndexOfKey(imageIndex))
				End If
			End If
		Else


			brush = New SolidBrush(Me.tprYearColorNormal)
			g.FillRectangle(brush, e.Bounds)
			brush.Dispose()
			brush = New SolidBrush(Me.tprYearFontColor)
			If tb.ToolTipText = "Finished" Then
				f = New Font(tprYearFontNormal.FontFamily, tprYearFontNormal.SizeInPoints, FontStyle.Underline, GraphicsUnit.Point)
			Else
				f = tprYearFontNormal
			End If
			g.DrawString(s, f, brush, r, sf)
			If mbYearTabsShowIcons Then
				If tprYearImageList.Images.IndexOfKey(imageIndex) >= 0 Then
					tprYearImageList.Draw(g, e.Bounds.X + 2, e.Bounds.Y + 5, tprYearImageList.Images.IndexOfKey(imageIndex))
				End If
			End If
		End If
		brush.Dispose()
		sf.Dispose()
		If tb.ToolTipText = "Finished" Then f.Dispose()

	End Sub

	''' <summary>
	''' Same fill, font and disposal pattern as the year tabs, but the caption is left-aligned and
	''' the icon is looked up by the raw tab text, with no mnemonic stripping or translation.
	''' </summary>
	Private Sub TabStripTop_DrawItem(sender As Object, e As DrawItemEventArgs) Handles _TabStripTop_5.DrawItem, _TabStripTop_4.DrawItem, _TabStripTop_3.DrawItem, _TabStripTop_2.DrawItem, _TabStripTop_1.DrawItem, _TabStripTop_0.DrawItem

		Dim g As Graphics = e.Graphics
		Dim tc As TabControl = sender

		Dim tb As TabPage = sender.TabPages(e.Index)


		Dim brush As Brush
		Dim sf As New StringFormat
		Dim r As New RectangleF(e.Bounds.X, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height - 2)
		Dim f As Font
		Dim s As String

		sf.Alignment = StringAlignment.Near
		sf.LineAlignment = StringAlignment.Center

		s = TranslationHelper.TranslateIfNecessary(tb.Text)


		If tc.SelectedIndex = e.Index Then

			brush = New SolidBrush(Me.topColorActive)
			g.FillRectangle(brush, e.Bounds)
			brush.Dispose()
			brush = New SolidBrush(Me.topFontColor)
			If tb.ToolTipText = "Finished" Then
				f = New Font(topFontActive.FontFamily, topFontActive.SizeInPoints, FontStyle.Bold Or FontStyle.Underline, GraphicsUnit.Point)
			Else
				f = topFontActive
			End If
			g.DrawString(s, f, brush, r, sf)

			If mbYearTabsShowIcons Then
				If topImageList.Images.IndexOfKey(tb.Text) >= 0 Then
					' The icon sits near the right edge: for a tab at X=100 with width 150, it is
					' drawn at X=210 when selected and X=214 otherwise.
					topImageList.Draw(g, e.Bounds.X + e.Bounds.Width - 40, e.Bounds.Y + 5, topImageList.Images.IndexOfKey(tb.Text))
				End If
			End If
		Else


			brush = New SolidBrush(Me.topColorNormal)
			g.FillRectangle(brush, e.Bounds)
			brush.Dispose()
			brush = New SolidBrush(Me.topFontColor)
			If tb.ToolTipText = "Finished" Then
				f = New Font(topFontNormal.FontFamily, topFontNormal.SizeInPoints, FontStyle.Underline, GraphicsUnit.Point)
			Else
				f = topFontNormal
			End If
			g.DrawString(s, f, brush, r, sf)

			If mbYearTabsShowIcons Then
				If topImageList.Images.IndexOfKey(tb.Text) >= 0 Then
					topImageList.Draw(g, e.Bounds.X + e.Bounds.Width - 36, e.Bounds.Y + 5, topImageList.Images.IndexOfKey(tb.Text))
				End If
			End If
		End If
		brush.Dispose()
		sf.Dispose()
		If tb.ToolTipText = "Finished" Then f.Dispose()

	End Sub

  Private Sub TabStripSide_DrawItem(sender As Object, e As DrawItemEventArgs) Handles _TabStripSide_5.DrawItem, _TabStripSide_4.DrawItem, _TabStripSide_3.DrawItem, _TabStripSide_2.DrawItem, _TabStripSide_1.DrawItem, _TabStripSide_0.DrawItem


    Dim g As Graphics = e.Graphics
    Dim tc As TabControl = sender

    Dim tb As TabPage = sender.TabPages(e.Index)


    Dim brush As Brush
    Dim sf As New StringFormat
    ' Side captions get a 4-pixel left margin and are not translated.
    Dim r As New RectangleF(e.Bounds.X + 4, e.Bounds.Y, e.Bounds.Width - 2, e.Bounds.Height)
    Dim s As String

    sf.Alignment = StringAlignment.Near
    sf.LineAlignment = StringAlignment.Center

    s = tb.Text

    ' Store the Matrix transform for the Graphics object.
    Dim tx As Drawing2D.Matrix = g.Transform
    ' The rotation is built on a copy and applied only after the fill and checkmark, so those are
    ' drawn upright and only the caption reads bottom to top.
    tx.RotateAt(270, New PointF(e.Bounds.X + e.Bounds.Width / 2.0, e.Bounds.Y + e.Bounds.Height / 2.0))

    If tc.SelectedIndex = e.Index Then

      brush = New SolidBrush(Me.sideColorActive)
      g.FillRectangle(brush, e.Bounds)
      brush.Dispose()

      If tb.ToolTipText = "Finished" Then
        g.DrawImage(Me.sideCheckmrk, r.X + r.Width - 10, r.Y + 2, Me.sideCheckmrk.Width, Me.sideCheckmrk.Height)
      End If
      g.Transform = tx
      brush = New SolidBrush(Me.sideFontColor)
      ' The rectangle swaps width and height around the same centre so that, once rotated, it
      ' covers the tab; r at X=4, Y=0, W=28, H=100 gives X=-32, Y=36, W=100, H=28, both centred at
      ' (18, 50).
      g.DrawString(s, Me.sideFontActive, brush, New RectangleF(r.X + r.Width / 2 - r.Height / 2, r.Y + r.Height / 2 - r.Width / 2, r.Height, r.Width), sf)

    Else


      brush = New SolidBrush(Me.sideColorNormal)
      g.FillRectangle(brush, e.Bounds)
      brush.Dispose()
      If tb.ToolTipText = "Finished" Then
        g.DrawImage(Me.sideCheckmrk, r.X + r.Width - 6, r.Y - 2, Me.sideCheckmrk.Width, Me.sideCheckmrk.Height)
      End If
      g.Transform = tx
      brush = New SolidBrush(Me.sideFontColor)
      g.DrawString(s, Me.sideFontNormal, brush, New RectangleF(r.X + r.Width / 2 - r.Height / 2, r.Y + r.Height / 2 - r.Width / 2, r.Height, r.Width), sf)
    End If
    brush.Dispose()
    sf.Dispose()
    tx.Dispose()

  End Sub
	Private Sub frmYear_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
		' Resizing is skipped while controls are being built or the form is closing, when the
		' strips may not be usable.
		If isInitializingComponent Or isClosing Then Exit Sub
		On Error GoTo ErrHandler

		If Not mbResizeFlag Then Exit Sub
		Dim comparisonYearOrdinal As Integer

		comparisonYearOrdinal = tprYear.SelectedIndex - 1
		' Year tabs share the client width evenly, minus 1 pixel each; with a width of 1000 and 4
		' tabs each is 249 wide.
		tprYear.ItemSize = New System.Drawing.Size(Me.ClientSize.Width / tprYear.TabCount - 1, tprYear.ItemSize.Height)
		Dim i As Integer
		' The loop stops at TabCount-2 because top strip i belongs to year tab i+1; year tab 0 has
		' no strip.
		For i = 0 To tprYear.TabCount - 2
			If TabStripTop(i).TabCount = 2 Then
				' Two-tab strips lose 6 pixels per tab and others 4, so a 1000-pixel form gives
				' two tabs 494 wide.
				TabStripTop(i).ItemSize = New System.Drawing.Size(Me.ClientSize.Width / TabStripTop(i).TabCount - 6, TabStripTop(i).ItemSize.Height)
			Else
				TabStripTop(i).ItemSize = New System.Drawing.Size(Me.ClientSize.Width / TabStripTop(i).TabCount - 4, TabStripTop(i).ItemSize.Height)
			End If
		Next i
		' Selecting year tab 0 gives -1, so no side strip is resized.
		If comparisonYearOrdinal >= 0 Then
			If TabStripSide(comparisonYearOrdinal).TabCount = 2 Then
				' A side tab's ItemSize width is its length down the strip: the client height left
				' after the year tab row, the top strip and 4 pixels, divided by the tab count,
				' minus 5 for two or three tabs, minus 3 for more; a height of 600, year row 30
				' and top strip 70 gives 243 for two tabs. Strips with no tabs are left unchanged.
				TabStripSide(comparisonYearOrdinal).ItemSize = New System.Drawing.Size((Me.ClientSize.Height - tprYear.ItemSize.Height - TabStripTop(comparisonYearOrdinal).Height - 4) / TabStripSide(comparisonYearOrdinal).TabCount - 5, TabStripSide(comparisonYearOrdinal).ItemSize.Height)
			ElseIf TabStripSide(comparisonYearOrdinal).TabCount = 3 Then
				TabStripSide(comparisonYearOrdinal).ItemSize = New System.Drawing.Size((Me.ClientSize.Height - tprYear.ItemSize.Height - TabStripTop(comparisonYearOrdinal).Height - 4) / TabStripSide(comparisonYearOrdinal).TabCount - 5, TabStripSide(comparisonYearOrdinal).ItemSize.Height)
			ElseIf TabStripSide(comparisonYearOrdinal).TabCount > 0 Then
				TabStripSide(comparisonYearOrdinal).ItemSize = New System.Drawing.Size((Me.ClientSize.Height - tprYear.ItemSize.Height - TabStripTop(comparisonYearOrdinal).Height - 4) / TabStripSide(comparisonYearOrdinal).TabCount - 3, TabStripSide(comparisonYearOrdinal).ItemSize.Height)
			End If
		End If
		Exit Sub

' Any error resets the cursor, is logged as critical with its source, and ends the handler.
ErrHandler:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: Form_resize " & Err.Source, vbCritical)
		Resume LeaveSub

LeaveSub:
	End Sub

	Public Function RefreshTab() As Boolean
		On Error GoTo ErrHandler
		' Refresh repaints the form and its children at once, running the draw handlers above.
		Me.Refresh()

LeaveFunction:
		Exit Function


ErrHandler:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		ClsGlobal.RecordError(Err.Description & vbNewLine & "Source: refreshTab " & Err.Source, vbCritical)
		Resume LeaveFunction

	End Function
End Class
