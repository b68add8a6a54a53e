' Edits a monitor's display settings held in the public properties and reports through ChangeFlag
' whether anything changed. Load copies the fields into the controls and clears ChangeFlag. OK
' runs InputCheck, then SetData, which compares each control with its field before overwriting it,
' so the flag is raised only by a real difference. The icon button works differently: it stores
' the chosen icon and raises the flag at once, without waiting for OK. ImageSize is only displayed
' and never written back. Failures are logged through WriteExceptionLog and reported in a message
' box.
Imports BriviRen.clsCommon
Imports BriviRen.clsLogWriter
Imports BriviRen

Namespace CyroTor
''' <summary>
''' Properties are copied into the controls on Load and back only on OK. ChangeFlag is true if any
''' edited value differs or an icon was chosen.
''' </summary>
Public Class dlgProperty

#Region "定数定義"
	Private Const MODULE_ID As String = "dlgProperty"
	''' <summary>
	''' Used as the caption of every message box this dialog shows.
	''' </summary>
	Private Const MODULE_NM As String = "J.S Monitor SC"
#End Region

#Region "入力項目処理"
	''' <summary>モニタ名称</summary>
	Private m_strMonitorName As String
	''' <summary>モニタ名称</summary>
	Public Property MonitorName() As String
		Get
			MonitorName = m_strMonitorName
		End Get
		Set(ByVal Value As String)
			m_strMonitorName = Value
		End Set
	End Property

	''' <summary>イメージサイズ</summary>
	Private m_szImageSize As Size
	''' <summary>イメージサイズ</summary>
	Public Property ImageSize() As Size
		Get
			ImageSize = m_szImageSize
		End Get
		Set(ByVal Value As Size)
			m_szImageSize = Value
		End Set
	End Property

	''' <summary>透過色</summary>
	Private m_crTransmitColor As Color
	''' <summary>透過色</summary>
	Public Property TransmitColor() As Color
		Get
			TransmitColor = m_crTransmitColor
		End Get
		Set(ByVal Value As Color)
			m_crTransmitColor = Value
		End Set
	End Property

	''' <summary>フレーム数</summary>
	Private m_intFrameNumber As Integer : Private m_bLoad As Boolean
	''' <summary>フレーム数</summary>
	Public Property FrameNumber() As Integer
		Get
			FrameNumber = m_intFrameNumber
		End Get
		Set(ByVal Value As Integer)
			m_intFrameNumber = Value
		End Set
	End Property

	''' <summary>備考</summary>
	Private m_strMemo As String
	''' <summary>備考</summary>
	Public Property Memo() As String
		Get
			Memo = m_strMemo
		End Get
		Set(ByVal Value As String)
			m_strMemo = Value
		End Set
	End Property

	''' <summary>表示モード</summary>
	Private m_intDrawStyle As clsStyleInfo.DrawStyleType
	''' <summary>表示モード</summary>
	Public Property DrawStyle() As clsStyleInfo.DrawStyleType
		Get
			DrawStyle = m_intDrawStyle
		End Get
		Set(ByVal Value As clsStyleInfo.DrawStyleType)
			m_intDrawStyle = Value
		End Set
	End Property

	''' <summary>変更フラグ</summary>
	Private m_blnChangeFlag As Boolean

	''' <summary>タスクトレイアイコン表示判断</summary>
	Private m_blnShowTaskTrayIcon As Boolean
	Public Property ShowTaskBarIcon() As Boolean
		Get
			Return m_blnShowTaskTrayIcon
		End Get
		Set(ByVal value As Boolean)
			m_blnShowTaskTrayIcon = value
		End Set
	End Property

	''' <summary>タスクトレイアイコン</summary>
	Private m_icnTaskTrayIcon As Icon
	''' <summary>タスクトレイアイコン</summary>
	Public Property TaskTrayIcon() As Icon
		Get
			Return m_icnTaskTrayIcon
		End Get
		Set(ByVal value As Icon)
			m_icnTaskTrayIcon = value
		End Set
	End Property

	''' <summary>
	''' 変更フラグＰｒｏｐｅｒｔｙ
	''' </summary>
	Public ReadOnly Property ChangeFlag() As Boolean
		Get
			Return Me.m_blnChangeFlag
		End Get
	End Property
