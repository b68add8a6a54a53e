' Provides a settings dialog that edits the DrawBeforeClear option of a clsSetting through a
' single check box. The caller must assign Settings before showing the form, because the Load
' handler copies DrawBeforeClear into chkDrawClear. After the dialog closes, the caller reads
' Settings and ChangeFlag. The held object is updated only in the OK handler, so Cancel leaves it
' as assigned. Failures in Load and OK are logged through clsLogWriter and shown in a message box,
' and a failed OK returns Cancel.
Imports BriviRen

Namespace CyroTor
Public Class dlgSetting

#Region " 定数宣言 "

    Private Const MODULE_ID As String = "dlbSetting"
    Private Const MODULE_NM As String = "J.S Style Creator 設定画面"

#End Region

#Region "メンバー変数定義"

    ''' <summary>
    ''' Set to True by OK only when the check box differs from the held setting; nothing resets it
    ''' to False, so once set it stays True for the life of the dialog.
    ''' </summary>
    Private m_blnChangeFlag As Boolean
    Private m_objSetting As clsSetting

#End Region

#Region "プロパティ定義"
    Public ReadOnly Property ChangeFlag() As Boolean
        Get
            Return Me.m_blnChangeFlag
        End Get
    End Property

    Public Property Settings() As clsSetting
        Get
            Return Me.m_objSetting
        End Get
        Set(ByVal value As clsSetting)
            ' Keeps the object returned by value.Copy() rather than value itself, so edits made
            ' here go to that object; assigning Nothing throws at this call.
            Me.m_objSetting = value.Copy()
        End Set
    End Property
#End Region

#Region "イベントメソッド"

    '--------------------------------------------------------------
    '   (description) 　画面ロードイベントメソッド
    ' 
    '   (arguments)     ARG_OBJECT_SENDER:   (I) イベント発生オブジェクト
    '                   ARG_EVENTARGS_E  :   (I) イベントパラメータ
    '   (return)        VOID
    '--------------------------------------------------------------
    Private Sub dlgSetting_Load(ByVal sender As Object, _
                                ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' If Settings was never assigned, m_objSetting is Nothing and this line throws, which
            ' the Catch below logs and reports.
            Me.chkDrawClear.Checked = Me.m_objSetting.DrawBeforeClear
        Catch ex As Exception
            Call clsLogWriter.WriteExceptionLog( _
                    New ApplicationException(clsCommon.GetMessage("[JSL_E013001]画面ロードイベント処理失敗"), ex))

            Call MessageBox.Show( _
                    clsCommon.GetMessage("[JSL_E113001]\n設定編集画面の表示に失敗しました。"), _
                        MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '--------------------------------------------------------------
    '   (description) 　「ＯＫ」ボタンクリックイベント
    ' 
    '   (arguments)     ARG_OBJECT_SENDER:   (I) イベント発生オブジェクト
    '                   ARG_EVENTARGS_E  :   (I) イベントパラメータ
    '   (return)        VOID
    '--------------------------------------------------------------
    Private Sub OK_Button_Click(ByVal sender As Object, _
                                ByVal e As EventArgs) Handles OK_Button.Click

        Try
            ' 値が変わった場合は、フラグセット
            If Me.m_objSetting.DrawBeforeClear <> Me.chkDrawClear.Checked Then
                Me.m_blnChangeFlag = True
            End If

            Me.m_objSetting.DrawBeforeClear = Me.chkDrawClear.Checked
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Call clsLogWriter.WriteExceptionLog( _
                    New ApplicationException(clsCommon.GetMessage("[JSL_E013006]「ＯＫ」ボタンクリック処理失敗"), ex))

            Call MessageBox.Show( _
                    clsCommon.GetMessage("[JSS_E013002]\n変更内容の保存に失敗しました。"), _
                        MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A failure reports Cancel to the caller instead of OK, and the dialog still closes
            ' after the Try block.
            DialogResult = Windows.Forms.DialogResult.Cancel
        End Try
        Me.Close()
    End Sub

    '--------------------------------------------------------------
    '   (description) 　「キャンセル」ボタンクリックイベント
    ' 
    '   (arguments)     ARG_OBJECT_SENDER:   (I) イベント発生オブジェクト
    '                   ARG_EVENTARGS_E  :   (I) イベントパラメータ
    '   (return)        VOID
    '--------------------------------------------------------------
    Private Sub Cancel_Button_Click(ByVal sender As Object, _
                                    ByVal e As EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub chkDrawClear_CheckedChanged(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles chkDrawClear.CheckedChanged
        ' Warns only when the box is turned on while the held setting is still False; since the
        ' held value changes only on OK, the warning appears again each time the box is rechecked
        ' during the same session.
        If Me.chkDrawClear.Checked = True And _
            Me.m_objSetting.DrawBeforeClear = False Then
            MessageBox.Show("このチェックをＯＮにすると表示がちらつく場合があります。", _
                            MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

#End Region

End Class
End Namespace
