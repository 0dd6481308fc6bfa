'テスト用の補助：プログラムの起動と、モーダルダイアログへの応答
Friend Module Ui
    ''' <summary>
    ''' Taken when the module is first used, before any test changes InitialData; Clone copies the
    ''' elements into a separate array.
    ''' </summary>
    Private ReadOnly StartData As InitialDataStrut() = CType(InitialData.Clone(), InitialDataStrut())
    Private Current As MainForm

    '新しい作業フォルダ（iniXmlがあればini.xmlとして置く）で、起動時の値からMainFormを開く
    Friend Function StartMainForm(Optional ByVal iniXml As String = Nothing) As MainForm
        ' Disposing the previous form makes My.Forms.MainForm create a new instance instead of
        ' reusing the old one.
        If Current IsNot Nothing Then Current.Dispose()
        ' Restores the start-up layout so changes made by an earlier test do not carry over.
        InitialData = CType(StartData.Clone(), InitialDataStrut())
        IniConfigFileName = "ini.xml"
        ' The relative "ini.xml" is looked up in this new empty folder, so it is absent unless
        ' iniXml writes it.
        Directory.SetCurrentDirectory(NewFolder())
        If iniXml IsNot Nothing Then File.WriteAllText("ini.xml", iniXml)
        Current = WindowsApplication1.My.MyProject.Forms.MainForm
        Current.Show()
        ' Lets the pending Load and Shown work finish before the test touches the form.
        Application.DoEvents()
        Return Current
    End Function

    Friend Function NewFolder() As String
        NewFolder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(NewFolder)
    End Function

    'actionの実行中に開いたモーダルダイアログを、開いた順にanswersへ渡す（各answerがダイアログを閉じる）
    Friend Sub WhileModal(ByVal action As Action, ByVal ParamArray answers() As Action(Of Form))
        Dim answered As Integer = 0
        ' A WinForms Timer ticks on the UI thread, and the modal loop started by action keeps
        ' pumping messages, so the tick can find and answer the dialogs.
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                ' Once every answer has been used, later ticks do nothing, even if
                                ' more dialogs open.
                                If dialog Is Nothing OrElse answered = answers.Length Then Exit Sub
                                answered += 1
                                answers(answered - 1)(dialog)
                            End Sub
        tm.Start()
        action()
        tm.Stop()
        ' Fails if fewer dialogs opened than answers were given.
        Assert.Equal(answers.Length, answered)
    End Sub

    'ダイアログのボタン（表示文字列）を押す
    Friend Sub Press(ByVal dialog As Form, ByVal text As String)
        ' Searches the dialog's own buttons and one level of child containers; First throws when
        ' no button has that text.
        dialog.Controls.OfType(Of Button)().Concat(dialog.Controls.OfType(Of Control).SelectMany(Function(c) c.Controls.OfType(Of Button)())).First(Function(b) b.Text = text).PerformClick()
    End Sub

    'ファイルダイアログにファイル名を入れて確定する
    Friend Sub ChooseFile(ByVal dialog As Form, ByVal fileName As String)
        ' The exact-type check leaves out ComboBox subclasses, so only the plain editable name box
        ' receives the path.
        dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
        Press(dialog, If(dialog.Text = "Open", "Open", "Save"))
    End Sub

    '1エリア分のキー入力欄
    Friend Function KeyBoxes(ByVal form As MainForm, ByVal area As Integer) As TextBox()
        ' Relies on key boxes being named "InputText-<area>-…" and keeps their order in the
        ' Controls collection.
        Return form.GB_DrowArea.Controls.OfType(Of TextBox)().Where(Function(t) t.Name.StartsWith("InputText-" & area & "-")).ToArray()
    End Function

    'キー入力欄のクリック
    Friend Sub ClickKey(ByVal key As TextBox)
        ' OnClick is protected, so it is invoked through reflection to raise Click the way a mouse
        ' click would.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(key, New Object() {EventArgs.Empty})
    End Sub

    'MainModuleの印刷ハンドラー（ShowPrintDialogが印刷に渡すもの）で、A4横100dpiの画像に1ページ描く
    Friend Function PrintPage(ByVal handler As String) As Bitmap
        ' At 100 dpi, 1169x827 pixels is 11.69x8.27 inches, an A4 landscape page.
        PrintPage = New Bitmap(1169, 827)
        PrintPage.SetResolution(100, 100)
        Using gr As Graphics = Graphics.FromImage(PrintPage)
            Dim e As New Printing.PrintPageEventArgs(gr, New Rectangle(0, 0, 1169, 827), New Rectangle(0, 0, 1169, 827), New Printing.PageSettings())
            ' The handler is found as a non-public Shared method of MainModule and is called with
            ' a sender of Nothing.
            GetType(MainForm).Assembly.GetType("WindowsApplication1.MainModule").GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, New Object() {Nothing, e})
            Assert.False(e.HasMorePages)
        End Using
    End Function

    '印刷ページ上の位置(mm)の近く(±2画素)にその色があるか
    Friend Function HasColour(ByVal page As Bitmap, ByVal mm As PointF, ByVal colour As Color) As Boolean
        ' Converts millimetres to pixels at 100 dpi, e.g. 25.4mm becomes pixel 100.
        Dim px As Integer = CInt(mm.X * 100 / 25.4)
        Dim py As Integer = CInt(mm.Y * 100 / 25.4)
        For dx As Integer = -2 To 2
            For dy As Integer = -2 To 2
                If page.GetPixel(px + dx, py + dy).ToArgb() = colour.ToArgb() Then Return True
            Next
        Next
        Return False
    End Function
End Module
