' Runs a desktop monitor window that shows performance counters, battery charge, date and time as
' image frames or text drawn over a base bitmap described by a style. Load calls CreateCounter to
' build one CounterValueItem per style counter, draws the base into an off-screen bitmap, then
' starts two timers. A thread-pool timer runs SetCounterValue_TimerProc once a second; it samples
' sources into a 60-slot history and publishes a target value in dblCurrentValue. The UI timer
' tmrDraw eases dblDisplayValue toward that target FrameNumber times a second and repaints the
' counters that changed. The style info and resource must be assigned before the form loads, and
' the settings handler stops both timers before it replaces them and rebuilds the counters.
Imports System.Diagnostics
Imports System.ComponentModel
Imports System.Threading

Namespace BriviRen
''' <summary>
''' The counter array and m_intSecond are written by the thread-pool sampler. tmrDraw, the
''' mouse-wheel handler and the settings handler touch the same array on the UI thread, so changes
''' to its layout have to keep every one of these paths in step.
''' </summary>
Public Class frmMonitor
    ' モジュールID、モジュール名定数
    Private Const MODULE_ID As String = "frmMonitor"
    ''' <summary>
    ''' Used as the caption of every message box this form shows.
    ''' </summary>
    Private Const MODULE_NM As String = "J.S Monitor SC"

    ' 設定変更通知イベント
    Public Event OnChangeSetting()

    ' 表示するスタイルファイルへのフルパス
    Private m_strStyleFileName As String
    ' 表示するスタイルの情報
    Private m_objStyleInfo As clsStyleInfo
    ' 表示するスタイルで使用するリソース
    Private m_objResource As clsMonitorResource
    ' 最前面表示フラグ
    Private m_blnTopMost As Boolean
    ' 描画用Bitmap
    Private m_bmpDraw As Bitmap
    ' マウスDOWN時の座標
    Private m_ptMousePos As Point
    ' 移動前の窓の表示位置
    Private m_ptWindowPos As Point
    ' テストモード実行時のみTrue
    Private m_blnTestMode As Boolean
    ' クリア処理書く方式
    ' True 前回表示内容をクリア後、新規に描画  False 前回表示内容の上に新規を表示
    Private m_blnDrawBeforeClear As Boolean = False

    ' 描画フラグ
    Private Enum DrawFlag
        None = 0          ' 描画しない
        CounterOnly       ' カウンタと文字を描画します。
        BaseAndCounter    ' ベースと、カウンタと文字を描画します。
    End Enum

    ' カウンタ値情報
    Private m_objCounterValue As CounterValueItem()
    ''' <summary>
    ''' Per-counter state, indexed exactly like m_objStyleInfo.CounterInfo. The sampler writes
    ''' dblCurrentValue, the history and, for some types, dblMaxValue. tmrDraw moves dblDisplayValue
    ''' and records intImgID.
    ''' </summary>
    Private Structure CounterValueItem
        ''' <summary>
        ''' Target value the sampler writes each second. It is usually a percentage of dblMaxValue,
        ''' but it is the raw reading for types that skip scaling, and -1 for a blank digit.
        ''' CreateCounter starts it at -1, and the wheel handler can overwrite it with 0 or 100
        ''' until the next sample.
        ''' </summary>
        Dim dblCurrentValue As Double       ' 現在表示しているカウンタ値(画像番号)
        ''' <summary>
        ''' Value actually drawn. Each draw tick moves it towards dblCurrentValue by dblMoveRange.
        ''' </summary>
        Dim dblDisplayValue As Double       ' ユーザが選択している値
        ''' <summary>
        ''' History ring written at slot m_intSecond. Averages and peaks read slots 0 to 59. ReDim
        ''' in CreateCounter makes it 61 long and zero-filled, so averages start low until a full
        ''' minute of samples has been collected.
        ''' </summary>
        Dim dblCounterValue() As Double     ' カウンタ値
        ''' <summary>
        ''' Divisor the sampler uses in its last step to turn a value into 0-100. It is a fixed 100
        ''' or 10 for percent and digit gauges, total megabytes for memory, and the last zero-based
        ''' value for dates and clock hands. Network gauges and automatic user counters get a value
        ''' the sampler keeps updating. Pure text types get -1.
        ''' </summary>
        Dim dblMaxValue As Double           ' 最大値
        ''' <summary>
        ''' Only user-defined counters get their own PerformanceCounter. Every other type leaves
        ''' this Nothing and reads one of the shared counter fields instead. frmMonitor_Disposed
        ''' disposes these.
        ''' </summary>
        Dim objPdhCounter As PerformanceCounter   ' PDHカウンタオブジェクト
        ''' <summary>
        ''' Amount dblDisplayValue moves on each tmrDraw tick. CreateCounter divides by FrameNumber,
        ''' so the per-second speed stays the same whatever the frame rate.
        ''' </summary>
        Dim dblMoveRange As Double          ' 前秒から移動する幅
        ''' <summary>
        ''' Frame index last drawn for an image counter. tmrDraw redraws only when the newly
        ''' computed index differs from it, and the full redraw reuses it for every image counter.
        ''' </summary>
        Dim intImgID As Integer             ' 現在表示している画像番号
        ''' <summary>
        ''' Equals (ImageCount - 1) / 100, so a 0-100 display value maps onto frames 0 to ImageCount
        ''' - 1. Example: 21 frames give 0.2, so a display value of 47.5 becomes frame Fix(9.5) = 9.
        ''' </summary>
        Dim dblImageIdRange As Double       ' カウンタ値と画像種類の比率
    End Structure

    ' カウンタ取得オブジェクト
    Private m_objCpuCounter As PerformanceCounter
    ''' <summary>
    ''' These shared counters, and m_objCpuCounter above, are each created at most once by
    ''' CreateCounter, when the first used counter of that source appears. The sampler reads each at
    ''' most once per tick, so every gauge of one source shows the same sample.
    ''' </summary>
    Private m_objDiskCounter As PerformanceCounter
    Private m_objMemCounter As PerformanceCounter
    Private m_objDiskRdCounter As PerformanceCounter
    Private m_objDiskWrCounter As PerformanceCounter
    Private m_objLan1Receive As PerformanceCounter
    Private m_objLan1Send As PerformanceCounter
    Private m_objLan2Receive As PerformanceCounter
    Private m_objLan2Send As PerformanceCounter

    ' カウンター値取得タイマー
    Private m_objCounterThread As System.Threading.Timer
    ' カウンター値取得配列番号
    Public m_intSecond As Integer

#Region " プロパティ "

    ''' <summary>
    ''' Passed to the settings dialog and used as the save path. The settings handler replaces it
    ''' and raises OnChangeSetting when the dialog comes back with a different path.
    ''' </summary>
    Public Property StyleFileName() As String
        Get
            Return m_strStyleFileName
        End Get
        Set(ByVal Value As String)
            m_strStyleFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before the form loads: Load, CreateCounter, both timers and the mouse handlers
    ''' dereference it without a null check. The settings handler swaps in the dialog's copy.
    ''' </summary>
    Public Property StyleInfo() As clsStyleInfo
        Get
            Return m_objStyleInfo
        End Get
        Set(ByVal Value As clsStyleInfo)
            m_objStyleInfo = Value
        End Set
    End Property

    ''' <summary>
    ''' Supplies the base image and each counter's frames. It is required before Load for the same
    ''' reason as StyleInfo, and the settings handler keeps the current value when the dialog
    ''' returns Nothing.
    ''' </summary>
    Public Property Resource() As clsMonitorResource
        Get
            Return m_objResource
        End Get
        Set(ByVal Value As clsMonitorResource)
            m_objResource = Value
        End Set
    End Property

    ''' <summary>
    ''' Read only in Load, where True disables the settings menu. Setting it after the form has
    ''' loaded does not change the menu.
    ''' </summary>
    Public Property TestMode() As Boolean
        Get
            Return m_blnTestMode
        End Get
        Set(ByVal Value As Boolean)
            m_blnTestMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Read by every tmrDraw pass that copies to the screen, and handed to and taken back from the
    ''' settings dialog.
    ''' </summary>
    Public Property DrawBeforeClear() As Boolean
        Get
            Return m_blnDrawBeforeClear
        End Get
        Set(ByVal Value As Boolean)
            m_blnDrawBeforeClear = Value
        End Set
    End Property

#End Region

