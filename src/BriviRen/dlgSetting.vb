' Lets the user review and adjust one monitor style. The caller sets StyleInfo, which stores a
' copy, and DrawBeforeClear before showing the form. After it closes with OK, the caller reads
' back StyleInfo, ChangeFlag, DrawBeforeClear and Resource. Load copies the style fields into the
' controls and fills the counter list. The edit handlers pass the counter collection to a
' dlgCounter and redraw the list when it reports a change. Reading a style file replaces the whole
' working copy and its resource, and OK writes the frame number, tray-icon and redraw-clear
' choices back into the fields.
Namespace BriviRen
Public Class dlgSetting

    '----- Constants -----
    Private Const MODULE_ID As String = "dlbSetting"
    ''' <summary>
    ''' Caption used for every message box this form shows.
    ''' </summary>
    Private Const MODULE_NM As String = "J.S Monitor SC 設定画面"

    '----- Private Variables -----
    Private m_strStyleFileName As String
    ''' <summary>
    ''' Working copy edited by the form; it must be set through StyleInfo before the form loads,
    ''' because Load and every handler use it without a null check.
    ''' </summary>
    Private m_objStyleInfo As clsStyleInfo
    ''' <summary>
    ''' Stays Nothing unless a style file has been read successfully since the form loaded, because
    ''' Load clears it.
    ''' </summary>
    Private m_objResource As clsMonitorResource
    ''' <summary>
    ''' Set True by a saved counter edit, or by OK when the frame number or tray-icon setting
    ''' differs; reset by the StyleInfo setter and by a successful style file read.
    ''' </summary>
    Private m_blnChangeFlag As Boolean
    ''' <summary>
    ''' Changes only through the property or when OK is pressed, so while the form is open it still
    ''' holds the value it had at opening.
    ''' </summary>
    Private m_blnDrawBeforeFlag As Boolean

    '****************************************
    ' Property
    '****************************************
    Public Property StyleFileName() As String
        Get
            Return m_strStyleFileName
        End Get
        Set(ByVal Value As String)
            m_strStyleFileName = Value
        End Set
    End Property

    Public ReadOnly Property Resource() As clsMonitorResource
        Get
            Return m_objResource
        End Get
    End Property

    Public Property StyleInfo() As clsStyleInfo
        Get
            Return m_objStyleInfo
        End Get
        Set(ByVal Value As clsStyleInfo)
            m_blnChangeFlag = False
            ' Stores a copy so the dialog's edits do not reach the caller's object until it reads
            ' StyleInfo back; a Nothing value would throw here.
            m_objStyleInfo = Value.Copy
        End Set
    End Property

    Public ReadOnly Property ChangeFlag() As Boolean
        Get
            Return m_blnChangeFlag
        End Get
    End Property

    ''' <summary>
    ''' Not counted in ChangeFlag, so the caller must compare it itself.
    ''' </summary>
    Public Property DrawBeforeClear() As Boolean
        Get
            Return m_blnDrawBeforeFlag
        End Get
        Set(ByVal Value As Boolean)
            m_blnDrawBeforeFlag = Value
        End Set
    End Property

    '********************************************************
    '   Function    : dlgSetting_Load
    '
    '   Description : 画面ロードイベント処理
    '
    '   Argument    : sender : IN : イベント発生オブジェクト
    '                 e      : IN : イベント情報
    '
    '   Return      : None
    '
    '   Note        : 
    '********************************************************
    Private Sub dlgSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Discards any resource from an earlier showing of this instance, so Resource is
            ' non-Nothing only after a file is read in this showing.
            m_objResource = Nothing

            lblMonitorName.Text = m_objStyleInfo.MonitorName
            updFrameNumber.Value = m_objStyleInfo.FrameNumber
            lblMemo.Text = m_objStyleInfo.Memo
            ' When the flag is True this raises CheckedChanged, but that handler's condition needs
            ' the flag False, so no warning appears at load.
            chkDrawClear.Checked = m_blnDrawBeforeFlag
            chkTaskTrayIcon.Checked = m_objStyleInfo.ShowTaskTrayIcon

            DrawCounterList()

        Catch ex As Exception
            ' Any failure, including one rethrown by DrawCounterList, is logged and reported here,
            ' and the form still opens.
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSL_E013L01]画面ロードイベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSL_E013001]\n設定編集画面の表示に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '********************************************************
    '   Function    : DrawCounterList
    '
    '   Description : カウンタ一覧を描画する。
    '
    '   Argument    : None
    '
    '   Return      : None
    '
    '   Note        : 
    '********************************************************
    Private Sub DrawCounterList()
        Try
            ' Clearing first means each redraw after an edit or file read never duplicates rows.
            lstCounter.Items.Clear()

            ' Rows are added in collection order, so a row index equals the counter's index in
            ' CounterInfo, which the edit handlers rely on.
            For Each objItem As clsCounterInfoItem In m_objStyleInfo.CounterInfo
                Dim objNewItem As New ListViewItem(objItem.CounterName)
                objNewItem.SubItems.Add(IIf(objItem.UseFlag, "表示", "非表示"))
                objNewItem.SubItems.Add(clsCommon.CategoryToName(objItem.Category))
                objNewItem.SubItems.Add(clsCommon.CounterTypeToName(objItem.Type))
                objNewItem.SubItems.Add(clsCommon.DrawSpeed2Name(objItem.DrwaSpeed))
                lstCounter.Items.Add(objNewItem)
            Next
        Catch ex As Exception
            ' Wrapped and rethrown so the calling handler's catch logs it and shows the message.
            Throw New ApplicationException(clsCommon.GetMessage("[JSL_E013L02]カウンタリスト描画失敗"), ex)
        End Try
    End Sub

    '********************************************************
    '   Function    : lstCounter_DoubleClick
    '
    '   Description : カウンタ一覧ダブルクリックイベント処理
    '
    '   Argument    : sender:IN :発生元オブジェクト
    '               : e     :IN :イベントオブジェクト
    '
    '   Return      : None
    '
    '   Note        : 
    '********************************************************
    Private Sub lstCounter_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCounter.DoubleClick
        Dim intIndex As Integer
        Dim intSelIndex As Integer

        Try
            '選択行を取得する。
            intSelIndex = -1
            ' Takes the first selected row; if rows 2 and 5 are both selected, row 2 is edited.
            For intIndex = 0 To lstCounter.Items.Count - 1
                If lstCounter.Items(intIndex).Selected Then
                    intSelIndex = intIndex
                    Exit For
                End If
            Next

            ' A double-click with nothing selected is ignored silently, unlike the Edit button,
            ' which warns.
            If intSelIndex < 0 Then Exit Sub

            'カウンタ編集画面を表示する。
            Dim dlgCounter As New dlgCounter
            dlgCounter.CounterList = m_objStyleInfo.CounterInfo
            ' Passing intIndex works because Exit For leaves it equal to intSelIndex; if the loop
            ' ran to the end, it would point past the last row.
            dlgCounter.SelectIndex = intIndex

            ' Cancel, or OK without a change, leaves the working copy and ChangeFlag as they were.
            If dlgCounter.ShowDialog = Windows.Forms.DialogResult.OK Then
                If dlgCounter.ChangeFlag Then
                    '編集行を再描画
                    m_objStyleInfo.CounterInfo = dlgCounter.CounterList
                    ' Only here and in btnEdit_Click does a counter edit mark the style changed.
                    m_blnChangeFlag = True
                    DrawCounterList()
                End If
            End If

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSL_E013L03]カウンタ一覧ダブルクリック処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSL_E013002]\n変更内容の保存に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '********************************************************
    '   Function    : btnEdit_Click
    '
    '   Description : 「編集」ボタンクリックイベント処理
    '
    '   Argument    : sender:IN :発生元オブジェクト
    '               : e     :IN :イベントオブジェクト
    '
    '   Return      : None
    '
    '   Note        : 
    '********************************************************
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim intIndex As Integer
        Dim intSelIndex As Integer

        Try
            '選択行を取得する。
            intSelIndex = -1
            For intIndex = 0 To lstCounter.Items.Count - 1
                If lstCounter.Items(intIndex).Selected Then
                    intSelIndex = intIndex
                    Exit For
                End If
            Next

            ' Uses the same selection scan as the double-click handler, but an empty selection
            ' gets an explicit warning here.
            If intSelIndex < 0 Then
                MessageBox.Show(clsCommon.GetMessage("[JSL_W013003]\n編集するカウンタが選択されていません。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            'カウンタ編集画面を表示する。
            Dim dlgCounter As New dlgCounter
            dlgCounter.CounterList = m_objStyleInfo.CounterInfo
            ' As in lstCounter_DoubleClick, intIndex equals the selected row because the loop was
            ' left by Exit For.
            dlgCounter.SelectIndex = intIndex

            If dlgCounter.ShowDialog = Windows.Forms.DialogResult.OK Then
                If dlgCounter.ChangeFlag Then
                    '編集行を再描画
                    m_objStyleInfo.CounterInfo = dlgCounter.CounterList
                    m_blnChangeFlag = True
                    DrawCounterList()
                End If
            End If

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSL_E013L04]「編集」ボタンクリック処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSL_E013003]\n変更内容の保存に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '********************************************************
    '   Function    : btnReadStyle_Click
    '
    '   Description : 「スタイル読込」ボタンクリックイベント処理
    '
    '   Argument    : sender:IN :発生元オブジェクト
    '               : e     :IN :イベントオブジェクト
    '
    '   Return      : None
    '
    '   Note        : 
    '********************************************************
    Private Sub btnReadStyle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadStyle.Click
        Try
            dlgOpen.Filter = "ｽﾀｲﾙ定義ﾌｧｲﾙ (*.jss)|*.jss|全て(*.*)|*.*"
            ' Pre-fills the dialog with the last file name used, which is the caller's value until
            ' a file is chosen here.
            dlgOpen.FileName = m_strStyleFileName
            dlgOpen.Multiselect = False

            If dlgOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            ' The name is kept even if the read or the version check below fails, so the next open
            ' starts from that file.
            m_strStyleFileName = dlgOpen.FileName
            Cursor = Cursors.WaitCursor

            Dim objStyleInfo As clsStyleInfo
            Using objFileManager As New clsFileManager
                ' The manager is disposed at End Using, so the style info and resource are taken
                ' out of it before then.
                objFileManager.ReadStyleFile(m_strStyleFileName)
                objStyleInfo = objFileManager.StyleInfo

                '対象バージョンチェック
                If objStyleInfo.CheckSupportVersion = False Then
                    MessageBox.Show(clsCommon.GetMessage("[JSL_E013004]\n指定されたスタイルファイルのバージョンに対応していません。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Exiting here leaves the working copy, resource and ChangeFlag unchanged; the
                    ' Using still disposes the manager and the Finally still restores the cursor.
                    Exit Sub
                End If

                m_objResource = objFileManager.Resource
            End Using

            ' Replaces the working copy entirely, so counter edits made earlier while the form was
            ' open are discarded.
            m_objStyleInfo = objStyleInfo

            ' chkDrawClear is left as it is because the redraw-clear choice is not part of the
            ' style info.
            lblMonitorName.Text = m_objStyleInfo.MonitorName
            updFrameNumber.Value = m_objStyleInfo.FrameNumber
            lblMemo.Text = m_objStyleInfo.Memo
            chkTaskTrayIcon.Checked = m_objStyleInfo.ShowTaskTrayIcon

            DrawCounterList()
            ' After a read, OK sets the flag only if the user then changes the frame number or the
            ' tray setting.
            m_blnChangeFlag = False

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSL_E013L05]「スタイル読込」ボタンクリック処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSL_E013005]\nスタイルファイルの読込に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on every exit path, including the early return when the file dialog is
            ' cancelled and the version-check exit.
            Cursor = Cursors.Default
        End Try
    End Sub

    '********************************************************
    '   Function    : OK_Button_Click
    '
    '   Description : 「ＯＫ」ボタンクリックイベント処理
    '
    '   Argument    : sender:IN :発生元オブジェクト
    '               : e     :IN :イベントオブジェクト
    '
    '   Return      : None
    '
    '   Note        : 
    '********************************************************
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' updFrameNumber.Value is Decimal: 10 against 12 marks a change, while 10 against 10
            ' leaves the flag as it was, so an earlier counter edit stays recorded.
            If m_objStyleInfo.FrameNumber <> updFrameNumber.Value Then
                m_blnChangeFlag = True
            End If
            m_objStyleInfo.FrameNumber = updFrameNumber.Value

            If m_objStyleInfo.ShowTaskTrayIcon <> chkTaskTrayIcon.Checked Then
                m_blnChangeFlag = True
            End If
            m_objStyleInfo.ShowTaskTrayIcon = chkTaskTrayIcon.Checked

            '透過設定
            m_blnDrawBeforeFlag = chkDrawClear.Checked

            DialogResult = System.Windows.Forms.DialogResult.OK

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSL_E013L06]「ＯＫ」ボタンクリック処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSL_E013006]\n変更内容の保存に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The caller then sees Cancel, even though the frame number may already have been
            ' written into the working copy.
            DialogResult = System.Windows.Forms.DialogResult.Cancel
        End Try
        ' Runs after both outcomes, so the form closes with OK on success or with Cancel after a
        ' failure.
        Me.Close()
    End Sub

    '********************************************************
    '   Function    : Cancel_Button_Click
    '
    '   Description : 「キャンセル」ボタンクリックイベント処理
    '
    '   Argument    : sender:IN :発生元オブジェクト
    '               : e     :IN :イベントオブジェクト
    '
    '   Return      : None
    '
    '   Note        : 
    '********************************************************
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Edits already in the working copy, such as saved counter changes, are not undone; only
        ' the Cancel result tells the caller to disregard them.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

	'********************************************************
	'   Name	: chkDrawClear_CheckedChanged
	'
	'   Content	: 指定変更イベント処理
	'
	'   Arguments in 	: sender 	: オブジェクト
	'		in 	: e 	:イベントパラメータ
	'
	'   Return	: void
	'
	'   Note	: 
	'
	'********************************************************
	Private Sub chkDrawClear_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDrawClear.CheckedChanged
		' Warns only when turning the option on while it was off at opening; because the flag
		' updates only on OK, turning it off and on again shows the warning each time.
		If chkDrawClear.Checked And m_blnDrawBeforeFlag = False Then
			Dim msg As String = "このチェックをＯＮにすると表示がちらつく場合があります。"
			Dim caption As String = MODULE_NM
			MessageBox.Show(msg, caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If
	End Sub
End Class
End Namespace
