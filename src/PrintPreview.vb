''' <summary>
''' Shows an on-screen preview of a printed sheet: a background image picked by the sheet code, four
''' sets of line-key data drawn over it, and a cross marking the base line. Everything except the
''' background is offset by the shared BasePrintPosition, which the toolbar buttons move in 0.1 mm
''' steps. Load loads the image, allocates an off-screen buffer the size of the panel, fits each
''' key's font and paints the background into the buffer once. Paint then renders that buffer and
''' draws the text and cross live, so a move only needs Refresh.
''' </summary>
Public Class PrintPreview
    Dim context As BufferedGraphicsContext '画像バッファ作成に必要
    Dim grafx As BufferedGraphics '画像

    ''' <summary>
    ''' Stays Nothing when loading fails or no sheet code case matches, and DrawToBuffer then leaves
    ''' the page plain white.
    ''' </summary>
    Dim PrintImage As Image
    ''' <summary>
    ''' The page size in millimetres; both constants turn millimetre positions into panel scale
    ''' through the ratios computed below.
    ''' </summary>
    Const PrintWidth As Double = 297.0#  '印刷幅(mm)
    Const PrintHeight As Double = 210.0#  '印刷高さ(mm)
    Private Sub PrintPreview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim dispPosX, dispPosY As Double

        ' The labels show the offset from the initial position rather than the absolute one, so an
        ' unmoved position reads 0.0mm.
        dispPosX = BasePrintPosition.X - InitialBasePrintPos.X
        TSL_Horizon.Text = "水平方向:" & dispPosX.ToString("F1") & "mm"

        dispPosY = BasePrintPosition.Y - InitialBasePrintPos.Y
        TSL_Ｖertical.Text = "垂直方向:" & dispPosY.ToString("F1") & "mm"

        Try
            ' Each sheet code selects an InitialData entry from 0 to 3 for the image file; a code
            ' matching none of them leaves PrintImage unchanged.
            Select Case SheetCode
                Case SHEET_CODE_NP320
                    PrintImage = Image.FromFile(InitialData(0).BGPrintImageFileName)
                Case SHEET_CODE_TD720
                    PrintImage = Image.FromFile(InitialData(1).BGPrintImageFileName)
                Case SHEET_CODE_TD710
                    PrintImage = Image.FromFile(InitialData(2).BGPrintImageFileName)
                Case SHEET_CODE_TD618
                    PrintImage = Image.FromFile(InitialData(3).BGPrintImageFileName)
             End Select
        Catch ex As Exception
            ' Any load failure, such as a missing or unreadable file, gives a blank background
            ' instead of stopping the form.
            PrintImage = Nothing
        End Try

        context = BufferedGraphicsManager.Current

        '描画したい大きさを設定
        context.MaximumBuffer = Pnl_Preview.Size
        'デフォルトのバッファを作成
        ' Paint renders into its own Graphics, so the panel's Graphics is needed only to allocate.
        Using PanelGraphics As Graphics = Pnl_Preview.CreateGraphics()
            ' The buffer is fixed at the panel size at this moment, so a later resize of the panel
            ' is not reflected in it.
            grafx = context.Allocate(PanelGraphics, New Rectangle(0, 0, Pnl_Preview.Width, Pnl_Preview.Height))
        End Using

        'フォントサイズが大きい時キーに収まるようにフォントのポイントを設定
        Call SetFontToLineKey(LineKeyData1)
        Call SetFontToLineKey(LineKeyData2)
        Call SetFontToLineKey(LineKeyData3)
        Call SetFontToLineKey(LineKeyData4)

        Call DrawToBuffer()
    End Sub
    ''' <summary>
    ''' For each key, starts from a 10-point font in the key's family and lets SetPrintSize fit it
    ''' to the key box. The result is stored in PrintingKeyFont, which DrawString reuses on every
    ''' paint, so the font stays owned by the key data rather than being disposed here.
    ''' </summary>
    Private Sub SetFontToLineKey(ByRef LineKey As LineKyeDataClass)

        Dim f As Font
        Dim sf As New StringFormat
        Dim gr As Graphics
        Dim i As Integer

        gr = Me.Pnl_Preview.CreateGraphics
        gr.PageUnit = GraphicsUnit.Millimeter

        ' Example: if MilliMaterToPixcel gives 1120 for 297 mm and the panel is 560 wide, ratioX
        ' is 0.5, and every position is halved.
        Dim ratioX As Double = Pnl_Preview.Width / MilliMaterToPixcel(PrintWidth, gr.DpiX)
        Dim ratioY As Double = Pnl_Preview.Height / MilliMaterToPixcel(PrintHeight, gr.DpiY)

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        sf.FormatFlags = StringFormatFlags.NoWrap

        With LineKey
            For i = 0 To NumOfLineKey - 1
                f = New Font(.lineKey(i).Font.Name, 10)
                ' The target box is the key text size scaled by the same ratios DrawString uses,
                ' so the fitted font matches the rectangle it is drawn into.
                Call SetPrintSize(gr, .lineKey(i).Text, f, New SizeF(DrawingKeyTextSize.Width * ratioX, DrawingKeyTextSize.Height * ratioY), sf)
                ' The previous font is released first, so reopening the form does not keep the old
                ' fonts alive.
                If Not .PrintingKeyFont(i) Is Nothing Then .PrintingKeyFont(i).Dispose()
                .PrintingKeyFont(i) = f
            Next

        End With
        ' This Graphics was only needed for measuring, so it is released at once.
        gr.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Runs only at Load, so the background ignores BasePrintPosition and stays put while the
    ''' buttons move the text. The white fill uses the default units over the whole panel; the image
    ''' is then stretched to the full page in millimetres.
    ''' </summary>
    Private Sub DrawToBuffer()
        grafx.Graphics.FillRectangle(Brushes.White, 0, 0, Pnl_Preview.Width, Pnl_Preview.Height)

        If Not PrintImage Is Nothing Then
            grafx.Graphics.PageUnit = GraphicsUnit.Millimeter
            grafx.Graphics.DrawImage(PrintImage, 0, 0, 297, 210)
        End If
    End Sub

    ''' <summary>
    ''' Draws the extension number, the name, and then each key's filled box and centred text. Each
    ''' is placed at its stored point plus BasePrintPosition, multiplied by the ratios. Fonts and
    ''' brushes are made fresh from the controls' current settings and disposed after use.
    ''' </summary>
    Private Sub DrawString(ByRef gr As Graphics, ByRef lineKey As LineKyeDataClass)

        Dim sf As New StringFormat
        Dim i As Integer
        Dim ratioX As Double
        Dim ratioY As Double
        Dim fnt As Font
        Dim br As SolidBrush

        ratioX = Pnl_Preview.Width / MilliMaterToPixcel(PrintWidth, gr.DpiX)
        ratioY = Pnl_Preview.Height / MilliMaterToPixcel(PrintHeight, gr.DpiY)


        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        sf.FormatFlags = StringFormatFlags.NoWrap

        With lineKey

            fnt = New Font(.extensionNumberLabel.Font.Name, .extensionNumberLabel.Font.Size)
            br = New SolidBrush(.extensionNumberLabel.ForeColor)
            gr.DrawString(.extensionNumberLabel.Text, fnt, br, _
                          CSng((.extensionNumberPt.X + BasePrintPosition.X) * ratioX), _
                          CSng((.extensionNumberPt.Y + BasePrintPosition.Y) * ratioY))
            fnt.Dispose()
            br.Dispose()

            fnt = New Font(.nameTextBox.Font.Name, .nameTextBox.Font.Size)
            br = New SolidBrush(.nameTextBox.ForeColor)
            gr.DrawString(.nameTextBox.Text, fnt, br, _
                          CSng((.namePt.X + BasePrintPosition.X) * ratioX), _
                         CSng((.namePt.Y + BasePrintPosition.Y) * ratioY))
            fnt.Dispose()
            br.Dispose()


            For i = 0 To NumOfLineKey - 1
                br = New SolidBrush(.lineKey(i).BackColor)
                ' The fill is 0.5 narrower and shorter than the text box, while the text is
                ' centred in the full-size box.
                gr.FillRectangle(br, _
                                 New RectangleF(CSng((.lineKeyPt(i).X + BasePrintPosition.X) * ratioX), _
                                                CSng((.lineKeyPt(i).Y + BasePrintPosition.Y) * ratioY), _
                                                CSng((DrawingKeyTextSize.Width - 0.5) * ratioX), _
                                                CSng((DrawingKeyTextSize.Height - 0.5) * ratioY)))
                br.Dispose()

                br = New SolidBrush(.lineKey(i).ForeColor)
                ' Relies on PrintingKeyFont having been set by SetFontToLineKey during Load.
                gr.DrawString(.lineKey(i).Text, .PrintingKeyFont(i), br, _
                              New RectangleF(CSng((.lineKeyPt(i).X + BasePrintPosition.X) * ratioX), _
                                             CSng((.lineKeyPt(i).Y + BasePrintPosition.Y) * ratioY), _
                                             CSng((DrawingKeyTextSize.Width * ratioX)), _
                                             CSng((DrawingKeyTextSize.Height * ratioY))), sf)
                br.Dispose()
            Next
        End With
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' The order matters: the buffer is rendered first because it would cover anything drawn before
    ''' it.
    ''' </summary>
    Private Sub Pnl_Preview_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Pnl_Preview.Paint
        Dim bp As Pen  '十字線に使うペン
        Dim x, y As Double

        e.Graphics.PageUnit = GraphicsUnit.Millimeter

        Call grafx.Render(e.Graphics)
        Call DrawString(e.Graphics, LineKeyData1)
        Call DrawString(e.Graphics, LineKeyData2)
        Call DrawString(e.Graphics, LineKeyData3)
        Call DrawString(e.Graphics, LineKeyData4)

        bp = GetBaseLinePen()

        '基準線印刷
        x = BasePrintPosition.X + BaseLinePos.X
        y = BasePrintPosition.Y + BaseLinePos.Y

        ' The cross arms are 5 mm each way and are not scaled by the ratios. Example: a base of
        ' (10,20) plus a BaseLinePos of (5,5) gives a vertical line from (15,20) to (15,30) and a
        ' horizontal line from (10,25) to (20,25).
        e.Graphics.DrawLine(bp, New PointF(CSng(x), CSng(y - 5)), New PointF(CSng(x), CSng(y + 5)))
        e.Graphics.DrawLine(bp, New PointF(CSng(x - 5), CSng(y)), New PointF(CSng(x + 5), CSng(y)))
        bp.Dispose()
    End Sub

    Private Sub TSB_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_Print.Click
        ' Refresh repaints the preview once the dialog returns.
        Call ShowPrintDialog(PrintMode.Preview)
        Me.Refresh()
    End Sub

    Private Sub TSB_Left_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_Left.Click
        Dim dispPos As Double

        ' A step of 0.1 mm; X is Single, so repeated steps gather rounding error that the F1
        ' format hides. Example: moving from 10.0 to 9.9 when the initial value is 10.0 shows
        ' -0.1mm.
        BasePrintPosition.X = CSng(BasePrintPosition.X - 0.1)
        dispPos = BasePrintPosition.X - InitialBasePrintPos.X
        TSL_Horizon.Text = "水平方向:" & dispPos.ToString("F1") & "mm"

        Me.Refresh()

    End Sub

    Private Sub TSB_RIGHT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_RIGHT.Click
        Dim dispPos As Double

        BasePrintPosition.X = CSng(BasePrintPosition.X + 0.1)
        dispPos = BasePrintPosition.X - InitialBasePrintPos.X
        TSL_Horizon.Text = "水平方向:" & dispPos.ToString("F1") & "mm"

        Me.Refresh()

    End Sub

    Private Sub TSB_UP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_UP.Click
        Dim dispPos As Double

        ' Up decreases Y because page coordinates grow downward.
        BasePrintPosition.Y = CSng(BasePrintPosition.Y - 0.1)
        dispPos = BasePrintPosition.Y - InitialBasePrintPos.Y
        TSL_Ｖertical.Text = "垂直方向:" & dispPos.ToString("F1") & "mm"


        Me.Refresh()
    End Sub

    Private Sub TSB_Down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_Down.Click
        Dim dispPos As Double

        BasePrintPosition.Y = CSng(BasePrintPosition.Y + 0.1)
        dispPos = BasePrintPosition.Y - InitialBasePrintPos.Y
        TSL_Ｖertical.Text = "垂直方向:" & dispPos.ToString("F1") & "mm"

        Me.Refresh()
    End Sub
    Private Sub PrintPreview_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Load loads the image and allocates the buffer again at the next opening.
        grafx.Dispose()
        ' Both the buffer and the image are released here.
        If Not PrintImage Is Nothing Then PrintImage.Dispose()
        PrintImage = Nothing
    End Sub

    Private Sub TSB_PrintMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_PrintMark.Click
        ' Same as the print button, but opens the dialog in PrintMark mode.
        Call ShowPrintDialog(PrintMode.PrintMark)
        Me.Refresh()
    End Sub
End Class
