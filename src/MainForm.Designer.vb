<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.SS_Main = New System.Windows.Forms.StatusStrip()
        Me.TSSLbl_FileStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MS_MainMenu = New System.Windows.Forms.MenuStrip()
        Me.TSMI_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_FileNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_FileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_OverwriteSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_FileSaveAsFilename = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_PrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_SeatPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Close = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Help_Ver = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Help_Ver_Disp = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GB_ItemArea = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CB_EditFlag = New System.Windows.Forms.CheckBox()
        Me.lbl_BackColor = New System.Windows.Forms.Label()
        Me.Btn_BackColor = New System.Windows.Forms.Button()
        Me.lbl_FrontColor = New System.Windows.Forms.Label()
        Me.Btn_FrontColor = New System.Windows.Forms.Button()
        Me.GB_SheetSelect = New System.Windows.Forms.GroupBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.OFD_BGImage = New System.Windows.Forms.OpenFileDialog()
        Me.CD_Seat = New System.Windows.Forms.ColorDialog()
        Me.Pnl_Menu = New System.Windows.Forms.Panel()
        Me.Lpb_AppLogo = New System.Windows.Forms.PictureBox()
        Me.GB_Infomation = New System.Windows.Forms.GroupBox()
        Me.Lbl_Attention = New System.Windows.Forms.Label()
        Me.GB_DrowArea = New System.Windows.Forms.GroupBox()
        Me.Pnl_DrawScroll = New System.Windows.Forms.Panel()
        Me.Btn_InitialColor = New System.Windows.Forms.Button()
        Me.SS_Main.SuspendLayout()
        Me.MS_MainMenu.SuspendLayout()
        Me.GB_ItemArea.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Pnl_Menu.SuspendLayout()
        CType(Me.Lpb_AppLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_Infomation.SuspendLayout()
        Me.Pnl_DrawScroll.SuspendLayout()
        Me.SuspendLayout()
        '
        'SS_Main
        '
        Me.SS_Main.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSSLbl_FileStatus, Me.ToolStripStatusLabel1})
        Me.SS_Main.Location = New System.Drawing.Point(0, 550)
        Me.SS_Main.Name = "SS_Main"
        Me.SS_Main.Size = New System.Drawing.Size(1214, 22)
        Me.SS_Main.TabIndex = 0
        Me.SS_Main.Text = "StatusStrip1"
        '
        'TSSLbl_FileStatus
        '
        Me.TSSLbl_FileStatus.Name = "TSSLbl_FileStatus"
        Me.TSSLbl_FileStatus.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'MS_MainMenu
        '
        Me.MS_MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_File, Me.TSMI_Help_Ver})
        Me.MS_MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MS_MainMenu.Name = "MS_MainMenu"
        Me.MS_MainMenu.Size = New System.Drawing.Size(1214, 24)
        Me.MS_MainMenu.TabIndex = 1
        Me.MS_MainMenu.Text = "MenuStrip1"
        '
        'TSMI_File
        '
        Me.TSMI_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_FileNew, Me.TSMI_FileOpen, Me.TSMI_OverwriteSave, Me.TSMI_FileSaveAsFilename, Me.ToolStripSeparator2, Me.TSMI_PrintPreview, Me.TSMI_SeatPrint, Me.ToolStripSeparator1, Me.TSMI_Close})
        Me.TSMI_File.Name = "TSMI_File"
        Me.TSMI_File.Size = New System.Drawing.Size(66, 20)
        Me.TSMI_File.Text = "ファイル(&F)"
        '
        'TSMI_FileNew
        '
        Me.TSMI_FileNew.Name = "TSMI_FileNew"
        Me.TSMI_FileNew.Size = New System.Drawing.Size(174, 22)
        Me.TSMI_FileNew.Text = "新規作成(&N)"
        '
        'TSMI_FileOpen
        '
        Me.TSMI_FileOpen.Name = "TSMI_FileOpen"
        Me.TSMI_FileOpen.Size = New System.Drawing.Size(174, 22)
        Me.TSMI_FileOpen.Text = "開く(&O)"
        '
        'TSMI_OverwriteSave
        '
        Me.TSMI_OverwriteSave.Name = "TSMI_OverwriteSave"
        Me.TSMI_OverwriteSave.Size = New System.Drawing.Size(174, 22)
        Me.TSMI_OverwriteSave.Text = "上書き保存(&S)"
        '
        'TSMI_FileSaveAsFilename
        '
        Me.TSMI_FileSaveAsFilename.Name = "TSMI_FileSaveAsFilename"
        Me.TSMI_FileSaveAsFilename.Size = New System.Drawing.Size(174, 22)
        Me.TSMI_FileSaveAsFilename.Text = "名前を付けて保存(&A)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(171, 6)
        '
        'TSMI_PrintPreview
        '
        Me.TSMI_PrintPreview.Name = "TSMI_PrintPreview"
        Me.TSMI_PrintPreview.Size = New System.Drawing.Size(174, 22)
        Me.TSMI_PrintPreview.Text = "印刷プレビュー(&V)"
        '
        'TSMI_SeatPrint
        '
        Me.TSMI_SeatPrint.Name = "TSMI_SeatPrint"
        Me.TSMI_SeatPrint.Size = New System.Drawing.Size(174, 22)
        Me.TSMI_SeatPrint.Text = "シートの印刷(&P)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(171, 6)
        '
        'TSMI_Close
        '
        Me.TSMI_Close.Name = "TSMI_Close"
        Me.TSMI_Close.Size = New System.Drawing.Size(174, 22)
        Me.TSMI_Close.Text = "終了"
        '
        'TSMI_Help_Ver
        '
        Me.TSMI_Help_Ver.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_Help_Ver_Disp})
        Me.TSMI_Help_Ver.Name = "TSMI_Help_Ver"
        Me.TSMI_Help_Ver.Size = New System.Drawing.Size(62, 20)
        Me.TSMI_Help_Ver.Text = "ヘルプ(&H)"
        '
        'TSMI_Help_Ver_Disp
        '
        Me.TSMI_Help_Ver_Disp.Name = "TSMI_Help_Ver_Disp"
        Me.TSMI_Help_Ver_Disp.Size = New System.Drawing.Size(172, 22)
        Me.TSMI_Help_Ver_Disp.Text = "バージョン＆ヘルプ(&H)"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "ラインキーデータ (*.kp)|*.kp"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "ラインキーデータ (*.kp)|*.kp"
        '
        'GB_ItemArea
        '
        Me.GB_ItemArea.Controls.Add(Me.GroupBox2)
        Me.GB_ItemArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GB_ItemArea.Location = New System.Drawing.Point(12, 136)
        Me.GB_ItemArea.Name = "GB_ItemArea"
        Me.GB_ItemArea.Size = New System.Drawing.Size(150, 143)
        Me.GB_ItemArea.TabIndex = 2
        Me.GB_ItemArea.TabStop = False
        Me.GB_ItemArea.Text = "シート設定"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Btn_InitialColor)
        Me.GroupBox2.Controls.Add(Me.CB_EditFlag)
        Me.GroupBox2.Controls.Add(Me.lbl_BackColor)
        Me.GroupBox2.Controls.Add(Me.Btn_BackColor)
        Me.GroupBox2.Controls.Add(Me.lbl_FrontColor)
        Me.GroupBox2.Controls.Add(Me.Btn_FrontColor)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(6, 18)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(140, 111)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "文字設定"
        '
        'CB_EditFlag
        '
        Me.CB_EditFlag.AutoSize = True
        Me.CB_EditFlag.Location = New System.Drawing.Point(3, 80)
        Me.CB_EditFlag.Name = "CB_EditFlag"
        Me.CB_EditFlag.Size = New System.Drawing.Size(60, 16)
        Me.CB_EditFlag.TabIndex = 5
        Me.CB_EditFlag.Text = "色設定"
        Me.CB_EditFlag.UseVisualStyleBackColor = True
        '
        'lbl_BackColor
        '
        Me.lbl_BackColor.BackColor = System.Drawing.Color.White
        Me.lbl_BackColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_BackColor.Location = New System.Drawing.Point(2, 47)
        Me.lbl_BackColor.Name = "lbl_BackColor"
        Me.lbl_BackColor.Size = New System.Drawing.Size(27, 23)
        Me.lbl_BackColor.TabIndex = 4
        '
        'Btn_BackColor
        '
        Me.Btn_BackColor.Location = New System.Drawing.Point(37, 47)
        Me.Btn_BackColor.Name = "Btn_BackColor"
        Me.Btn_BackColor.Size = New System.Drawing.Size(97, 23)
        Me.Btn_BackColor.TabIndex = 2
        Me.Btn_BackColor.Text = "背景色"
        Me.Btn_BackColor.UseVisualStyleBackColor = True
        '
        'lbl_FrontColor
        '
        Me.lbl_FrontColor.BackColor = System.Drawing.Color.Black
        Me.lbl_FrontColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_FrontColor.Location = New System.Drawing.Point(2, 18)
        Me.lbl_FrontColor.Name = "lbl_FrontColor"
        Me.lbl_FrontColor.Size = New System.Drawing.Size(27, 23)
        Me.lbl_FrontColor.TabIndex = 3
        '
        'Btn_FrontColor
        '
        Me.Btn_FrontColor.Location = New System.Drawing.Point(36, 18)
        Me.Btn_FrontColor.Name = "Btn_FrontColor"
        Me.Btn_FrontColor.Size = New System.Drawing.Size(98, 23)
        Me.Btn_FrontColor.TabIndex = 1
        Me.Btn_FrontColor.Text = "文字色"
        Me.Btn_FrontColor.UseVisualStyleBackColor = True
        '
        'GB_SheetSelect
        '
        Me.GB_SheetSelect.AutoSize = True
        Me.GB_SheetSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GB_SheetSelect.Location = New System.Drawing.Point(12, 3)
        Me.GB_SheetSelect.Name = "GB_SheetSelect"
        Me.GB_SheetSelect.Size = New System.Drawing.Size(150, 127)
        Me.GB_SheetSelect.TabIndex = 0
        Me.GB_SheetSelect.TabStop = False
        Me.GB_SheetSelect.Text = "シート選択"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'OFD_BGImage
        '
        Me.OFD_BGImage.Filter = "画像ファイル (*.jpg)|*.jpg|All files (*.*)|*.*"
        '
        'Pnl_Menu
        '
        Me.Pnl_Menu.AutoScroll = True
        Me.Pnl_Menu.Controls.Add(Me.Lpb_AppLogo)
        Me.Pnl_Menu.Controls.Add(Me.GB_Infomation)
        Me.Pnl_Menu.Controls.Add(Me.GB_SheetSelect)
        Me.Pnl_Menu.Controls.Add(Me.GB_ItemArea)
        Me.Pnl_Menu.Dock = System.Windows.Forms.DockStyle.Left
        Me.Pnl_Menu.Location = New System.Drawing.Point(0, 24)
        Me.Pnl_Menu.Name = "Pnl_Menu"
        Me.Pnl_Menu.Size = New System.Drawing.Size(170, 526)
        Me.Pnl_Menu.TabIndex = 6
        '
        'Lpb_AppLogo
        '
        Me.Lpb_AppLogo.Location = New System.Drawing.Point(45, 382)
        Me.Lpb_AppLogo.Name = "Lpb_AppLogo"
        Me.Lpb_AppLogo.Size = New System.Drawing.Size(81, 81)
        Me.Lpb_AppLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Lpb_AppLogo.TabIndex = 8
        Me.Lpb_AppLogo.TabStop = False
        '
        'GB_Infomation
        '
        Me.GB_Infomation.Controls.Add(Me.Lbl_Attention)
        Me.GB_Infomation.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GB_Infomation.ForeColor = System.Drawing.Color.Red
        Me.GB_Infomation.Location = New System.Drawing.Point(12, 285)
        Me.GB_Infomation.Name = "GB_Infomation"
        Me.GB_Infomation.Size = New System.Drawing.Size(150, 85)
        Me.GB_Infomation.TabIndex = 7
        Me.GB_Infomation.TabStop = False
        Me.GB_Infomation.Text = "ご注意！！"
        '
        'Lbl_Attention
        '
        Me.Lbl_Attention.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_Attention.Location = New System.Drawing.Point(5, 19)
        Me.Lbl_Attention.Name = "Lbl_Attention"
        Me.Lbl_Attention.Size = New System.Drawing.Size(141, 61)
        Me.Lbl_Attention.TabIndex = 0
        Me.Lbl_Attention.Text = "プリンタシートに印刷する際は、必ずプレビュー画面で位置調整を行ってから印刷してください"
        '
        'GB_DrowArea
        '
        Me.GB_DrowArea.Location = New System.Drawing.Point(3, 3)
        Me.GB_DrowArea.Name = "GB_DrowArea"
        Me.GB_DrowArea.Size = New System.Drawing.Size(858, 458)
        Me.GB_DrowArea.TabIndex = 4
        Me.GB_DrowArea.TabStop = False
        '
        'Pnl_DrawScroll
        '
        Me.Pnl_DrawScroll.AutoScroll = True
        Me.Pnl_DrawScroll.Controls.Add(Me.GB_DrowArea)
        Me.Pnl_DrawScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Pnl_DrawScroll.Location = New System.Drawing.Point(170, 24)
        Me.Pnl_DrawScroll.Name = "Pnl_DrawScroll"
        Me.Pnl_DrawScroll.Size = New System.Drawing.Size(1044, 526)
        Me.Pnl_DrawScroll.TabIndex = 5
        '
        'Btn_InitialColor
        '
        Me.Btn_InitialColor.Location = New System.Drawing.Point(59, 76)
        Me.Btn_InitialColor.Name = "Btn_InitialColor"
        Me.Btn_InitialColor.Size = New System.Drawing.Size(75, 23)
        Me.Btn_InitialColor.TabIndex = 6
        Me.Btn_InitialColor.Text = "色初期化"
        Me.Btn_InitialColor.UseVisualStyleBackColor = True
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1214, 572)
        Me.Controls.Add(Me.Pnl_DrawScroll)
        Me.Controls.Add(Me.Pnl_Menu)
        Me.Controls.Add(Me.SS_Main)
        Me.Controls.Add(Me.MS_MainMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MS_MainMenu
        Me.Name = "MainForm"
        Me.Text = "これdeプリント2012"
        Me.SS_Main.ResumeLayout(False)
        Me.SS_Main.PerformLayout()
        Me.MS_MainMenu.ResumeLayout(False)
        Me.MS_MainMenu.PerformLayout()
        Me.GB_ItemArea.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Pnl_Menu.ResumeLayout(False)
        Me.Pnl_Menu.PerformLayout()
        CType(Me.Lpb_AppLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_Infomation.ResumeLayout(False)
        Me.Pnl_DrawScroll.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SS_Main As System.Windows.Forms.StatusStrip
    Friend WithEvents MS_MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TSMI_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_FileNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_FileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_FileSaveAsFilename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_SeatPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Close As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GB_ItemArea As System.Windows.Forms.GroupBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents GB_SheetSelect As System.Windows.Forms.GroupBox
    Friend WithEvents TSMI_OverwriteSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OFD_BGImage As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TSMI_Help_Ver As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CD_Seat As System.Windows.Forms.ColorDialog
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_BackColor As System.Windows.Forms.Label
    Friend WithEvents lbl_FrontColor As System.Windows.Forms.Label
    Friend WithEvents Btn_BackColor As System.Windows.Forms.Button
    Friend WithEvents Btn_FrontColor As System.Windows.Forms.Button
    Friend WithEvents CB_EditFlag As System.Windows.Forms.CheckBox
    Friend WithEvents TSSLbl_FileStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Pnl_Menu As System.Windows.Forms.Panel
    Friend WithEvents GB_Infomation As System.Windows.Forms.GroupBox
    Friend WithEvents Lbl_Attention As System.Windows.Forms.Label
    Friend WithEvents GB_DrowArea As System.Windows.Forms.GroupBox
    Friend WithEvents Pnl_DrawScroll As System.Windows.Forms.Panel
    Friend WithEvents Lpb_AppLogo As System.Windows.Forms.PictureBox
    Friend WithEvents TSMI_Help_Ver_Disp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Btn_InitialColor As System.Windows.Forms.Button
End Class
