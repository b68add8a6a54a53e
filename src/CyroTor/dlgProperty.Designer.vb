Namespace CyroTor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgProperty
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgProperty))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.txtMonitorName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblImageSize = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.updFrameNumber = New System.Windows.Forms.NumericUpDown
        Me.txtMemo = New System.Windows.Forms.RichTextBox
        Me.chkDrawStyle = New System.Windows.Forms.CheckBox
        Me.clrTransmitColor = New JsControl_Lib.ColorSelect
        Me.picIcon = New System.Windows.Forms.PictureBox
        Me.btnIcon = New System.Windows.Forms.Button
        Me.chkShowTaskIcon = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.updFrameNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(345, 245)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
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
        'txtMonitorName
        '
        Me.txtMonitorName.Location = New System.Drawing.Point(95, 14)
        Me.txtMonitorName.Name = "txtMonitorName"
        Me.txtMonitorName.Size = New System.Drawing.Size(267, 19)
        Me.txtMonitorName.TabIndex = 4
        Me.txtMonitorName.Text = "カウンタ１"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(40, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "モニタ名："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblImageSize
        '
        Me.lblImageSize.AutoSize = True
        Me.lblImageSize.Location = New System.Drawing.Point(268, 71)
        Me.lblImageSize.Name = "lblImageSize"
        Me.lblImageSize.Size = New System.Drawing.Size(94, 12)
        Me.lblImageSize.TabIndex = 6
        Me.lblImageSize.Text = "(W)999 × (H)999"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(29, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 12)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "フレーム数："
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(141, 103)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "ｺﾏ / 秒"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(54, 134)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 12)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "備考："
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(44, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 12)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "透過色："
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'updFrameNumber
        '
        Me.updFrameNumber.Location = New System.Drawing.Point(95, 99)
        Me.updFrameNumber.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.updFrameNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updFrameNumber.Name = "updFrameNumber"
        Me.updFrameNumber.Size = New System.Drawing.Size(42, 19)
        Me.updFrameNumber.TabIndex = 13
        Me.updFrameNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtMemo
        '
        Me.txtMemo.DetectUrls = False
        Me.txtMemo.Location = New System.Drawing.Point(95, 134)
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Horizontal
        Me.txtMemo.ShortcutsEnabled = False
        Me.txtMemo.Size = New System.Drawing.Size(395, 101)
        Me.txtMemo.TabIndex = 14
        Me.txtMemo.Text = ""
        Me.txtMemo.WordWrap = False
        '
        'chkDrawStyle
        '
        Me.chkDrawStyle.AutoSize = True
        Me.chkDrawStyle.Location = New System.Drawing.Point(270, 101)
        Me.chkDrawStyle.Name = "chkDrawStyle"
        Me.chkDrawStyle.Size = New System.Drawing.Size(157, 16)
        Me.chkDrawStyle.TabIndex = 18
        Me.chkDrawStyle.Text = "値が変化した場所のみ描画"
        Me.chkDrawStyle.UseVisualStyleBackColor = True
        '
        'clrTransmitColor
        '
        Me.clrTransmitColor.Location = New System.Drawing.Point(95, 68)
        Me.clrTransmitColor.Name = "clrTransmitColor"
        Me.clrTransmitColor.SelectColor = System.Drawing.Color.White
        Me.clrTransmitColor.Size = New System.Drawing.Size(154, 19)
        Me.clrTransmitColor.TabIndex = 19
        '
        'picIcon
        '
        Me.picIcon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picIcon.Image = CType(resources.GetObject("picIcon.Image"), System.Drawing.Image)
        Me.picIcon.Location = New System.Drawing.Point(371, 15)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(18, 18)
        Me.picIcon.TabIndex = 20
        Me.picIcon.TabStop = False
        '
        'btnIcon
        '
        Me.btnIcon.Location = New System.Drawing.Point(395, 12)
        Me.btnIcon.Name = "btnIcon"
        Me.btnIcon.Size = New System.Drawing.Size(95, 23)
        Me.btnIcon.TabIndex = 21
        Me.btnIcon.Text = "<< アイコン設定"
        Me.btnIcon.UseVisualStyleBackColor = True
        '
        'chkShowTaskIcon
        '
        Me.chkShowTaskIcon.AutoSize = True
        Me.chkShowTaskIcon.Location = New System.Drawing.Point(95, 39)
        Me.chkShowTaskIcon.Name = "chkShowTaskIcon"
        Me.chkShowTaskIcon.Size = New System.Drawing.Size(152, 16)
        Me.chkShowTaskIcon.TabIndex = 22
        Me.chkShowTaskIcon.Text = "タスクトレイにアイコンを表示"
        Me.chkShowTaskIcon.UseVisualStyleBackColor = True
        '
        'dlgProperty
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(503, 283)
        Me.Controls.Add(Me.chkShowTaskIcon)
        Me.Controls.Add(Me.btnIcon)
        Me.Controls.Add(Me.picIcon)
        Me.Controls.Add(Me.clrTransmitColor)
        Me.Controls.Add(Me.chkDrawStyle)
        Me.Controls.Add(Me.txtMemo)
        Me.Controls.Add(Me.updFrameNumber)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblImageSize)
        Me.Controls.Add(Me.txtMonitorName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgProperty"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "プロパティ"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.updFrameNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents txtMonitorName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblImageSize As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents updFrameNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtMemo As System.Windows.Forms.RichTextBox
    Friend WithEvents chkDrawStyle As System.Windows.Forms.CheckBox
    Friend WithEvents clrTransmitColor As JsControl_Lib.ColorSelect
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Friend WithEvents btnIcon As System.Windows.Forms.Button
    Friend WithEvents chkShowTaskIcon As System.Windows.Forms.CheckBox

End Class
End Namespace
