<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintPreview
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintPreview))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSB_Print = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_UP = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Down = New System.Windows.Forms.ToolStripButton()
        Me.TSL_Ｖertical = New System.Windows.Forms.ToolStripLabel()
        Me.TSB_Left = New System.Windows.Forms.ToolStripButton()
        Me.TSB_RIGHT = New System.Windows.Forms.ToolStripButton()
        Me.TSL_Horizon = New System.Windows.Forms.ToolStripLabel()
        Me.TSB_PrintMark = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.Pnl_PrevScroll = New System.Windows.Forms.Panel()
        Me.Pnl_Preview = New System.Windows.Forms.Panel()
        Me.ToolStrip1.SuspendLayout()
        Me.Pnl_PrevScroll.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_Print, Me.ToolStripSeparator1, Me.TSB_UP, Me.TSB_Down, Me.TSL_Ｖertical, Me.TSB_Left, Me.TSB_RIGHT, Me.TSL_Horizon, Me.TSB_PrintMark, Me.ToolStripLabel1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1129, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TSB_Print
        '
        Me.TSB_Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Print.Image = CType(resources.GetObject("TSB_Print.Image"), System.Drawing.Image)
        Me.TSB_Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Print.Name = "TSB_Print"
        Me.TSB_Print.Size = New System.Drawing.Size(23, 22)
        Me.TSB_Print.Text = "印刷"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'TSB_UP
        '
        Me.TSB_UP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_UP.Image = CType(resources.GetObject("TSB_UP.Image"), System.Drawing.Image)
        Me.TSB_UP.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_UP.Name = "TSB_UP"
        Me.TSB_UP.Size = New System.Drawing.Size(23, 22)
        Me.TSB_UP.Text = "上へ移動"
        '
        'TSB_Down
        '
        Me.TSB_Down.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Down.Image = CType(resources.GetObject("TSB_Down.Image"), System.Drawing.Image)
        Me.TSB_Down.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Down.Name = "TSB_Down"
        Me.TSB_Down.Size = New System.Drawing.Size(23, 22)
        Me.TSB_Down.Text = "下へ移動"
        '
        'TSL_Ｖertical
        '
        Me.TSL_Ｖertical.Name = "TSL_Ｖertical"
        Me.TSL_Ｖertical.Size = New System.Drawing.Size(53, 22)
        Me.TSL_Ｖertical.Text = "垂直方向"
        '
        'TSB_Left
        '
        Me.TSB_Left.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Left.Image = CType(resources.GetObject("TSB_Left.Image"), System.Drawing.Image)
        Me.TSB_Left.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Left.Name = "TSB_Left"
        Me.TSB_Left.Size = New System.Drawing.Size(23, 22)
        Me.TSB_Left.Text = "左へ移動"
        '
        'TSB_RIGHT
        '
        Me.TSB_RIGHT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_RIGHT.Image = CType(resources.GetObject("TSB_RIGHT.Image"), System.Drawing.Image)
        Me.TSB_RIGHT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_RIGHT.Name = "TSB_RIGHT"
        Me.TSB_RIGHT.Size = New System.Drawing.Size(23, 22)
        Me.TSB_RIGHT.Text = "右へ移動"
        '
        'TSL_Horizon
        '
        Me.TSL_Horizon.Name = "TSL_Horizon"
        Me.TSL_Horizon.Size = New System.Drawing.Size(53, 22)
        Me.TSL_Horizon.Text = "水平方向"
        '
        'TSB_PrintMark
        '
        Me.TSB_PrintMark.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_PrintMark.Image = CType(resources.GetObject("TSB_PrintMark.Image"), System.Drawing.Image)
        Me.TSB_PrintMark.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_PrintMark.Name = "TSB_PrintMark"
        Me.TSB_PrintMark.Size = New System.Drawing.Size(23, 22)
        Me.TSB_PrintMark.Text = "基準線印刷"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(65, 22)
        Me.ToolStripLabel1.Text = "基準線印刷"
        '
        'Pnl_PrevScroll
        '
        Me.Pnl_PrevScroll.AutoScroll = True
        Me.Pnl_PrevScroll.Controls.Add(Me.Pnl_Preview)
        Me.Pnl_PrevScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Pnl_PrevScroll.Location = New System.Drawing.Point(0, 25)
        Me.Pnl_PrevScroll.Name = "Pnl_PrevScroll"
        Me.Pnl_PrevScroll.Size = New System.Drawing.Size(1129, 805)
        Me.Pnl_PrevScroll.TabIndex = 3
        '
        'Pnl_Preview
        '
        Me.Pnl_Preview.Location = New System.Drawing.Point(3, 3)
        Me.Pnl_Preview.Name = "Pnl_Preview"
        Me.Pnl_Preview.Size = New System.Drawing.Size(1122, 794)
        Me.Pnl_Preview.TabIndex = 2
        '
        'PrintPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1129, 830)
        Me.Controls.Add(Me.Pnl_PrevScroll)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PrintPreview"
        Me.Text = "印刷プレビュー"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Pnl_PrevScroll.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSB_Print As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_Left As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_Down As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_UP As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_RIGHT As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSL_Ｖertical As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSL_Horizon As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSB_PrintMark As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Pnl_PrevScroll As System.Windows.Forms.Panel
    Friend WithEvents Pnl_Preview As System.Windows.Forms.Panel
End Class
