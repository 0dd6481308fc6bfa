'プログラムの各機能を、MainFormがつないだとおりに通すテスト（1機能1テスト）
Public Class JobTests
    ''' <summary>
    ''' Collects the sheet buttons in the order they sit in GB_SheetSelect's Controls collection,
    ''' and every test here indexes into this array, so index 0 is the button that a fresh start
    ''' leaves checked.
    ''' </summary>
    Private Shared Function SheetButtons(ByVal form As MainForm) As RadioButton()
        Return form.GB_SheetSelect.Controls.OfType(Of RadioButton)().ToArray()
    End Function

    <Fact>
    Public Sub StartWritesIniAndLaysOutTheFirstSheet()
        ' StartMainForm runs in an empty temporary working folder, so ini.xml existing afterwards
        ' shows that starting up writes the configuration when none is there.
        Dim form As MainForm = StartMainForm()
        Assert.True(File.Exists("ini.xml"))
        Assert.Equal({"4299851000-1", "4440852500-1", "4440852000-1", "4384853000-1"}, SheetButtons(form).Select(Function(b) b.Text))
        Assert.True(SheetButtons(form)(0).Checked)
        ' Every area of the first sheet, which has sheet code 24, gets one input box per key.
        For area As Integer = 0 To 3
            Assert.Equal(24, KeyBoxes(form, area).Length)
        Next
        Assert.Equal(AppInfo.ProductName & " Ver." & AppInfo.VerInfo, form.Text)
        Assert.Equal(Reflection.Assembly.GetEntryAssembly().GetName().Version.ToString(2), AppInfo.VerInfo)
        '名前のないロゴは表示しない
        form = StartMainForm("<App><AppInfo ProductName='P'/><HelpIcon name=''/><Sheet><NP320><SheetInfo SheetNumber='24'/></NP320></Sheet></App>")
        Assert.False(form.Lpb_AppLogo.Visible)
    End Sub

    <Fact>
    Public Sub SheetButtonsLayOutTheirOwnKeys()
        Dim form As MainForm = StartMainForm()
        '（ボタン＝InitialDataのインデックス, シートコード, キー数）
        For Each sheet As Integer() In {New Integer() {1, 30, 30}, New Integer() {2, 18, 18}, New Integer() {3, 181, 18}, New Integer() {0, 24, 24}}
            SheetButtons(form)(sheet(0)).PerformClick()
            Assert.Equal(sheet(1), SheetCode)
            Assert.Equal(sheet(2), KeyBoxes(form, 3).Length)
            ' Keys sit in rows of six, so key 6 is directly below key 0 and the gap equals the
            ' sheet's KeyPitchY to three decimal places.
            Assert.Equal(InitialData(sheet(0)).KeyPitchY, LineKeyData4.lineKeyPt(6).Y - LineKeyData4.lineKeyPt(0).Y, 3)
        Next
    End Sub

    <Fact>
    Public Sub EditingCaptionsMarksTheDocumentChanged()
        Dim form As MainForm = StartMainForm()
        Assert.Equal(6, LineKeyData2.nameTextBox.MaxLength)
        Assert.Equal(20, KeyBoxes(form, 1)(5).MaxLength)
        ' Typing into the box is enough to mark the document changed: File > New then has to show
        ' a prompt, because WhileModal fails when an answer goes unused, and Cancel keeps the
        ' text.
        KeyBoxes(form, 1)(5).Text = "営業"
        WhileModal(Sub() form.TSMI_FileNew.PerformClick(), Sub(d) Press(d, "Cancel"))
        ' KeyBoxes(form, 1)(5) and LineKeyData2.lineKey(5) are the same box, so area index 1
        ' belongs to LineKeyData2.
        Assert.Equal("営業", LineKeyData2.lineKey(5).Text)
    End Sub

    <Fact>
    Public Sub ColourSettingPaintsClickedKeys()
        Dim form As MainForm = StartMainForm()
        ' CD_Seat is the colour dialog shared by both colour buttons; presetting Color and
        ' pressing OK makes that colour the chosen background, then the chosen text colour.
        form.CD_Seat.Color = Color.Yellow
        WhileModal(Sub() form.Btn_BackColor.PerformClick(), Sub(d) Press(d, "OK"))
        form.CD_Seat.Color = Color.Navy
        WhileModal(Sub() form.Btn_FrontColor.PerformClick(), Sub(d) Press(d, "OK"))
        ' While CB_EditFlag is unchecked, clicking a key leaves its colour as it was.
        Dim plain As Color = LineKeyData1.lineKey(1).BackColor
        ClickKey(LineKeyData1.lineKey(1))
        Assert.Equal(plain, LineKeyData1.lineKey(1).BackColor)
        form.CB_EditFlag.Checked = True
        ClickKey(LineKeyData1.lineKey(0))
        ' Colours are compared with ToArgb because Color equality also compares whether the colour
        ' is a named colour.
        Assert.Equal(Color.Yellow.ToArgb(), LineKeyData1.lineKey(0).BackColor.ToArgb())
        Assert.Equal(Color.Navy.ToArgb(), LineKeyData1.lineKey(0).ForeColor.ToArgb())
        ' The initial-colour button resets the two sample labels to black text on white.
        form.Btn_InitialColor.PerformClick()
        Assert.Equal(Color.Black, form.lbl_FrontColor.BackColor)
        Assert.Equal(Color.White, form.lbl_BackColor.BackColor)
    End Sub

    <Fact>
    Public Sub CopyAndPasteCopiesAWholeArea()
        StartMainForm()
        LineKeyData1.nameTextBox.Text = "総務"
        LineKeyData1.lineKey(3).Text = "代表"
        LineKeyData1.lineKey(3).BackColor = Color.Pink
        ' A paste before any copy leaves the target area's name empty.
        LineKeyData3.BtnAllPaste.PerformClick()
        Assert.Equal("", LineKeyData3.nameTextBox.Text)
        ' Copying area 1 and pasting into area 3 carries the name, the key captions and the key
        ' colours.
        LineKeyData1.BtnAllCopy.PerformClick()
        LineKeyData3.BtnAllPaste.PerformClick()
        Assert.Equal("総務", LineKeyData3.nameTextBox.Text)
        Assert.Equal("代表", LineKeyData3.lineKey(3).Text)
        Assert.Equal(Color.Pink, LineKeyData3.lineKey(3).BackColor)
    End Sub

    <Fact>
    Public Sub NewAsksThenStartsAnEmptyDocumentOfTheSheet()
        Dim form As MainForm = StartMainForm()
        ' Switching to button 1 (30 keys) first shows that New keeps the current sheet instead of
        ' returning to the 24-key default.
        SheetButtons(form)(1).PerformClick()
        LineKeyData1.lineKey(0).Text = "x"
        Dim old As TextBox = LineKeyData1.lineKey(0)
        ' Answering No discards the edit; the old box is disposed, so New builds fresh key
        ' controls rather than clearing the existing ones.
        WhileModal(Sub() form.TSMI_FileNew.PerformClick(), Sub(d) Press(d, "No"))
        Assert.True(old.IsDisposed)
        Assert.Equal("", LineKeyData1.lineKey(0).Text)
        Assert.Equal(30, KeyBoxes(form, 0).Length)
        Assert.Equal("新規作成", form.TSSLbl_FileStatus.Text)
    End Sub

    <Fact>
    Public Sub SaveAsWritesTheRecord()
        Dim form As MainForm = StartMainForm()
        LineKeyData4.nameTextBox.Text = "経理"
        LineKeyData4.lineKey(23).Text = "内線9"
        LineKeyData4.lineKey(23).BackColor = Color.Orange
        ' NewFolder returns an empty folder, so the save cannot collide with an earlier file.
        Dim fileName As String = Path.Combine(NewFolder(), "doc.kp")
        WhileModal(Sub() form.TSMI_FileSaveAsFilename.PerformClick(), Sub(d) ChooseFile(d, fileName))
        Assert.Equal("ファイル保存成功:" & fileName, form.TSSLbl_FileStatus.Text)
        ' In the saved record the root carries SheetType and BasePosX, child 3 is area 4, and
        ' inside an area child 0 is the name and child 24 is key 23. The keys therefore follow the
        ' name one child each, and colours are stored as decimal ARGB integers.
        Dim root As Xml.XmlElement = LoadXml(fileName)
        Assert.Equal("24", root.GetAttribute("SheetType"))
        Assert.Equal(CStr(BasePrintPosition.X), root.GetAttribute("BasePosX"))
        Dim area As Xml.XmlElement = CType(root.ChildNodes(3), Xml.XmlElement)
        Assert.Equal("4", area.GetAttribute("sheet"))
        Assert.Equal("経理", area.ChildNodes(0).InnerText)
        Dim key As Xml.XmlElement = CType(area.ChildNodes(24), Xml.XmlElement)
        Assert.Equal("内線9", key.InnerText)
        Assert.Equal(Color.Orange.ToArgb().ToString(), key.GetAttribute("bgcolor"))
    End Sub

    ''' <summary>
    ''' Loads the file from disk and hands back its root element for attribute checks.
    ''' </summary>
    Private Shared Function LoadXml(ByVal fileName As String) As Xml.XmlElement
        Dim doc As New Xml.XmlDocument
        doc.Load(fileName)
        Return doc.DocumentElement
    End Function

    <Fact>
    Public Sub OpenReadsARecordBack()
        Dim form As MainForm = StartMainForm()
        SheetButtons(form)(1).PerformClick()
        LineKeyData2.lineKey(29).Text = "最後"
        LineKeyData2.lineKey(29).ForeColor = Color.Red
        ' A print position different from the start value, so the Open below must take the
        ' position from the file.
        BasePrintPosition = New PointF(20.5F, 21.5F)
        Dim fileName As String = Path.Combine(NewFolder(), "open.kp")
        ' SaveAsFileName saves without a dialog and returns True on success.
        Assert.True(SaveAsFileName(fileName))
        ' WhileModal needs exactly one dialog here, so switching sheets after SaveAsFileName still
        ' prompts, and No discards.
        WhileModal(Sub() SheetButtons(form)(0).PerformClick(), Sub(d) Press(d, "No"))
        WhileModal(Sub() form.TSMI_FileOpen.PerformClick(), Sub(d) ChooseFile(d, fileName))
        Assert.Equal(30, SheetCode)
        Assert.True(SheetButtons(form)(1).Checked)
        Assert.Equal(30, KeyBoxes(form, 1).Length)
        Assert.Equal("最後", LineKeyData2.lineKey(29).Text)
        Assert.Equal(Color.Red.ToArgb(), LineKeyData2.lineKey(29).ForeColor.ToArgb())
        Assert.Equal(New PointF(20.5F, 21.5F), BasePrintPosition)
    End Sub

    <Fact>
    Public Sub PreviewArrowsMoveThePrintPosition()
        Dim form As MainForm = StartMainForm()
        Dim horizon As String = ""
        Dim vertical As String = ""
        ' Right twice and left once nets one step right; up twice and down once nets one step up.
        ' The labels read 0.1mm and -0.1mm, so each arrow moves 0.1mm and upward counts as
        ' negative.
        WhileModal(Sub() form.TSMI_PrintPreview.PerformClick(),
                   Sub(d)
                       Dim preview As PrintPreview = CType(d, PrintPreview)
                       preview.TSB_RIGHT.PerformClick()
                       preview.TSB_RIGHT.PerformClick()
                       preview.TSB_Left.PerformClick()
                       preview.TSB_UP.PerformClick()
                       preview.TSB_UP.PerformClick()
                       preview.TSB_Down.PerformClick()
                       horizon = preview.TSL_Horizon.Text
                       vertical = preview.TSL_Ｖertical.Text
                       ' Closing the form directly ends the modal preview without pressing any
                       ' button.
                       preview.Close()
                   End Sub)
        Assert.Equal("水平方向:0.1mm", horizon)
        Assert.Equal("垂直方向:-0.1mm", vertical)
        '閉じた後も開き直せる
        WhileModal(Sub() form.TSMI_PrintPreview.PerformClick(),
                   Sub(d)
                       d.Refresh()
                       d.Close()
                   End Sub)
        ' The preview arrows change BasePrintPosition itself: X ends 0.1mm past
        ' InitialBasePrintPos.X.
        Assert.Equal(InitialBasePrintPos.X + 0.1, BasePrintPosition.X, 3)
        ' Showing the preview leaves a printing font set for key 23 of area 1.
        Assert.NotNull(LineKeyData1.PrintingKeyFont(23))
    End Sub

    '印刷ページ上のキー0（エリア1）の中央と、十字線の縦線上の点(mm)
    Private Shared Function KeyCentre() As PointF
        ' Offsets key 0's layout point by BasePrintPosition less 5mm and adds half the
        ' DrawingKeyTextSize; e.g. a point of (10,20), a base of (5,5) and a size of (16,6) give
        ' (18,23).
        Return New PointF(LineKeyData1.lineKeyPt(0).X + BasePrintPosition.X - 5 + DrawingKeyTextSize.Width / 2, LineKeyData1.lineKeyPt(0).Y + BasePrintPosition.Y - 5 + DrawingKeyTextSize.Height / 2)
    End Function
    Private Shared Function CrossArm() As PointF
        ' Starts from the cross origin BaseLinePos with the same 5mm shift, then goes 3mm further
        ' down along the vertical arm.
        Return New PointF(BasePrintPosition.X - 5 + BaseLinePos.X, BasePrintPosition.Y - 5 + BaseLinePos.Y + 3)
    End Function

    'キー0（エリア1）を緑にしてhandlerで1ページ印刷する（penには印刷前の十字線の色）
    Private Shared Function PrintWithGreenKey(ByVal handler As String, ByRef pen As Color) As Bitmap
        ' Each call restarts the form, so the page is drawn from start-up values with only key 0
        ' painted.
        StartMainForm()
        LineKeyData1.lineKey(0).BackColor = Color.Lime
        ' The pen colour is read before printing because printing moves it on to another colour.
        pen = GetBaseLinePen().Color
        Return PrintPage(handler)
    End Function

    <Fact>
    Public Sub PrintingTheSheetDrawsKeyFillsAndTheCross()
        Dim pen As Color
        Using page As Bitmap = PrintWithGreenKey("pd_NormalPrint", pen)
            Assert.True(HasColour(page, KeyCentre(), Color.Lime))
            Assert.True(HasColour(page, CrossArm(), pen))
        End Using
        ' After one normal print the cross pen colour has already changed.
        Assert.NotEqual(pen, GetBaseLinePen().Color)
    End Sub

    <Fact>
    Public Sub PrintingTheMarkDrawsTheCrossAlone()
        Dim pen As Color
        Using page As Bitmap = PrintWithGreenKey("pd_BasePrint", pen)
            ' The mark-only handler draws the cross but no key fill, so the lime key is absent
            ' from the page.
            Assert.False(HasColour(page, KeyCentre(), Color.Lime))
            Assert.True(HasColour(page, CrossArm(), pen))
        End Using
    End Sub

    <Fact>
    Public Sub HelpShowsTheVersionDialogOrHelpAlone()
        Dim form As MainForm = StartMainForm()
        Dim company As String = ""
        Dim version As String = ""
        Dim logo As Image = Nothing
        ' An absolute path next to the program's assembly, because each test runs in its own
        ' temporary working folder.
        AppInfo.HelpIconName = Path.Combine(Path.GetDirectoryName(GetType(MainForm).Assembly.Location), "HelpIcon.jpg")
        For Each shown As Integer In {1, 2}
            WhileModal(Sub() form.TSMI_Help_Ver_Disp.PerformClick(),
                       Sub(d)
                           company = CType(d, Dlg_Ver_Help).lbl_Company.Text
                           version = CType(d, Dlg_Ver_Help).lbl_VerInfo.Text
                           ' The logo is captured before OK closes the dialog, so it can be probed
                           ' after the dialog is gone.
                           logo = CType(d, Dlg_Ver_Help).LogoPictureBox.Image
                           Press(d, "OK")
                       End Sub)
            Assert.NotNull(logo)
            '閉じたダイアログのロゴは解放済みで、開き直すと読み直す
            Assert.Throws(Of ArgumentException)(Function() logo.Width)
        Next
        Assert.Equal("会社名 ： " & AppInfo.CompanyName, company)
        Assert.Equal("バージョン ： " & AppInfo.VerInfo, version)
        ' With this ini.xml the menu item carries the help-only caption instead of opening the
        ' version dialog.
        form = StartMainForm("<App><AppInfo ProductName='P' ProductVersion='1.0'/><HelpIcon name='HelpIcon.jpg'/><Sheet><NP320><SheetInfo SheetNumber='24' DisplayName='A'/></NP320></Sheet></App>")
        Assert.Equal("ヘルプ表示(&H)", form.TSMI_Help_Ver_Disp.Text)
    End Sub

    <Fact>
    Public Sub ExitAsksAboutUnsavedEdits()
        Dim form As MainForm = StartMainForm()
        LineKeyData1.lineKey(0).Text = "x"
        ' Cancel keeps the form open; No closes it without saving.
        WhileModal(Sub() form.TSMI_Close.PerformClick(), Sub(d) Press(d, "Cancel"))
        Assert.True(form.Visible)
        WhileModal(Sub() form.TSMI_Close.PerformClick(), Sub(d) Press(d, "No"))
        Assert.False(form.Visible)
    End Sub
End Class