#End Region

	''' <summary>
	''' 画面ロードイベント処理
	''' </summary>
	Private Sub dlgCounter_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
		Try
			m_bLoad = True
			' The flag is cleared on every Load, so showing the same instance again does not carry
			' over a previous session's flag.
			m_blnChangeFlag = False		'変更フラグＯＦＦ

			'初期値設定
			txtMonitorName.Text = m_strMonitorName	'モニタ名称
			' ImageSize is display-only, e.g. a 32 by 24 size shows as "(W)32 × (H)24"; SetData
			' never changes it.
			lblImageSize.Text = String.Format("(W){0} × (H){1}", m_szImageSize.Width, m_szImageSize.Height)	'イメージサイズ
			clrTransmitColor.SelectColor = m_crTransmitColor	'透過色
			updFrameNumber.Text = CStr(m_intFrameNumber)	'フレーム数
			txtMemo.Text = m_strMemo						'備考

			'値が変化した場所のみ描画のチェックボックスを初期化
			If m_intDrawStyle = clsStyleInfo.DrawStyleType.Need Then
				chkDrawStyle.Checked = True
			Else
				chkDrawStyle.Checked = False
			End If

			chkShowTaskIcon.Checked = m_blnShowTaskTrayIcon
			' With no icon set, picIcon keeps whatever image it already had.
			If Not IsNothing(m_icnTaskTrayIcon) Then
				picIcon.Image = m_icnTaskTrayIcon.ToBitmap
			End If

		Catch ex As Exception
			'クラスログ出力処理
			WriteExceptionLog(New ApplicationException( _
			 GetMessage("[JSS_E011L01]ページロードイベント処理失敗"), ex))
			'例外が発生した時
			MessageBox.Show(GetMessage("[JSS_E011001]\nプロパティ設定画面の表示に失敗しました。"), _
			  MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Finally
			m_bLoad = False
		End Try
	End Sub

    ''' <summary>
    ''' 値設定処理処理
    ''' </summary>
    Private Sub SetData()
        Try
            'モニタ名称が変化したとき変更フラグをＯＮにする
            If m_strMonitorName <> txtMonitorName.Text Then
                m_blnChangeFlag = True
            End If

            'モニタ名称
            m_strMonitorName = txtMonitorName.Text

            '透過色が変化したとき変更フラグをＯＮにする
            If m_crTransmitColor <> clrTransmitColor.SelectColor Then
                m_blnChangeFlag = True
            End If

            '透過色
            m_crTransmitColor = clrTransmitColor.SelectColor

            'フレーム数が変化したとき変更フラグをＯＮにする
            If m_intFrameNumber <> updFrameNumber.Value Then
                m_blnChangeFlag = True
            End If

            'フレーム数
            m_intFrameNumber = updFrameNumber.Value

            '備考が変化したとき変更フラグをＯＮにする
            If m_strMemo <> txtMemo.Text Then
                m_blnChangeFlag = True
            End If

            '備考
            m_strMemo = txtMemo.Text

            '描画モード
            If chkDrawStyle.Checked = True Then
                If m_intDrawStyle = clsStyleInfo.DrawStyleType.Full Then
                    m_blnChangeFlag = True
                End If
                m_intDrawStyle = clsStyleInfo.DrawStyleType.Need
            Else
                If m_intDrawStyle = clsStyleInfo.DrawStyleType.Need Then
                    m_blnChangeFlag = True
                End If
                m_intDrawStyle = clsStyleInfo.DrawStyleType.Full
            End If

            'タスクトレイにアイコンを表示
            If m_blnShowTaskTrayIcon <> chkShowTaskIcon.Checked Then
                m_blnChangeFlag = True
            End If
            m_blnShowTaskTrayIcon = chkShowTaskIcon.Checked

        Catch ex As Exception
            '例外をスロー
            Throw New ApplicationException(GetMessage("[JSS_E011L02]データ設定処理失敗"), ex)
        End Try
    End Sub

	''' <summary>
	''' 入力チェック処理
	''' </summary>
    Private Function InputCheck() As Boolean
        Try
            'モニタ名称
            If txtMonitorName.Text.Trim = "" Then
                MessageBox.Show(GetMessage("[JSS_W011001]\nモニタ名を入力してください。"), _
                 MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtMonitorName.Focus()
                ' Returning False makes OK exit before Close, so the dialog stays open with focus
                ' on the name box.
                Return False
            End If

            Return True
        Catch ex As Exception
            '例外をスロー
            Throw New ApplicationException(GetMessage("[JSS_E011L03]入力チェック処理失敗"), ex)
        End Try
    End Function

	''' <summary>
	''' ＯＫボタン押下処理
	''' </summary>
	Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
		Try
			' A failed check skips both SetData and Close, leaving every field untouched.
			If Not InputCheck() Then Exit Sub

			SetData()
			Me.DialogResult = DialogResult.OK		'ダイアログ閉じる（ＯＫ）
		Catch ex As Exception
			WriteExceptionLog(New ApplicationException( _
			 GetMessage("[JSS_E011L04]「ＯＫ」ボタンクリック処理失敗"), ex))
			MessageBox.Show(GetMessage("[JSS_E011002]\n変更内容の保存に失敗しました。"), _
			 MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
			' SetData may already have copied some values before it failed, so fields can be
			' partly updated even though the result is Cancel.
			Me.DialogResult = DialogResult.Cancel	'ダイアログ閉じる（Cancel）
        End Try

        Me.Close()

    End Sub

    Private Sub btnIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIcon.Click
        Dim strFileName As String = String.Empty
        Try
            Using dlgOpen As New OpenFileDialog
                dlgOpen.Filter = "ｱｲｺﾝﾌｧｲﾙ (*.ico)|*.ico"
                If dlgOpen.ShowDialog() = DialogResult.OK Then
                    strFileName = dlgOpen.FileName
                    ' Asks the .ico file for its 16 by 16 image. A file that cannot be read
                    ' throws, and the catch below handles it.
                    Dim icnSelect As New Icon(strFileName, New Size(16, 16))
                    picIcon.Image = icnSelect.ToBitmap

                    ' The flag and the icon are stored here as soon as a file loads, so a later
                    ' Cancel does not undo them. Choosing the same file again still raises the
                    ' flag.
                    m_blnChangeFlag = True

                    'Iconの設定
                    m_icnTaskTrayIcon = icnSelect
                End If
            End Using
        Catch ex As Exception
            WriteExceptionLog(New ApplicationException( _
             GetMessage("[JSS_E011L05]「アイコン設定」ボタンクリック処理失敗　ファイル名[{0}]", strFileName), ex))
            MessageBox.Show(GetMessage("[JSS_E011003]\nアイコンの設定に失敗しました。"), _
             MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' In a modal dialog, setting DialogResult ends it as cancelled, so a failed icon load
            ' closes the whole dialog.
            Me.DialogResult = DialogResult.Cancel	'ダイアログ閉じる（Cancel）
        End Try
    End Sub

	''' <summary>
	''' Cancelボタン押下処理
	''' </summary>
	Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
		' Closes without SetData, so the properties and ChangeFlag keep their values from Load.
		Me.DialogResult = DialogResult.Cancel		'ダイアログ閉じる
        Me.Close()
    End Sub

End Class
End Namespace
