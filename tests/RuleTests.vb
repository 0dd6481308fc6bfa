'各機能が拠って立つ規則（設定ファイル・記録の読み込み・配置・十字線の色・文字の縮小）のテスト
Public Class RuleTests
    ''' <summary>
    ''' Holds one NP320 category labelled 電話機 with two SheetInfo entries, 99 and 24 (named A); the
    ''' tests below expect only 24 to survive loading.
    ''' </summary>
    Private Const OnlyNP320 As String = "<App><AppInfo CompanyName='C' ProductName='P' ProductVersion='1.0' Copyright=''/><HelpIcon name='HelpIcon.jpg'/><Sheet><NP320 Disp='電話機'><SheetInfo SheetNumber='99' DisplayName='B'/><SheetInfo SheetNumber='24' DisplayName='A'/></NP320></Sheet></App>"

    <Fact>
    Public Sub IniFileIsWrittenOnceThenReadAndCheckedBack()
        ' Points the configuration at a missing file in an empty folder, so the first load writes
        ' the defaults.
        IniConfigFileName = Path.Combine(NewFolder(), "ini.xml")
        Assert.True(LoadAppConfiguration())
        Dim written As String = File.ReadAllText(IniConfigFileName)
        ' Clearing AppInfo forces the second load to read the file back; identical text shows that
        ' reading does not rewrite it.
        AppInfo = Nothing
        Assert.True(LoadAppConfiguration())
        Assert.Equal(written, File.ReadAllText(IniConfigFileName))
        ' With no Disp attribute, the PLATIA category displays its own tag name.
        Assert.Equal("PLATIA", AppInfo.CategoryDisp("PLATIA"))
        Assert.Equal(2, CType(AppInfo.SheetInfo("PLATIA"), Hashtable).Count)
        '表示名は省略可、未対応のシート番号は読み飛ばす
        File.WriteAllText(IniConfigFileName, OnlyNP320)
        Assert.True(LoadAppConfiguration())
        Assert.Equal("電話機", AppInfo.CategoryDisp("NP320"))
        Assert.Equal({24}, CType(AppInfo.SheetInfo("NP320"), Hashtable).Keys.Cast(Of Integer)())
        '同じカテゴリの繰り返しと壊れたファイルは失敗（メッセージを表示）
        For Each broken As String In {"<App><Sheet><TD618/><TD618/></Sheet></App>", "<App><Sheet>"}
            File.WriteAllText(IniConfigFileName, broken)
            Dim loaded As Boolean = True
            ' loaded is assigned inside the lambda; WhileModal runs the action on this thread
            ' before asserting.
            WhileModal(Sub() loaded = LoadAppConfiguration(), Sub(d) Press(d, "OK"))
            Assert.False(loaded)
        Next
    End Sub

    <Fact>
    Public Sub StartOffersOnlyTheSheetsOfTheIniFile()
        Dim form As MainForm = StartMainForm(OnlyNP320)
        ' Only the ini's single usable sheet becomes a button, its category's Disp becomes a
        ' label, and that sheet becomes current.
        Assert.Equal({"A"}, form.GB_SheetSelect.Controls.OfType(Of RadioButton)().Select(Function(b) b.Text))
        Assert.Contains("電話機", form.GB_SheetSelect.Controls.OfType(Of Label)().Select(Function(l) l.Text))
        Assert.Equal(24, SheetCode)
    End Sub

    <Fact>
    Public Sub OpenKeepsMissingColoursAndSkipsKeysPastTheSheet()
        StartMainForm()
        Dim fileName As String = Path.Combine(NewFolder(), "a.kp")
        ' Key 17 comes before key 0, so the num attribute, not position, picks the key. Key 0 has
        ' no bgcolor, and num 18 is one past the last index of an 18-key sheet.
        File.WriteAllText(fileName, "<r BasePosX='1.5' BasePosY='2.5' SheetType='18'><s sheet='2'><n type='name'>名</n>" &
                          "<k type='key' num='17' bgcolor='-65536'>末</k><k type='key' num='0'>先</k><k type='key' num='18'>外</k></s></r>")
        Assert.True(OpenAsFileName(fileName))
        Assert.Equal(18, SheetCode)
        Assert.Equal(18, NumOfLineKey)
        Assert.Equal(New PointF(1.5F, 2.5F), BasePrintPosition)
        ' The key array is sized from the sheet, not from the record, so key 18 is skipped.
        Assert.Equal(18, LineKeyData2.lineKey.Length)
        Assert.Equal("末", LineKeyData2.lineKey(17).Text)
        Assert.Equal(Color.Red.ToArgb(), LineKeyData2.lineKey(17).BackColor.ToArgb())
        ' A key without bgcolor keeps the default back colour of a new TextBox.
        Assert.Equal(New TextBox().BackColor, LineKeyData2.lineKey(0).BackColor)
        Assert.Equal("先", LineKeyData2.lineKey(0).Text)
    End Sub

    <Fact>
    Public Sub AFailedOpenKeepsTheCurrentDocument()
        Dim form As MainForm = StartMainForm(OnlyNP320)
        ' Holds the current area object; Assert.Same after each failure shows the document was not
        ' rebuilt.
        Dim current As LineKyeDataClass = LineKeyData1
        Dim fileName As String = Path.Combine(NewFolder(), "b.kp")
        '壊れたファイル（1エリア読んだ後）、未知のシートコード、ini.xmlにないシート
        For Each record As String In {"<r BasePosX='0' BasePosY='0' SheetType='24'><s sheet='1'/><s sheet='x'/></r>", "<r BasePosX='0' BasePosY='0' SheetType='25'/>", "<r BasePosX='0' BasePosY='0' SheetType='30'/>"}
            File.WriteAllText(fileName, record)
            ' Each failed Open shows the file dialog and then one message box, answered in that
            ' order.
            WhileModal(Sub() form.TSMI_FileOpen.PerformClick(), Sub(d) ChooseFile(d, fileName), Sub(d) Press(d, "OK"))
            Assert.Same(current, LineKeyData1)
            Assert.Equal(24, SheetCode)
            Assert.Equal(24, NumOfLineKey)
        Next
    End Sub

    <Fact>
    Public Sub OverwriteSaveAsksOnceAndAFailedSaveKeepsTheEdits()
        Dim form As MainForm = StartMainForm()
        Dim fileName As String = Path.Combine(NewFolder(), "c.kp")
        LineKeyData1.lineKey(0).Text = "x"
        ' With no file name known yet, the first overwrite save shows the save dialog; the second
        ' writes to the remembered file without asking.
        WhileModal(Sub() form.TSMI_OverwriteSave.PerformClick(), Sub(d) ChooseFile(d, fileName))
        LineKeyData1.lineKey(0).Text = "y"
        form.TSMI_OverwriteSave.PerformClick()
        Assert.Contains(">y<", File.ReadAllText(fileName))
        LineKeyData1.lineKey(0).Text = "z"
        ' A path beneath c.kp, which is a file, so the write cannot succeed.
        form.SaveFileDialog1.FileName = Path.Combine(fileName, "d.kp")
        WhileModal(Sub() form.TSMI_OverwriteSave.PerformClick(), Sub(d) Press(d, "OK"))
        Assert.StartsWith("ファイル保存失敗:", form.TSSLbl_FileStatus.Text)
        ' After the failed save the edits still count as unsaved, so New prompts again; Cancel
        ' keeps them.
        WhileModal(Sub() form.TSMI_FileNew.PerformClick(), Sub(d) Press(d, "Cancel"))
    End Sub

    <Fact>
    Public Sub UnsavedEditsAskBeforeTheSheetChanges()
        Dim form As MainForm = StartMainForm()
        Dim buttons As RadioButton() = form.GB_SheetSelect.Controls.OfType(Of RadioButton)().ToArray()
        LineKeyData1.lineKey(0).Text = "x"
        ' Cancel leaves the sheet code, the checked button and the edited text unchanged.
        WhileModal(Sub() buttons(2).PerformClick(), Sub(d) Press(d, "Cancel"))
        Assert.Equal(24, SheetCode)
        Assert.True(buttons(0).Checked)
        Assert.Equal("x", LineKeyData1.lineKey(0).Text)
        ' No switches to button 2 (code 18) and starts with empty keys.
        WhileModal(Sub() buttons(2).PerformClick(), Sub(d) Press(d, "No"))
        Assert.Equal(18, SheetCode)
        Assert.Equal("", LineKeyData1.lineKey(0).Text)
    End Sub

    <Fact>
    Public Sub EveryAreaStaysInsideItsQuarter()
        ' The codes are ordered to match InitialData indexes 0 to 3.
        Dim codes As Integer() = {SHEET_CODE_NP320, SHEET_CODE_TD720, SHEET_CODE_TD710, SHEET_CODE_TD618}
        For sheet As Integer = 0 To 3
            Dim data As InitialDataStrut = InitialData(sheet)
            For index As Integer = 0 To 3
                Dim area As New LineKyeDataClass(index, codes(sheet))
                ' index Mod 2 picks the column and index \ 2 the row, e.g. index 3 on a 280x200
                ' screen starts its quarter at (140,100).
                Dim left As Single = (index Mod 2) * data.ScreenSize.Width / 2
                Dim top As Single = (index \ 2) * data.ScreenSize.Height / 2
                Assert.Equal(New PointF(left, top) + New SizeF(data.NameLabelPos), area.extensionNumberPt)
                Assert.Equal(area.extensionNumberPt.X + 16, area.namePt.X)
                '名前欄の後ろのコピー・貼り付けボタン（+27mmから約16mm）まで、キーは6個ずつの行で4分割の内側
                Assert.InRange(area.namePt.X + 43, left, left + data.ScreenSize.Width / 2)
                Assert.Equal(data.NumOfLineKey, area.lineKeyPt.Length)
                For Each pt As PointF In area.lineKeyPt
                    ' Each key lies wholly inside its quarter and starts at least 5mm below the
                    ' name line.
                    Assert.InRange(pt.X, left, left + data.ScreenSize.Width / 2 - data.KeyWidth)
                    Assert.InRange(pt.Y, area.namePt.Y + 5, top + data.ScreenSize.Height / 2 - data.KeyHeight)
                Next
                ' Keys 0 to 5 share one row.
                Assert.Equal(area.lineKeyPt(0).Y, area.lineKeyPt(5).Y)
                Assert.Equal(area.lineKeyPt(0).Y + data.KeyPitchY, area.lineKeyPt(6).Y, 3)
            Next
        Next
    End Sub

    <Fact>
    Public Sub CrossColourChangesWithEachPrintAndRepeatsEveryTen()
        Dim colours As New List(Of Color)
        ' Eleven mark prints, reading the pen colour before each: the first ten colours differ,
        ' and the eleventh equals the first.
        For i As Integer = 0 To 10
            colours.Add(GetBaseLinePen().Color)
            PrintPage("pd_BasePrint").Dispose()
        Next
        Assert.Equal(10, colours.Take(10).Distinct().Count())
        Assert.Equal(colours(0), colours(10))
    End Sub

    <Fact>
    Public Sub CaptionsShrinkUntilTheyFitTheirKey()
        Using page As New Bitmap(400, 200), gr As Graphics = Graphics.FromImage(page)
            ' The page unit is millimetres, so the target sizes below are in mm.
            gr.PageUnit = GraphicsUnit.Millimeter
            Dim sf As New StringFormat With {.FormatFlags = StringFormatFlags.NoWrap}
            Dim caption As Font = New Font(SystemFonts.DefaultFont.Name, 9)
            ' Font.Size is read-only, so the smaller size can reach caption only by SetPrintSize
            ' assigning a new font to the variable.
            SetPrintSize(gr, "営業部長直通ライン", caption, New SizeF(17, 5), sf)
            Assert.True(caption.Size < 9)
            ' Measured in a wider 34x10 area so that the result is not capped at the 17x5 target.
            Dim fitted As SizeF = gr.MeasureString("営業部長直通ライン", caption, New SizeF(34, 10), sf)
            Assert.True(fitted.Width < 17 And fitted.Height < 5)
            Dim small As Font = New Font(SystemFonts.DefaultFont.Name, 6)
            ' A caption that already fits keeps its original size.
            SetPrintSize(gr, "A", small, New SizeF(40, 20), sf)
            Assert.Equal(6, small.Size)
        End Using
    End Sub
End Class
