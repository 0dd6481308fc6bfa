' Runs the main editing window, where the labels and colours of line keys are filled in on one of
' several printer sheet layouts. On load it makes file paths absolute, reads the configuration,
' builds one radio button per available sheet, and calls InitialSheet. InitialSheet rebuilds four
' sets of key controls through TSMI_FileNew_Click and CreateLineKeyDisp, then sizes the form and
' the off-screen buffer in SetSheetLayout. The edit handlers set EditCheckFlag; a new, open or
' successful save clears it, and FileSaveWithEditCheck reads it before any action that would
' discard data. SrcLineKeyData carries the set chosen by a copy button to a later paste. Painting
' only renders grafx, so DrawToBuffer must refill the buffer after each layout change.
Option Strict On

Public Class MainForm
    ''' <summary>
    ''' Background of the current sheet, drawn into the buffer by DrawToBuffer. InitialSheet and
    ''' file open dispose it before replacing it. It is Nothing when the image fails to load, and
    ''' then the area is left plain white.
    ''' </summary>
    Private BGImage As Image = Nothing          '背景イメージ
    ''' <summary>グラフィックス描画に使うバッファ</summary>
    Private context As BufferedGraphicsContext
    ''' <summary>グラフィックス描画用オブジェクト</summary>
    Private grafx As BufferedGraphics
    ''' <summary>変更確認フラグ</summary>
    Private EditCheckFlag As Boolean = False
    ''' <summary>コピー元キーデータオブジェクト</summary>
    Private SrcLineKeyData As LineKyeDataClass = Nothing
    ''' <summary>シートコードからInitialDataのインデックスへの変換テーブル</summary>
    Private SheetCodeToIndex As Hashtable
    ''' <summary>ラインキーシート選択用ラジオボタンテーブル</summary>
    Private SheetSelectTable As Hashtable
    ''' <summary>メインフォーム用ツールチップ</summary>
    Private ToolTipOfMainForm As ToolTip
    ''' <summary>ヘルプ表示モード</summary>
    Private HelpDispMode As Object

    ''' <summary>
    ''' Order matters here: paths are made absolute before the configuration and images are read,
    ''' and the tooltip must exist before CreateSheetSelect attaches tips. The sheet table must be
    ''' filled before InitialSheet looks up the index.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Index As Integer

        ' Image, configuration and help icon names are all stored relative and prefixed with this
        ' directory, so a stored name such as "sheet.png" becomes CurrentDir, a backslash, then
        ' "sheet.png".
        CurrentDir = System.IO.Directory.GetCurrentDirectory
        '初期化データのファイル名を修正
        For Index = 0 To InitialData.Length - 1
            InitialData(Index).BGDispImageFileName = CurrentDir & "\" & InitialData(Index).BGDispImageFileName
            InitialData(Index).BGPrintImageFileName = CurrentDir & "\" & InitialData(Index).BGPrintImageFileName
        Next Index

        IniConfigFileName = CurrentDir & "\" & IniConfigFileName
        ' AppInfo is read by everything below, so nothing can proceed without it; End stops the
        ' application at once.
        If Not LoadAppConfiguration() Then
            MessageBox.Show("初期設定ファイル(ini.xml)の読み込みに失敗しました。", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End If

        '===アプリケーション情報をメインウインドウに取り込み
        If AppInfo.HelpIconName = "" Then
            ' An empty icon name hides the logo entirely.
            Lpb_AppLogo.Visible = False
        Else
            AppInfo.HelpIconName = CurrentDir & "\" & AppInfo.HelpIconName
            ' A missing or unreadable icon only writes a trace line; the logo stays visible with
            ' no image.
            Try
                Lpb_AppLogo.Image = Image.FromFile(AppInfo.HelpIconName)
            Catch ex As Exception
                Trace.WriteLine(ex.Message)
            End Try
        End If

        ' Created before CreateSheetSelect, which calls SetToolTip on every label and radio button
        ' it adds; without it that call would hit Nothing.
        ToolTipOfMainForm = New ToolTip
        ' Delays are in milliseconds: a tip appears after 2 seconds of hovering and stays up for
        ' 10 seconds.
        ToolTipOfMainForm.InitialDelay = 2000
        ToolTipOfMainForm.ReshowDelay = 100
        ToolTipOfMainForm.AutoPopDelay = 10000
        ToolTipOfMainForm.ShowAlways = True

        '===シート選択を作成
        SheetCode = CreateSheetSelect()
        ' CreateSheetSelect returns 0 when no configured category produced a button, and
        ' InitialSheet would then have no valid sheet to load.
        If SheetCode = 0 Then
            MessageBox.Show("選択可能なシートがありません。", AppInfo.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End If

        '===ヘルプ表示バージョン切り替え
        If AppInfo.CompanyName = "" And AppInfo.Copyright = "" Then
            TSMI_Help_Ver_Disp.Text = "ヘルプ表示(&H)"
        End If

        ' Maps each sheet code to its position in InitialData. SheetCode always holds one of these
        ' four keys here, because CreateSheetSelect only returns codes taken from its own list of
        ' the same four.
        SheetCodeToIndex = New Hashtable
        SheetCodeToIndex.Add(SHEET_CODE_NP320, 0)
        SheetCodeToIndex.Add(SHEET_CODE_TD720, 1)
        SheetCodeToIndex.Add(SHEET_CODE_TD710, 2)
        SheetCodeToIndex.Add(SHEET_CODE_TD618, 3)

        ' For example, if only the group holding SHEET_CODE_TD710 is configured, SheetCode is that
        ' code and InitialSheet receives index 2.
        InitialSheet(CInt(SheetCodeToIndex(SheetCode)))

        'キャプションにバージョン情報を付加
        Text = AppInfo.ProductName & " Ver." & AppInfo.VerInfo
    End Sub

    '===========================================================================
    '機能：選択可能なシートのラジオボタンを作成する
    '引数：なし
    '戻値：選択可能な最初のシートのシートコード
    '===========================================================================
    Private Function CreateSheetSelect() As Integer
        ' CurrentTopPos is the running vertical position, in pixels, inside GB_SheetSelect. Each
        ' label and button is placed at it and then pushes it down, so the controls stack top to
        ' bottom.
        Dim CurrentTopPos As Integer = 15
        Dim SheetGroup As Hashtable
        Dim CategoryName As String
        Dim CategoryNameLabel As Label
        Dim SheetSelect As SheetStructure
        Dim SheetGroupName As String
        Dim SheetCode As Integer
        Dim SheetNumber As Integer
        ' The order of CategoryList sets the vertical order of the groups. The order of SheetList
        ' sets the button order within each group and decides which sheet is checked first.
        Dim CategoryList As String() = {SHEET_CATEGORY_NP320, SHEET_CATEGORY_PLATIA, SHEET_CATEGORY_CROSCORE, SHEET_CATEGORY_IPOFFICE, SHEET_CATEGORY_TD618}
        Dim SheetList As Integer() = {SHEET_CODE_NP320, SHEET_CODE_TD720, SHEET_CODE_TD710, SHEET_CODE_TD618}
        Dim RBTemp As RadioButton

        ' Sheet code to radio button. It is used to re-check the active sheet when a switch is
        ' cancelled, and to select the sheet of an opened file.
        SheetSelectTable = New Hashtable
        GB_SheetSelect.SuspendLayout()
        '===シート名ラベルを作成するループ
        For Each SheetGroupName In CategoryList
            '===カテゴリ名を取得
            SheetGroup = CType(AppInfo.SheetInfo(SheetGroupName), Hashtable)
            '===シートグループがある場合
            If Not SheetGroup Is Nothing Then
                '===シートグループ定義があれば
                If SheetGroup.Count > 0 Then
                    '===カテゴリ名ラベルを作成
                    CategoryNameLabel = New System.Windows.Forms.Label
                    CategoryName = CStr(AppInfo.CategoryDisp(SheetGroupName))
                    CategoryNameLabel.Text = CategoryName
                    CategoryNameLabel.ForeColor = SystemColors.ControlText
                    CategoryNameLabel.Location = New System.Drawing.Point(5, CurrentTopPos)
                    CategoryNameLabel.AutoSize = True
                    GB_SheetSelect.Controls.Add(CategoryNameLabel)
                    ToolTipOfMainForm.SetToolTip(CategoryNameLabel, SheetGroupName & "用プリンタシート")
                    ' Leaves a 1-pixel gap below the label.
                    CurrentTopPos = CurrentTopPos + CategoryNameLabel.Height + 1

                    '対応可能なシートについてラジオボタンを作成するループ
                    For Each SheetNumber In SheetList
                        ' Entries whose SheetNumber is 0 are skipped, so a group shows only the
                        ' sheets its configuration defines.
                        SheetSelect = CType(SheetGroup(SheetNumber), SheetStructure)
                        If SheetSelect.SheetNumber <> 0 Then
                            RBTemp = New RadioButton
                            RBTemp.Text = SheetSelect.DisplayName
                            RBTemp.ForeColor = SystemColors.ControlText
                            RBTemp.Location = New System.Drawing.Point(10, CurrentTopPos)
                            RBTemp.AutoSize = True
                            RBTemp.Width = 135
                            CurrentTopPos = CurrentTopPos + RBTemp.Height
                            GB_SheetSelect.Controls.Add(RBTemp)
                            ' Hashtable.Add throws on a key it already holds, so a sheet code may
                            ' get a button in only one category.
                            SheetSelectTable.Add(SheetNumber, RBTemp)
                            ToolTipOfMainForm.SetToolTip(RBTemp, SheetSelect.ToolTip)
                            ' Each code gets its own Click handler. The four handlers differ only
                            ' in the code, the key count and the InitialData index they pass on.
                            ' All buttons share GB_SheetSelect, so checking one unchecks the
                            ' others.
                            Select Case SheetNumber
                                Case SHEET_CODE_NP320
                                    AddHandler RBTemp.Click, AddressOf RB_Model24_Click
                                Case SHEET_CODE_TD720
                                    AddHandler RBTemp.Click, AddressOf RB_Model30_Click
                                Case SHEET_CODE_TD710
                                    AddHandler RBTemp.Click, AddressOf RB_Model18_Click
                                Case SHEET_CODE_TD618
                                    AddHandler RBTemp.Click, AddressOf RB_Model181_Click
                            End Select
                        End If
                    Next SheetNumber
                    ' Adds an 8-pixel gap after each group.
                    CurrentTopPos = CurrentTopPos + 8
                End If
            End If
        Next

        '===選択可能シートをチェック状態にする
        SheetCode = 0
        ' The first code in SheetList order that has a button is checked and returned; if no
        ' button was created, 0 is returned.
        For Each SheetNumber In SheetList
            RBTemp = CType(SheetSelectTable(SheetNumber), RadioButton)
            If Not RBTemp Is Nothing Then
                RBTemp.Checked = True
                SheetCode = SheetNumber
                Exit For
            End If
        Next SheetNumber

        ' The group box grows to fit its buttons. The item and information boxes are then stacked
        ' below it with 10-pixel gaps, so their positions depend on how many sheets are
        ' configured.
        GB_SheetSelect.Size = New Size(150, CurrentTopPos)
        GB_ItemArea.Top = GB_SheetSelect.Top + GB_SheetSelect.Height + 10
        GB_Infomation.Top = GB_ItemArea.Top + GB_ItemArea.Height + 10
        GB_SheetSelect.ResumeLayout(False)

        Return SheetCode
    End Function

    '===========================================================================
    '機能：ライン分のデータを入力するコントロールを描画エリアに配置する
    '引数：index...ライン番号　LineKey...ライン分のデータオブジェクト
    '戻値：なし
    '===========================================================================
    Private Sub CreateLineKeyDisp(ByVal index As Integer, ByVal LineKey As LineKyeDataClass)
        ' Positions inside LineKey are in millimetres. They are turned into pixels with the draw
        ' area's own DPI, so the controls line up with the background drawn in millimetre units.
        ' The Graphics is needed only to read the DPI.
        Dim DrowAreaGraphics As Graphics = GB_DrowArea.CreateGraphics
        Dim DpiX As Integer = CInt(DrowAreaGraphics.DpiX)
        Dim DpiY As Integer = CInt(DrowAreaGraphics.DpiY)
        DrowAreaGraphics.Dispose()
        With LineKey
            GB_DrowArea.SuspendLayout()

            '内線番号
            .extensionNumberLabel.Name = "extensionNumberLabel-" & index.ToString
            .extensionNumberLabel.Text = "内線番号："
            .extensionNumberLabel.BackColor = Color.White
            .extensionNumberLabel.AutoSize = True
            ' The label sits at the set's extension-number position on the sheet.
            .extensionNumberLabel.Location = New System.Drawing.Point(CInt(MilliMaterToPixcel(.extensionNumberPt.X, DpiX)), CInt(MilliMaterToPixcel(.extensionNumberPt.Y, DpiY)))
            GB_DrowArea.Controls.Add(.extensionNumberLabel)

            '名称
            .nameTextBox.Name = "InputName-" & index.ToString
            ' The name box accepts at most 6 characters. Its TextChanged marks the document as
            ' edited.
            .nameTextBox.Size = New Size(60, 30)
            .nameTextBox.Location = New System.Drawing.Point(CInt(MilliMaterToPixcel(.namePt.X, DpiX)), CInt(MilliMaterToPixcel(.namePt.Y, DpiY)))
            .nameTextBox.MaxLength = 6
            AddHandler .nameTextBox.TextChanged, AddressOf LineKeyText_TextChanged
            GB_DrowArea.Controls.Add(.nameTextBox)
            '全コピーボタン
            .BtnAllCopy.Location = New System.Drawing.Point(CInt(MilliMaterToPixcel(.namePt.X + 16, DpiX)), CInt(MilliMaterToPixcel(.namePt.Y, DpiY)))
            .BtnAllCopy.Size = New Size(40, 20)
            .BtnAllCopy.Text = "コピー"
            AddHandler .BtnAllCopy.Click, AddressOf BtnAllCopy_Click
            GB_DrowArea.Controls.Add(.BtnAllCopy)
            '全貼り付けボタン
            .BtnAllPaste.Location = New System.Drawing.Point(CInt(MilliMaterToPixcel(.namePt.X + 27, DpiX)), CInt(MilliMaterToPixcel(.namePt.Y, DpiY)))
            .BtnAllPaste.Size = New Size(60, 20)
            .BtnAllPaste.Text = "貼り付け"
            AddHandler .BtnAllPaste.Click, AddressOf BtnAllPaste_Click
            GB_DrowArea.Controls.Add(.BtnAllPaste)

            'キー
            Dim LineNumber As Integer = 0
            ' Only the first NumOfLineKey boxes are set up, so NumOfLineKey must already match the
            ' sheet before this runs. Each box is 17 by 5 mm; both sizes are converted with the
            ' horizontal DPI.
            For LineNumber = 0 To NumOfLineKey - 1
                .lineKey(LineNumber).Name = "InputText-" & index.ToString & "-" & LineNumber.ToString
                .lineKey(LineNumber).Size = New Size(CInt(MilliMaterToPixcel(17, DpiX)), CInt(MilliMaterToPixcel(5, DpiX)))
                .lineKey(LineNumber).Location = New System.Drawing.Point(CInt(MilliMaterToPixcel(.lineKeyPt(LineNumber).X, DpiX)), CInt(MilliMaterToPixcel(.lineKeyPt(LineNumber).Y, DpiY)))
                .lineKey(LineNumber).MaxLength = 20
                .lineKey(LineNumber).TextAlign = HorizontalAlignment.Center
                ' Multiline lets a label of up to 20 characters wrap inside the small box.
                .lineKey(LineNumber).Multiline = True
                ' Click applies the current colours when colour editing is on; TextChanged marks
                ' the document as edited.
                AddHandler .lineKey(LineNumber).Click, AddressOf LineKeyText_Click
                AddHandler .lineKey(LineNumber).TextChanged, AddressOf LineKeyText_TextChanged
            Next
            ' All key boxes are added in one call, inside the suspended layout.
            GB_DrowArea.Controls.AddRange(.lineKey)
            GB_DrowArea.ResumeLayout(False)
        End With
        '====ロゴの位置調整
        Dim Height As Long
        ' Centres the logo vertically in the space between the information box and the bottom of
        ' the panel. For example, a 600 px panel, an information box ending at 400 and an 80 px
        ' logo give 400 + 100 - 40 = 460.
        Height = Pnl_DrawScroll.Height - GB_Infomation.Bottom
        Lpb_AppLogo.Top = CInt(GB_Infomation.Bottom + (Height / 2) - (Lpb_AppLogo.Height / 2))

    End Sub

    '===========================================================================
    '機能：全コピーボタン実行
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub BtnAllCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The owning set is found by comparing references to each set's copy button. A press from
        ' any other sender clears the source. The choice is kept until a paste, new file or file
        ' open.
        If sender.Equals(LineKeyData1.BtnAllCopy) Then
            SrcLineKeyData = LineKeyData1
        ElseIf sender.Equals(LineKeyData2.BtnAllCopy) Then
            SrcLineKeyData = LineKeyData2
        ElseIf sender.Equals(LineKeyData3.BtnAllCopy) Then
            SrcLineKeyData = LineKeyData3
        ElseIf sender.Equals(LineKeyData4.BtnAllCopy) Then
            SrcLineKeyData = LineKeyData4
        Else
            SrcLineKeyData = Nothing
        End If
    End Sub

    '===========================================================================
    '機能：全貼り付けボタン実行
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub BtnAllPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '貼り付け先の決定
        Dim LineNumber As Integer
        Dim DestLineKeyData As LineKyeDataClass
        ' A paste with no prior copy does nothing.
        If SrcLineKeyData Is Nothing Then
            Exit Sub
        End If
        If sender.Equals(LineKeyData1.BtnAllPaste) Then
            DestLineKeyData = LineKeyData1
        ElseIf sender.Equals(LineKeyData2.BtnAllPaste) Then
            DestLineKeyData = LineKeyData2
        ElseIf sender.Equals(LineKeyData3.BtnAllPaste) Then
            DestLineKeyData = LineKeyData3
        ElseIf sender.Equals(LineKeyData4.BtnAllPaste) Then
            DestLineKeyData = LineKeyData4
        Else
            Exit Sub
        End If
        ' Copies the name, then the text and both colours of every key, by value at the moment of
        ' pasting. Later edits to the source do not follow, and the source stays chosen for
        ' further pastes.
        DestLineKeyData.nameTextBox.Text = SrcLineKeyData.nameTextBox.Text
        '内容のコピー
        For LineNumber = 0 To NumOfLineKey - 1
            DestLineKeyData.lineKey(LineNumber).Text = SrcLineKeyData.lineKey(LineNumber).Text
            DestLineKeyData.lineKey(LineNumber).ForeColor = SrcLineKeyData.lineKey(LineNumber).ForeColor
            DestLineKeyData.lineKey(LineNumber).BackColor = SrcLineKeyData.lineKey(LineNumber).BackColor
        Next
        ' Assigning the same text raises no TextChanged, and colour changes raise none at all, so
        ' the edit flag is set here explicitly.
        EditCheckFlag = True
    End Sub

    '===========================================================================
    '機能：ラインキークリック
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub LineKeyText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Works only while CB_EditFlag is checked. The BackColor of the two sample labels serves
        ' as the store for the chosen background and text colours.
        Dim sndr As TextBox = CType(sender, TextBox)
        If CB_EditFlag.Checked Then
            sndr.BackColor = lbl_BackColor.BackColor
            sndr.ForeColor = lbl_FrontColor.BackColor
            EditCheckFlag = True
        End If
    End Sub

    '===========================================================================
    '機能：テキストボックス変更イベントハンドラー
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub LineKeyText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Any change to a name or key text marks the document as needing a save prompt.
        EditCheckFlag = True
    End Sub

    '===========================================================================
    '機能：表示バッファへイメージの書き込み
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub DrawToBuffer()
        ' Fills the whole area in pixel units, then switches the unit to millimetres so that
        ' ScreenSize, which is in millimetres, stretches the image over the area. grafx is
        ' reallocated in SetSheetLayout just before this is called.
        grafx.Graphics.FillRectangle(Brushes.White, 0, 0, GB_DrowArea.Width, GB_DrowArea.Height)
        If Not BGImage Is Nothing Then
            grafx.Graphics.PageUnit = GraphicsUnit.Millimeter
            grafx.Graphics.DrawImage(BGImage, 0, 0, ScreenSize.Width, ScreenSize.Height)
        End If
    End Sub

    '===========================================================================
    '機能：画面の再描画イベント
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub GB_DrowArea_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GB_DrowArea.Paint
        '内部で作成された表示用バッファの内容を
        '第１引数のGraphicsオブジェクトに描画する
        grafx.Render(e.Graphics)
    End Sub

    '===========================================================================
    '機能：ファイル新規の作成
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub TSMI_FileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_FileNew.Click
        'ファイルを保存するか
        If FileSaveWithEditCheck() = False Then Exit Sub
        ' Reached only after confirmation: directly from the menu via FileSaveWithEditCheck, or
        ' from InitialSheet, which clears the flag first so no prompt appears.
        EditCheckFlag = False
        ' Clearing both names makes the next overwrite save ask for a file name, and makes the
        ' save prompt call the document untitled.
        OpenFileDialog1.FileName = ""
        SaveFileDialog1.FileName = ""
        TSSLbl_FileStatus.Text = "新規作成"
        ' The four sets are all replaced below, so their old controls are disposed, not only removed.
        For Each OldControl As Control In GB_DrowArea.Controls.OfType(Of Control)().ToArray()
            OldControl.Dispose()
        Next
        GB_DrowArea.Controls.Clear()
        ' Each set is built for the current SheetCode, so SheetCode and NumOfLineKey must already
        ' be set. The index 0 to 3 goes both to the constructor and to CreateLineKeyDisp, which
        ' uses it in the control names.
        LineKeyData1 = New LineKyeDataClass(0, SheetCode)
        CreateLineKeyDisp(0, LineKeyData1)
        LineKeyData2 = New LineKyeDataClass(1, SheetCode)
        CreateLineKeyDisp(1, LineKeyData2)
        LineKeyData3 = New LineKyeDataClass(2, SheetCode)
        CreateLineKeyDisp(2, LineKeyData3)
        LineKeyData4 = New LineKyeDataClass(3, SheetCode)
        CreateLineKeyDisp(3, LineKeyData4)
        ' The old source referred to the disposed controls, so it is dropped.
        SrcLineKeyData = Nothing
    End Sub

    '===========================================================================
    '機能：ファイルを開くイベントハンドラー
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub TSMI_FileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_FileOpen.Click
        Dim RBTemp As RadioButton = Nothing
        Dim initialDataIndex As Integer = 0

        'ファイルを保存するか
        If FileSaveWithEditCheck() = False Then Exit Sub

        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        ' Snapshots the current data so a failed or unsupported load can be rolled back. SheetCode
        ' is read after the load to pick the radio button and the background.
        CopyCurrentDataToPreviousArea()
        If Not OpenAsFileName(OpenFileDialog1.FileName) Then
            CopyPreviousAreaToCurrentData()
            TSSLbl_FileStatus.Text = "ファイル読み込み失敗:" & OpenFileDialog1.FileName
            MessageBox.Show("ファイル(" & OpenFileDialog1.FileName & ")の読み込みに失敗しました。", AppInfo.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Points the open dialog back at the document still loaded.
            OpenFileDialog1.FileName = SaveFileDialog1.FileName
            Exit Sub
        End If

        ' A file whose sheet code has no radio button, because its category is not configured, is
        ' rejected and the previous data restored.
        RBTemp = CType(SheetSelectTable(SheetCode), RadioButton)
        If RBTemp Is Nothing Then
            CopyPreviousAreaToCurrentData()
            MessageBox.Show("指定されたファイルを読み込むことは出来ません。", AppInfo.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The opened file becomes the target of overwrite save.
        SaveFileDialog1.FileName = OpenFileDialog1.FileName

        TSSLbl_FileStatus.Text = "ファイル読み込み成功:" & OpenFileDialog1.FileName
        EditCheckFlag = False
        ' The loaded sets get fresh controls on an emptied area; the copy source is cleared
        ' because it may refer to the previous sets.
        GB_DrowArea.Controls.Clear()
        CreateLineKeyDisp(0, LineKeyData1)
        CreateLineKeyDisp(1, LineKeyData2)
        CreateLineKeyDisp(2, LineKeyData3)
        CreateLineKeyDisp(3, LineKeyData4)
        SrcLineKeyData = Nothing

        'ラジオボタンの選択状態設定
        RBTemp.Checked = True

        '===背景イメージのロード
        If Not BGImage Is Nothing Then BGImage.Dispose()
        ' Uses the same code-to-index mapping as SheetCodeToIndex. If the image fails to load,
        ' BGImage is Nothing and only white is drawn.
        Try
            Select Case SheetCode
                Case SHEET_CODE_NP320
                    initialDataIndex = 0
                    BGImage = Image.FromFile(InitialData(0).BGDispImageFileName)
                Case SHEET_CODE_TD720
                    initialDataIndex = 1
                    BGImage = Image.FromFile(InitialData(1).BGDispImageFileName)
                Case SHEET_CODE_TD710
                    initialDataIndex = 2
                    BGImage = Image.FromFile(InitialData(2).BGDispImageFileName)
                Case SHEET_CODE_TD618
                    initialDataIndex = 3
                    BGImage = Image.FromFile(InitialData(3).BGDispImageFileName)
            End Select
        Catch ex As Exception
            BGImage = Nothing
        End Try

        SetSheetLayout(initialDataIndex)
    End Sub

    '===========================================================================
    '機能：シートを初期状態にする（背景・印刷原点・空のデータ）
    '引数：index...InitialDataのインデックス
    '戻値：なし
    '===========================================================================
    Private Sub InitialSheet(ByVal index As Integer)
        ' The key count is set before TSMI_FileNew_Click, because CreateLineKeyDisp loops over it
        ' when building the sets.
        NumOfLineKey = InitialData(index).NumOfLineKey
        BasePrintPosition = InitialData(index).BasePos
        '===背景イメージのロード
        If Not BGImage Is Nothing Then BGImage.Dispose()
        Try
            BGImage = Image.FromFile(InitialData(index).BGDispImageFileName)
        Catch ex As Exception
            BGImage = Nothing
        End Try
        '変更の確認は呼び出し元で済んでいるため、確認せずに新規作成
        EditCheckFlag = False
        ' Rebuilds four empty sets for the new sheet; the layout and buffer are set up afterwards.
        TSMI_FileNew_Click(Me, EventArgs.Empty)
        SetSheetLayout(index)
    End Sub

    '===========================================================================
    '機能：シートの設定値・表示エリア・画面サイズ・表示バッファを設定し再描画する
    '引数：index...InitialDataのインデックス
    '戻値：なし
    '===========================================================================
    Private Sub SetSheetLayout(ByVal index As Integer)
        '初期設定を復元
        InitialBasePrintPos = InitialData(index).BasePos
        ' Copies the sheet's defaults into the shared values used elsewhere, such as printing and
        ' key sizing.
        BaseLinePos = InitialData(index).BaseLinePos
        ScreenSize = InitialData(index).ScreenSize
        DrawingKeyTextSize = New SizeF(CSng(InitialData(index).KeyWidth), CSng(InitialData(index).KeyHeight))

        '表示エリアサイズの設定
        Using FormGraphics As Graphics = CreateGraphics()
            ' ScreenSize is in millimetres and is converted to pixels with the form's DPI.
            GB_DrowArea.Size = New Size(CInt(MilliMaterToPixcel(ScreenSize.Width, FormGraphics.DpiX)), CInt(MilliMaterToPixcel(ScreenSize.Height, FormGraphics.DpiY)))
        End Using
        '画面サイズ変更
        Me.Width = GB_ItemArea.Width + GB_DrowArea.Width + 40
        Me.Height = GB_DrowArea.Height + (Me.Height - ClientSize.Height) + 65
        '表示バッファを表示エリアの大きさで作成
        context = BufferedGraphicsManager.Current
        context.MaximumBuffer = GB_DrowArea.Size
        If Not grafx Is Nothing Then grafx.Dispose()
        ' Paint renders into its own Graphics, so the area's Graphics is needed only to allocate.
        Using DrowAreaGraphics As Graphics = GB_DrowArea.CreateGraphics()
            grafx = context.Allocate(DrowAreaGraphics, New Rectangle(0, 0, GB_DrowArea.Width, GB_DrowArea.Height))
        End Using
        '描画バッファへの書き込み
        DrawToBuffer()
        '再描画指示
        GB_DrowArea.Refresh()
    End Sub

    '===========================================================================
    '機能：ファイルの上書き保存
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub TSMI_OverwriteSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_OverwriteSave.Click
        '初めて保存ならファイル保存ダイアログ表示
        If SaveFileDialog1.FileName = "" Then
            ' The first save asks for a name; cancelling the dialog saves nothing.
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
        End If
        SubFileSave(SaveFileDialog1.FileName)
    End Sub

    '===========================================================================
    '機能：ファイルに名前を付けて保存
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub TSMI_FileSaveAsFilename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_FileSaveAsFilename.Click
        ' Always asks for a name; cancelling saves nothing.
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If
        SubFileSave(SaveFileDialog1.FileName)
    End Sub

    '===========================================================================
    '機能：ファイルの保存
    '引数：FileName...保存先ファイル名
    '戻値：True...成功　False...失敗
    '===========================================================================
    Private Function SubFileSave(ByVal FileName As String) As Boolean
        '保存失敗
        If SaveAsFileName(FileName) = False Then
            ' On failure the save dialog's name reverts to the last opened or saved file, so a
            ' later overwrite save does not target the failed path.
            TSSLbl_FileStatus.Text = "ファイル保存失敗:" & SaveFileDialog1.FileName
            MessageBox.Show("ファイル(" & FileName & ")の保存に失敗しました。", AppInfo.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            SaveFileDialog1.FileName = OpenFileDialog1.FileName
            Return False
        End If
        '保存成功
        TSSLbl_FileStatus.Text = "ファイル保存成功:" & SaveFileDialog1.FileName
        ' After a successful save both dialogs hold the same name, and the document counts as
        ' unchanged.
        OpenFileDialog1.FileName = SaveFileDialog1.FileName
        EditCheckFlag = False
        Return True
    End Function

    '===========================================================================
    '機能：印刷プレビューの表示
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub TSMI_PrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_PrintPreview.Click
        ' Shown modally; control returns here only when the preview closes.
        PrintPreview.ShowDialog()
    End Sub

    '===========================================================================
    '機能：印刷の実施
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub TSMI_SeatPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_SeatPrint.Click
        ShowPrintDialog(PrintMode.Preview)
    End Sub

    '===========================================================================
    '機能：シートクリック
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub RB_Model24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Shared pattern of the four sheet handlers. Clicking the current sheet does nothing. If
        ' the user cancels the save prompt, the click has already moved the check mark, so the
        ' button of the sheet still active is checked again.
        Dim RBTemp As RadioButton

        If SheetCode = SHEET_CODE_NP320 Then Exit Sub
        'ファイルを保存するか
        If FileSaveWithEditCheck() = False Then
            RBTemp = CType(SheetSelectTable(SheetCode), RadioButton)
            RBTemp.Checked = True
            Exit Sub
        End If
        ' SheetCode is set before InitialSheet because TSMI_FileNew_Click builds the sets with it.
        ' InitialSheet then replaces the key count (24 here) with the value from InitialData(0).
        SheetCode = SHEET_CODE_NP320
        NumOfLineKey = 24
        InitialSheet(0)
    End Sub
    ''' <summary>
    ''' Same pattern as RB_Model24_Click, for SHEET_CODE_TD720 and InitialData index 1.
    ''' </summary>
    Private Sub RB_Model30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim RBTemp As RadioButton

        If SheetCode = SHEET_CODE_TD720 Then Exit Sub
        If FileSaveWithEditCheck() = False Then
            RBTemp = CType(SheetSelectTable(SheetCode), RadioButton)
            RBTemp.Checked = True
            Exit Sub
        End If
        SheetCode = SHEET_CODE_TD720
        NumOfLineKey = 30
        InitialSheet(1)
    End Sub
    ''' <summary>
    ''' Same pattern, for SHEET_CODE_TD710 and InitialData index 2.
    ''' </summary>
    Private Sub RB_Model18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim RBTemp As RadioButton

        If SheetCode = SHEET_CODE_TD710 Then Exit Sub
        If FileSaveWithEditCheck() = False Then
            RBTemp = CType(SheetSelectTable(SheetCode), RadioButton)
            RBTemp.Checked = True
            Exit Sub
        End If
        SheetCode = SHEET_CODE_TD710
        NumOfLineKey = 18
        InitialSheet(2)
    End Sub
    ''' <summary>
    ''' Same pattern, for SHEET_CODE_TD618 and InitialData index 3.
    ''' </summary>
    Private Sub RB_Model181_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim RBTemp As RadioButton

        If SheetCode = SHEET_CODE_TD618 Then Exit Sub
        If FileSaveWithEditCheck() = False Then
            RBTemp = CType(SheetSelectTable(SheetCode), RadioButton)
            RBTemp.Checked = True
            Exit Sub
        End If
        SheetCode = SHEET_CODE_TD618
        NumOfLineKey = 18
        InitialSheet(3)
    End Sub

    '===========================================================================
    '機能：文字色選択
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub Btn_FrontColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_FrontColor.Click
        ' The chosen colour is kept only in the sample label, and applies to keys clicked
        ' afterwards; keys already painted keep their colours.
        If CD_Seat.ShowDialog() <> DialogResult.OK Then Exit Sub
        lbl_FrontColor.BackColor = CD_Seat.Color
    End Sub

    '===========================================================================
    '機能：背景色選択
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub Btn_BackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_BackColor.Click
        ' Shares CD_Seat with the text colour button; cancelling leaves the current colour.
        If CD_Seat.ShowDialog() <> DialogResult.OK Then Exit Sub
        lbl_BackColor.BackColor = CD_Seat.Color
    End Sub

    '===========================================================================
    '機能：ヘルプ表示
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub TSMI_Help_Ver_Disp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_Help_Ver_Disp.Click
        ' Same test as in the load handler, which picked the menu caption to match.
        If AppInfo.CompanyName = "" And AppInfo.Copyright = "" Then
            Process.Start(CurrentDir & "\" & "help.pdf")
        Else
            Dlg_Ver_Help.ShowDialog()
        End If
    End Sub

    '===========================================================================
    '機能：編集チェックと書式を保存するかを質問する関数
    '引数：なし
    '戻値：False=処理を中止する
    '===========================================================================
    Private Function FileSaveWithEditCheck() As Boolean
        Dim SaveFileName As String

        ' Defaults to True, so answering No continues without saving; with no edits there is no
        ' prompt.
        FileSaveWithEditCheck = True
        If EditCheckFlag = False Then Return True
        SaveFileName = SaveFileDialog1.FileName
        ' The name is used only for the prompt text.
        If SaveFileName = "" Then SaveFileName = "無題"
        Select Case MessageBox.Show("ファイル(" & SaveFileName & ")の内容が変更されています。" & vbCrLf & "変更を保存しますか？", AppInfo.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
            Case DialogResult.Yes
                ' Yes asks for a file name every time. Cancelling that dialog, or a failed save,
                ' returns False so the caller stops.
                If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then
                    FileSaveWithEditCheck = False
                Else
                    FileSaveWithEditCheck = SubFileSave(SaveFileDialog1.FileName)
                End If
            Case DialogResult.No
            Case DialogResult.Cancel
                FileSaveWithEditCheck = False
        End Select
    End Function

    '===========================================================================
    '機能：アプリケーション終了
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub TSMI_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_Close.Click
        ' Close raises FormClosing, which runs the save prompt.
        Close()
    End Sub

    '===========================================================================
    '機能：色の初期化
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub Btn_InitialColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_InitialColor.Click
        ' Restores black text on a white background for keys clicked from now on.
        lbl_FrontColor.BackColor = Color.Black
        lbl_BackColor.BackColor = Color.White
    End Sub

    '===========================================================================
    '機能：アプリケーション終了時のイベントハンドラー
    '引数：なし
    '戻値：なし
    '===========================================================================
    Private Sub MainForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancelling the prompt, or a failed save, keeps the window open.
        If Not FileSaveWithEditCheck() Then e.Cancel = True
    End Sub
End Class