#Region " フォームコントロールイベント "

    ''' <summary>
    ''' フォーム破棄イベント
    ''' </summary>
    Private Sub frmMonitor_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        '###############################################################################
        '# 機能：フォームの破棄イベントを処理します。
        '# 引数：ByVal sender As System.Object            : イベント発生オブジェクト
        '# 引数：ByVal e As System.EventArgs             : イベント
        '# 戻値：なし
        '# 覚書：画面が破棄される時に発生します。
        '###############################################################################
        ' カウンタ取得タイマー停止
        Try
            ' The sampler timer is stopped and disposed first, so its callback stops reading the
            ' counters disposed below. Each stage has its own Try, so a failure in one does not
            ' skip the others. For example, a timer that was never created because Load failed
            ' early does not stop the counters from being disposed.
            m_objCounterThread.Change(Timeout.Infinite, Timeout.Infinite)
            m_objCounterThread.Dispose()
        Catch ex As Exception
        End Try
        ' 画面更新タイマー停止
        Try
            ' Disabled so no further draw tick reaches the bitmap or the counter array while the
            ' form is being torn down.
            tmrDraw.Enabled = False
        Catch ex As Exception
        End Try
        Try
            ' カウンタ系オブジェクト破棄
            Dim intCounter As Integer
            ' Per-counter user PerformanceCounters are disposed first, then the shared ones. Each
            ' reference is set to Nothing after Dispose, so a second pass would skip it.
            For intCounter = 0 To m_objCounterValue.Length - 1
                If IsNothing(m_objCounterValue(intCounter).objPdhCounter) = False Then
                    m_objCounterValue(intCounter).objPdhCounter.Dispose()
                    m_objCounterValue(intCounter).objPdhCounter = Nothing
                End If
            Next
            If IsNothing(m_objCpuCounter) = False Then
                m_objCpuCounter.Dispose()
                m_objCpuCounter = Nothing
            End If
            If IsNothing(m_objDiskCounter) = False Then
                m_objDiskCounter.Dispose()
                m_objDiskCounter = Nothing
            End If
            If IsNothing(m_objMemCounter) = False Then
                m_objMemCounter.Dispose()
                m_objMemCounter = Nothing
            End If
            If IsNothing(m_objDiskRdCounter) = False Then
                m_objDiskRdCounter.Dispose()
                m_objDiskRdCounter = Nothing
            End If
            If IsNothing(m_objDiskWrCounter) = False Then
                m_objDiskWrCounter.Dispose()
                m_objDiskWrCounter = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' フォームロードイベント
    ''' </summary>
    Private Sub frmMonitor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '###############################################################################
        '# 機能：フォームのロードイベントを処理します。
        '# 引数：ByVal sender As System.Object            : イベント発生オブジェクト
        '# 引数：ByVal e As System.EventArgs             : イベント
        '# 戻値：なし
        '# 覚書：画面が開始される時に発生します。
        '###############################################################################

        ' 変数初期化
        m_ptMousePos = Point.Empty
        ' Both points start empty. Point.Empty in m_ptMousePos is the no-drag marker that MouseUp
        ' and MouseMove test.
        m_ptWindowPos = Point.Empty

        ' Shared counters start as Nothing, so CreateCounter creates each one only when a used
        ' counter needs that source.
        m_objCpuCounter = Nothing
        m_objDiskCounter = Nothing
        m_objMemCounter = Nothing
        m_objDiskRdCounter = Nothing
        m_objDiskWrCounter = Nothing
        m_objLan1Receive = Nothing
        m_objLan1Send = Nothing
        m_objLan2Receive = Nothing
        m_objLan2Send = Nothing
        ' The first sample goes into history slot 0.
        m_intSecond = 0

        ' Topmost always starts off when the form loads; only the menu toggles it afterwards.
        m_blnTopMost = False


        ' Any failure below is logged and shown once, leaving the form in whatever state was
        ' reached. The timers start only at the end, so nothing is sampled or drawn if an earlier
        ' step threw.
        Try
            ' カウンタを作成
            CreateCounter()

            ' 表示情報を基にウィンドウのサイズ変更
            If Me.FormBorderStyle = FormBorderStyle.None Then
                ' 枠無しの場合
                Me.Width = m_objStyleInfo.ImageSize.Width
                ' A borderless window is exactly the style's image size. The bordered branch adds
                ' 6 pixels of width and 24 of height for the frame and caption, so the client area
                ' can still hold the whole image.
                Me.Height = m_objStyleInfo.ImageSize.Height
            Else
                ' 枠ありの場合
                Me.Width = m_objStyleInfo.ImageSize.Width + 6
                Me.Height = m_objStyleInfo.ImageSize.Height + 24
            End If
            ' モニター背景透過色設定
            Me.TransparencyKey = m_objStyleInfo.TransmitColor
            ' TransparencyKey and BackColor share the style's transmit color, so the form
            ' background and any bitmap pixel in that color let the desktop show through.
            Me.BackColor = m_objStyleInfo.TransmitColor

            ' メモリBitmap作成
            m_bmpDraw = New Bitmap(m_objStyleInfo.ImageSize.Width, m_objStyleInfo.ImageSize.Height)

            ' ウィンドウタイトルをスタイル名にする
            Me.Text = m_objStyleInfo.MonitorName

            ' 最前清掃の設定
            Me.TopMost = m_blnTopMost

            ' 読み込んだメモリ上に書く
            Dim objGraphics As Graphics
            ' Initial frame: the base image covers the whole bitmap, then frame 0 of each counter
            ' goes at its clip location. The loop runs from the last index to the first, so
            ' lower-index counters end up on top, matching tmrDraw and the settings handler.
            objGraphics = Graphics.FromImage(m_bmpDraw)
            m_objResource.DrawBaseBitmap(objGraphics, New Rectangle(0, 0, m_objStyleInfo.ImageSize.Width, m_objStyleInfo.ImageSize.Height))
            For intCounter As Integer = m_objStyleInfo.CounterInfo.Count - 1 To 0 Step -1
                m_objResource.DrawBitmap(objGraphics, intCounter, 0, m_objStyleInfo.CounterInfo(intCounter).ClipBaseRect.Location)
            Next
            objGraphics.Dispose()
            objGraphics = Nothing

            ' テストモードの時は設定メニューを無効にする
            If m_blnTestMode Then
                ' In test mode the settings menu stays disabled for the life of the window,
                ' because nothing else re-enables it.
                mnuSetting.Enabled = False
            End If

            ' 常駐実行フラグチェック
            If m_objStyleInfo.ShowTaskTrayIcon Then
                ' The tray icon uses the style name as its tip text and falls back to the form's
                ' own icon when the style supplies none.
                NotifyIcon.Text = m_objStyleInfo.MonitorName
                NotifyIcon.Visible = True
                ' タスクトレイアイコン設定
                If IsNothing(m_objStyleInfo.TaskTrayIcon) = False Then
                    ' タスクトレイアイコン設定があるばあい

                    ' アイコン設定
                    NotifyIcon.Icon = m_objStyleInfo.TaskTrayIcon
                Else
                    ' タスクトレイアイコン設定が無い場合
                    NotifyIcon.Icon = Me.Icon
                End If
            Else
                NotifyIcon.Visible = False
            End If

            ' カウンタ取得スレッド開始
            m_objCounterThread = New System.Threading.Timer(AddressOf SetCounterValue_TimerProc)
            ' The Threading.Timer callback runs on a thread-pool thread: the first sample comes
            ' after 1000 ms, then one every 1000 ms, so the 60-slot history covers the last
            ' minute. tmrDraw then ticks every 1000 / FrameNumber ms after conversion to Integer.
            ' For example, 30 frames give 33 ms, while a FrameNumber of 0 overflows that
            ' conversion and lands in the Catch.
            m_objCounterThread.Change(1000, 1000)

            ' タイマーの間隔を設定
            tmrDraw.Interval = 1000 / m_objStyleInfo.FrameNumber
            ' 画面更新タイマー起動
            tmrDraw.Enabled = True
        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New System.ApplicationException(clsCommon.GetMessage("[JSL_E014L01]画面ロードイベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSL_E014001]\nJ.S Monitor SC の起動に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#Region " カウンター取得 "

    ''' <summary>
    ''' カウンタ作成処理
    ''' </summary>
    Private Sub CreateCounter()
        '###############################################################################
        '# 機能：カウンタ作成処理を行えます。
        '# 引数：なし
        '# 戻値：なし
        '# 覚書：処理が途中で失敗した場合は例外を発生します。
        '###############################################################################

        Try
            ' Rebuilds the per-counter array from scratch, so calling this again after a style
            ' change discards all history and animation state. Each entry gets a zero-filled
            ' 61-element history, a target of -1, display 0, frame 0 and max 0.
            ReDim m_objCounterValue(m_objStyleInfo.CounterInfo.Count - 1)
            For intCounter As Integer = 0 To m_objStyleInfo.CounterInfo.Count - 1
                ReDim m_objCounterValue(intCounter).dblCounterValue(60)
                m_objCounterValue(intCounter).dblMaxValue = 0.0
                m_objCounterValue(intCounter).dblCurrentValue = -1
                m_objCounterValue(intCounter).dblDisplayValue = 0.0
                m_objCounterValue(intCounter).intImgID = 0
                m_objCounterValue(intCounter).dblImageIdRange = 0.0
            Next

            ' Every branch reuses these to build PerformanceCounter(category, counter, instance,
            ' machine), where "." means the local computer.
            Dim category As String
            Dim instance As String
            Dim counter As String
            Dim machine As String
            ' カウンタ種類判定
            For intCounter As Integer = 0 To m_objStyleInfo.CounterInfo.Count - 1
                ' 使用する場合
                If m_objStyleInfo.CounterInfo(intCounter).UseFlag Then
                    ' The Select decides which source feeds the counter and which dblMaxValue the
                    ' sampler later divides by. A used type not listed here keeps the 0 max set
                    ' above.
                    Select Case m_objStyleInfo.CounterInfo(intCounter).Type
                        Case clsCounterInfoItem.CounterType.USER_NOW, clsCounterInfoItem.CounterType.USER_AVE, _
                             clsCounterInfoItem.CounterType.TEXT_USER_NOW, clsCounterInfoItem.CounterType.TEXT_USER_AVE
                            ' ユーザー指定カウンタの場合

                            ' ユーザーカウンタの設定がある場合
                            If m_objStyleInfo.CounterInfo(intCounter).UserCounter <> "" Then
                                Dim strSplit() As String
                                ' A path that starts with \\ names a machine. Example:
                                ' \\host\Memory\Available MBytes splits on \ into '', '', 'host',
                                ' 'Memory', 'Available MBytes', so the machine is element 2, the
                                ' category element 3 and the counter element 4. A local path such
                                ' as \Memory\Available MBytes splits into '', 'Memory', 'Available
                                ' MBytes'.
                                If m_objStyleInfo.CounterInfo(intCounter).UserCounter.Substring(0, 2) = "\\" Then
                                    ' PCが指定されているばあい
                                    strSplit = m_objStyleInfo.CounterInfo(intCounter).UserCounter.Split("\")
                                    machine = strSplit(2)
                                    category = strSplit(3)
                                    instance = strSplit(3)
                                    counter = strSplit(4)
                                Else
                                    ' ローカル設定
                                    strSplit = m_objStyleInfo.CounterInfo(intCounter).UserCounter.Split("\")
                                    machine = "."
                                    category = strSplit(1)
                                    instance = strSplit(1)
                                    counter = strSplit(2)
                                End If
                                ' カテゴリ名とインスタンス名を分離
                                Dim intSpecialMark As Integer
                                ' An instance in parentheses is split off the category. Example:
                                ' Processor(_Total) has '(' at index 9, so the category is
                                ' Processor. The instance is Substring(10, 17 - 11) = _Total,
                                ' which drops the closing parenthesis. Without '(' the instance is
                                ' empty, as single-instance categories need.
                                intSpecialMark = category.IndexOf("(")
                                If intSpecialMark > 0 Then
                                    category = category.Substring(0, intSpecialMark)
                                    instance = instance.Substring(intSpecialMark + 1, instance.Length - (intSpecialMark + 2))
                                Else
                                    instance = ""
                                End If

                                ' カウンタ設定
                                m_objCounterValue(intCounter).objPdhCounter = New PerformanceCounter(category, counter, instance, machine)
                            Else
                                ' ユーザーカウンタの設定がない場合
                                m_objCounterValue(intCounter).objPdhCounter = Nothing
                            End If
                            ' ユーザーのカウンタの更新の場合カウンタの設定を使用する
                            If m_objStyleInfo.CounterInfo(intCounter).UserCounterMaxValueFlag = clsCounterInfoItem.MaxValueFlag.FIXED Then
                                ' 最大値が固定の場合は、値を設定
                                m_objCounterValue(intCounter).dblMaxValue = m_objStyleInfo.CounterInfo(intCounter).UserCounterMaxValue
                            Else
                                ' 最大値が自動の場合
                                m_objCounterValue(intCounter).dblMaxValue = 1.0
                            End If
                        ' One Processor counter is shared by all CPU gauges. objPdhCounter stays
                        ' Nothing because the sampler reads m_objCpuCounter directly. The reading
                        ' is already a percentage, so the max is 100.
                        Case clsCounterInfoItem.CounterType.CPU_NOW, clsCounterInfoItem.CounterType.CPU_AVE, _
                             clsCounterInfoItem.CounterType.TEXT_CPU_NOW, clsCounterInfoItem.CounterType.TEXT_CPU_AVE
                            ' CPU全体の時間の場合

                            ' カウンタが作成されていなかったら作成
                            If IsNothing(m_objCpuCounter) Then
                                machine = "."
                                category = "Processor"
                                instance = "_Total"
                                counter = "% Processor Time"
                                m_objCpuCounter = New PerformanceCounter(category, counter, instance, machine)
                            End If
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 100.0
                        ' CPU digit gauges reuse the shared processor counter. Their max is 10
                        ' because the sampler's column step leaves one digit with its fraction,
                        ' which dividing by 10 turns into a percentage: 7.3 becomes 73.
                        Case clsCounterInfoItem.CounterType.CPU_NOW_C1, clsCounterInfoItem.CounterType.CPU_NOW_C2, clsCounterInfoItem.CounterType.CPU_NOW_C3, _
                             clsCounterInfoItem.CounterType.CPU_AVE_C1, clsCounterInfoItem.CounterType.CPU_AVE_C2, clsCounterInfoItem.CounterType.CPU_AVE_C3
                            ' CPU全体の時間の場合
                            ' カウンタが作成されていなかったら作成
                            If IsNothing(m_objCpuCounter) Then
                                machine = "."
                                category = "Processor"
                                instance = "_Total"
                                counter = "% Processor Time"
                                m_objCpuCounter = New PerformanceCounter(category, counter, instance, machine)
                            End If
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 10.0
                        Case clsCounterInfoItem.CounterType.MEM_NOW, clsCounterInfoItem.CounterType.TEXT_MEM_NOW, _
                             clsCounterInfoItem.CounterType.TEXT_MEM_VALUE, clsCounterInfoItem.CounterType.TEXT_MEM_MAX
                            ' メモリ全体の時間の場合
                            ' カウンタが作成されていなかったら作成
                            If IsNothing(m_objMemCounter) Then
                                machine = "."
                                category = "Memory"
                                instance = ""
                                counter = "Available MBytes"
                                m_objMemCounter = New PerformanceCounter(category, counter, instance, machine)
                            End If
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            ' The whole-gauge memory max is total physical memory in megabytes
                            ' (bytes / 1024^2), the same unit as Available MBytes. TEXT_MEM_MAX
                            ' later multiplies it back to bytes.
                            m_objCounterValue(intCounter).dblMaxValue = My.Computer.Info.TotalPhysicalMemory / 1024 ^ 2
                        Case clsCounterInfoItem.CounterType.MEM_NOW_C1, clsCounterInfoItem.CounterType.MEM_NOW_C2, clsCounterInfoItem.CounterType.MEM_NOW_C3
                            ' メモリ全体の時間の場合
                            ' カウンタが作成されていなかったら作成
                            If IsNothing(m_objMemCounter) Then
                                machine = "."
                                category = "Memory"
                                instance = ""
                                counter = "Available MBytes"
                                m_objMemCounter = New PerformanceCounter(category, counter, instance, machine)
                            End If
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 10.0
                        Case clsCounterInfoItem.CounterType.DISK_NOW, clsCounterInfoItem.CounterType.DISK_AVE, _
                             clsCounterInfoItem.CounterType.TEXT_DISK_NOW, clsCounterInfoItem.CounterType.TEXT_DISK_AVE
                            ' ディスク全体の時間の場合
                            ' カウンタが作成されていなかったら作成
                            If IsNothing(m_objDiskCounter) Then
                                machine = "."
                                category = "PhysicalDisk"
                                instance = "_Total"
                                counter = "% Disk Time"
                                m_objDiskCounter = New PerformanceCounter(category, counter, instance, machine)
                            End If
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 100.0
                        Case clsCounterInfoItem.CounterType.DISK_NOW_C1, clsCounterInfoItem.CounterType.DISK_NOW_C2, clsCounterInfoItem.CounterType.DISK_NOW_C3, _
                             clsCounterInfoItem.CounterType.DISK_AVE_C1, clsCounterInfoItem.CounterType.DISK_AVE_C2, clsCounterInfoItem.CounterType.DISK_AVE_C3
                            ' ディスク全体の時間の場合
                            ' カウンタが作成されていなかったら作成
                            If IsNothing(m_objDiskCounter) Then
                                machine = "."
                                category = "PhysicalDisk"
                                instance = "_Total"
                                counter = "% Disk Time"
                                m_objDiskCounter = New PerformanceCounter(category, counter, instance, machine)
                            End If
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 10.0
                        ' Read time and write time get their own shared counters, each created
                        ' only if some used gauge needs it. The digit variants below reuse them
                        ' with a max of 10.
                        Case clsCounterInfoItem.CounterType.DISKRD_NOW, clsCounterInfoItem.CounterType.TEXT_DISKRD_NOW
                            ' ディスク全体の時間の場合(ReadTime)
                            ' カウンタが作成されていなかったら作成
                            If IsNothing(m_objDiskRdCounter) Then
                                machine = "."
                                category = "PhysicalDisk"
                                instance = "_Total"
                                counter = "% Disk Read Time"
                                m_objDiskRdCounter = New PerformanceCounter(category, counter, instance, machine)
                            End If
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 100.0
                        Case clsCounterInfoItem.CounterType.DISKRD_NOW_C1, clsCounterInfoItem.CounterType.DISKRD_NOW_C2, clsCounterInfoItem.CounterType.DISKRD_NOW_C3
                            ' ディスク全体の時間の場合(ReadTime)
                            ' カウンタが作成されていなかったら作成
                            If IsNothing(m_objDiskRdCounter) Then
                                machine = "."
                                category = "PhysicalDisk"
                                instance = "_Total"
                                counter = "% Disk Read Time"
                                m_objDiskRdCounter = New PerformanceCounter(category, counter, instance, machine)
                            End If
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 10.0
                        Case clsCounterInfoItem.CounterType.DISKWR_NOW, clsCounterInfoItem.CounterType.TEXT_DISKWR_NOW
                            ' ディスク全体の時間の場合(WriteTime)
                            ' カウンタが作成されていなかったら作成
                            If IsNothing(m_objDiskWrCounter) Then
                                machine = "."
                                category = "PhysicalDisk"
                                instance = "_Total"
                                counter = "% Disk Write Time"
                                m_objDiskWrCounter = New PerformanceCounter(category, counter, instance, machine)
                            End If
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 100.0
                        Case clsCounterInfoItem.CounterType.DISKWR_NOW_C1, clsCounterInfoItem.CounterType.DISKWR_NOW_C2, clsCounterInfoItem.CounterType.DISKWR_NOW_C3
                            ' ディスク全体の時間の場合(WriteTime)
                            ' カウンタが作成されていなかったら作成
                            If IsNothing(m_objDiskWrCounter) Then
                                machine = "."
                                category = "PhysicalDisk"
                                instance = "_Total"
                                counter = "% Disk Write Time"
                                m_objDiskWrCounter = New PerformanceCounter(category, counter, instance, machine)
                            End If
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 10.0
                        ' Battery has no PerformanceCounter: the sampler reads
                        ' SystemInformation.PowerStatus each tick and turns it into 0-100, which
                        ' matches this max.
                        Case clsCounterInfoItem.CounterType.BATTERY_NOW, clsCounterInfoItem.CounterType.TEXT_BATTERY_NOW
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 100.0
                        Case clsCounterInfoItem.CounterType.BATTERY_NOW_C1, clsCounterInfoItem.CounterType.BATTERY_NOW_C2, clsCounterInfoItem.CounterType.BATTERY_NOW_C3
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 10.0
                        ' Date gauges use the last zero-based value as the max: 99 for a two-digit
                        ' year, 11 for months, 30 for days and 6 for weekdays. The sampler's value
                        ' / max * 100 then spreads the range over the frames.
                        Case clsCounterInfoItem.CounterType.DATE_YEAR_YY
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 99.0
                        Case clsCounterInfoItem.CounterType.DATE_MONTH_MM
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 11.0
                        Case clsCounterInfoItem.CounterType.DATE_DAY_DD
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 30.0
                        Case clsCounterInfoItem.CounterType.DATE_WEEK
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 6.0
                        ' Date digit gauges divide by 9. Example: day 27 becomes 27.9 in the
                        ' sampler, and its units digit is 7.9. Then 7.9 / 9 * 100 = 87.8, and with
                        ' 10 frames Fix(87.8 * 0.09) = Fix(7.9) gives frame 7.
                        Case clsCounterInfoItem.CounterType.DATE_YEAR_C1, clsCounterInfoItem.CounterType.DATE_YEAR_C2, _
                             clsCounterInfoItem.CounterType.DATE_MONTH_C1, clsCounterInfoItem.CounterType.DATE_MONTH_C2, _
                             clsCounterInfoItem.CounterType.DATE_DAY_C1, clsCounterInfoItem.CounterType.DATE_DAY_C2
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 9.0
                        Case clsCounterInfoItem.CounterType.TIME_HOUR12
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            ' With exactly 12 frames the max is 11, one frame per hour: 5:30 gives
                            ' about 5.52, which is 50.2 percent, and 50.2 * 0.11 = 5.52 gives
                            ' frame 5. Otherwise the denominator n - n / 12 * 11 equals n / 12, so
                            ' the max is 12 - 12 / n. For 60 frames the max is 11.8, and 11:59
                            ' lands at Fix(101.7 * 0.59) = frame 59.
                            If m_objStyleInfo.CounterInfo(intCounter).ImageCount = 12 Then
                                m_objCounterValue(intCounter).dblMaxValue = 11.0
                            Else
                                Dim dblImageCount As Double
                                dblImageCount = m_objStyleInfo.CounterInfo(intCounter).ImageCount
                                m_objCounterValue(intCounter).dblMaxValue = 12.0 - (1.0 / (dblImageCount - (dblImageCount / 12 * 11.0)))
                            End If
                        Case clsCounterInfoItem.CounterType.TIME_HOUR24
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            ' The 24-hour hand follows the same rule: the max is 23 with one frame
                            ' per hour, otherwise 24 - 24 / n. With 48 frames that is 23.5.
                            If m_objStyleInfo.CounterInfo(intCounter).ImageCount = 24 Then
                                m_objCounterValue(intCounter).dblMaxValue = 23.0
                            Else
                                Dim dblImageCount As Double
                                dblImageCount = m_objStyleInfo.CounterInfo(intCounter).ImageCount
                                m_objCounterValue(intCounter).dblMaxValue = 24.0 - (1.0 / (dblImageCount - (dblImageCount / 24 * 23.0)))
                            End If
                        Case clsCounterInfoItem.CounterType.TIME_MINUTE, clsCounterInfoItem.CounterType.TIME_SECOND
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            ' For minute and second hands the max is 59 with 60 frames, otherwise
                            ' 60 - 60 / n. Example: 120 frames give 59.5. Then 30 minutes 0
                            ' seconds, sampled as 30.017, is 50.45 percent, and 50.45 * 1.19 gives
                            ' frame 60.
                            If m_objStyleInfo.CounterInfo(intCounter).ImageCount = 60 Then
                                m_objCounterValue(intCounter).dblMaxValue = 59.0
                            Else
                                Dim dblImageCount As Double
                                dblImageCount = m_objStyleInfo.CounterInfo(intCounter).ImageCount
                                m_objCounterValue(intCounter).dblMaxValue = 60.0 - (1.0 / (dblImageCount - (dblImageCount / 60 * 59.0)))
                            End If
                        Case clsCounterInfoItem.CounterType.TIME_HOUR_C1, clsCounterInfoItem.CounterType.TIME_HOUR_C2, _
                             clsCounterInfoItem.CounterType.TIME_MINUTE_C1, clsCounterInfoItem.CounterType.TIME_MINUTE_C2, _
                             clsCounterInfoItem.CounterType.TIME_SECOND_C1, clsCounterInfoItem.CounterType.TIME_SECOND_C2
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            ' Time digit gauges use 9 with 10 frames, otherwise 10 - 10 / n.
                            ' Example: 14:30 is sampled as 14.52, whose units digit is 4.52. Then
                            ' 4.52 / 9 * 100 = 50.2, and 50.2 * 0.09 = 4.52 gives frame 4.
                            If m_objStyleInfo.CounterInfo(intCounter).ImageCount = 10 Then
                                m_objCounterValue(intCounter).dblMaxValue = 9.0
                            Else
                                Dim dblImageCount As Double
                                dblImageCount = m_objStyleInfo.CounterInfo(intCounter).ImageCount
                                m_objCounterValue(intCounter).dblMaxValue = 10.0 - (1.0 / (dblImageCount - (dblImageCount / 10 * 9.0)))
                            End If
                        Case clsCounterInfoItem.CounterType.TEXT_FIXED, clsCounterInfoItem.CounterType.TEXT_DATE_YYYY, _
                             clsCounterInfoItem.CounterType.TEXT_DATE_YY, clsCounterInfoItem.CounterType.TEXT_MONTH, clsCounterInfoItem.CounterType.TEXT_DAY, _
                             clsCounterInfoItem.CounterType.TEXT_WEEK, clsCounterInfoItem.CounterType.TEXT_AMPM, _
                             clsCounterInfoItem.CounterType.TEXT_HOUR12, clsCounterInfoItem.CounterType.TEXT_HOUR24, _
                             clsCounterInfoItem.CounterType.TEXT_MINUTE, clsCounterInfoItem.CounterType.TEXT_SECOND
                            ' Text-only types get -1. Their cases in the sampler leave blnDispBit
                            ' False, so the raw value is stored instead of a percentage.
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = -1.0
                        Case clsCounterInfoItem.CounterType.NETWK_LAN1_RCVVALUE, _
                             clsCounterInfoItem.CounterType.TEXT_LAN1_RCVVALUE, _
                             clsCounterInfoItem.CounterType.NETWK_LAN1_RCVAVE, _
                             clsCounterInfoItem.CounterType.TEXT_LAN1_RCVAVE, _
                             clsCounterInfoItem.CounterType.TEXT_LAN1_RCVMAX
                            ' カウンタが作成されていなかったら作成
                            If IsNothing(m_objLan1Receive) Then
                                machine = "."
                                category = "Network Interface"
                                ' The first entry of clsCommon.NetworkInstances selects the LAN1
                                ' adapter; LAN2 uses the second.
                                instance = clsCommon.NetworkInstances(0)
                                counter = "Bytes Received/sec"
                                m_objLan1Receive = New PerformanceCounter(category, counter, instance, machine)
                            End If
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            ' Network gauges start with a max of 100. The sampler replaces it each
                            ' second with the larger of 100 and the peak over the 60-slot history.
                            m_objCounterValue(intCounter).dblMaxValue = 100.0
                        Case clsCounterInfoItem.CounterType.NETWK_LAN1_SNDVALUE, _
                             clsCounterInfoItem.CounterType.TEXT_LAN1_SNDVALUE, _
                             clsCounterInfoItem.CounterType.NETWK_LAN1_SNDAVE, _
                             clsCounterInfoItem.CounterType.TEXT_LAN1_SNDAVE, _
                             clsCounterInfoItem.CounterType.TEXT_LAN1_SNDMAX
                            ' カウンタが作成されていなかったら作成
                            If IsNothing(m_objLan1Send) Then
                                machine = "."
                                category = "Network Interface"
                                instance = clsCommon.NetworkInstances(0)
                                counter = "Bytes Sent/sec"
                                m_objLan1Send = New PerformanceCounter(category, counter, instance, machine)
                            End If
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 100.0
                        Case clsCounterInfoItem.CounterType.NETWK_LAN2_RCVVALUE, _
                             clsCounterInfoItem.CounterType.TEXT_LAN2_RCVVALUE, _
                             clsCounterInfoItem.CounterType.NETWK_LAN2_RCVAVE, _
                             clsCounterInfoItem.CounterType.TEXT_LAN2_RCVAVE, _
                             clsCounterInfoItem.CounterType.TEXT_LAN2_RCVMAX
                            ' カウンタが作成されていなかったら作成
                            If IsNothing(m_objLan2Receive) Then
                                machine = "."
                                category = "Network Interface"
                                instance = clsCommon.NetworkInstances(1)
                                counter = "Bytes Received/sec"
                                m_objLan2Receive = New PerformanceCounter(category, counter, instance, machine)
                            End If
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 100.0
                        Case clsCounterInfoItem.CounterType.NETWK_LAN2_SNDVALUE, _
                             clsCounterInfoItem.CounterType.TEXT_LAN2_SNDVALUE, _
                             clsCounterInfoItem.CounterType.NETWK_LAN2_SNDAVE, _
                             clsCounterInfoItem.CounterType.TEXT_LAN2_SNDAVE, _
                             clsCounterInfoItem.CounterType.TEXT_LAN2_SNDMAX
                            ' カウンタが作成されていなかったら作成
                            If IsNothing(m_objLan2Send) Then
                                machine = "."
                                category = "Network Interface"
                                instance = clsCommon.NetworkInstances(1)
                                counter = "Bytes Sent/sec"
                                m_objLan2Send = New PerformanceCounter(category, counter, instance, machine)
                            End If
                            m_objCounterValue(intCounter).objPdhCounter = Nothing
                            m_objCounterValue(intCounter).dblMaxValue = 100.0
                    End Select
                Else     ' フラグがOFFの場合
                    ' Unused counters get no source, but still receive a move speed and a frame
                    ' ratio below. tmrDraw skips them because of UseFlag.
                    m_objCounterValue(intCounter).objPdhCounter = Nothing
                End If
                ' 移動速度を設定する
                Select Case m_objStyleInfo.CounterInfo(intCounter).DrwaSpeed
                    ' dblMoveRange applies per tmrDraw tick, and tmrDraw ticks FrameNumber times a
                    ' second, so dividing by FrameNumber fixes the per-second rate: SPEED1 covers
                    ' 50 percentage points a second and SPEED5 only 1. Example: FrameNumber 10
                    ' gives steps of 5 and 0.1. DIRECT's 100 is never used as a step, because
                    ' tmrDraw assigns DIRECT targets straight away.
                    Case clsCounterInfoItem.DrawSpeedType.DIRECT
                        m_objCounterValue(intCounter).dblMoveRange = 100
                    Case clsCounterInfoItem.DrawSpeedType.SPEED1
                        m_objCounterValue(intCounter).dblMoveRange = 50 / m_objStyleInfo.FrameNumber
                    Case clsCounterInfoItem.DrawSpeedType.SPEED2
                        m_objCounterValue(intCounter).dblMoveRange = 30 / m_objStyleInfo.FrameNumber
                    Case clsCounterInfoItem.DrawSpeedType.SPEED3
                        m_objCounterValue(intCounter).dblMoveRange = 15 / m_objStyleInfo.FrameNumber
                    Case clsCounterInfoItem.DrawSpeedType.SPEED4
                        m_objCounterValue(intCounter).dblMoveRange = 7 / m_objStyleInfo.FrameNumber
                    Case clsCounterInfoItem.DrawSpeedType.SPEED5
                        m_objCounterValue(intCounter).dblMoveRange = 1 / m_objStyleInfo.FrameNumber
                End Select
                ' カウンタ描画イメージのID比率を設定
                m_objCounterValue(intCounter).dblImageIdRange = (m_objStyleInfo.CounterInfo(intCounter).ImageCount - 1) / 100
            Next
        Catch ex As Exception
            ' Failures are only logged here, not rethrown, so Load and the settings handler go on
            ' with the entries filled so far.
            clsLogWriter.WriteExceptionLog(New System.ApplicationException(clsCommon.GetMessage("[JSL_E014L02]カウンター作成処理失敗"), ex))
        End Try

    End Sub

    ''' <summary>
    ''' カウンター値の取得を行います
    ''' </summary>
    ''' <param name="state"></param>
    ''' <remarks></remarks>
    Private Sub SetCounterValue_TimerProc(ByVal state As Object)
        ' Runs on a thread-pool thread once a second. For each used counter it reads the source
        ' and stores the reading in slot m_intSecond. It then derives a current, average or peak
        ' value and, for column types, cuts that down to one digit. Finally it scales the value to
        ' a percentage of dblMaxValue and publishes it as dblCurrentValue for tmrDraw.
        Try
            ' Wraps the slot index so the history works as a 60-slot ring. The increment at the
            ' end sits inside the Try, so a tick that throws leaves the index where it was and the
            ' next tick rewrites the same slot.
            If m_intSecond >= 60 Then
                m_intSecond = 0
            End If

            Dim dblCpuCount As Double
            Dim dblDiskCount As Double
            Dim dblMemCount As Double
            Dim dblDiskRdCount As Double
            Dim dblDiskWrCount As Double
            Dim dblBatteryCount As Double
            Dim dblSnd1Count As Double
            Dim dblSnd2Count As Double
            Dim dblLan1Send As Double
            Dim dblLan2Send As Double
            Dim dblRcv1Count As Double
            Dim dblRcv2Count As Double
            Dim dblLan1Receive As Double
            Dim dblLan2Receive As Double

            ' -1 means a source has not been read yet in this tick. Each shared source is read
            ' with NextValue at most once per tick, so all gauges of one source get the same
            ' sample and the counter's sampling interval stays one second.
            dblCpuCount = -1
            dblDiskCount = -1
            dblMemCount = -1
            dblDiskRdCount = -1
            dblDiskWrCount = -1
            dblBatteryCount = -1
            dblSnd1Count = -1
            dblSnd2Count = -1
            dblLan1Send = -1
            dblLan2Send = -1
            dblRcv1Count = -1
            dblRcv2Count = -1
            dblLan1Receive = -1
            dblLan2Receive = -1

            ' 現状取得分まで現状の値をセット
            For intCounter As Integer = 0 To m_objStyleInfo.CounterInfo.Count - 1
                ' blnDispBit decides whether the value is divided by dblMaxValue at the end. Cases
                ' that already produce a percentage, or a raw value meant for text, leave it
                ' False.
                Dim blnDispBit As Boolean
                blnDispBit = False
                Dim objType As clsCounterInfoItem.CounterType
                ' Set anew for each counter; a type the Select below has no case for, such as a
                ' fixed text, gets 0, not the previous counter's value.
                Dim dblCounterValue As Double = 0.0
                ' 使用する場合
                If m_objStyleInfo.CounterInfo(intCounter).UseFlag Then
                    objType = m_objStyleInfo.CounterInfo(intCounter).Type
                    Select Case objType
                        ' All four user types set blnDispBit, so even the text variants publish a
                        ' percentage of dblMaxValue, not the raw reading.
                        Case clsCounterInfoItem.CounterType.USER_NOW, clsCounterInfoItem.CounterType.USER_AVE, _
                             clsCounterInfoItem.CounterType.TEXT_USER_NOW, clsCounterInfoItem.CounterType.TEXT_USER_AVE
                            ' ユーザー指定カウンタの場合
                            blnDispBit = True
                            ' カウンタ値取得
                            ' A user counter without a counter path has no counter object and
                            ' keeps 0 in its history.
                            If IsNothing(m_objCounterValue(intCounter).objPdhCounter) = False Then
                                m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = m_objCounterValue(intCounter).objPdhCounter.NextValue
                            End If
                            ' ユーザーのカウンタの更新の場合カウンタの設定を使用する
                            Select Case m_objStyleInfo.CounterInfo(intCounter).UserCounterMaxValueFlag
                                ' FIXED clamps each stored reading to the configured max, so the
                                ' gauge stops at 100 percent.
                                Case clsCounterInfoItem.MaxValueFlag.FIXED
                                    ' 最大値が固定の場合
                                    If m_objCounterValue(intCounter).dblCounterValue(m_intSecond) > m_objStyleInfo.CounterInfo(intCounter).UserCounterMaxValue Then
                                        m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = m_objStyleInfo.CounterInfo(intCounter).UserCounterMaxValue
                                    End If
                                ' MAXFIXED only ever raises the max: it starts at 1.0 from
                                ' CreateCounter and then follows the highest reading seen since
                                ' the counters were last built.
                                Case clsCounterInfoItem.MaxValueFlag.MAXFIXED
                                    ' 最大値を順次更新する場合
                                    If m_objCounterValue(intCounter).dblCounterValue(m_intSecond) > m_objCounterValue(intCounter).dblMaxValue Then
                                        m_objCounterValue(intCounter).dblMaxValue = m_objCounterValue(intCounter).dblCounterValue(m_intSecond)
                                    End If
                                ' FLEXIBLE recomputes the max each tick as the larger of 1 and the
                                ' peak over the 60 slots, so the scale shrinks again a minute
                                ' after a spike.
                                Case clsCounterInfoItem.MaxValueFlag.FLEXIBLE
                                    ' 最大値が流動的の場合
                                    ' 最大値取得
                                    m_objCounterValue(intCounter).dblMaxValue = 1
                                    For intCount As Integer = 0 To 59
                                        If m_objCounterValue(intCounter).dblCounterValue(intCount) > m_objCounterValue(intCounter).dblMaxValue Then
                                            m_objCounterValue(intCounter).dblMaxValue = m_objCounterValue(intCounter).dblCounterValue(intCount)
                                        End If
                                    Next
                            End Select

                            ' 使用時間の比率を求める
                            If m_objStyleInfo.CounterInfo(intCounter).Type = clsCounterInfoItem.CounterType.USER_AVE Or _
                               m_objStyleInfo.CounterInfo(intCounter).Type = clsCounterInfoItem.CounterType.TEXT_USER_AVE Then
                                ' 平均値の場合
                                Dim dblSum As Double
                                ' The average always divides by 60, including slots not yet
                                ' filled. Example: 15 seconds of readings of 40 after a rebuild
                                ' give 600 / 60 = 10.
                                dblSum = 0.0
                                For intCount As Integer = 0 To 59
                                    dblSum = dblSum + m_objCounterValue(intCounter).dblCounterValue(intCount)
                                Next
                                dblCounterValue = dblSum / 60.0
                            Else
                                ' 現在値の場合
                                dblCounterValue = m_objCounterValue(intCounter).dblCounterValue(m_intSecond)
                            End If
                        Case clsCounterInfoItem.CounterType.CPU_NOW, clsCounterInfoItem.CounterType.TEXT_CPU_NOW, _
                             clsCounterInfoItem.CounterType.CPU_NOW_C1, clsCounterInfoItem.CounterType.CPU_NOW_C2, clsCounterInfoItem.CounterType.CPU_NOW_C3
                            ' CPU全体の時間の場合(現在値)
                            If dblCpuCount < 0.0 Then
                                ' 計測していない場合
                                dblCpuCount = m_objCpuCounter.NextValue()
                            End If
                            ' 使用時間の比率を求める
                            dblCounterValue = dblCpuCount
                            ' The history slot gets the reading plus 0.9, while the published
                            ' value stays the raw reading. CPU is already 0-100, so blnDispBit
                            ' stays False. Example: a reading of 42.3 stores 43.2 and publishes
                            ' 42.3.
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblCounterValue + 0.9
                        Case clsCounterInfoItem.CounterType.CPU_AVE, clsCounterInfoItem.CounterType.TEXT_CPU_AVE, _
                             clsCounterInfoItem.CounterType.CPU_AVE_C1, clsCounterInfoItem.CounterType.CPU_AVE_C2, clsCounterInfoItem.CounterType.CPU_AVE_C3
                            ' CPU全体の時間の場合(平均値)
                            If dblCpuCount < 0.0 Then
                                ' 計測していない場合
                                dblCpuCount = m_objCpuCounter.NextValue()
                            End If
                            ' Average types push reading + 0.9 into the slot and publish the mean
                            ' over 60 slots, so 60 samples of 42.3 average to 43.2.
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblCpuCount + 0.9
                            ' 平均値の場合
                            Dim dblSum As Double
                            dblSum = 0.0
                            For intCount As Integer = 0 To 59
                                dblSum = dblSum + m_objCounterValue(intCounter).dblCounterValue(intCount)
                            Next
                            dblCounterValue = dblSum / 60.0
                        ' blnDispBit stays False here, so the whole memory gauge publishes its
                        ' free-memory percentage directly. The digit types get blnDispBit from the
                        ' column step and are then divided by their max of 10.
                        Case clsCounterInfoItem.CounterType.MEM_NOW, clsCounterInfoItem.CounterType.TEXT_MEM_NOW, _
                             clsCounterInfoItem.CounterType.MEM_NOW_C1, clsCounterInfoItem.CounterType.MEM_NOW_C2, clsCounterInfoItem.CounterType.MEM_NOW_C3
                            ' メモリ全体の時間の場合
                            If dblMemCount < 0.0 Then
                                ' 計測していない場合
                                dblMemCount = m_objMemCounter.NextValue()
                            End If
                            ' 使用時間の比率を求める
                            ' 現在値の場合()
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblMemCount
                            ' Free memory as a share of total. Example: 2048 of 8192 MB gives 25,
                            ' plus 0.9, which is 25.9. The +0.9 keeps Fix() in DrawText and the
                            ' frame lookup from dropping one step. The total is read here, since a
                            ' digit gauge's max is 10.
                            dblCounterValue = m_objCounterValue(intCounter).dblCounterValue(m_intSecond) / (My.Computer.Info.TotalPhysicalMemory / 1024 ^ 2) * 100 + 0.9
                        Case clsCounterInfoItem.CounterType.DISK_NOW, clsCounterInfoItem.CounterType.TEXT_DISK_NOW, _
                             clsCounterInfoItem.CounterType.DISK_NOW_C1, clsCounterInfoItem.CounterType.DISK_NOW_C2, clsCounterInfoItem.CounterType.DISK_NOW_C3
                            ' ディスク全体の時間の場合
                            If dblDiskCount < 0.0 Then
                                ' 計測していない場合
                                dblDiskCount = m_objDiskCounter.NextValue()
                            End If
                            ' 使用時間の比率を求める
                            dblCounterValue = dblDiskCount
                            ' As with CPU, the history slot gets reading + 0.9 while the published
                            ' value is the raw percentage.
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblCounterValue + 0.9
                        Case clsCounterInfoItem.CounterType.DISK_AVE, clsCounterInfoItem.CounterType.TEXT_DISK_AVE, _
                             clsCounterInfoItem.CounterType.DISK_AVE_C1, clsCounterInfoItem.CounterType.DISK_AVE_C2, clsCounterInfoItem.CounterType.DISK_AVE_C3
                            ' ディスク全体の時間の場合(平均値)
                            If dblDiskCount < 0.0 Then
                                ' 計測していない場合
                                dblDiskCount = m_objDiskCounter.NextValue()
                            End If
                            ' 使用時間の比率を求める
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblDiskCount
                            ' 平均値の場合
                            Dim dblSum As Double
                            dblSum = 0.0
                            For intCount As Integer = 0 To 59
                                dblSum = dblSum + m_objCounterValue(intCounter).dblCounterValue(intCount)
                            Next
                            ' Disk averages store the raw reading and add the 0.9 after averaging:
                            ' 60 slots of 20 give 20.9.
                            dblCounterValue = dblSum / 60.0 + 0.9
                        Case clsCounterInfoItem.CounterType.DISKRD_NOW, clsCounterInfoItem.CounterType.TEXT_DISKRD_NOW, clsCounterInfoItem.CounterType.DISKRD_NOW_C1, _
                             clsCounterInfoItem.CounterType.DISKRD_NOW_C2, clsCounterInfoItem.CounterType.DISKRD_NOW_C3
                            ' ディスク全体の時間の場合(ReadTime)
                            If dblDiskRdCount < 0.0 Then
                                ' 計測していない場合
                                dblDiskRdCount = m_objDiskRdCounter.NextValue() + 0.9
                            End If
                            ' 使用時間の比率を求める
                            ' 現在値の場合()
                            dblCounterValue = dblDiskRdCount
                            ' Here the 0.9 is added when the counter is read, so the shared value,
                            ' the history slot and the published value all include it: a read time
                            ' of 12.0 percent is published as 12.9.
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblCounterValue
                        Case clsCounterInfoItem.CounterType.DISKWR_NOW, clsCounterInfoItem.CounterType.TEXT_DISKWR_NOW, _
                             clsCounterInfoItem.CounterType.DISKWR_NOW_C1, clsCounterInfoItem.CounterType.DISKWR_NOW_C2, clsCounterInfoItem.CounterType.DISKWR_NOW_C3
                            ' ディスク全体の時間の場合(WriteTime)
                            If dblDiskWrCount < 0.0 Then
                                ' 計測していない場合
                                dblDiskWrCount = m_objDiskWrCounter.NextValue()
                            End If
                            ' 使用時間の比率を求める
                            ' 現在値の場合()
                            dblCounterValue = dblDiskWrCount
                            ' Same pattern as disk time: raw percentage published, reading + 0.9
                            ' in the history slot.
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblCounterValue + 0.9
                        Case clsCounterInfoItem.CounterType.TEXT_MEM_VALUE
                            ' 物理メモリ総容量の場合
                            If dblMemCount < 0.0 Then
                                ' 計測していない場合
                                dblMemCount = m_objMemCounter.NextValue()
                            End If
                            ' 使用時間の比率を求める
                            ' 値の場合()
                            ' 表示用データがメガバイト単位のためバイト単位に変換
                            dblCounterValue = dblMemCount * 1024 ^ 2
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblCounterValue
                        Case clsCounterInfoItem.CounterType.TEXT_MEM_MAX
                            ' 物理メモリサイズの場合
                            ' 最大値をバイト単位にして返す
                            dblCounterValue = m_objCounterValue(intCounter).dblMaxValue * 1024 ^ 2
                        ' Date and time text types publish the calendar value itself, and
                        ' blnDispBit stays False. DrawText therefore receives 12 for December, not
                        ' a percentage.
                        Case clsCounterInfoItem.CounterType.TEXT_DATE_YYYY
                            ' 日付 年(YYYY)の場合
                            With Now
                                dblCounterValue = .Year
                            End With
                        Case clsCounterInfoItem.CounterType.TEXT_DATE_YY
                            ' 日付 年(YY)の場合
                            With Now
                                dblCounterValue = .Year Mod 100
                            End With
                        Case clsCounterInfoItem.CounterType.TEXT_MONTH
                            ' 日付 月の場合
                            With Now
                                dblCounterValue = .Month
                            End With
                        Case clsCounterInfoItem.CounterType.TEXT_DAY
                            ' 日付 日付の場合
                            With Now
                                dblCounterValue = .Day
                            End With
                        Case clsCounterInfoItem.CounterType.TEXT_WEEK
                            ' 日付 曜日の場合
                            With Now
                                ' DayOfWeek counts from Sunday = 0, the same order DrawText's
                                ' weekday table uses.
                                dblCounterValue = .DayOfWeek
                            End With
                        Case clsCounterInfoItem.CounterType.TEXT_AMPM, clsCounterInfoItem.CounterType.TEXT_HOUR24
                            ' 時刻 AMPMの場合
                            ' 時刻 時間の場合
                            With Now
                                ' AM/PM text and 24-hour text both publish the hour 0-23. DrawText
                                ' turns the AM/PM value into AM when it is below 12.
                                dblCounterValue = .Hour
                            End With
                        Case clsCounterInfoItem.CounterType.TEXT_HOUR12
                            ' 時刻 時間の場合
                            With Now
                                ' Hour Mod 12 maps both 0 and 12 to 0, so midnight and noon both
                                ' display 0.
                                dblCounterValue = .Hour Mod 12
                            End With
                        Case clsCounterInfoItem.CounterType.TEXT_MINUTE
                            ' 時刻 分の場合
                            With Now
                                dblCounterValue = .Minute
                            End With
                        Case clsCounterInfoItem.CounterType.TEXT_SECOND
                            ' 時刻 秒の場合
                            With Now
                                dblCounterValue = .Second
                            End With
                        Case clsCounterInfoItem.CounterType.TEXT_LAN1_RCVVALUE
                            ' LANNo1受信データ
                            If dblLan1Receive < 0.0 Then
                                ' 計測していない場合
                                dblLan1Receive = m_objLan1Receive.NextValue()
                            End If
                            ' For text receive rates the history slot gets reading + 0.9, while
                            ' the published value is the raw bytes per second.
                            dblCounterValue = dblLan1Receive
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblCounterValue + 0.9
                        Case clsCounterInfoItem.CounterType.TEXT_LAN1_RCVAVE
                            ' LANNo1受信データ
                            If dblLan1Receive < 0.0 Then
                                ' 計測していない場合
                                dblLan1Receive = m_objLan1Receive.NextValue()
                            End If
                            ' Text averages take the 60-slot mean of this counter's own history
                            ' and publish it unscaled.
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblLan1Receive
                            Dim dblSum As Double
                            dblSum = 0.0
                            For intCount As Integer = 0 To 59
                                dblSum = dblSum + m_objCounterValue(intCounter).dblCounterValue(intCount)
                            Next
                            dblCounterValue = dblSum / 60.0
                        Case clsCounterInfoItem.CounterType.TEXT_LAN1_RCVMAX
                            ' LANNo1受信データ
                            If dblLan1Receive < 0.0 Then
                                ' 計測していない場合
                                dblLan1Receive = m_objLan1Receive.NextValue()
                            End If
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblLan1Receive
                            ' dblRcv1Count caches the LAN1 receive peak for this tick. The first
                            ' counter that needs it scans its own history, and every later LAN1
                            ' receive gauge in the same tick reuses that result. Starting from -1
                            ' lets a history of zeros yield a peak of 0.
                            If dblRcv1Count < 0 Then
                                ' MAX値計測していない場合
                                For intCount As Integer = 0 To 59
                                    If m_objCounterValue(intCounter).dblCounterValue(intCount) > dblRcv1Count Then
                                        dblRcv1Count = m_objCounterValue(intCounter).dblCounterValue(intCount)
                                    End If
                                Next
                            End If
                            dblCounterValue = dblRcv1Count
                        Case clsCounterInfoItem.CounterType.TEXT_LAN1_SNDVALUE
                            ' LANNo1送信データ
                            If dblLan1Send < 0.0 Then
                                ' 計測していない場合
                                dblLan1Send = m_objLan1Send.NextValue()
                            End If
                            ' For text send rates both the history slot and the published value
                            ' hold the raw reading.
                            dblCounterValue = dblLan1Send
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblCounterValue
                        Case clsCounterInfoItem.CounterType.TEXT_LAN1_SNDAVE
                            ' LANNo1送信データ
                            If dblLan1Send < 0.0 Then
                                ' 計測していない場合
                                dblLan1Send = m_objLan1Send.NextValue()
                            End If
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblLan1Send
                            Dim dblSum As Double
                            dblSum = 0.0
                            For intCount As Integer = 0 To 59
                                dblSum = dblSum + m_objCounterValue(intCounter).dblCounterValue(intCount)
                            Next
                            dblCounterValue = dblSum / 60.0
                        Case clsCounterInfoItem.CounterType.TEXT_LAN1_SNDMAX
                            ' LANNo1送信データ
                            If dblLan1Send < 0.0 Then
                                ' 計測していない場合
                                dblLan1Send = m_objLan1Send.NextValue()
                            End If
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblLan1Send
                            If dblSnd1Count < 0 Then
                                ' MAX値計測していない場合
                                For intCount As Integer = 0 To 59
                                    If m_objCounterValue(intCounter).dblCounterValue(intCount) > dblSnd1Count Then
                                        dblSnd1Count = m_objCounterValue(intCounter).dblCounterValue(intCount)
                                    End If
                                Next
                            End If
                            dblCounterValue = dblSnd1Count
                        Case clsCounterInfoItem.CounterType.TEXT_LAN2_RCVVALUE
                            ' LANNo2受信データ
                            If dblLan2Receive < 0.0 Then
                                ' 計測していない場合
                                dblLan2Receive = m_objLan2Receive.NextValue()
                            End If
                            dblCounterValue = dblLan2Receive
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblCounterValue + 0.9
                        Case clsCounterInfoItem.CounterType.TEXT_LAN2_RCVAVE
                            ' LANNo2受信データ
                            If dblLan2Receive < 0.0 Then
                                ' 計測していない場合
                                dblLan2Receive = m_objLan2Receive.NextValue()
                            End If
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblLan2Receive
                            Dim dblSum As Double
                            dblSum = 0.0
                            For intCount As Integer = 0 To 59
                                dblSum = dblSum + m_objCounterValue(intCounter).dblCounterValue(intCount)
                            Next
                            dblCounterValue = dblSum / 60.0
                        Case clsCounterInfoItem.CounterType.TEXT_LAN2_RCVMAX
                            ' LANNo2受信データ
                            If dblLan2Receive < 0.0 Then
                                ' 計測していない場合
                                dblLan2Receive = m_objLan2Receive.NextValue()
                            End If
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblLan2Receive
                            If dblRcv2Count < 0 Then
                                ' MAX値計測していない場合
                                For intCount As Integer = 0 To 59
                                    If m_objCounterValue(intCounter).dblCounterValue(intCount) > dblRcv2Count Then
                                        dblRcv2Count = m_objCounterValue(intCounter).dblCounterValue(intCount)
                                    End If
                                Next
                            End If
                            dblCounterValue = dblRcv2Count
                        Case clsCounterInfoItem.CounterType.TEXT_LAN2_SNDVALUE
                            ' LANNo2送信データ
                            If dblLan2Send < 0.0 Then
                                ' 計測していない場合
                                dblLan2Send = m_objLan2Send.NextValue()
                            End If
                            dblCounterValue = dblLan2Send
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblCounterValue
                        Case clsCounterInfoItem.CounterType.TEXT_LAN2_SNDAVE
                            ' LANNo2送信データ
                            If dblLan2Send < 0.0 Then
                                ' 計測していない場合
                                dblLan2Send = m_objLan2Send.NextValue()
                            End If
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblLan2Send
                            Dim dblSum As Double
                            dblSum = 0.0
                            For intCount As Integer = 0 To 59
                                dblSum = dblSum + m_objCounterValue(intCounter).dblCounterValue(intCount)
                            Next
                            dblCounterValue = dblSum / 60.0
                        Case clsCounterInfoItem.CounterType.TEXT_LAN2_SNDMAX
                            ' LANNo2送信データ
                            If dblLan2Send < 0.0 Then
                                ' 計測していない場合
                                dblLan2Send = m_objLan2Send.NextValue()
                            End If
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblLan2Send
                            If dblSnd2Count < 0 Then
                                ' MAX値計測していない場合
                                For intCount As Integer = 0 To 59
                                    If m_objCounterValue(intCounter).dblCounterValue(intCount) > dblSnd2Count Then
                                        dblSnd2Count = m_objCounterValue(intCounter).dblCounterValue(intCount)
                                    End If
                                Next
                            End If
                            dblCounterValue = dblSnd2Count
                        Case clsCounterInfoItem.CounterType.DATE_YEAR_YY
                            ' 日付 年(YY)の場合
                            With Now
                                ' Two-digit year as 0-99, measured against the max of 99.
                                dblCounterValue = .Year Mod 100
                            End With
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.DATE_MONTH_MM
                            ' 日付 月(MM)の場合
                            With Now
                                ' Month and day subtract 0.1 so that, with one frame per value,
                                ' Fix lands on value - 1. Example: month 6 gives 5.9, which is
                                ' 53.6 percent of 11, and 53.6 * 0.11 with 12 frames = 5.9 gives
                                ' frame 5.
                                dblCounterValue = .Month - 0.1
                            End With
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.DATE_DAY_DD
                            ' 日付 日付の場合
                            With Now
                                dblCounterValue = .Day - 0.1
                            End With
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.DATE_WEEK
                            ' 日付 曜日の場合
                            With Now
                                ' The weekday adds 0.9 instead. Saturday gives 6.9, which is 115
                                ' percent of 6, and 115 * 0.06 with 7 frames = 6.9 gives frame 6.
                                ' Sunday gives 0.9 and frame 0.
                                dblCounterValue = CInt(.DayOfWeek) + 0.9
                            End With
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.DATE_YEAR_C1, clsCounterInfoItem.CounterType.DATE_YEAR_C2
                            ' 日付 年の場合
                            With Now
                                ' Year, month and day digit gauges add 0.9 before the column step
                                ' picks the digit. The digit's fraction keeps Fix in tmrDraw from
                                ' landing one frame short.
                                dblCounterValue = .Year + 0.9
                            End With
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.DATE_MONTH_C1, clsCounterInfoItem.CounterType.DATE_MONTH_C2
                            ' 日付 月の場合
                            With Now
                                dblCounterValue = .Month + 0.9
                            End With
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.DATE_DAY_C1, clsCounterInfoItem.CounterType.DATE_DAY_C2
                            ' 日付 日付の場合
                            With Now
                                dblCounterValue = .Day + 0.9
                            End With
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.TIME_HOUR12
                            ' 時刻 時間の場合(12時間表記)
                            dblCounterValue = Now.Hour Mod 12 + 0.01666 * Now.Minute + 0.01666
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.TIME_HOUR24
                            ' 時刻 時間の場合(24時間表記)
                            dblCounterValue = Now.Hour + 0.01666 * Now.Minute + 0.01666
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.TIME_MINUTE
                            ' 時刻 分の場合
                            dblCounterValue = Now.Minute + 0.01666 * Now.Second + 0.01666
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.TIME_SECOND
                            ' 時刻 秒の場合
                            dblCounterValue = Now.Second + (Now.Millisecond / 1000.0#)
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.TIME_HOUR_C1, clsCounterInfoItem.CounterType.TIME_HOUR_C2
                            ' 時刻 時間の場合
                            dblCounterValue = Now.Hour + 0.01666 * Now.Minute + 0.01666
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.TIME_MINUTE_C1, clsCounterInfoItem.CounterType.TIME_MINUTE_C2
                            ' 時刻 分の場合
                            dblCounterValue = Now.Minute + 0.01666 * Now.Second + 0.01666
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.TIME_SECOND_C1, clsCounterInfoItem.CounterType.TIME_SECOND_C2
                            ' 時刻 秒の場合
                            dblCounterValue = Now.Second + (Now.Millisecond / 1000.0#)
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.BATTERY_NOW, _
                             clsCounterInfoItem.CounterType.TEXT_BATTERY_NOW, clsCounterInfoItem.CounterType.BATTERY_NOW_C1, _
                             clsCounterInfoItem.CounterType.BATTERY_NOW_C2, clsCounterInfoItem.CounterType.BATTERY_NOW_C3
                            ' バッテリーの時間の場合
                            If dblBatteryCount < 0.0 Then
                                ' 計測していない場合
                                dblBatteryCount = SystemInformation.PowerStatus.BatteryLifePercent * 100
                                ' BatteryLifePercent is a 0-1 fraction, so multiplying by 100
                                ' gives a percentage. Anything above 100 is capped, so the gauge
                                ' never passes its max.
                                If dblBatteryCount > 100.0# Then
                                    dblBatteryCount = 100.0#
                                End If
                            End If
                            ' 使用時間の比率を求める
                            ' 現在値の場合()
                            dblCounterValue = dblBatteryCount
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblCounterValue + 0.9
                        Case clsCounterInfoItem.CounterType.NETWK_LAN1_RCVVALUE
                            ' LANNo1受信データ
                            If dblLan1Receive < 0.0 Then
                                ' 計測していない場合
                                dblLan1Receive = m_objLan1Receive.NextValue()
                            End If
                            ' Current-rate network gauges publish the raw reading. The max set
                            ' below turns it into a share of the recent peak.
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblLan1Receive
                            If dblRcv1Count < 0 Then
                                ' MAX値計測していない場合
                                For intCount As Integer = 0 To 59
                                    If m_objCounterValue(intCounter).dblCounterValue(intCount) > dblRcv1Count Then
                                        dblRcv1Count = m_objCounterValue(intCounter).dblCounterValue(intCount)
                                    End If
                                Next
                            End If
                            dblCounterValue = dblLan1Receive
                            ' Network gauges rescale every tick to the larger of 100 and the
                            ' 60-second peak. Example: 2500 bytes per second against a peak of
                            ' 5000 shows 50 percent, and an idle link still has a floor of 100.
                            m_objCounterValue(intCounter).dblMaxValue = IIf(dblRcv1Count < 100, 100, dblRcv1Count)
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.NETWK_LAN1_RCVAVE
                            ' LANNo1受信データ
                            If dblLan1Receive < 0.0 Then
                                ' 計測していない場合
                                dblLan1Receive = m_objLan1Receive.NextValue()
                            End If
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblLan1Receive
                            If dblRcv1Count < 0 Then
                                ' MAX値計測していない場合
                                For intCount As Integer = 0 To 59
                                    If m_objCounterValue(intCounter).dblCounterValue(intCount) > dblRcv1Count Then
                                        dblRcv1Count = m_objCounterValue(intCounter).dblCounterValue(intCount)
                                    End If
                                Next
                            End If
                            Dim dblSum As Double
                            dblSum = 0.0
                            For intCount As Integer = 0 To 59
                                dblSum = dblSum + m_objCounterValue(intCounter).dblCounterValue(intCount)
                            Next
                            ' Network averages use the same 60-slot mean, scaled against the same
                            ' peak as the current-rate gauges.
                            dblCounterValue = dblSum / 60.0
                            m_objCounterValue(intCounter).dblMaxValue = IIf(dblRcv1Count < 100, 100, dblRcv1Count)
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.NETWK_LAN1_SNDVALUE
                            ' LANNo1送信データ
                            If dblLan1Send < 0.0 Then
                                ' 計測していない場合
                                dblLan1Send = m_objLan1Send.NextValue()
                            End If
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblLan1Send
                            If dblSnd1Count < 0 Then
                                ' MAX値計測していない場合
                                For intCount As Integer = 0 To 59
                                    If m_objCounterValue(intCounter).dblCounterValue(intCount) > dblSnd1Count Then
                                        dblSnd1Count = m_objCounterValue(intCounter).dblCounterValue(intCount)
                                    End If
                                Next
                            End If
                            dblCounterValue = dblLan1Send
                            m_objCounterValue(intCounter).dblMaxValue = IIf(dblSnd1Count < 100, 100, dblSnd1Count)
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.NETWK_LAN1_SNDAVE
                            ' LANNo1送信データ
                            If dblLan1Send < 0.0 Then
                                ' 計測していない場合
                                dblLan1Send = m_objLan1Send.NextValue()
                            End If
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblLan1Send
                            If dblSnd1Count < 0 Then
                                ' MAX値計測していない場合
                                For intCount As Integer = 0 To 59
                                    If m_objCounterValue(intCounter).dblCounterValue(intCount) > dblSnd1Count Then
                                        dblSnd1Count = m_objCounterValue(intCounter).dblCounterValue(intCount)
                                    End If
                                Next
                            End If
                            Dim dblSum As Double
                            dblSum = 0.0
                            For intCount As Integer = 0 To 59
                                dblSum = dblSum + m_objCounterValue(intCounter).dblCounterValue(intCount)
                            Next
                            dblCounterValue = dblSum / 60.0
                            m_objCounterValue(intCounter).dblMaxValue = IIf(dblSnd1Count < 100, 100, dblSnd1Count)
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.NETWK_LAN2_RCVVALUE
                            ' LANNo2受信データ
                            If dblLan2Receive < 0.0 Then
                                ' 計測していない場合
                                dblLan2Receive = m_objLan2Receive.NextValue()
                            End If
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblLan2Receive
                            If dblRcv2Count < 0 Then
                                ' MAX値計測していない場合
                                For intCount As Integer = 0 To 59
                                    If m_objCounterValue(intCounter).dblCounterValue(intCount) > dblRcv2Count Then
                                        dblRcv2Count = m_objCounterValue(intCounter).dblCounterValue(intCount)
                                    End If
                                Next
                            End If
                            dblCounterValue = dblLan2Receive
                            m_objCounterValue(intCounter).dblMaxValue = IIf(dblRcv2Count < 100, 100, dblRcv2Count)
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.NETWK_LAN2_RCVAVE
                            ' LANNo2受信データ
                            If dblLan2Receive < 0.0 Then
                                ' 計測していない場合
                                dblLan2Receive = m_objLan2Receive.NextValue()
                            End If
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblLan2Receive
                            If dblRcv2Count < 0 Then
                                ' MAX値計測していない場合
                                For intCount As Integer = 0 To 59
                                    If m_objCounterValue(intCounter).dblCounterValue(intCount) > dblRcv2Count Then
                                        dblRcv2Count = m_objCounterValue(intCounter).dblCounterValue(intCount)
                                    End If
                                Next
                            End If
                            Dim dblSum As Double
                            dblSum = 0.0
                            For intCount As Integer = 0 To 59
                                dblSum = dblSum + m_objCounterValue(intCounter).dblCounterValue(intCount)
                            Next
                            dblCounterValue = dblSum / 60.0
                            m_objCounterValue(intCounter).dblMaxValue = IIf(dblRcv2Count < 100, 100, dblRcv2Count)
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.NETWK_LAN2_SNDVALUE
                            ' LANNo2送信データ
                            If dblLan2Send < 0.0 Then
                                ' 計測していない場合
                                dblLan2Send = m_objLan2Send.NextValue()
                            End If
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblLan2Send
                            If dblSnd2Count < 0 Then
                                ' MAX値計測していない場合
                                For intCount As Integer = 0 To 59
                                    If m_objCounterValue(intCounter).dblCounterValue(intCount) > dblSnd2Count Then
                                        dblSnd2Count = m_objCounterValue(intCounter).dblCounterValue(intCount)
                                    End If
                                Next
                            End If
                            dblCounterValue = dblLan2Send
                            m_objCounterValue(intCounter).dblMaxValue = IIf(dblSnd2Count < 100, 100, dblSnd2Count)
                            blnDispBit = True
                        Case clsCounterInfoItem.CounterType.NETWK_LAN2_SNDAVE
                            ' LANNo2送信データ
                            If dblLan2Send < 0.0 Then
                                ' 計測していない場合
                                dblLan2Send = m_objLan2Send.NextValue()
                            End If
                            m_objCounterValue(intCounter).dblCounterValue(m_intSecond) = dblLan2Send
                            If dblSnd2Count < 0 Then
                                ' MAX値計測していない場合
                                For intCount As Integer = 0 To 59
                                    If m_objCounterValue(intCounter).dblCounterValue(intCount) > dblSnd2Count Then
                                        dblSnd2Count = m_objCounterValue(intCounter).dblCounterValue(intCount)
                                    End If
                                Next
                            End If
                            Dim dblSum As Double
                            dblSum = 0.0
                            For intCount As Integer = 0 To 59
                                dblSum = dblSum + m_objCounterValue(intCounter).dblCounterValue(intCount)
                            Next
                            dblCounterValue = dblSum / 60.0
                            m_objCounterValue(intCounter).dblMaxValue = IIf(dblSnd2Count < 100, 100, dblSnd2Count)
                            blnDispBit = True
                        Case Else
                    End Select
                End If
                ' 桁指定の場合
                If (objType And clsCounterInfoItem.CounterType.COLUMN1_MASK) <> 0 Then
                    ' Column１の場合
                    Dim dblTmpValue As Double
                    ' Column 1 keeps the units digit with its fraction: 57.3 Mod 10 = 7.3, which
                    ' is later scaled as 7.3 / max * 100.
                    dblTmpValue = dblCounterValue Mod 10
                    ' ZeroSuppress on keeps a 0 digit. With it off, a 0 digit that is also a
                    ' leading zero becomes -1, which skips scaling below. tmrDraw then turns it
                    ' into frame index -1.
                    If m_objStyleInfo.CounterInfo(intCounter).ZeroSuppress Then
                        ' ゼロサプレス行う場合はそのまま設定
                        dblCounterValue = dblTmpValue
                    Else
                        ' ゼロサプレス行わない場合は１桁目が０は画面にセットしない。
                        If Fix(dblTmpValue) = 0.0 And dblCounterValue < 10.0 Then
                            dblCounterValue = -1
                        Else
                            dblCounterValue = dblTmpValue
                        End If
                    End If
                    ' Every column type gets scaled at the end, whatever its own case set.
                    blnDispBit = True
                ElseIf (objType And clsCounterInfoItem.CounterType.COLUMN2_MASK) <> 0 Then
                    ' Column2の場合
                    Dim dblTmpValue As Double
                    ' Column 2 is the tens digit, divided by 10 so its fraction survives: 57.3 Mod
                    ' 100 = 57.3, and / 10 gives 5.73.
                    dblTmpValue = (dblCounterValue Mod 100) / 10
                    If m_objStyleInfo.CounterInfo(intCounter).ZeroSuppress Then
                        ' ゼロサプレス行う場合はそのまま設定
                        dblCounterValue = dblTmpValue
                    Else
                        ' ゼロサプレス行わない場合は１桁目が０は画面にセットしない。
                        If Fix(dblTmpValue) = 0.0 And dblCounterValue < 100.0 Then
                            dblCounterValue = -1
                        Else
                            dblCounterValue = dblTmpValue
                        End If
                    End If
                    blnDispBit = True
                ElseIf (objType And clsCounterInfoItem.CounterType.COLUMN3_MASK) <> 0 Then
                    ' Column3の場合
                    Dim dblTmpValue As Double
                    ' Column 3 is the hundreds digit: 157.3 Mod 1000 = 157.3, and / 100 gives
                    ' 1.573.
                    dblTmpValue = (dblCounterValue Mod 1000) / 100
                    If m_objStyleInfo.CounterInfo(intCounter).ZeroSuppress Then
                        ' ゼロサプレス行う場合はそのまま設定
                        dblCounterValue = dblTmpValue
                    Else
                        ' ゼロサプレス行わない場合は１桁目が０は画面にセットしない。
                        If Fix(dblTmpValue) = 0.0 And dblCounterValue < 100.0 Then
                            dblCounterValue = -1
                        Else
                            dblCounterValue = dblTmpValue
                        End If
                    End If
                    blnDispBit = True
                End If
                ' 値を取得できた場合
                If blnDispBit And dblCounterValue >= 0.0 Then
                    ' 全体に対する比率にして返す
                    dblCounterValue = dblCounterValue / m_objCounterValue(intCounter).dblMaxValue * 100
                End If
                ' Published with a plain assignment; tmrDraw on the UI thread picks it up on its
                ' next tick.
                m_objCounterValue(intCounter).dblCurrentValue = dblCounterValue

            Next

            ' Advances the ring only after every counter has used the same slot in this tick.
            m_intSecond = m_intSecond + 1
        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New System.ApplicationException(clsCommon.GetMessage("[JSL_E014L03]カウンター値取得タイマーイベント処理失敗"), ex))
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' 画面の再描画オブジェクト
    ''' </summary>
    Private Sub tmrDraw_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrDraw.Tick
        '###############################################################################
        '# 機能：画面の描画処理を行います。
        '# 引数：ByVal sender As Object
        '# 引数：ByVal e As System.EventArgs
        '# 戻値：なし
        '# 覚書：
        '###############################################################################

        Dim blnChangeFlag As Boolean
        ' Runs on the UI thread FrameNumber times a second. It moves each used counter's
        ' dblDisplayValue toward the sampler's target and draws what changed into m_bmpDraw. The
        ' bitmap is copied to the window only if something changed.
        blnChangeFlag = False
        ' The timer is disabled while the frame is built and re-enabled only at the end of a
        ' successful pass. After a failure it stays off, so the error box is not repeated on every
        ' tick.
        Try
            ' タイマーを停止
            tmrDraw.Enabled = False
            Dim objGraphics As Graphics

            ' メモリ上に新しく書く
            objGraphics = Graphics.FromImage(m_bmpDraw)

            ' In the full style (blnNonClear True) the loop only updates state, and everything is
            ' repainted once afterwards. The other style draws each changed counter straight over
            ' its own area.
            Dim blnNonClear As Boolean
            ' リアルタイム描画の場合
            If m_objStyleInfo.DrawStyle = clsStyleInfo.DrawStyleType.Full Then
                blnNonClear = True
            Else

                blnNonClear = False
            End If

            ' 表示情報に書かれているカウンタを検索
            For intCounter As Integer = m_objStyleInfo.CounterInfo.Count - 1 To 0 Step -1
                ' 使用しているカウンタの場合 かつ 表示値が前回処理と違う場合
                If m_objStyleInfo.CounterInfo(intCounter).UseFlag Then

                    ' 前回の表示値と違う場合
                    If m_objCounterValue(intCounter).dblDisplayValue <> m_objCounterValue(intCounter).dblCurrentValue Then

                        ' Date and time types jump straight to the target, as does DIRECT. Other
                        ' types step by dblMoveRange per tick: downward steps clamp at 0 and
                        ' upward steps clamp at the target. Example: 20 toward 35 with step 5
                        ' takes three ticks. A downward step can pass the target, and the next
                        ' tick steps back up and clamps: 22 toward 20 goes 17, then 20.
                        If (m_objStyleInfo.CounterInfo(intCounter).Type And clsCounterInfoItem.CounterType.DATE_MASK) Or _
                           m_objStyleInfo.CounterInfo(intCounter).Type >= clsCounterInfoItem.CounterType.TIME_MASK Then
                            ' 日付・時刻の場合速度に関係なく描画
                            m_objCounterValue(intCounter).dblDisplayValue = m_objCounterValue(intCounter).dblCurrentValue
                        ElseIf m_objStyleInfo.CounterInfo(intCounter).DrwaSpeed = clsCounterInfoItem.DrawSpeedType.DIRECT Then
                            ' 速度選択が直接の場合
                            m_objCounterValue(intCounter).dblDisplayValue = m_objCounterValue(intCounter).dblCurrentValue
                        ElseIf m_objCounterValue(intCounter).dblDisplayValue > m_objCounterValue(intCounter).dblCurrentValue Then
                            ' 速度選択が直接じゃない場合(減算の場合)
                            m_objCounterValue(intCounter).dblDisplayValue -= m_objCounterValue(intCounter).dblMoveRange
                            ' 下限を下回った場合はクリップ
                            If m_objCounterValue(intCounter).dblDisplayValue < 0.0 Then
                                ' A target of -1 (a blank digit) therefore drives the display only
                                ' down to 0.
                                m_objCounterValue(intCounter).dblDisplayValue = 0
                            End If
                        Else
                            ' 速度選択が直接じゃない場合(加算の場合)
                            m_objCounterValue(intCounter).dblDisplayValue += m_objCounterValue(intCounter).dblMoveRange
                            ' 上限を上回った場合はクリップ
                            If m_objCounterValue(intCounter).dblDisplayValue > m_objCounterValue(intCounter).dblCurrentValue Then
                                m_objCounterValue(intCounter).dblDisplayValue = m_objCounterValue(intCounter).dblCurrentValue
                            End If
                        End If
                        ' 文字の場合
                        If (m_objStyleInfo.CounterInfo(intCounter).Type And clsCounterInfoItem.CounterType.TEXT_MASK) <> 0 Then
                            ' 非リアルタイム描画の場合
                            If Not blnNonClear Then
                                ' 現在の値がある場合
                                If m_objCounterValue(intCounter).dblDisplayValue >= 0 Then
                                    ' 描画処理
                                    m_objResource.DrawBitmap(objGraphics, intCounter, 0, m_objStyleInfo.CounterInfo(intCounter).ClipBaseRect.Location)
                                    ' Frame 0 of the counter is drawn at its location first, then
                                    ' the text, with the display value truncated by Fix. A
                                    ' negative display value draws nothing here.
                                    DrawText(objGraphics, m_objStyleInfo.CounterInfo(intCounter), Fix(m_objCounterValue(intCounter).dblDisplayValue))
                                    blnChangeFlag = True
                                End If
                            Else
                                ' The full redraw below draws the text too.
                                blnChangeFlag = True
                            End If
                        Else
                            ' 描画する画像番号を求める
                            Dim intImgID As Integer
                            ' The frame index is display * (ImageCount - 1) / 100, truncated. With
                            ' ZeroSuppress off, frame 0 becomes -1. Indexes past the last frame
                            ' are clamped, as happens for clock values that slightly exceed their
                            ' max.
                            intImgID = Fix(m_objCounterValue(intCounter).dblDisplayValue * m_objCounterValue(intCounter).dblImageIdRange)
                            If Not m_objStyleInfo.CounterInfo(intCounter).ZeroSuppress And intImgID = 0 Then
                                intImgID = -1
                            End If

                            If intImgID >= m_objStyleInfo.CounterInfo(intCounter).ImageCount Then
                                intImgID = m_objStyleInfo.CounterInfo(intCounter).ImageCount - 1
                            End If

                            ' Only a changed frame index is redrawn and flagged; an unchanged
                            ' index costs nothing even if the display value moved.
                            If m_objCounterValue(intCounter).intImgID <> intImgID Then
                                ' 非リアルタイム描画の場合
                                If blnNonClear Then
                                    ' 前回描画した値を更新する
                                    m_objCounterValue(intCounter).intImgID = intImgID
                                Else
                                    ' 描画
                                    m_objResource.DrawBitmap(objGraphics, intCounter, intImgID, m_objStyleInfo.CounterInfo(intCounter).ClipBaseRect.Location)
                                    ' 前回描画した値を更新する
                                    m_objCounterValue(intCounter).intImgID = intImgID
                                End If
                                blnChangeFlag = True
                            End If
                        End If
                    End If
                End If
            Next
            ' リアルタイム描画でカウンタ値が変化した場合
            If blnNonClear And blnChangeFlag Then
                ' Bitmapをクリア
                objGraphics.Clear(m_objStyleInfo.TransmitColor)
                ' 背景を描画
                m_objResource.DrawBaseBitmap(objGraphics, New Rectangle(0, 0, m_objStyleInfo.ImageSize.Width, m_objStyleInfo.ImageSize.Height))
                ' 全てのカウンター値を再描画
                For intCounter As Integer = m_objStyleInfo.CounterInfo.Count - 1 To 0 Step -1
                    ' Full redraw: after clearing to the transparency color and repainting the
                    ' base, every counter is drawn from its stored state, last index first. The
                    ' UseFlag test is not repeated here.
                    If (m_objStyleInfo.CounterInfo(intCounter).Type And clsCounterInfoItem.CounterType.TEXT_MASK) <> 0 Then
                        ' 現在の値がある場合
                        If m_objCounterValue(intCounter).dblDisplayValue >= 0 Then
                            ' 描画処理
                            m_objResource.DrawBitmap(objGraphics, intCounter, 0, m_objStyleInfo.CounterInfo(intCounter).ClipBaseRect.Location)
                            DrawText(objGraphics, m_objStyleInfo.CounterInfo(intCounter), Fix(m_objCounterValue(intCounter).dblDisplayValue))
                        End If
                    Else
                        ' Image counters reuse the intImgID recorded in the loop above, so
                        ' unchanged counters reappear exactly as before.
                        m_objResource.DrawBitmap(objGraphics, intCounter, m_objCounterValue(intCounter).intImgID, m_objStyleInfo.CounterInfo(intCounter).ClipBaseRect.Location)
                    End If
                Next
            End If
            ' The bitmap's Graphics is released before a Graphics for the window itself is
            ' created.
            objGraphics.Dispose()
            objGraphics = Nothing

            ' 変化があった場合
            If blnChangeFlag Then
                ' Drawn straight onto the window through CreateGraphics. The Paint handler copies
                ' the same bitmap whenever Windows asks for a repaint.
                objGraphics = Me.CreateGraphics
                ' When DrawBeforeClear is on, the window is cleared to the transparency color and
                ' that color is made transparent in the bitmap before the copy. The new frame then
                ' replaces the old one instead of being drawn over it.
                If m_blnDrawBeforeClear Then
                    ' クリアしてから書く場合
                    objGraphics.Clear(m_objStyleInfo.TransmitColor)
                    ' ＰＨＰの透過色設定用
                    m_bmpDraw.MakeTransparent(m_objStyleInfo.TransmitColor)

                End If

                ' 画面にコピー
                objGraphics.DrawImage(m_bmpDraw, 0, 0)
                objGraphics.Dispose()
                objGraphics = Nothing
            End If

            tmrDraw.Enabled = True
        Catch ex As Exception
            ' tmrDraw stays off after this, so drawing stops until the settings handler enables it
            ' again.
            clsLogWriter.WriteExceptionLog(New System.ApplicationException(clsCommon.GetMessage("[JSL_E014L04]画面描画タイマーイベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSL_E014002]\n画面の描画に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
            tmrDraw.Enabled = False
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' テキストを描画します。
    ''' </summary>
    ''' <param name="objGraph"></param>
    ''' <param name="objCounter"></param>
    ''' <param name="lngValue"></param>
    ''' <remarks></remarks>
    Public Sub DrawText(ByVal objGraph As Graphics, ByVal objCounter As clsCounterInfoItem, ByVal lngValue As Long)
        ' Builds a string from lngValue according to the counter type, pads or translates it, and
        ' inserts it into the counter's Text template. It then draws the result in the counter's
        ' clip rectangle with the counter's font and color. Failures are rethrown with the text,
        ' value and rectangle, and tmrDraw catches them.
        Dim strText As String
        strText = ""
        Try
            Dim strDrawText As String

            ' TEXT_FIXED draws its Text as it stands: no [V] substitution takes place and lngValue
            ' is ignored.
            If objCounter.Type = clsCounterInfoItem.CounterType.TEXT_FIXED Then
                ' 固定文字の場合
                strDrawText = objCounter.Text
            Else
                ' 変数の場合
                strText = lngValue.ToString
                Select Case objCounter.Type
                    Case clsCounterInfoItem.CounterType.TEXT_DATE_YYYY
                        ' 日付 年(YYYY)の場合
                        If strText.Length < 4 Then
                            ' Four-character year: ZeroSuppress pads with zeros, otherwise with
                            ' spaces, so 987 gives 0987 or ' 987'.
                            If objCounter.ZeroSuppress Then
                                For i As Integer = 1 To 4 - strText.Length
                                    strText = "0" & strText
                                Next
                            Else
                                strText = Space(4 - strText.Length) & strText
                            End If
                        End If
                    Case clsCounterInfoItem.CounterType.TEXT_CPU_NOW, _
                         clsCounterInfoItem.CounterType.TEXT_CPU_AVE, _
                         clsCounterInfoItem.CounterType.TEXT_MEM_NOW, _
                         clsCounterInfoItem.CounterType.TEXT_DISK_NOW, _
                         clsCounterInfoItem.CounterType.TEXT_DISK_AVE, _
                         clsCounterInfoItem.CounterType.TEXT_DISKRD_NOW, _
                         clsCounterInfoItem.CounterType.TEXT_DISKWR_NOW
                        ' 3桁の場合

                        ' 桁揃えを行う
                        If strText.Length < 3 Then
                            ' Three-character percent fields: 7 becomes 007 with ZeroSuppress and
                            ' '  7' without it. 100 is already three characters long and is left
                            ' alone.
                            If objCounter.ZeroSuppress Then
                                For i As Integer = 1 To 3 - strText.Length
                                    strText = "0" & strText
                                Next
                            Else
                                strText = Space(3 - strText.Length) & strText
                            End If
                        End If
                    Case clsCounterInfoItem.CounterType.TEXT_DATE_YY, _
                         clsCounterInfoItem.CounterType.TEXT_MONTH, _
                         clsCounterInfoItem.CounterType.TEXT_DAY, _
                         clsCounterInfoItem.CounterType.TEXT_HOUR12, _
                         clsCounterInfoItem.CounterType.TEXT_HOUR24, _
                         clsCounterInfoItem.CounterType.TEXT_MINUTE, _
                         clsCounterInfoItem.CounterType.TEXT_SECOND
                        ' 2桁の場合
                        If objCounter.ZeroSuppress Then
                            ' Two-character fields are padded without a length check. Once the
                            ' text has two characters the For loop runs zero times and Space gets
                            ' 0. For example, 5 becomes 05 or ' 5'.
                            For i As Integer = 1 To 2 - strText.Length
                                strText = "0" & strText
                            Next
                        Else
                            strText = Space(2 - strText.Length) & strText
                        End If
                    Case clsCounterInfoItem.CounterType.TEXT_WEEK
                        ' 曜日の場合
                        Select Case lngValue
                            ' Index 0 is Sunday, matching DayOfWeek. A value outside 0-6 keeps its
                            ' digits.
                            Case 0 : strText = "日"
                            Case 1 : strText = "月"
                            Case 2 : strText = "火"
                            Case 3 : strText = "水"
                            Case 4 : strText = "木"
                            Case 5 : strText = "金"
                            Case 6 : strText = "土"
                        End Select

                    Case clsCounterInfoItem.CounterType.TEXT_AMPM
                        ' AM PMの場合
                        If lngValue < 12 Then
                            ' lngValue is the 0-23 hour published by the sampler, so any value
                            ' below 12 is morning.
                            strText = "AM"
                        Else
                            strText = "PM"
                        End If
                    Case clsCounterInfoItem.CounterType.TEXT_USER_NOW, _
                         clsCounterInfoItem.CounterType.TEXT_USER_AVE, _
                         clsCounterInfoItem.CounterType.TEXT_MEM_VALUE, _
                         clsCounterInfoItem.CounterType.TEXT_MEM_MAX, _
                         clsCounterInfoItem.CounterType.TEXT_LAN1_RCVVALUE, _
                         clsCounterInfoItem.CounterType.TEXT_LAN1_RCVAVE, _
                         clsCounterInfoItem.CounterType.TEXT_LAN1_RCVMAX, _
                         clsCounterInfoItem.CounterType.TEXT_LAN1_SNDVALUE, _
                         clsCounterInfoItem.CounterType.TEXT_LAN1_SNDAVE, _
                         clsCounterInfoItem.CounterType.TEXT_LAN1_SNDMAX, _
                         clsCounterInfoItem.CounterType.TEXT_LAN2_RCVVALUE, _
                         clsCounterInfoItem.CounterType.TEXT_LAN2_RCVAVE, _
                         clsCounterInfoItem.CounterType.TEXT_LAN2_RCVMAX, _
                         clsCounterInfoItem.CounterType.TEXT_LAN2_SNDVALUE, _
                         clsCounterInfoItem.CounterType.TEXT_LAN2_SNDAVE, _
                         clsCounterInfoItem.CounterType.TEXT_LAN2_SNDMAX
                        strText = clsCommon.ConvValue(lngValue, objCounter.ZeroSuppress)

                End Select

                ' 書きたい内容が設定で決まっていない場合
                If objCounter.Text = "" Then
                    ' 値のみ書く
                    strDrawText = strText
                Else
                    ' 設定の書きたい内容に値を挿入
                    strDrawText = objCounter.Text.Replace("[V]", strText)
                End If
            End If

            ' テキスト描画
            Using objBrush As New SolidBrush(objCounter.FontColor)
                ' Every [V] in the template is replaced by the value string: a Text of 'CPU [V]%'
                ' with value 42 and ZeroSuppress gives 'CPU 042%', and an empty Text draws the
                ' value alone. The string is laid out inside ClipBaseRect, and Using disposes the
                ' brush.
                objGraph.DrawString(strDrawText, objCounter.TextFont, objBrush, objCounter.ClipBaseRect)
            End Using

        Catch ex As Exception
            Throw New System.ApplicationException(clsCommon.GetMessage("[JSL_E014L12]テキスト描画失敗　テキスト[{0}]　値[{1}]　位置[{2}]", objCounter.Text, lngValue, objCounter.ClipBaseRect.ToString), ex)
        End Try


    End Sub

#End Region

#Region " マウスイベント "

    ''' <summary>
    ''' FormのMouseDown
    ''' </summary>
    Private Sub frmMonitor_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        '###############################################################################
        '# 機能：フォームのMouseDownを処理します。
        '# 引数：ByVal sender As System.Object　　　: イベント発生オブジェクト
        '# 引数：ByVal e As System.Windows.Forms.MouseEventArgs　　　: イベント
        '# 戻値：なし
        '# 覚書：
        '###############################################################################


        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' マウス押下座標と画面の位置を記録する
            m_ptMousePos.X = Me.Left + e.X
            ' The cursor is stored in screen coordinates (window position plus client offset),
            ' together with the window's position. MouseMove can then measure movement from the
            ' press even while the window itself moves.
            m_ptMousePos.Y = Me.Top + e.Y

            m_ptWindowPos.X = Me.Left
            m_ptWindowPos.Y = Me.Top
        End If
    End Sub


    ''' <summary>
    ''' FormのMouseUp
    ''' </summary>
    Private Sub frmMonitor_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        '###############################################################################
        '# 機能：フォームのMouseUpを処理します。
        '# 引数：ByVal sender As System.Object　　　: イベント発生オブジェクト
        '# 引数：ByVal e As System.Windows.Forms.MouseEventArgs　　　: イベント
        '# 戻値：なし
        '# 覚書：
        '###############################################################################
        If m_ptMousePos <> Point.Empty Then
            ' A non-empty m_ptMousePos means a left press began on the form. OnChangeSetting is
            ' raised only if the window really ended up somewhere else. The marker is cleared on
            ' every button release.
            If m_ptWindowPos <> Me.Location Then
                RaiseEvent OnChangeSetting()
            End If
        End If
        m_ptMousePos = Point.Empty
    End Sub

    ''' <summary>
    ''' FormのMouseMove
    ''' </summary>
    Private Sub frmMonitor_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        '###############################################################################
        '# 機能：フォームのMouseMoveを処理します。
        '# 引数：ByVal sender As System.Object　　　: イベント発生オブジェクト
        '# 引数：ByVal e As System.Windows.Forms.MouseEventArgs　　　: イベント
        '# 戻値：なし
        '# 覚書：
        '###############################################################################
        Try
            ' A left drag moves the window; any other movement looks up the counter under the
            ' cursor for the tooltip.
            Dim intX, intY As Integer
            Dim intId As Integer
            If e.Button = Windows.Forms.MouseButtons.Left And m_ptMousePos <> Point.Empty Then
                ' 移動後座標
                intX = Me.Left + e.X - m_ptMousePos.X
                intY = Me.Top + e.Y - m_ptMousePos.Y

                ' The cursor's screen offset from the press is added to the window's starting
                ' position. Example: the press comes at window Left 100 with e.X 20, which is
                ' screen 120. When the cursor reaches screen 150 while Left is still 100, e.X is
                ' 50, the offset is 30 and Left becomes 130.
                Me.Left = m_ptWindowPos.X + intX
                Me.Top = m_ptWindowPos.Y + intY

            Else
                intId = GetCounterIdFromArea(e.X, e.Y)
                ' The tooltip is set up only while it is hidden, so it stays where it first
                ' appeared. It goes at the cursor when it fits to the right and below. Otherwise
                ' it is pushed left to 3 pixels inside the right edge, or lifted above the cursor.
                ' tmrToolTip hides it after 5000 ms.
                If intId >= 0 And lblToolTip.Visible = False Then
                    ' タイトル
                    lblToolTip.Text = m_objStyleInfo.CounterInfo(intId).CounterName
                    ' X座標の調整
                    If Me.Width > e.X + lblToolTip.Width Then
                        ' 右に表示できるばあい
                        lblToolTip.Left = e.X
                    Else
                        ' 右に表示できない場合画面にあわせて表示
                        lblToolTip.Left = Me.Width - lblToolTip.Width - 3
                    End If
                    ' Y座標の調整
                    If Me.Height > e.Y + lblToolTip.Height Then
                        ' 下に表示できるばあい
                        lblToolTip.Top = e.Y
                    Else
                        ' 下に表示できない場合画面にあわせて表示
                        lblToolTip.Top = e.Y - lblToolTip.Height
                    End If
                    ' 表示
                    lblToolTip.Visible = True
                    ' タイマー起動
                    tmrToolTip.Enabled = True
                    ' 起動間隔設定
                    tmrToolTip.Interval = 5000

                End If

            End If
            ' 範囲外に移動した時にはツールチップを非表示にする
            If intId < 0 AndAlso lblToolTip.Visible Then
                ' During a drag intId keeps its default of 0, so this check only acts when the
                ' lookup returned -1.
                lblToolTip.Visible = False
                tmrToolTip.Enabled = False
            End If

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New System.ApplicationException(clsCommon.GetMessage("[JSL_E014L05]マウス移動イベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSL_E014003]\nマウス移動イベント処理に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' FormのMouseWheel
    ''' </summary>
    Private Sub frmMonitor_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        '###############################################################################
        '# 機能：フォームのMouseWheelを処理します。
        '# 引数：ByVal sender As System.Object　　　: イベント発生オブジェクト
        '# 引数：ByVal e As System.Windows.Forms.MouseEventArgs　　　: イベント
        '# 戻値：なし
        '# 覚書：
        '###############################################################################
        Try
            Dim intIndex As Integer
            ' Wheel up sets the hovered counter's target to 0 and wheel down to 100. tmrDraw
            ' animates toward it at the counter's speed until the sampler's next tick overwrites
            ' the target.
            intIndex = GetCounterIdFromArea(e.X, e.Y)
            If intIndex >= 0 Then
                ' 計測値の表示位置を逆転
                If e.Delta > 0 Then
                    ' 上に回した場合0へ
                    m_objCounterValue(intIndex).dblCurrentValue = 0
                Else
                    ' 下に回した場合100へ
                    m_objCounterValue(intIndex).dblCurrentValue = 100
                End If
            End If

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New System.ApplicationException(clsCommon.GetMessage("[JSL_E014L06]マウスホイール回転イベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSL_E014004]\nマウスホイール回転イベント処理に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' マウスカーソルの位置からカウンタＩＤを検索します。
    ''' </summary>
    ''' <param name="nX"></param>
    ''' <param name="nY"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCounterIdFromArea(ByVal nX As Integer, ByVal nY As Integer) As Integer
        '###############################################################################
        '# 機能：マウスカーソルの位置からカウンタＩＤを検索します。
        '# 引数：ByVal nX As Integer
        '# 引数：ByVal nY As Integer
        '# 戻値：カウンタＩＤ(該当なしの場合は-1)
        '# 覚書：
        '###############################################################################
        Dim ret As Integer
        ' Returns the first used counter, in index order, whose clip rectangle contains the point,
        ' counting the right and bottom edges as inside; it returns -1 if none does. Index order
        ' matches the draw order, in which lower indexes are painted on top.
        ret = -1
        Try
            For intCounter As Integer = 0 To m_objStyleInfo.CounterInfo.Count - 1
                ' 表示中のカウンタを検索
                If m_objStyleInfo.CounterInfo(intCounter).UseFlag Then
                    ' カーソルの位置が内部にあるかを検索
                    If m_objStyleInfo.CounterInfo(intCounter).ClipBaseRect.X <= nX And _
                       m_objStyleInfo.CounterInfo(intCounter).ClipBaseRect.Y <= nY And _
                       m_objStyleInfo.CounterInfo(intCounter).ClipBaseRect.X + m_objStyleInfo.CounterInfo(intCounter).ClipBaseRect.Width >= nX And _
                       m_objStyleInfo.CounterInfo(intCounter).ClipBaseRect.Y + m_objStyleInfo.CounterInfo(intCounter).ClipBaseRect.Height >= nY Then
                        ' 内部の場合
                        ret = intCounter
                        Exit For
                    End If
                End If
            Next
            Return ret
        Catch ex As Exception
            Throw New System.ApplicationException(clsCommon.GetMessage("[JSL_E014L07]カウンタＩＤ取得処理失敗　X:[{0}]　Y:[{1}]", nX, nY), ex)
        End Try
    End Function
#End Region

#Region " フォーム再描画処理 "

    ''' <summary>
    ''' フォームの再描画処理
    ''' </summary>
    Private Sub frmMonitor_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        '###############################################################################
        '# 機能：フォームが描画される時、作成したBitmapを描画します。
        '# 引数：ByVal sender As System.Object            : イベント発生オブジェクト
        '# 引数：ByVal e As System.Windows.Forms.PaintEventArgs  : イベント
        '# 戻値：なし
        '# 覚書：
        '###############################################################################

        Try
            ' 描画オブジェクトがある場合
            If IsNothing(m_bmpDraw) = False Then
                ' 描画処理
                e.Graphics.DrawImage(m_bmpDraw, 0, 0)
            End If
        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New System.ApplicationException(clsCommon.GetMessage("[JSL_E014L08]画面描画処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSL_E014005]\n画面の描画に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region " メニュー処理 "

    ''' <summary>
    ''' 終了メニュー　クリック処理
    ''' </summary>
    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        '###############################################################################
        '# 機能：終了メニュー クリック処理。
        '# 引数：ByVal sender As System.Object
        '# 引数：ByVal e As System.EventArgs
        '# 戻値：なし
        '# 覚書：
        '###############################################################################
        Me.Close()
    End Sub

    ''' <summary>
    ''' ヘルプメニュー　クリック処理
    ''' </summary>
    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        '###############################################################################
        '# 機能：ヘルプメニュー クリック処理。
        '# 引数：ByVal sender As System.Object
        '# 引数：ByVal e As System.EventArgs
        '# 戻値：なし
        '# 覚書：
        '###############################################################################
        Try
            MessageBox.Show("まだヘルプを作っていません。 m(＿ ＿；)m　もうしばらく待ってね。", MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New System.ApplicationException(clsCommon.GetMessage("[JSL_E014L09]メニュー「ヘルプ」処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSL_E014006]\nヘルプの表示に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' 設定メニュー　クリック処理
    ''' </summary>
    Private Sub mnuSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetting.Click
        '###############################################################################
        '# 機能：設定メニュー クリック処理。
        '# 引数：ByVal sender As System.Object
        '# 引数：ByVal e As System.EventArgs
        '# 戻値：なし
        '# 覚書：
        '###############################################################################
        Try
            ' The dialog receives the current file name, style and clear mode. Any result other
            ' than OK leaves the form untouched.
            Dim dlgSetting As New dlgSetting
            dlgSetting.StyleFileName = m_strStyleFileName
            dlgSetting.StyleInfo = m_objStyleInfo
            dlgSetting.DrawBeforeClear = Me.DrawBeforeClear
            If dlgSetting.ShowDialog = DialogResult.OK Then
                ' Both timers stop before any state is replaced, because CreateCounter below
                ' rebuilds m_objCounterValue, which the sampler thread and tmrDraw both read.
                m_objCounterThread.Change(Timeout.Infinite, Timeout.Infinite)     ' カウンタ取得タイマー停止
                tmrDraw.Enabled = False    ' 画面更新タイマー双停止
                m_objStyleInfo = dlgSetting.StyleInfo    ' 表示スタイル設定情報を更新
                ' カスタム編集してスタイル選択をしていない場合はnothingで戻ってくる
                If IsNothing(dlgSetting.Resource) = False Then
                    m_objResource = dlgSetting.Resource
                End If

                ' スタイルファイル名が変わった場合
                If m_strStyleFileName <> dlgSetting.StyleFileName Then
                    ' スタイルファイル名を更新
                    m_strStyleFileName = dlgSetting.StyleFileName
                    ' Only a new style file resizes the window and renews its colors, title and
                    ' off-screen bitmap. With the same file name these stay as they were, while
                    ' the style info itself is still replaced.
                    RaiseEvent OnChangeSetting()

                    ' 表示情報を基にウィンドウのサイズ変更
                    If Me.FormBorderStyle = FormBorderStyle.None Then
                        ' 枠無しの場合
                        Me.Width = m_objStyleInfo.ImageSize.Width
                        Me.Height = m_objStyleInfo.ImageSize.Height
                    Else
                        ' 枠ありの場合
                        Me.Width = m_objStyleInfo.ImageSize.Width + 6
                        Me.Height = m_objStyleInfo.ImageSize.Height + 24
                    End If

                    Me.TransparencyKey = m_objStyleInfo.TransmitColor
                    Me.BackColor = m_objStyleInfo.TransmitColor
                    ' ウィンドウタイトルをスタイル名にする
                    Me.Text = m_objStyleInfo.MonitorName
                    ' The old bitmap is disposed before a new one of the style's image size
                    ' replaces it.
                    m_bmpDraw.Dispose()
                    m_bmpDraw = Nothing
                    ' メモリBitmap作成
                    m_bmpDraw = New Bitmap(m_objStyleInfo.ImageSize.Width, m_objStyleInfo.ImageSize.Height)

                End If

                ' 表示クリア方法が変わった場合
                If Me.DrawBeforeClear <> dlgSetting.DrawBeforeClear Then
                    Me.DrawBeforeClear = dlgSetting.DrawBeforeClear
                    ' A change of clear mode is stored through the property and announced with its
                    ' own OnChangeSetting.
                    RaiseEvent OnChangeSetting()
                End If

                ' 常駐実行フラグチェック
                If m_objStyleInfo.ShowTaskTrayIcon Then
                    NotifyIcon.Text = m_objStyleInfo.MonitorName
                    NotifyIcon.Visible = True
                    ' タスクトレイアイコン設定
                    If IsNothing(m_objStyleInfo.TaskTrayIcon) = False Then
                        ' タスクトレイアイコン設定があるばあい

                        ' アイコン設定
                        NotifyIcon.Icon = m_objStyleInfo.TaskTrayIcon
                    Else
                        ' タスクトレイアイコン設定が無い場合
                        NotifyIcon.Icon = Me.Icon
                    End If
                Else
                    NotifyIcon.Visible = False
                End If

                ' 読み込んだメモリ上に書く
                Dim objGraphics As Graphics
                ' As in Load, the bitmap is repainted with the base and frame 0 of every counter
                ' before the counters are rebuilt.
                objGraphics = Graphics.FromImage(m_bmpDraw)
                m_objResource.DrawBaseBitmap(objGraphics, New Rectangle(0, 0, m_objStyleInfo.ImageSize.Width, m_objStyleInfo.ImageSize.Height))
                For intCounter As Integer = m_objStyleInfo.CounterInfo.Count - 1 To 0 Step -1
                    m_objResource.DrawBitmap(objGraphics, intCounter, 0, m_objStyleInfo.CounterInfo(intCounter).ClipBaseRect.Location)
                Next
                objGraphics.Dispose()
                objGraphics = Nothing

                ' カウンタを作成
                CreateCounter()
                ' The sampler restarts one second later and tmrDraw starts with the possibly new
                ' FrameNumber. Since CreateCounter reset all histories, averages and peaks build
                ' up again from zero.
                m_objCounterThread.Change(1000, 1000)
                ' タイマーの間隔を設定
                tmrDraw.Interval = 1000 / m_objStyleInfo.FrameNumber
                tmrDraw.Enabled = True        ' 画面更新タイマー起動

                ' 設定が変更された場合のみ
                If dlgSetting.ChangeFlag Then
                    ' Saved only when the dialog reports a change, after the timers are running
                    ' again. Using disposes the file manager.
                    Using objFileMng As New clsFileManager
                        objFileMng.SaveStyleFile(m_strStyleFileName, m_objStyleInfo, m_objResource)
                    End Using
                End If
            End If
        Catch ex As Exception
            ' If the failure came before the timers were restarted, they stay stopped.
            clsLogWriter.WriteExceptionLog(New System.ApplicationException(clsCommon.GetMessage("[JSL_E014L10]メニュー「設定」ボタンクリック処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSL_E014007]\n変更内容の保存に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 最前面に表示メニュー　クリック処理
    ''' </summary>
    Private Sub mnuTopMost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTopMost.Click
        '###############################################################################
        '# 機能：最前面表示メニュー クリック処理。
        '# 引数：ByVal sender As System.Object
        '# 引数：ByVal e As System.EventArgs
        '# 戻値：なし
        '# 覚書：
        '###############################################################################

        Try
            ' The menu check mark holds the state: it is flipped from its current value,
            ' OnChangeSetting is raised, and only then is TopMost applied to the window.
            If mnuTopMost.Checked Then
                ' 最前清掃が設定されている場合
                m_blnTopMost = False
                mnuTopMost.Checked = False
            Else
                ' 最前清掃が設定されていない場合
                m_blnTopMost = True
                mnuTopMost.Checked = True
            End If
            RaiseEvent OnChangeSetting()
            Me.TopMost = m_blnTopMost
        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New System.ApplicationException(clsCommon.GetMessage("[JSL_E014L11]メニュー「最前面表示」ボタンクリック処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSL_E014008]\n最前面表示に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' ﾊﾞｰｼﾞｮﾝ情報　クリック処理
    ''' </summary>
    Private Sub mnuVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVersion.Click
        '###############################################################################
        '# 機能：ﾊﾞｰｼﾞｮﾝ情報メニュー クリック処理。
        '# 引数：ByVal sender As System.Object
        '# 引数：ByVal e As System.EventArgs
        '# 戻値：なし
        '# 覚書：
        '###############################################################################


        Dim dlgVersionInfo As New VersionInfo
        dlgVersionInfo.ShowDialog()

    End Sub

    ''' <summary>
    ''' ツールチップ自動非表示タイマーイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tmrToolTip_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrToolTip.Tick
        ' Hides the tooltip 5000 ms after it was shown, and stops the timer so it fires only once
        ' per showing.
        tmrToolTip.Enabled = False
        lblToolTip.Visible = False
    End Sub

#End Region

#Region " タスクトレイアイコン "
    Private Sub NotifyIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyIcon.Click
        ' Clicking the tray icon activates the monitor window.
        Me.Activate()
    End Sub
#End Region

End Class
End Namespace
