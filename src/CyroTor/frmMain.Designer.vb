Namespace CyroTor
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuStyleOutput = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem
        Me.設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOption = New System.Windows.Forms.ToolStripMenuItem
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuVersion = New System.Windows.Forms.ToolStripMenuItem
        Me.tosMain = New System.Windows.Forms.ToolStrip
        Me.btnNew = New System.Windows.Forms.ToolStripButton
        Me.btnOpen = New System.Windows.Forms.ToolStripButton
        Me.btnSave = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnProperty = New System.Windows.Forms.ToolStripButton
        Me.tosEdit = New System.Windows.Forms.ToolStrip
        Me.btnTest = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btnStyleOutput = New System.Windows.Forms.ToolStripButton
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblStsImgSize = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblStsBaseArea = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblStsSourceArea = New System.Windows.Forms.ToolStripStatusLabel
        Me.spcSplit1 = New System.Windows.Forms.SplitContainer
        Me.spcSplit2 = New System.Windows.Forms.SplitContainer
        Me.lstImage = New System.Windows.Forms.ListView
        Me.COL_ID = New System.Windows.Forms.ColumnHeader
        Me.COL_NAME = New System.Windows.Forms.ColumnHeader
        Me.COL_PATH = New System.Windows.Forms.ColumnHeader
        Me.tosImage = New System.Windows.Forms.ToolStrip
        Me.btnImgAdd = New System.Windows.Forms.ToolStripButton
        Me.btnImgDel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.btnImgUp = New System.Windows.Forms.ToolStripButton
        Me.btnImgDown = New System.Windows.Forms.ToolStripButton
        Me.cboListViewCombo = New System.Windows.Forms.ComboBox
        Me.lstCounter = New CyroTor.ctlCusListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.tosCounter = New System.Windows.Forms.ToolStrip
        Me.btnCntAdd = New System.Windows.Forms.ToolStripButton
        Me.btnCntEdit = New System.Windows.Forms.ToolStripButton
        Me.btnCntDel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.btnCntUp = New System.Windows.Forms.ToolStripButton
        Me.btnCntDown = New System.Windows.Forms.ToolStripButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ctlImage = New CyroTor.ctlImgSelect
        Me.tosImgGroup = New System.Windows.Forms.ToolStrip
        Me.cboImgGroup = New System.Windows.Forms.ToolStripComboBox
        Me.btnImgGrAdd = New System.Windows.Forms.ToolStripButton
        Me.btnImgGrDel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.btnImgRect = New System.Windows.Forms.ToolStripButton
        Me.btnImgPolygon = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btnImgAddPoint = New System.Windows.Forms.ToolStripButton
        Me.btnImgDelPoint = New System.Windows.Forms.ToolStripButton
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.dlgFileSave = New System.Windows.Forms.SaveFileDialog
        Me.MenuStrip1.SuspendLayout()
        Me.tosMain.SuspendLayout()
        Me.tosEdit.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.spcSplit1.Panel1.SuspendLayout()
        Me.spcSplit1.Panel2.SuspendLayout()
        Me.spcSplit1.SuspendLayout()
        Me.spcSplit2.Panel1.SuspendLayout()
        Me.spcSplit2.Panel2.SuspendLayout()
        Me.spcSplit2.SuspendLayout()
        Me.tosImage.SuspendLayout()
        Me.tosCounter.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tosImgGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.設定ToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.TabIndex = 0
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuOpen, Me.mnuSave, Me.mnuSaveAs, Me.ToolStripSeparator6, Me.mnuStyleOutput, Me.ToolStripSeparator7, Me.mnuClose})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Text = "新規作成(&N)"
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Text = "開く(&O)..."
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Text = "上書き保存(&S)"
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Text = "名前を付けて保存(&A)..."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        '
        'mnuStyleOutput
        '
        Me.mnuStyleOutput.Name = "mnuStyleOutput"
        Me.mnuStyleOutput.Text = "スタイルファイル作成(&T)..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Text = "閉じる(&X)"
        '
        '設定ToolStripMenuItem
        '
        Me.設定ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOption})
        Me.設定ToolStripMenuItem.Name = "設定ToolStripMenuItem"
        Me.設定ToolStripMenuItem.Text = "設定(&S)"
        '
        'mnuOption
        '
        Me.mnuOption.Name = "mnuOption"
        Me.mnuOption.Text = "オプション(&O)..."
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp, Me.ToolStripSeparator8, Me.mnuVersion})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Text = "ヘルプ(&H)"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        '
        'mnuVersion
        '
        Me.mnuVersion.Name = "mnuVersion"
        Me.mnuVersion.Text = "バージョン情報(&A)..."
        '
        'tosMain
        '
        Me.tosMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNew, Me.btnOpen, Me.btnSave, Me.ToolStripSeparator1, Me.btnProperty})
        Me.tosMain.Name = "tosMain"
        Me.tosMain.TabIndex = 1
        '
        'btnNew
        '
        Me.btnNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Text = "新規"
        Me.btnNew.ToolTipText = "新規作成"
        '
        'btnOpen
        '
        Me.btnOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Text = "開く"
        '
        'btnSave
        '
        Me.btnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Text = "保存"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'btnProperty
        '
        Me.btnProperty.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnProperty.Name = "btnProperty"
        Me.btnProperty.Text = "プロパティ"
        '
        'tosEdit
        '
        Me.tosEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnTest, Me.ToolStripSeparator2, Me.btnStyleOutput})
        Me.tosEdit.Name = "tosEdit"
        Me.tosEdit.TabIndex = 2
        '
        'btnTest
        '
        Me.btnTest.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Text = "テスト"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'btnStyleOutput
        '
        Me.btnStyleOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnStyleOutput.Name = "btnStyleOutput"
        Me.btnStyleOutput.Text = "スタイル出力"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStsImgSize, Me.lblStsBaseArea, Me.lblStsSourceArea})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.TabIndex = 4
        '
        'lblStsImgSize
        '
        Me.lblStsImgSize.AutoSize = False
        Me.lblStsImgSize.Name = "lblStsImgSize"
        Me.lblStsImgSize.Size = New System.Drawing.Size(160, 17)
        Me.lblStsImgSize.Text = "Image:"
        Me.lblStsImgSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStsBaseArea
        '
        Me.lblStsBaseArea.AutoSize = False
        Me.lblStsBaseArea.Name = "lblStsBaseArea"
        Me.lblStsBaseArea.Size = New System.Drawing.Size(240, 17)
        Me.lblStsBaseArea.Text = "Base:"
        Me.lblStsBaseArea.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStsSourceArea
        '
        Me.lblStsSourceArea.AutoSize = False
        Me.lblStsSourceArea.Name = "lblStsSourceArea"
        Me.lblStsSourceArea.Size = New System.Drawing.Size(240, 17)
        Me.lblStsSourceArea.Text = "Source:"
        Me.lblStsSourceArea.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'spcSplit1
        '
        Me.spcSplit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcSplit1.Name = "spcSplit1"
        '
        'spcSplit1.Panel1
        '
        Me.spcSplit1.Panel1.Controls.Add(Me.spcSplit2)
        '
        'spcSplit1.Panel2
        '
        Me.spcSplit1.Panel2.Controls.Add(Me.Panel1)
        Me.spcSplit1.Panel2.Controls.Add(Me.tosImgGroup)
        Me.spcSplit1.Size = New System.Drawing.Size(1000, 600)
        Me.spcSplit1.SplitterDistance = 460
        Me.spcSplit1.TabIndex = 3
        '
        'spcSplit2
        '
        Me.spcSplit2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcSplit2.Name = "spcSplit2"
        Me.spcSplit2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcSplit2.Panel1
        '
        Me.spcSplit2.Panel1.Controls.Add(Me.lstImage)
        Me.spcSplit2.Panel1.Controls.Add(Me.tosImage)
        '
        'spcSplit2.Panel2
        '
        Me.spcSplit2.Panel2.Controls.Add(Me.cboListViewCombo)
        Me.spcSplit2.Panel2.Controls.Add(Me.lstCounter)
        Me.spcSplit2.Panel2.Controls.Add(Me.tosCounter)
        Me.spcSplit2.Size = New System.Drawing.Size(460, 600)
        Me.spcSplit2.SplitterDistance = 220
        Me.spcSplit2.TabIndex = 0
        '
        'lstImage
        '
        Me.lstImage.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.COL_ID, Me.COL_NAME, Me.COL_PATH})
        Me.lstImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstImage.FullRowSelect = True
        Me.lstImage.HideSelection = False
        Me.lstImage.Name = "lstImage"
        Me.lstImage.TabIndex = 1
        Me.lstImage.UseCompatibleStateImageBehavior = False
        Me.lstImage.View = System.Windows.Forms.View.Details
        '
        'COL_ID
        '
        Me.COL_ID.Text = "ID"
        Me.COL_ID.Width = 40
        '
        'COL_NAME
        '
        Me.COL_NAME.Text = "名称"
        Me.COL_NAME.Width = 140
        '
        'COL_PATH
        '
        Me.COL_PATH.Text = "パス"
        Me.COL_PATH.Width = 260
        '
        'tosImage
        '
        Me.tosImage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnImgAdd, Me.btnImgDel, Me.ToolStripSeparator5, Me.btnImgUp, Me.btnImgDown})
        Me.tosImage.Name = "tosImage"
        Me.tosImage.TabIndex = 0
        '
        'btnImgAdd
        '
        Me.btnImgAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnImgAdd.Name = "btnImgAdd"
        Me.btnImgAdd.Text = "追加"
        Me.btnImgAdd.ToolTipText = "イメージ追加"
        '
        'btnImgDel
        '
        Me.btnImgDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnImgDel.Name = "btnImgDel"
        Me.btnImgDel.Text = "削除"
        Me.btnImgDel.ToolTipText = "イメージ削除"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        '
        'btnImgUp
        '
        Me.btnImgUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnImgUp.Name = "btnImgUp"
        Me.btnImgUp.Text = "上へ"
        '
        'btnImgDown
        '
        Me.btnImgDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnImgDown.Name = "btnImgDown"
        Me.btnImgDown.Text = "下へ"
        '
        'cboListViewCombo
        '
        Me.cboListViewCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboListViewCombo.Name = "cboListViewCombo"
        Me.cboListViewCombo.TabIndex = 2
        Me.cboListViewCombo.Visible = False
        '
        'lstCounter
        '
        Me.lstCounter.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.lstCounter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCounter.FullRowSelect = True
        Me.lstCounter.HideSelection = False
        Me.lstCounter.Name = "lstCounter"
        Me.lstCounter.TabIndex = 1
        Me.lstCounter.UseCompatibleStateImageBehavior = False
        Me.lstCounter.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "名称"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "表示"
        Me.ColumnHeader2.Width = 50
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "位置"
        Me.ColumnHeader3.Width = 90
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "サイズ"
        Me.ColumnHeader4.Width = 90
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "タイプ"
        Me.ColumnHeader5.Width = 120
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "速度"
        Me.ColumnHeader6.Width = 60
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "イメージグループ"
        Me.ColumnHeader7.Width = 110
        '
        'tosCounter
        '
        Me.tosCounter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCntAdd, Me.btnCntEdit, Me.btnCntDel, Me.ToolStripSeparator4, Me.btnCntUp, Me.btnCntDown})
        Me.tosCounter.Name = "tosCounter"
        Me.tosCounter.TabIndex = 0
        '
        'btnCntAdd
        '
        Me.btnCntAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnCntAdd.Name = "btnCntAdd"
        Me.btnCntAdd.Text = "追加"
        Me.btnCntAdd.ToolTipText = "カウンタ追加"
        '
        'btnCntEdit
        '
        Me.btnCntEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnCntEdit.Name = "btnCntEdit"
        Me.btnCntEdit.Text = "編集"
        Me.btnCntEdit.ToolTipText = "カウンタ編集"
        '
        'btnCntDel
        '
        Me.btnCntDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnCntDel.Name = "btnCntDel"
        Me.btnCntDel.Text = "削除"
        Me.btnCntDel.ToolTipText = "カウンタ削除"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'btnCntUp
        '
        Me.btnCntUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnCntUp.Name = "btnCntUp"
        Me.btnCntUp.Text = "上へ"
        '
        'btnCntDown
        '
        Me.btnCntDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnCntDown.Name = "btnCntDown"
        Me.btnCntDown.Text = "下へ"
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.DarkGray
        Me.Panel1.Controls.Add(Me.ctlImage)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Name = "Panel1"
        Me.Panel1.TabIndex = 1
        '
        'ctlImage
        '
        Me.ctlImage.Location = New System.Drawing.Point(0, 0)
        Me.ctlImage.Name = "ctlImage"
        Me.ctlImage.Size = New System.Drawing.Size(1024, 768)
        Me.ctlImage.TabIndex = 0
        '
        'tosImgGroup
        '
        Me.tosImgGroup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cboImgGroup, Me.btnImgGrAdd, Me.btnImgGrDel, Me.ToolStripSeparator10, Me.btnImgRect, Me.btnImgPolygon, Me.ToolStripSeparator3, Me.btnImgAddPoint, Me.btnImgDelPoint})
        Me.tosImgGroup.Name = "tosImgGroup"
        Me.tosImgGroup.TabIndex = 0
        '
        'cboImgGroup
        '
        Me.cboImgGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboImgGroup.Name = "cboImgGroup"
        Me.cboImgGroup.Size = New System.Drawing.Size(140, 25)
        '
        'btnImgGrAdd
        '
        Me.btnImgGrAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnImgGrAdd.Name = "btnImgGrAdd"
        Me.btnImgGrAdd.Text = "追加"
        Me.btnImgGrAdd.ToolTipText = "イメージグループ追加"
        '
        'btnImgGrDel
        '
        Me.btnImgGrDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnImgGrDel.Name = "btnImgGrDel"
        Me.btnImgGrDel.Text = "削除"
        Me.btnImgGrDel.ToolTipText = "イメージグループ削除"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        '
        'btnImgRect
        '
        Me.btnImgRect.Checked = True
        Me.btnImgRect.CheckOnClick = True
        Me.btnImgRect.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnImgRect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnImgRect.Name = "btnImgRect"
        Me.btnImgRect.Text = "四角形"
        '
        'btnImgPolygon
        '
        Me.btnImgPolygon.CheckOnClick = True
        Me.btnImgPolygon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnImgPolygon.Name = "btnImgPolygon"
        Me.btnImgPolygon.Text = "多角形"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'btnImgAddPoint
        '
        Me.btnImgAddPoint.CheckOnClick = True
        Me.btnImgAddPoint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnImgAddPoint.Name = "btnImgAddPoint"
        Me.btnImgAddPoint.Text = "点追加"
        '
        'btnImgDelPoint
        '
        Me.btnImgDelPoint.CheckOnClick = True
        Me.btnImgDelPoint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnImgDelPoint.Name = "btnImgDelPoint"
        Me.btnImgDelPoint.Text = "点削除"
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.spcSplit1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.tosEdit)
        Me.Controls.Add(Me.tosMain)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "J.S StyleCreator"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tosMain.ResumeLayout(False)
        Me.tosMain.PerformLayout()
        Me.tosEdit.ResumeLayout(False)
        Me.tosEdit.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.spcSplit1.Panel1.ResumeLayout(False)
        Me.spcSplit1.Panel2.ResumeLayout(False)
        Me.spcSplit1.Panel2.PerformLayout()
        Me.spcSplit1.ResumeLayout(False)
        Me.spcSplit2.Panel1.ResumeLayout(False)
        Me.spcSplit2.Panel1.PerformLayout()
        Me.spcSplit2.Panel2.ResumeLayout(False)
        Me.spcSplit2.Panel2.PerformLayout()
        Me.spcSplit2.ResumeLayout(False)
        Me.tosImage.ResumeLayout(False)
        Me.tosImage.PerformLayout()
        Me.tosCounter.ResumeLayout(False)
        Me.tosCounter.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.tosImgGroup.ResumeLayout(False)
        Me.tosImgGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tosMain As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnTest As System.Windows.Forms.ToolStripButton
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnProperty As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents spcSplit1 As System.Windows.Forms.SplitContainer
    Friend WithEvents spcSplit2 As System.Windows.Forms.SplitContainer
    Friend WithEvents lstCounter As ctlCusListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tosCounter As System.Windows.Forms.ToolStrip
    Friend WithEvents btnCntAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCntEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCntDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnCntUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCntDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tosEdit As System.Windows.Forms.ToolStrip
    Friend WithEvents btnStyleOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuStyleOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblStsImgSize As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ctlImage As CyroTor.ctlImgSelect
    Friend WithEvents dlgFileSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstImage As System.Windows.Forms.ListView
    Friend WithEvents COL_ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents COL_NAME As System.Windows.Forms.ColumnHeader
    Friend WithEvents COL_PATH As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tosImage As System.Windows.Forms.ToolStrip
    Friend WithEvents btnImgAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnImgDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnImgDown As System.Windows.Forms.ToolStripButton

End Class
End Namespace
