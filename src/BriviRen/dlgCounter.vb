Namespace BriviRen
''' <summary>
''' The counter edit dialog. It edits counter SelectIndex of its own copy of CounterList, so the
''' caller's counters change only when it takes CounterList back after OK; ChangeFlag tells whether
''' OK changed anything. In MonitorMode, the default, the style's images are fixed, so category
''' and type cannot be changed.
''' </summary>
Public Class dlgCounter

    '----- Constants -----
    Private Const MODULE_ID As String = "dlgCounter"
    Private Const MODULE_NM As String = "カウンタ編集"
    ''' <summary>The categories of clsCommon.CategoryToName, 0 to this.</summary>
    Private Const LAST_CATEGORY As Integer = 8

    '----- Private Variables -----
    Private m_lstCounter As List(Of clsCounterInfoItem)
    ''' <summary>
    ''' Index into m_lstCounter that Load and OK use without a bounds check, so it must name an
    ''' existing counter before the dialog is shown.
    ''' </summary>
    Private m_intSelectIndex As Integer
    ''' <summary>
    ''' Cleared on every Load and set only by OK when some field differs, so Cancel or a failed load
    ''' leaves it False.
    ''' </summary>
    Private m_blnChangeFlag As Boolean
    ''' <summary>
    ''' Read once in Load to lock or unlock the category and type lists; setting it after the dialog
    ''' has loaded has no effect.
    ''' </summary>
    Private m_blnMonitorMode As Boolean = True
    ''' <summary>The types listed in cboType, in its order.</summary>
    Private m_lstType As New List(Of clsCounterInfoItem.CounterType)

    '****************************************
    ' Property
    '****************************************
    Public Property CounterList() As List(Of clsCounterInfoItem)
        Get
            ' Holds the dialog's copies: after OK the selected one carries the edits and the rest
            ' are unchanged copies of what was set.
            Return m_lstCounter
        End Get
        Set(ByVal Value As List(Of clsCounterInfoItem))
            ' Every counter goes through clsCounterInfoItem.Copy, so its point and overlap lists
            ' are new lists and editing them cannot reach the caller's counters.
            m_lstCounter = Value.ConvertAll(Function(objCounter) objCounter.Copy)
        End Set
    End Property

    Public Property SelectIndex() As Integer
        Get
            Return m_intSelectIndex
        End Get
        Set(ByVal Value As Integer)
            m_intSelectIndex = Value
        End Set
    End Property

    Public ReadOnly Property ChangeFlag() As Boolean
        Get
            Return m_blnChangeFlag
        End Get
    End Property

    Public Property MonitorMode() As Boolean
        Get
            Return m_blnMonitorMode
        End Get
        Set(ByVal Value As Boolean)
            m_blnMonitorMode = Value
        End Set
    End Property

    '********************************************************
    '   Function    : dlgCounter_Load
    '
    '   Description : 画面ロードイベント処理
    '********************************************************
    Private Sub dlgCounter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Reset here so a dialog instance that is shown again starts with no change recorded.
            m_blnChangeFlag = False

            cboCategory.Items.Clear()
            ' Categories are added 0 to 8 in order, so a list index equals the category number
            ' that Category returns.
            For intCategory As Integer = 0 To LAST_CATEGORY
                cboCategory.Items.Add(clsCommon.CategoryToName(intCategory))
            Next
            cboDrawSpeed.Items.Clear()
            For Each eSpeed As clsCounterInfoItem.DrawSpeedType In [Enum].GetValues(GetType(clsCounterInfoItem.DrawSpeedType))
                cboDrawSpeed.Items.Add(clsCommon.DrawSpeed2Name(eSpeed))
            Next
            cboMaxValueFlag.Items.Clear()
            ' Kept in the order FIXED, MAXFIXED, FLEXIBLE, so the index converts directly to
            ' MaxValueFlag.
            cboMaxValueFlag.Items.AddRange(New String() {"固定", "最大値を保持", "直近60秒の最大値"})

            With m_lstCounter(m_intSelectIndex)
                txtCounterName.Text = .CounterName
                chkUseFlag.Checked = .UseFlag
                ' The category fills the type list, then the counter's type is picked in it.
                cboCategory.SelectedIndex = .Category
                cboType.SelectedIndex = m_lstType.IndexOf(.Type)
                cboDrawSpeed.SelectedIndex = .DrwaSpeed
                chkZeroSuppress.Checked = .ZeroSuppress
                txtText.Text = .Text
                lblFontSample.Font = .TextFont
                lblFontSample.ForeColor = .FontColor
                txtUserCounter.Text = .UserCounter
                cboMaxValueFlag.SelectedIndex = .UserCounterMaxValueFlag
                ' The Double is converted to Decimal; a value outside the control's
                ' Minimum/Maximum throws, and the Catch below reports it.
                updMaxValue.Value = .UserCounterMaxValue
            End With

            ' The monitor's frames were cut for the type, so it stays as it is there.
            cboCategory.Enabled = Not m_blnMonitorMode
            cboType.Enabled = Not m_blnMonitorMode

        Catch ex As Exception
            ' The exception is wrapped with an ID for the log, then the user is told; the dialog
            ' stays open with the fields that were already filled.
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSL_E015L01]画面ロードイベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSL_E015001]\nカウンタ編集画面の表示に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '********************************************************
    '   Function    : cboCategory_SelectedIndexChanged
    '
    '   Description : カテゴリ変更時、タイプ一覧をそのカテゴリのタイプにする。
    '********************************************************
    Private Sub cboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCategory.SelectedIndexChanged
        ' Used only to compute each enum value's category through Category, e.g. DISK_NOW_C2 =
        ' &H221 gives (&H221 And &HF0) >> 4 = 2, so it is listed under ディスク.
        Dim objItem As New clsCounterInfoItem
        m_lstType.Clear()
        cboType.Items.Clear()
        For Each eType As clsCounterInfoItem.CounterType In [Enum].GetValues(GetType(clsCounterInfoItem.CounterType))
            objItem.Type = eType
            ' The _MASK members are skipped by name because their low byte is zero, e.g.
            ' COLUMN1_MASK &H100 has category 0 and would otherwise show up among the CPU types.
            If Not eType.ToString.EndsWith("_MASK") And objItem.Category = cboCategory.SelectedIndex Then
                ' m_lstType and cboType are filled together, so cboType's index maps back to the
                ' type in OK.
                m_lstType.Add(eType)
                cboType.Items.Add(clsCommon.CounterTypeToName(eType))
            End If
        Next
        ' Every category 0 to 8 has at least one type (8 has only TEXT_FIXED), so index 0 always
        ' exists; it is the category's lowest value, e.g. CPU_NOW.
        cboType.SelectedIndex = 0
    End Sub

    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        ' The sample label holds the pending font and colour; the counter gets them only when OK
        ' copies them.
        dlgFont.Font = lblFontSample.Font
        If dlgFont.ShowDialog() = Windows.Forms.DialogResult.OK Then lblFontSample.Font = dlgFont.Font
    End Sub

    Private Sub btnFontColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFontColor.Click
        dlgColor.Color = lblFontSample.ForeColor
        If dlgColor.ShowDialog() = Windows.Forms.DialogResult.OK Then lblFontSample.ForeColor = dlgColor.Color
    End Sub

    '********************************************************
    '   Function    : OK_Button_Click
    '
    '   Description : 「ＯＫ」ボタンクリックイベント処理
    '
    '   Note        : An empty name is refused and the dialog stays open.
    '********************************************************
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' Trim also refuses a name made only of spaces, but the untrimmed text is what is
            ' saved.
            If txtCounterName.Text.Trim = "" Then
                MessageBox.Show(clsCommon.GetMessage("[JSL_W015001]\nカウンタ名を入力してください。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtCounterName.Focus()
                Exit Sub
            End If

            With m_lstCounter(m_intSelectIndex)
                ' The type comes from m_lstType, because the combo holds only display names.
                Dim eType As clsCounterInfoItem.CounterType = m_lstType(cboType.SelectedIndex)
                ' Each value is compared before it is written, so the flag tells a real change.
                If .CounterName <> txtCounterName.Text Or .UseFlag <> chkUseFlag.Checked Or .Type <> eType Or _
                   .DrwaSpeed <> cboDrawSpeed.SelectedIndex Or .ZeroSuppress <> chkZeroSuppress.Checked Or _
                   .Text <> txtText.Text Or Not .TextFont.Equals(lblFontSample.Font) Or .FontColor <> lblFontSample.ForeColor Or _
                   .UserCounter <> txtUserCounter.Text Or .UserCounterMaxValueFlag <> cboMaxValueFlag.SelectedIndex Or _
                   .UserCounterMaxValue <> updMaxValue.Value Then
                    m_blnChangeFlag = True
                End If
                .CounterName = txtCounterName.Text
                .UseFlag = chkUseFlag.Checked
                .Type = eType
                .DrwaSpeed = cboDrawSpeed.SelectedIndex
                .ZeroSuppress = chkZeroSuppress.Checked
                .Text = txtText.Text
                .TextFont = lblFontSample.Font
                .FontColor = lblFontSample.ForeColor
                .UserCounter = txtUserCounter.Text
                .UserCounterMaxValueFlag = cboMaxValueFlag.SelectedIndex
                .UserCounterMaxValue = updMaxValue.Value
            End With

            ' Setting DialogResult marks a modal dialog for closing; the Close below also runs on
            ' the failure path.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSL_E015L02]「ＯＫ」ボタンクリック処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSL_E015002]\n変更内容の保存に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On failure some fields may already be written and ChangeFlag may already be True, so
            ' the caller has to decide by DialogResult whether to take CounterList.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End Try
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Nothing is written to the copies, and ChangeFlag keeps the False it got in Load.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
End Namespace
