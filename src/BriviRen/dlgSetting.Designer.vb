Namespace BriviRen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSetting
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"XXXXXXXXXX", "XXXXXXXXXX", "表示", "XXXX", "XXXXX", "XXXXX"}, -1)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblMonitorName = New System.Windows.Forms.Label
        Me.lblMemo = New System.Windows.Forms.Label
        Me.updFrameNumber = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lstCounter = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnReadStyle = New System.Windows.Forms.Button
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.chkDrawClear = New System.Windows.Forms.CheckBox
        Me.chkTaskTrayIcon = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.updFrameNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(365, 306)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "キャンセル"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "モニタ名："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMonitorName
        '
        Me.lblMonitorName.AutoSize = True
        Me.lblMonitorName.Location = New System.Drawing.Point(91, 9)
        Me.lblMonitorName.Name = "lblMonitorName"
        Me.lblMonitorName.Size = New System.Drawing.Size(61, 12)
        Me.lblMonitorName.TabIndex = 2
        Me.lblMonitorName.Text = "XXXXXXXX"
        '
        'lblMemo
        '
        Me.lblMemo.Location = New System.Drawing.Point(14, 57)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(390, 51)
        Me.lblMemo.TabIndex = 3
        Me.lblMemo.Text = "XXXXXXXX"
        '
        'updFrameNumber
        '
        Me.updFrameNumber.Location = New System.Drawing.Point(93, 26)
        Me.updFrameNumber.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.updFrameNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updFrameNumber.Name = "updFrameNumber"
        Me.updFrameNumber.Size = New System.Drawing.Size(41, 19)
        Me.updFrameNumber.TabIndex = 0
        Me.updFrameNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(139, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 12)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "ｺﾏ / 秒"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 15)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "フレーム数："
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lstCounter
        '
        Me.lstCounter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstCounter.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader6, Me.ColumnHeader2, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lstCounter.FullRowSelect = True
        Me.lstCounter.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1})
        Me.lstCounter.Location = New System.Drawing.Point(12, 159)
        Me.lstCounter.MultiSelect = False
        Me.lstCounter.Name = "lstCounter"
        Me.lstCounter.Size = New System.Drawing.Size(501, 141)
        Me.lstCounter.TabIndex = 1
        Me.lstCounter.UseCompatibleStateImageBehavior = False
        Me.lstCounter.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "名称"
        Me.ColumnHeader1.Width = 120
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "表示"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "カテゴリ"
        Me.ColumnHeader2.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "タイプ"
        Me.ColumnHeader4.Width = 120
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "表示速度"
        Me.ColumnHeader5.Width = 70
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(12, 306)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(67, 21)
        Me.btnEdit.TabIndex = 2
        Me.btnEdit.Text = "編集"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnReadStyle
        '
        Me.btnReadStyle.Location = New System.Drawing.Point(414, 5)
        Me.btnReadStyle.Name = "btnReadStyle"
        Me.btnReadStyle.Size = New System.Drawing.Size(97, 21)
        Me.btnReadStyle.TabIndex = 4
        Me.btnReadStyle.Text = "スタイルの読込"
        Me.btnReadStyle.UseVisualStyleBackColor = True
        '
        'dlgOpen
        '
        Me.dlgOpen.FileName = "OpenFileDialog1"
        '
        'chkDrawClear
        '
        Me.chkDrawClear.AutoSize = True
        Me.chkDrawClear.Location = New System.Drawing.Point(12, 137)
        Me.chkDrawClear.Name = "chkDrawClear"
        Me.chkDrawClear.Size = New System.Drawing.Size(296, 16)
        Me.chkDrawClear.TabIndex = 16
        Me.chkDrawClear.Text = "透過部分が表示されている場合はチェックをつけてください。"
        Me.chkDrawClear.UseVisualStyleBackColor = True
        '
        'chkTaskTrayIcon
        '
        Me.chkTaskTrayIcon.AutoSize = True
        Me.chkTaskTrayIcon.Location = New System.Drawing.Point(12, 115)
        Me.chkTaskTrayIcon.Name = "chkTaskTrayIcon"
        Me.chkTaskTrayIcon.Size = New System.Drawing.Size(171, 16)
        Me.chkTaskTrayIcon.TabIndex = 17
        Me.chkTaskTrayIcon.Text = "タスクトレイにアイコンを表示する"
        Me.chkTaskTrayIcon.UseVisualStyleBackColor = True
        '
        'dlgSetting
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(523, 344)
        Me.Controls.Add(Me.chkTaskTrayIcon)
        Me.Controls.Add(Me.chkDrawClear)
        Me.Controls.Add(Me.btnReadStyle)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.lstCounter)
        Me.Controls.Add(Me.updFrameNumber)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblMemo)
        Me.Controls.Add(Me.lblMonitorName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSetting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "設定"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.updFrameNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblMonitorName As System.Windows.Forms.Label
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents updFrameNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lstCounter As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnReadStyle As System.Windows.Forms.Button
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chkDrawClear As System.Windows.Forms.CheckBox
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkTaskTrayIcon As System.Windows.Forms.CheckBox


End Class
End Namespace
