<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.データ読込ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.終了XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.印刷プレビューToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.バージョン情報ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnPrintThisPage = New System.Windows.Forms.Button()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.btnPrintChnAll = New System.Windows.Forms.Button()
        Me.rdoSelCh1 = New System.Windows.Forms.RadioButton()
        Me.rdoSelCh2 = New System.Windows.Forms.RadioButton()
        Me.rdoSelCh3 = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rdoSelCh4 = New System.Windows.Forms.RadioButton()
        Me.rdoGraph = New System.Windows.Forms.RadioButton()
        Me.rdoDataList = New System.Windows.Forms.RadioButton()
        Me.rdoReport = New System.Windows.Forms.RadioButton()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.pnlPage = New System.Windows.Forms.Panel()
        Me.pnlDataLists = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pnlItems = New System.Windows.Forms.Panel()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.btnPrintKindAll = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlPage.SuspendLayout()
        Me.pnlDataLists.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlItems.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.設定ToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(7, 3, 0, 3)
        Me.MenuStrip1.Size = New System.Drawing.Size(871, 31)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.データ読込ToolStripMenuItem, Me.ToolStripSeparator1, Me.終了XToolStripMenuItem})
        Me.ファイルFToolStripMenuItem.Font = New System.Drawing.Font("Yu Gothic UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(85, 25)
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        'データ読込ToolStripMenuItem
        '
        Me.データ読込ToolStripMenuItem.Name = "データ読込ToolStripMenuItem"
        Me.データ読込ToolStripMenuItem.Size = New System.Drawing.Size(147, 26)
        Me.データ読込ToolStripMenuItem.Text = "データ読込"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(144, 6)
        '
        '終了XToolStripMenuItem
        '
        Me.終了XToolStripMenuItem.Name = "終了XToolStripMenuItem"
        Me.終了XToolStripMenuItem.Size = New System.Drawing.Size(147, 26)
        Me.終了XToolStripMenuItem.Text = "終了(&X)"
        '
        '設定ToolStripMenuItem
        '
        Me.設定ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.印刷プレビューToolStripMenuItem})
        Me.設定ToolStripMenuItem.Font = New System.Drawing.Font("Yu Gothic UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.設定ToolStripMenuItem.Name = "設定ToolStripMenuItem"
        Me.設定ToolStripMenuItem.Size = New System.Drawing.Size(54, 25)
        Me.設定ToolStripMenuItem.Text = "設定"
        '
        '印刷プレビューToolStripMenuItem
        '
        Me.印刷プレビューToolStripMenuItem.Name = "印刷プレビューToolStripMenuItem"
        Me.印刷プレビューToolStripMenuItem.Size = New System.Drawing.Size(166, 26)
        Me.印刷プレビューToolStripMenuItem.Text = "印刷プレビュー"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.バージョン情報ToolStripMenuItem})
        Me.ヘルプHToolStripMenuItem.Font = New System.Drawing.Font("Yu Gothic UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(81, 25)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(187, 6)
        '
        'バージョン情報ToolStripMenuItem
        '
        Me.バージョン情報ToolStripMenuItem.Name = "バージョン情報ToolStripMenuItem"
        Me.バージョン情報ToolStripMenuItem.Size = New System.Drawing.Size(190, 26)
        Me.バージョン情報ToolStripMenuItem.Text = "バージョン情報(&A)"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnPrintThisPage
        '
        Me.btnPrintThisPage.Location = New System.Drawing.Point(431, 2)
        Me.btnPrintThisPage.Name = "btnPrintThisPage"
        Me.btnPrintThisPage.Size = New System.Drawing.Size(130, 38)
        Me.btnPrintThisPage.TabIndex = 2
        Me.btnPrintThisPage.Text = "表示画面印刷"
        Me.btnPrintThisPage.UseVisualStyleBackColor = True
        '
        'PrintDocument1
        '
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'btnPrintChnAll
        '
        Me.btnPrintChnAll.Location = New System.Drawing.Point(563, 2)
        Me.btnPrintChnAll.Name = "btnPrintChnAll"
        Me.btnPrintChnAll.Size = New System.Drawing.Size(159, 38)
        Me.btnPrintChnAll.TabIndex = 6
        Me.btnPrintChnAll.Text = "CH別全データ印刷"
        Me.btnPrintChnAll.UseVisualStyleBackColor = True
        '
        'rdoSelCh1
        '
        Me.rdoSelCh1.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoSelCh1.Enabled = False
        Me.rdoSelCh1.Location = New System.Drawing.Point(2, 2)
        Me.rdoSelCh1.Name = "rdoSelCh1"
        Me.rdoSelCh1.Size = New System.Drawing.Size(110, 38)
        Me.rdoSelCh1.TabIndex = 9
        Me.rdoSelCh1.TabStop = True
        Me.rdoSelCh1.Text = "ﾚﾎﾟｰﾄ"
        Me.rdoSelCh1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoSelCh1.UseVisualStyleBackColor = True
        '
        'rdoSelCh2
        '
        Me.rdoSelCh2.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoSelCh2.Enabled = False
        Me.rdoSelCh2.Location = New System.Drawing.Point(111, 2)
        Me.rdoSelCh2.Name = "rdoSelCh2"
        Me.rdoSelCh2.Size = New System.Drawing.Size(109, 38)
        Me.rdoSelCh2.TabIndex = 10
        Me.rdoSelCh2.TabStop = True
        Me.rdoSelCh2.Text = "ﾚﾎﾟｰﾄ"
        Me.rdoSelCh2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoSelCh2.UseVisualStyleBackColor = True
        '
        'rdoSelCh3
        '
        Me.rdoSelCh3.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoSelCh3.Enabled = False
        Me.rdoSelCh3.Location = New System.Drawing.Point(219, 2)
        Me.rdoSelCh3.Name = "rdoSelCh3"
        Me.rdoSelCh3.Size = New System.Drawing.Size(109, 38)
        Me.rdoSelCh3.TabIndex = 11
        Me.rdoSelCh3.TabStop = True
        Me.rdoSelCh3.Text = "ﾚﾎﾟｰﾄ"
        Me.rdoSelCh3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoSelCh3.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rdoSelCh4)
        Me.Panel1.Controls.Add(Me.rdoSelCh1)
        Me.Panel1.Controls.Add(Me.rdoSelCh2)
        Me.Panel1.Controls.Add(Me.rdoSelCh3)
        Me.Panel1.Location = New System.Drawing.Point(12, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(440, 42)
        Me.Panel1.TabIndex = 13
        '
        'rdoSelCh4
        '
        Me.rdoSelCh4.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoSelCh4.Enabled = False
        Me.rdoSelCh4.Location = New System.Drawing.Point(327, 2)
        Me.rdoSelCh4.Name = "rdoSelCh4"
        Me.rdoSelCh4.Size = New System.Drawing.Size(108, 38)
        Me.rdoSelCh4.TabIndex = 12
        Me.rdoSelCh4.TabStop = True
        Me.rdoSelCh4.Text = "ﾚﾎﾟｰﾄ"
        Me.rdoSelCh4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoSelCh4.UseVisualStyleBackColor = True
        '
        'rdoGraph
        '
        Me.rdoGraph.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoGraph.Enabled = False
        Me.rdoGraph.Location = New System.Drawing.Point(229, 2)
        Me.rdoGraph.Name = "rdoGraph"
        Me.rdoGraph.Size = New System.Drawing.Size(115, 38)
        Me.rdoGraph.TabIndex = 14
        Me.rdoGraph.TabStop = True
        Me.rdoGraph.Text = "液面グラフ表示"
        Me.rdoGraph.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoGraph.UseVisualStyleBackColor = True
        '
        'rdoDataList
        '
        Me.rdoDataList.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoDataList.Enabled = False
        Me.rdoDataList.Location = New System.Drawing.Point(110, 2)
        Me.rdoDataList.Name = "rdoDataList"
        Me.rdoDataList.Size = New System.Drawing.Size(120, 38)
        Me.rdoDataList.TabIndex = 13
        Me.rdoDataList.TabStop = True
        Me.rdoDataList.Text = "データリスト表示"
        Me.rdoDataList.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoDataList.UseVisualStyleBackColor = True
        '
        'rdoReport
        '
        Me.rdoReport.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoReport.Enabled = False
        Me.rdoReport.Location = New System.Drawing.Point(1, 2)
        Me.rdoReport.Name = "rdoReport"
        Me.rdoReport.Size = New System.Drawing.Size(110, 38)
        Me.rdoReport.TabIndex = 9
        Me.rdoReport.TabStop = True
        Me.rdoReport.Text = "ﾚﾎﾟｰﾄ表示"
        Me.rdoReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoReport.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(683, 3)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(96, 38)
        Me.btnNext.TabIndex = 15
        Me.btnNext.Text = "次ページ"
        Me.btnNext.UseVisualStyleBackColor = True
        Me.btnNext.Visible = False
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(578, 3)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(96, 38)
        Me.btnPrevious.TabIndex = 14
        Me.btnPrevious.Text = "前ページ"
        Me.btnPrevious.UseVisualStyleBackColor = True
        Me.btnPrevious.Visible = False
        '
        'pnlPage
        '
        Me.pnlPage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlPage.AutoScroll = True
        Me.pnlPage.Controls.Add(Me.pnlDataLists)
        Me.pnlPage.Controls.Add(Me.PictureBox1)
        Me.pnlPage.Location = New System.Drawing.Point(12, 128)
        Me.pnlPage.Name = "pnlPage"
        Me.pnlPage.Size = New System.Drawing.Size(846, 703)
        Me.pnlPage.TabIndex = 16
        '
        'pnlDataLists
        '
        Me.pnlDataLists.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlDataLists.Controls.Add(Me.btnNext)
        Me.pnlDataLists.Controls.Add(Me.btnPrevious)
        Me.pnlDataLists.Location = New System.Drawing.Point(14, 3)
        Me.pnlDataLists.Name = "pnlDataLists"
        Me.pnlDataLists.Size = New System.Drawing.Size(784, 48)
        Me.pnlDataLists.TabIndex = 18
        Me.pnlDataLists.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Window
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(6, 0)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(840, 654)
        Me.PictureBox1.TabIndex = 13
        Me.PictureBox1.TabStop = False
        '
        'pnlItems
        '
        Me.pnlItems.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlItems.Controls.Add(Me.btnPrintChnAll)
        Me.pnlItems.Controls.Add(Me.btnPrintThisPage)
        Me.pnlItems.Controls.Add(Me.rdoGraph)
        Me.pnlItems.Controls.Add(Me.rdoDataList)
        Me.pnlItems.Controls.Add(Me.rdoReport)
        Me.pnlItems.Location = New System.Drawing.Point(29, 78)
        Me.pnlItems.Name = "pnlItems"
        Me.pnlItems.Size = New System.Drawing.Size(728, 45)
        Me.pnlItems.TabIndex = 20
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'btnPrintKindAll
        '
        Me.btnPrintKindAll.Location = New System.Drawing.Point(594, 34)
        Me.btnPrintKindAll.Name = "btnPrintKindAll"
        Me.btnPrintKindAll.Size = New System.Drawing.Size(159, 38)
        Me.btnPrintKindAll.TabIndex = 21
        Me.btnPrintKindAll.Text = "全レポート印刷"
        Me.btnPrintKindAll.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(871, 843)
        Me.Controls.Add(Me.btnPrintKindAll)
        Me.Controls.Add(Me.pnlItems)
        Me.Controls.Add(Me.pnlPage)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.Text = "LLT-2200β結果印刷ソフト"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.pnlPage.ResumeLayout(False)
        Me.pnlDataLists.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlItems.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents ファイルFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents データ読込ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents 終了XToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents btnPrintThisPage As Button
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog
    Friend WithEvents btnPrintChnAll As Button
    Friend WithEvents ヘルプHToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents バージョン情報ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents rdoSelCh1 As RadioButton
    Friend WithEvents rdoSelCh2 As RadioButton
    Friend WithEvents rdoSelCh3 As RadioButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents rdoGraph As RadioButton
    Friend WithEvents rdoDataList As RadioButton
    Friend WithEvents rdoSelCh4 As RadioButton
    Friend WithEvents btnNext As Button
    Friend WithEvents btnPrevious As Button
    Friend WithEvents pnlPage As Panel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents pnlDataLists As Panel
    Friend WithEvents rdoReport As RadioButton
    Friend WithEvents pnlItems As Panel
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents btnPrintKindAll As Button
    Friend WithEvents 設定ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 印刷プレビューToolStripMenuItem As ToolStripMenuItem
End Class
