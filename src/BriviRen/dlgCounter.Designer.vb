Namespace BriviRen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgCounter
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtCounterName = New System.Windows.Forms.TextBox
        Me.chkUseFlag = New System.Windows.Forms.CheckBox
        Me.cboCategory = New System.Windows.Forms.ComboBox
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.cboDrawSpeed = New System.Windows.Forms.ComboBox
        Me.chkZeroSuppress = New System.Windows.Forms.CheckBox
        Me.txtText = New System.Windows.Forms.TextBox
        Me.lblFontSample = New System.Windows.Forms.Label
        Me.btnFont = New System.Windows.Forms.Button
        Me.btnFontColor = New System.Windows.Forms.Button
        Me.txtUserCounter = New System.Windows.Forms.TextBox
        Me.cboMaxValueFlag = New System.Windows.Forms.ComboBox
        Me.updMaxValue = New System.Windows.Forms.NumericUpDown
        Me.dlgFont = New System.Windows.Forms.FontDialog
        Me.dlgColor = New System.Windows.Forms.ColorDialog
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.updMaxValue, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(254, 262)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 13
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
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "名称"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "カテゴリ"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "タイプ"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "表示速度"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 123)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "テキスト"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 150)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "フォント"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 204)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "ユーザーカウンタ"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 231)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "最大値"
        '
        'txtCounterName
        '
        Me.txtCounterName.Location = New System.Drawing.Point(110, 9)
        Me.txtCounterName.Name = "txtCounterName"
        Me.txtCounterName.Size = New System.Drawing.Size(200, 19)
        Me.txtCounterName.TabIndex = 0
        '
        'chkUseFlag
        '
        Me.chkUseFlag.Location = New System.Drawing.Point(320, 11)
        Me.chkUseFlag.Name = "chkUseFlag"
        Me.chkUseFlag.Size = New System.Drawing.Size(80, 16)
        Me.chkUseFlag.TabIndex = 1
        Me.chkUseFlag.Text = "表示する"
        '
        'cboCategory
        '
        Me.cboCategory.Location = New System.Drawing.Point(110, 36)
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Size = New System.Drawing.Size(160, 20)
        Me.cboCategory.TabIndex = 2
        Me.cboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'cboType
        '
        Me.cboType.Location = New System.Drawing.Point(110, 63)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(200, 20)
        Me.cboType.TabIndex = 3
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'cboDrawSpeed
        '
        Me.cboDrawSpeed.Location = New System.Drawing.Point(110, 90)
        Me.cboDrawSpeed.Name = "cboDrawSpeed"
        Me.cboDrawSpeed.Size = New System.Drawing.Size(120, 20)
        Me.cboDrawSpeed.TabIndex = 4
        Me.cboDrawSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'chkZeroSuppress
        '
        Me.chkZeroSuppress.Location = New System.Drawing.Point(250, 92)
        Me.chkZeroSuppress.Name = "chkZeroSuppress"
        Me.chkZeroSuppress.Size = New System.Drawing.Size(120, 16)
        Me.chkZeroSuppress.TabIndex = 5
        Me.chkZeroSuppress.Text = "ゼロサプレス"
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(110, 117)
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New System.Drawing.Size(290, 19)
        Me.txtText.TabIndex = 6
        '
        'lblFontSample
        '
        Me.lblFontSample.Location = New System.Drawing.Point(110, 144)
        Me.lblFontSample.Name = "lblFontSample"
        Me.lblFontSample.Size = New System.Drawing.Size(200, 21)
        Me.lblFontSample.TabIndex = 7
        Me.lblFontSample.Text = "123 ABC"
        Me.lblFontSample.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFontSample.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnFont
        '
        Me.btnFont.Location = New System.Drawing.Point(316, 144)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(84, 21)
        Me.btnFont.TabIndex = 8
        Me.btnFont.Text = "フォント..."
        Me.btnFont.UseVisualStyleBackColor = True
        '
        'btnFontColor
        '
        Me.btnFontColor.Location = New System.Drawing.Point(316, 171)
        Me.btnFontColor.Name = "btnFontColor"
        Me.btnFontColor.Size = New System.Drawing.Size(84, 21)
        Me.btnFontColor.TabIndex = 9
        Me.btnFontColor.Text = "文字色..."
        Me.btnFontColor.UseVisualStyleBackColor = True
        '
        'txtUserCounter
        '
        Me.txtUserCounter.Location = New System.Drawing.Point(110, 198)
        Me.txtUserCounter.Name = "txtUserCounter"
        Me.txtUserCounter.Size = New System.Drawing.Size(290, 19)
        Me.txtUserCounter.TabIndex = 10
        '
        'cboMaxValueFlag
        '
        Me.cboMaxValueFlag.Location = New System.Drawing.Point(110, 225)
        Me.cboMaxValueFlag.Name = "cboMaxValueFlag"
        Me.cboMaxValueFlag.Size = New System.Drawing.Size(120, 20)
        Me.cboMaxValueFlag.TabIndex = 11
        Me.cboMaxValueFlag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'updMaxValue
        '
        Me.updMaxValue.Location = New System.Drawing.Point(240, 225)
        Me.updMaxValue.Name = "updMaxValue"
        Me.updMaxValue.Size = New System.Drawing.Size(120, 19)
        Me.updMaxValue.TabIndex = 12
        Me.updMaxValue.Maximum = New Decimal(New Integer() {-1, 0, 0, 0})
        Me.updMaxValue.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updMaxValue.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'dlgCounter
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(412, 300)
        Me.Controls.Add(Me.txtCounterName)
        Me.Controls.Add(Me.chkUseFlag)
        Me.Controls.Add(Me.cboCategory)
        Me.Controls.Add(Me.cboType)
        Me.Controls.Add(Me.cboDrawSpeed)
        Me.Controls.Add(Me.chkZeroSuppress)
        Me.Controls.Add(Me.txtText)
        Me.Controls.Add(Me.lblFontSample)
        Me.Controls.Add(Me.btnFont)
        Me.Controls.Add(Me.btnFontColor)
        Me.Controls.Add(Me.txtUserCounter)
        Me.Controls.Add(Me.cboMaxValueFlag)
        Me.Controls.Add(Me.updMaxValue)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgCounter"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "カウンタ編集"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.updMaxValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtCounterName As System.Windows.Forms.TextBox
    Friend WithEvents chkUseFlag As System.Windows.Forms.CheckBox
    Friend WithEvents cboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents cboDrawSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents chkZeroSuppress As System.Windows.Forms.CheckBox
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents lblFontSample As System.Windows.Forms.Label
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents btnFontColor As System.Windows.Forms.Button
    Friend WithEvents txtUserCounter As System.Windows.Forms.TextBox
    Friend WithEvents cboMaxValueFlag As System.Windows.Forms.ComboBox
    Friend WithEvents updMaxValue As System.Windows.Forms.NumericUpDown
    Friend WithEvents dlgFont As System.Windows.Forms.FontDialog
    Friend WithEvents dlgColor As System.Windows.Forms.ColorDialog

End Class
End Namespace
