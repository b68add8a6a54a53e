' Handles the main form's counter-list keys, the image selection control and the toolbar and menu
' buttons, and keeps the project's counter data, the counter list and the image selection in step.
' Counter edits go into m_objProject.StyleInfo.CounterInfo by list index. DrawCounterList then
' rebuilds the list, and SetImgSelectArea reloads the image control's shapes from the counters.
' SetProjectForImgSelectArea carries shapes edited in the image control back into a counter's base
' or source points. m_intSelectGrId chooses which side is shown: 0 shows base points, and any
' other value shows the source points of the counters in that image group. Edits that should
' prompt a save set m_blnChangeFlag, and button handlers log failures and show an error box, while
' the image helpers rethrow failures as ApplicationException for their callers.
Option Explicit On

Imports System

Imports System.Drawing
Imports System.Drawing.Bitmap
Imports System.Xml.Serialization

Imports BriviRen
Imports BriviRen.clsCommon
Imports BriviRen.clsLogWriter
Imports BriviRen.clsProjectInfo
Imports BriviRen.clsCounterInfoItem
Imports BriviRen.clsStyleInfo
Imports BriviRen.clsMonitorResource

Namespace CyroTor
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " フィールド定義 "

#End Region

#Region " メソッド定義 "

#Region " カウンタリストイベント処理 "

    ''' <summary>
    ''' カウンタ一覧キーダウンイベントハンドラ
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント発生時の情報が格納されているEventArgs</param>
    ''' <remarks>
    ''' Delキーを押すとカウンタの削除を行う。
    ''' Enterキーを押すとカウンタの編集ダイアログを起動する。
    ''' </remarks>
    Private Sub lstCounter_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstCounter.KeyDown
        Dim intSelectIndex As Integer '更新・削除対象カウントリスト配列インデックス
        Try
            '更新・削除カウントリスト配列インデックスの取得
            intSelectIndex = -1
            ' Only the first selected item counts, so when several items are selected, Delete and
            ' Enter act on the lowest index. The list position is used directly as the CounterInfo
            ' index, which requires lstCounter to hold one item per counter in the same order.
            For i As Integer = 0 To lstCounter.Items.Count - 1
                If lstCounter.Items(i).Selected = True Then
                    intSelectIndex = i
                    Exit For
                End If
            Next i
            ' With nothing selected, neither key does anything, so the handler returns before
            ' looking at the key code.
            If intSelectIndex < 0 Then Exit Sub

            'キー入力ごとに処理を行う
            With e
                ' Keys other than Delete and Enter match no case and are ignored.
                Select Case .KeyCode
                    'Delキーの場合、カウンタの削除を行う
                    Case System.Windows.Forms.Keys.Delete
                        Dim strSelText As String
                        ' The item text is read before removal so that the confirmation names the
                        ' counter about to be deleted.
                        strSelText = lstCounter.Items(intSelectIndex).Text
                        Dim strMsgId As String = "[{0}] を削除してもよろしいですか？"
                        ' Answering No returns before anything is removed, so the project, the
                        ' list and the change flag stay as they were.
                        If MessageBox.Show(GetMessage(strMsgId, strSelText), _
                                MODULE_NM, _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question) = DialogResult.No Then _
                                Exit Sub

                        '更新・削除対象カウンタ情報を削除
                        m_objProject.StyleInfo.CounterInfo.RemoveAt(intSelectIndex)

                        'カウントリストの再描画
                        DrawCounterList(-1)

                        ' After the redraw, the same index points at the counter that followed the
                        ' removed one, so the selection moves forward. Example: with 3 items and
                        ' index 2 removed, Count becomes 2, the check fails and nothing is
                        ' selected. Selection is set here, before SetImgSelectArea(-1), because
                        ' that call copies each list item's Selected state onto the image.
                        If intSelectIndex >= 0 And intSelectIndex < lstCounter.Items.Count Then
                            lstCounter.Items(intSelectIndex).Selected = True
                        End If

                        'イメージ上の選択領域を削除
                        SetImgSelectArea(-1)

                        '変更フラグを設定
                        m_blnChangeFlag = True

                        ' Each case returns on its own, so nothing after the Select Case runs for
                        ' a handled key.
                        Exit Sub


                    'Enterキーの場合、カウンタの編集ダイアログを起動する。
                    Case System.Windows.Forms.Keys.Enter
                        ' MonitorMode False opens the counter dialog for editing in this editor
                        ' rather than in monitor mode.
                        Dim dlg As New dlgCounter
                        ' The dialog receives the project's counter list and the selected index.
                        ' On OK, whatever list the dialog holds is assigned back to the project.
                        dlg.CounterList = m_objProject.StyleInfo.CounterInfo
                        dlg.SelectIndex = intSelectIndex
                        dlg.MonitorMode = False

                        'カウンタダイアログの表示
                        If dlg.ShowDialog() = DialogResult.OK Then
                            'カウント情報を反映する
                            m_objProject.StyleInfo.CounterInfo = dlg.CounterList

                            ' The dialog's ChangeFlag decides whether anything is refreshed: OK
                            ' without edits leaves the change flag, the list and the image as they
                            ' were.
                            If dlg.ChangeFlag = True Then
                                '変更フラグを設定
                                m_blnChangeFlag = True

                                'カウントリストの再描画
                                DrawCounterList(intSelectIndex)

                                'イメージコントロールの選択エリアを更新
                                SetImgSelectArea(-1)
                            End If
                        End If

                        Exit Sub
                End Select
            End With

        Catch ex As Exception
            ' Failures are logged and reported to the user here instead of escaping the key event.
            ' SetImgSelectArea and the other helpers rethrow as ApplicationException, so their
            ' errors also end up here.
            WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L47]カウンタ一覧キーダウンイベント処理失敗"), ex))
            MessageBox.Show(GetMessage("[JSS_E012037]\nカウンタ一覧キーイベント処理に失敗しました。"), _
                    MODULE_NM, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

#End Region

#Region " イメージ操作 "

    ''' <summary>
    ''' イメージコントロールに選択エリアを設定する
    ''' </summary>
    ''' <param name="intSelectIndex">選択するカウントリストの配列インデックス</param>
    ''' <remarks>
    ''' 指定されたカウントリストインデックスの選択エリアをイメージコントロールの
    ''' 選択エリアに設定する。
    ''' </remarks>
    Public Sub SetImgSelectArea(Optional ByVal intSelectIndex As Integer = -1)
        ' Works in two modes. A non-negative index replaces one counter's shape in the image
        ' control and shows that counter's own base and source rectangles in the status bar. The
        ' default -1 rebuilds every shown counter from the list's selection state and shows the
        ' bound of the selection. In both modes a counter is placed on the image only when
        ' m_intSelectGrId is 0 or equals its ImageGroupId.
        Dim objCounterInfo As clsCounterInfoItem
        Dim objPointItem As clsPointItem
        Try
            'イメージコントロールの選択エリア描画を停止
            ctlImage.DrawFlag = False

            ' Drawing is switched off just before this so the control is not repainted halfway
            ' through the updates below. The Finally turns it back on even after an exception.
            If intSelectIndex >= 0 Then
                '特定エリアの選択情報を設定
                objCounterInfo = m_objProject.StyleInfo.CounterInfo(intSelectIndex)
                ' A counter from another image group is not put on the image; only the status bar
                ' is reset for it.
                If m_intSelectGrId = 0 Or m_intSelectGrId = objCounterInfo.ImageGroupId Then
                    '全てのポイントの選択情報を解除
                    For Each objPointItem In ctlImage.SelectPoints
                        ' Every existing shape is deselected first, so the shape built below is
                        ' the only one marked as selected.
                        objPointItem.Selected = False
                    Next

                    '編集モードの設定
                    Select Case objCounterInfo.ClipBasePoints.Count
                        '矩形の場合
                        Case 0
                            ' A counter without base points starts in rectangle mode.
                            btnImgRect.Checked = True
                        Case 4
                            ' Four points count as a rectangle only when they run corner to corner
                            ' in order: points 0 and 3 share X, 0 and 1 share Y, 1 and 2 share X,
                            ' and 2 and 3 share Y. Example: (10,10),(50,10),(50,30),(10,30)
                            ' passes. The same corners in another order, or a tilted quad, gives
                            ' polygon mode. Only base points are tested, even when source points
                            ' are shown.
                            If objCounterInfo.ClipBasePoints(0).X = objCounterInfo.ClipBasePoints(3).X And _
                               objCounterInfo.ClipBasePoints(0).Y = objCounterInfo.ClipBasePoints(1).Y And _
                               objCounterInfo.ClipBasePoints(2).X = objCounterInfo.ClipBasePoints(1).X And _
                               objCounterInfo.ClipBasePoints(2).Y = objCounterInfo.ClipBasePoints(3).Y Then
                                btnImgRect.Checked = True
                            Else
                                btnImgPolygon.Checked = True
                            End If
                        Case Else
                            ' Any other number of points, from one to three or five and more, is
                            ' edited as a polygon.
                            btnImgPolygon.Checked = True
                    End Select

                    '指定された範囲の選択情報を作成
                    If m_intSelectGrId = 0 Then
                        ' Group 0 shows base points and any other group shows source points, the
                        ' same choice made in the rebuild loop below and in
                        ' SetProjectForImgSelectArea. The ID is the counter index, which
                        ' SetProjectForImgSelectArea uses to find the counter again.
                        objPointItem = New clsPointItem(intSelectIndex, _
                                                        True, _
                                                        objCounterInfo.ClipBasePoints, _
                                                        Me.GetDrawText(objCounterInfo), _
                                                        objCounterInfo.FontColor, _
                                                        objCounterInfo.TextFont)
                    Else
                        objPointItem = New clsPointItem(intSelectIndex, _
                                                        True, _
                                                        objCounterInfo.ClipSourcePoints, _
                                                        Me.GetDrawText(objCounterInfo), _
                                                        objCounterInfo.FontColor, _
                                                        objCounterInfo.TextFont)
                    End If


                    'イメージコントロールに選択データを設定
                    ctlImage.SetPointsItem(objPointItem)

                    ' In single-counter mode both rectangles of the counter are shown, whichever
                    ' side is being edited.
                    lblStsBaseArea.Text = String.Format("Base:({0} × {1}) - ({2} × {3})", _
                                    objCounterInfo.ClipBaseRect.Left, _
                                    objCounterInfo.ClipBaseRect.Top, _
                                    objCounterInfo.ClipBaseRect.Width, _
                                    objCounterInfo.ClipBaseRect.Height)

                    lblStsSourceArea.Text = String.Format("Source:({0} × {1}) - ({2} × {3})", objCounterInfo.ClipSourceRect.Left, _
                                                objCounterInfo.ClipSourceRect.Top, _
                                                objCounterInfo.ClipSourceRect.Width, _
                                                objCounterInfo.ClipSourceRect.Height)
                Else
                    'ステータスバーの情報を設定
                    Me.lblStsBaseArea.Text = "Base:"
                    Me.lblStsSourceArea.Text = "Source:"

                End If
            Else
                ' This path rebuilds the image's whole shape list from the counter list, replacing
                ' the shapes the control held.
                Dim objSelectedArea As List(Of clsPointItem) '選択対象のメンバー
                Dim intCnt As Integer
                Dim rectSelectArea As Rectangle

                '選択範囲のリストオブジェクトを生成
                objSelectedArea = New List(Of clsPointItem)

                '全範囲の選択を外す
                ctlImage.SelectPoints.Clear()

                '選択中の範囲のみ選択状態にする
                For intCnt = 0 To lstCounter.Items.Count - 1

                    ' Counters are looked up by list position, so lstCounter must have no more
                    ' items than CounterInfo has entries, in the same order.
                    objCounterInfo = m_objProject.StyleInfo.CounterInfo(intCnt)

                    If m_intSelectGrId = 0 Or m_intSelectGrId = objCounterInfo.ImageGroupId Then
                        '指定された範囲の選択情報を作成
                        If m_intSelectGrId = 0 Then
                            ' Each shape takes its counter index as ID and the list item's
                            ' Selected state, so selection in the list and on the image match.
                            objPointItem = New clsPointItem(intCnt, _
                                                        lstCounter.Items(intCnt).Selected, _
                                                        objCounterInfo.ClipBasePoints, _
                                                        Me.GetDrawText(objCounterInfo), _
                                                        objCounterInfo.FontColor, _
                                                        objCounterInfo.TextFont)
                        Else
                            objPointItem = New clsPointItem(intCnt, _
                                                        lstCounter.Items(intCnt).Selected, _
                                                        objCounterInfo.ClipSourcePoints, _
                                                        Me.GetDrawText(objCounterInfo), _
                                                        objCounterInfo.FontColor, _
                                                        objCounterInfo.TextFont)
                        End If

                        ' Counters of other groups are left out, so positions in this list can
                        ' differ from counter indexes; the ID carries the index.
                        objSelectedArea.Add(objPointItem)
                    End If
                Next

                '基準エリアの場合のみ範囲追加と削除コマンドが使用可能
                If m_intSelectGrId = 0 Then
                    ' Points can be added and deleted only on base areas. The checked toolbar
                    ' button picks the edit mode, with MovePoint when neither is checked. Source
                    ' areas use Move mode, and both point buttons are disabled.
                    Me.btnImgAddPoint.Enabled = True
                    Me.btnImgDelPoint.Enabled = True
                    If Me.btnImgAddPoint.Checked Then
                        ctlImage.EditMode = ctlImgSelect.EditModeType.AddPoint
                    ElseIf Me.btnImgDelPoint.Checked Then
                        ctlImage.EditMode = ctlImgSelect.EditModeType.DelPoint
                    Else
                        ctlImage.EditMode = ctlImgSelect.EditModeType.MovePoint
                    End If
                Else
                    ctlImage.EditMode = ctlImgSelect.EditModeType.Move
                    Me.btnImgAddPoint.Enabled = False
                    Me.btnImgDelPoint.Enabled = False
                End If

                'イメージコントロールに選択データを設定
                ctlImage.SelectPoints = objSelectedArea

                ' The bound is read after SelectPoints is assigned, so it describes the shapes
                ' just set. Rectangle.Empty means there is nothing to report, and both labels keep
                ' only their prefix.
                rectSelectArea = ctlImage.SelectAreaBound
                If rectSelectArea <> Rectangle.Empty Then
                    '選択範囲全体の外接矩形を使用する

                    If m_intSelectGrId = 0 Then

                        ' Only the side being edited gets numbers; the other label is reset to its
                        ' bare prefix.
                        Me.lblStsBaseArea.Text = String.Format("Base:({0} × {1}) - ({2} × {3})", _
                                            rectSelectArea.Left, _
                                            rectSelectArea.Top, _
                                            rectSelectArea.Width, _
                                            rectSelectArea.Height)
                        Me.lblStsSourceArea.Text = "Source:"
                    Else
                        Me.lblStsSourceArea.Text = String.Format("Source:({0} × {1}) - ({2} × {3})", _
                                            rectSelectArea.Left, _
                                            rectSelectArea.Top, _
                                            rectSelectArea.Width, _
                                            rectSelectArea.Height)
                        Me.lblStsBaseArea.Text = "Base:"

                    End If

                Else
                    'ステータスバーの情報を設定
                    Me.lblStsBaseArea.Text = "Base:"
                    Me.lblStsSourceArea.Text = "Source:"

                End If
            End If

            'イメージコントロールの選択エリア描画を再開
            ctlImage.DrawFlag = True

        Catch ex As Exception
            ' The error is wrapped and rethrown, so callers such as the key handler log it and
            ' report it.
            Throw New ApplicationException(GetMessage("[JSS_E012L48]イメージ範囲選択データ設定処理失敗"), ex)
        Finally
            ' Drawing is restored on every exit path, including the exception path, where the
            ' assignment before Catch was skipped.
            If ctlImage.DrawFlag = False Then
                ctlImage.DrawFlag = True
            End If
        End Try


    End Sub

    ''' <summary>
    ''' カウンタ情報から表示するテキストを取得する
    ''' </summary>
    ''' <param name="objCounterInfo">カウンタ情報</param>
    ''' <returns>取得した表示文字列</returns>
    ''' <remarks>
    ''' カウンタ情報クラスのカウンタタイプから表示するテキストを作成し返す。
    ''' </remarks>
    Public Function GetDrawText(ByVal objCounterInfo As clsCounterInfoItem) As String
        ' Builds the sample text drawn for a counter in the editor. Non-text counters give an
        ' empty string and TEXT_FIXED returns its own text. Other text counters get a run of X
        ' characters sized to the width of their value.
        Dim strRet As String = ""
        Dim strFormat As String = ""

        Try
            ' TEXT_MASK is tested as a bit flag. A type with none of those bits set is not a text
            ' counter, so nothing is drawn for it.
            If (objCounterInfo.Type And clsCounterInfoItem.CounterType.TEXT_MASK) = 0 Then Return strRet

            '文字列のフォーマットを作成
            Select Case objCounterInfo.Type

                '4桁数値
                Case clsCounterInfoItem.CounterType.TEXT_USER_NOW, _
                     clsCounterInfoItem.CounterType.TEXT_USER_AVE, _
                     clsCounterInfoItem.CounterType.TEXT_MEM_VALUE, _
                     clsCounterInfoItem.CounterType.TEXT_MEM_MAX, _
                     clsCounterInfoItem.CounterType.TEXT_DATE_YYYY
                    ' Four-character values: user counts, memory value and maximum, and the
                    ' four-digit year.
                    strFormat = "XXXX"

                    '3桁数値
                Case clsCounterInfoItem.CounterType.TEXT_CPU_NOW, _
                     clsCounterInfoItem.CounterType.TEXT_CPU_AVE, _
                     clsCounterInfoItem.CounterType.TEXT_MEM_NOW, _
                     clsCounterInfoItem.CounterType.TEXT_DISK_NOW, _
                     clsCounterInfoItem.CounterType.TEXT_DISK_AVE, _
                     clsCounterInfoItem.CounterType.TEXT_DISKRD_NOW, _
                     clsCounterInfoItem.CounterType.TEXT_DISKWR_NOW
                    ' Three-character values such as CPU, memory and disk percentages and disk
                    ' read and write rates.
                    strFormat = "XXX"

                    '2桁の数値または文字列
                Case clsCounterInfoItem.CounterType.TEXT_DATE_YY, _
                     clsCounterInfoItem.CounterType.TEXT_MONTH, _
                     clsCounterInfoItem.CounterType.TEXT_DAY, _
                     clsCounterInfoItem.CounterType.TEXT_HOUR12, _
                     clsCounterInfoItem.CounterType.TEXT_HOUR24, _
                     clsCounterInfoItem.CounterType.TEXT_MINUTE, _
                     clsCounterInfoItem.CounterType.TEXT_SECOND, _
                     clsCounterInfoItem.CounterType.TEXT_AMPM
                    ' Two-character fields for date and time parts, including AM/PM.
                    strFormat = "XX"

                    '曜日(全角1文字)
                Case clsCounterInfoItem.CounterType.TEXT_WEEK
                    ' The weekday is shown as one full-width character rather than Xs.
                    strFormat = "Ｎ"

                    '5桁数値
                Case clsCounterInfoItem.CounterType.TEXT_LAN1_RCVVALUE, _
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
                    ' Send and receive values for both LAN counters get five characters.
                    strFormat = "XXXXX"

            End Select
            ' For TEXT_FIXED the counter's text is returned as it is.
            If objCounterInfo.Type = clsCounterInfoItem.CounterType.TEXT_FIXED Then
                strRet = objCounterInfo.Text
            ElseIf objCounterInfo.Text = "" Then
                ' With no template text, the sample alone is drawn.
                strRet = strFormat

            Else
                ' Every [V] in the template is replaced by the sample. Example: a TEXT_CPU_NOW
                ' counter with text "CPU [V]%" draws as "CPU XXX%". Text without [V] is drawn
                ' unchanged, and a text type that matches no case leaves the format empty, so [V]
                ' simply disappears.
                strRet = objCounterInfo.Text.Replace("[V]", strFormat)

            End If


            Return strRet
        Catch ex As Exception
            ' Wrapped and rethrown, so SetImgSelectArea's own handler wraps it again on the way
            ' out.
            Throw New ApplicationException(GetMessage("[JSS_E012L54]描画テキスト取得処理失敗"), ex)
        End Try
    End Function

    ''' <summary>
    ''' イメージ範囲選択情報をプロジェクトに設定する処理
    ''' </summary>
    ''' <param name="objPointItem">範囲選択情報</param>
    Public Sub SetProjectForImgSelectArea(ByVal objPointItem As clsPointItem)
        ' Writes an edited shape from the image control back into the counter whose index is
        ' objPointItem.ID. On the base side, the base points are stored unless the user cancels a
        ' change of shape. The source area follows the base in three cases: the counter is in
        ' group 0, it has no source points yet, or its base and source rectangles are still equal.
        ' Otherwise the source is overwritten only after the user confirms. The two local flags
        ' keep m_blnChangeFlag from being set when nothing really changed.
        Dim blnChangeFlag As Boolean '範囲が変更されたか (True:範囲が変更された、False:範囲は変更されていない)
        Dim blnAreaChangeFlag As Boolean 'ソースエリアの範囲形が変更されたか (True:範囲の形が変更された、False:範囲の形は変更されていない)

        blnChangeFlag = False
        blnAreaChangeFlag = False

        Try
            ' ID is the counter index given when the point item was built in SetImgSelectArea.
            Dim objCounterInfo As clsCounterInfoItem = m_objProject.StyleInfo.CounterInfo(objPointItem.ID)
            If m_intSelectGrId = 0 Then
                '対象範囲が変更されているか確認
                If objCounterInfo.ClipBasePoints.Count <> objPointItem.Points.Count Then
                    blnChangeFlag = True
                Else
                    ' Points are compared in order, so the same points listed in another order
                    ' also count as changed.
                    For intCnt As Integer = 0 To (objPointItem.Points.Count - 1)
                        If objCounterInfo.ClipBasePoints(intCnt).Equals(objPointItem.Points(intCnt)) <> True Then
                            blnChangeFlag = True
                            Exit For
                        End If
                    Next
                End If

                'イメージ範囲が変更されていればプロジェクトに設定
                If blnChangeFlag = True Then
                    ' For a counter in group 0, the source area is simply a copy of the new base.
                    If objCounterInfo.ImageGroupId = 0 Then
                        objCounterInfo.ClipSourceRect = objPointItem.SelectAreaBound
                        objCounterInfo.ClipSourcePoints = objPointItem.Points
                    Else
                        ' ClipBaseRect still holds the old base here, because it is only updated
                        ' at the end of this branch. When it equals the source rectangle, the two
                        ' still coincide, so the source moves with the base without a prompt.
                        If objCounterInfo.ClipSourcePoints.Count = 0 _
                           Or objCounterInfo.ImageGroupId = 0 _
                           Or objCounterInfo.ClipBaseRect.Equals(objCounterInfo.ClipSourceRect) = True Then

                            objCounterInfo.ClipSourceRect = objPointItem.SelectAreaBound
                            objCounterInfo.ClipSourcePoints = objPointItem.Points
                        Else
                            Dim rectSourceBound As Rectangle

                            ' rectSourceBound holds the bound of the new base points. Each shape is
                            ' compared relative to its own top-left corner, so moving the base
                            ' area alone leaves the source area where it is.
                            rectSourceBound = objPointItem.SelectAreaBound

                            ' A different number of points between the new base and the stored
                            ' source is always treated as a change of shape.
                            If objPointItem.Points.Count <> objCounterInfo.ClipSourcePoints.Count Then
                                blnAreaChangeFlag = True
                            Else
                                '基準とソースのポイント数が一致した場合の処理
                                For intCnt As Integer = 0 To (objPointItem.Points.Count - 1)
                                    Dim ptBase As Point
                                    Dim ptSource As Point

                                    '相対位置の点を作成
                                    ptBase = New Point(objPointItem.Points(intCnt).X - rectSourceBound.Left, _
                                                                objPointItem.Points(intCnt).Y - rectSourceBound.Top)
                                    ' Example: new base points (12,20) and (52,20) with bound left
                                    ' 12 and top 20 give (0,0) and (40,0). Source points (100,50)
                                    ' and (140,50) with the source rectangle at (100,50) also give
                                    ' (0,0) and (40,0). The shapes match, so the source is kept.
                                    ptSource = New Point(objCounterInfo.ClipSourcePoints(intCnt).X - objCounterInfo.ClipSourceRect.Left, _
                                                                objCounterInfo.ClipSourcePoints(intCnt).Y - objCounterInfo.ClipSourceRect.Top)

                                    If ptBase.Equals(ptSource) <> True Then
                                        '範囲の形が変更された場合、処理を中断
                                        blnAreaChangeFlag = True
                                        Exit For
                                    End If
                                Next
                            End If

                            'ソースエリアの範囲形が変更された場合
                            If blnAreaChangeFlag = True Then
                                Dim strMsgId As String
                                strMsgId = "選択範囲の形が変更されました。" & _
                                           "{0}に設定されている範囲情報が上書きされますがよろしいですか？\n" & _
                                           "「いいえ」を選択すると現在変更されている内容はキャンセルされます。"
                                ' The group is named by the combo-box item at the counter's
                                ' ImageGroupId, so cboImgGroup is expected to list groups at
                                ' positions matching their IDs.
                                If MessageBox.Show(GetMessage(strMsgId, Me.cboImgGroup.Items(objCounterInfo.ImageGroupId).ToString), _
                                        MODULE_NM, _
                                        MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question) = DialogResult.No Then

                                    '画面で保持している範囲をプロジェクトの値に戻す
                                    ctlImage.SetPointsItem(New clsPointItem(objPointItem.ID, _
                                                                            objPointItem.Selected, _
                                                                            objCounterInfo.ClipBasePoints, _
                                                                            Me.GetDrawText(objCounterInfo), _
                                                                            objCounterInfo.FontColor, _
                                                                            objCounterInfo.TextFont))
                                    ' Returning here skips the base assignment and the change
                                    ' flag. The project keeps its old base and source, and the
                                    ' control has just been given the old base points again.
                                    Exit Sub
                                End If

                                '設定されているソースエリアを上書きする
                                objCounterInfo.ClipSourceRect = objPointItem.SelectAreaBound
                                objCounterInfo.ClipSourcePoints = objPointItem.Points
                            End If
                        End If
                    End If
                End If

                '基準エリア設定
                objCounterInfo.ClipBaseRect = objPointItem.SelectAreaBound
                ' The base is stored even when it is unchanged; blnChangeFlag, not this
                ' assignment, decides whether the project is marked modified.
                objCounterInfo.ClipBasePoints = objPointItem.Points
            Else
                'ソースエリア設定

                '対象範囲が変更されているか確認
                If objPointItem.SelectAreaBound.Equals(objCounterInfo.ClipSourceRect) <> True Then
                    ' On the source side only the bounding rectangle is compared. A reshaped area
                    ' with the same bound is stored but does not set the change flag.
                    blnChangeFlag = True
                End If

                objCounterInfo.ClipSourceRect = objPointItem.SelectAreaBound
                objCounterInfo.ClipSourcePoints = objPointItem.Points

            End If

            '変更フラグを設定
            If blnChangeFlag = True Then
                ' The flag is only ever raised here, never cleared; clearing is left to whatever
                ' saves or resets the project.
                m_blnChangeFlag = True
            End If
        Catch ex As Exception
            ' Wrapped and rethrown for the caller to log and report.
            Throw New ApplicationException(GetMessage("[JSS_E012L49]イメージ範囲のプロジェクト設定失敗"), ex)
        End Try

    End Sub

#End Region

#Region " メニューバーイベント操作 "

    ''' <summary>
    ''' 「新規作成」ボタンイベントハンドラ
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント発生時の情報が格納されているEventArgs</param>
    ''' <remarks>
    ''' ユーザーに新規作成の問い合わせを行い、「新規作成」ボタン押下時の処理を実行する
    ''' </remarks>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click

        ' NewProject runs first, then the counter list is redrawn so it no longer shows the
        ' previous project's counters.
        Try
            'プロジェクトの新規作成処理
            NewProject()

            'カウントリストの再描画
            DrawCounterList(-1)

        Catch ex As Exception
            ' Failures are logged and shown in a box rather than escaping the click event.
            WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L18]「新規作成」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(GetMessage("[JSS_E012012]\nプロジェクトの新規作成に失敗しました。"), _
                    MODULE_NM, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' 「開く」ボタンイベントハンドラ
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント発生時の情報が格納されているEventArgs</param>
    ''' <remarks>
    ''' ファイル選択ダイアログを起動し、選択されたファイルをプロジェクトにオープンする。
    ''' </remarks>
    Private Sub btnOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpen.Click

        ' The dialog starts at the current project's file name. Cancel returns early, so the open
        ' project is kept.
        Try
            'ファイル選択ダイアログのフィルタに「*.jsp」を設定
            dlgOpen.Filter = "J.S Style Project(*.jsp)|*.jsp|全て(*.*)|*.*"

            'プロジェクトファイル名のフルパスをファイル選択ダイアログに設定
            dlgOpen.FileName = m_strProjectFileName
            dlgOpen.Multiselect = False

            'ファイル選択ダイアログを表示し、OKボタン押下時のみ処理実行
            If dlgOpen.ShowDialog() <> DialogResult.OK Then

                'OKボタン押下時のみ処理実行
                Exit Sub

            End If

            'オープン処理の実行
            Me.ReadProject(dlgOpen.FileName)

        Catch ex As Exception
            WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L19]「開く」ボタンクリックイベント処理"), ex))
            MessageBox.Show(GetMessage("[JSS_E012013]\nプロジェクトのオープンに失敗しました。"), _
                            MODULE_NM, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Exit Sub

        End Try
    End Sub

    ''' <summary>
    ''' 「保存」ボタンイベントハンドラ
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント発生時の情報が格納されているEventArgs</param>
    ''' <remarks>
    ''' プロジェクトがオープンしているファイルに上書き保存する。
    ''' ただし、プロジェクトがファイルにない場合(新規作成ボタンで作成されたプロジェクトの場合)
    ''' 名前を付けてプロジェクトファイルに保存する。
    ''' </remarks>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        ' A non-empty m_strProjectFileName is overwritten in place without any dialog.
        Try
            'プロジェクトがオープンしているファイルがある場合
            If m_strProjectFileName <> "" Then

                '同一のファイル名に保存
                SaveProject(m_strProjectFileName)

            Else

                '名前を付けてプロジェクトファイルに保存
                Me.SaveAsProject()

            End If

        Catch ex As Exception
            ' A failure in either save path is reported the same way, with no retry.
            WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L28]「保存」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(GetMessage("[JSS_E012022]\nプロジェクトの保存に失敗しました。"), _
                            MODULE_NM, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' 「プロパティ」ボタンイベントハンドラ
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント発生時の情報が格納されているEventArgs</param>
    ''' <remarks>
    ''' プロパティのダイアログを起動する。
    ''' </remarks>
    Private Sub btnProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProperty.Click
        Dim objDlg As dlgProperty

        ' The dialog is filled from StyleInfo, and values are copied back only on OK. The change
        ' flag is raised only when the dialog reports a change, so OK without edits leaves the
        ' project unmodified.
        Try

            objDlg = New dlgProperty

            'ダイアログにプロジェクト情報を設定
            objDlg.MonitorName = m_objProject.StyleInfo.MonitorName
            ' ImageSize set here can be replaced when the test button recalculates it from the
            ' first image of group 0.
            objDlg.ImageSize = m_objProject.StyleInfo.ImageSize
            objDlg.TransmitColor = m_objProject.StyleInfo.TransmitColor
            objDlg.FrameNumber = m_objProject.StyleInfo.FrameNumber
            objDlg.DrawStyle = m_objProject.StyleInfo.DrawStyle
            objDlg.Memo = m_objProject.StyleInfo.Memo
            objDlg.ShowTaskBarIcon = m_objProject.StyleInfo.ShowTaskTrayIcon
            objDlg.TaskTrayIcon = m_objProject.StyleInfo.TaskTrayIcon

            'プロパティダイアログを起動
            If objDlg.ShowDialog() = DialogResult.OK Then

                'プロジェクト変更の反映
                m_objProject.StyleInfo.MonitorName = objDlg.MonitorName
                m_objProject.StyleInfo.ImageSize = objDlg.ImageSize
                m_objProject.StyleInfo.TransmitColor = objDlg.TransmitColor
                m_objProject.StyleInfo.FrameNumber = objDlg.FrameNumber
                m_objProject.StyleInfo.DrawStyle = objDlg.DrawStyle
                m_objProject.StyleInfo.Memo = objDlg.Memo
                m_objProject.StyleInfo.ShowTaskTrayIcon = objDlg.ShowTaskBarIcon
                m_objProject.StyleInfo.TaskTrayIcon = objDlg.TaskTrayIcon

                'データ変更フラグの設定
                If objDlg.ChangeFlag Then m_blnChangeFlag = True
            End If

        Catch ex As Exception
            WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L29]「プロパティ」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(GetMessage("[JSS_E012023]\nプロパティの編集処理に失敗しました。"), _
                    MODULE_NM, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' 「テスト」ボタンイベントハンドラ
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント発生時の情報が格納されているEventArgs</param>
    ''' <remarks>
    ''' 入力チェック、イメージグループの値を設定後テストを実行する。
    ''' </remarks>
    Private Sub btnTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTest.Click
        ' Order matters. The current image group's editor state and any overlapping counters are
        ' pushed into the project before InputCheck, so validation and the test window both see
        ' the latest edits.
        Dim objBitmap As System.Drawing.Bitmap

        Try
            '選択中のイメージグループにプロジェクトデータを設定
            SetProjectForImageGroup(m_intSelectImgGrIndex)
            '再描画要のカウンタがある場合は再描画する
            SetProjectForCounterOverlap()

            '入力チェック
            If Me.InputCheck() = False Then Exit Sub

            'カーソルを砂時計に変更
            Me.Cursor = Cursors.WaitCursor

            '表示するイメージのサイズを取得
            '先頭イメージグループの先頭イメージファイルを使用する
            objBitmap = New System.Drawing.Bitmap(m_objProject.ImageGroup(0).ImageList(0).FilePath)

            'スタイル情報にイメージサイズを設定する
            m_objProject.StyleInfo.ImageSize = New Size(objBitmap.Size.Width, _
                                                        objBitmap.Size.Height)

            'リソースの解放
            objBitmap.Dispose()

            'カウンタ情報にイメージ数を設定する
            Dim objCnt As clsCounterInfoItem
            ' The image size stored in StyleInfo comes from the first image file of group 0,
            ' loaded just before this; that bitmap is disposed as soon as its size is read.
            For Each objCnt In m_objProject.StyleInfo.CounterInfo
                ' ImageGroupId is used directly as an index into ImageGroup, so every counter's
                ' group ID must be a valid position in that list. Each counter gets its group's
                ' current image count before the resources are built from StyleInfo and the
                ' groups.
                objCnt.ImageCount = m_objProject.ImageGroup(objCnt.ImageGroupId).ImageList.Count
            Next

            'リソースの取り込み
            Dim objResource As clsMonitorResource = New clsMonitorResource(m_objProject.StyleInfo, m_objProject.ImageGroup)

            'カーソルを元に戻す
            Me.Cursor = Cursors.Default

            'フォーム作成・実行
            Dim frmTest As frmMonitor = New frmMonitor

            'プロパティ設定
            frmTest.StyleInfo = m_objProject.StyleInfo
            frmTest.Resource = objResource
            ' TestMode marks the window as a preview run from the editor. DrawBeforeClear is taken
            ' from the editor settings, not from the project.
            frmTest.TestMode = True

            '背景クリア設定反映
            frmTest.DrawBeforeClear = m_objSettings.DrawBeforeClear

            ' ShowDialog blocks until the test window is closed, and only then is the form
            ' disposed.
            frmTest.ShowDialog()

            frmTest.Dispose()
            frmTest = Nothing

        Catch ex As Exception
            ' The Finally restores the cursor on every exit path, including a failed InputCheck or
            ' an image file that cannot be loaded.
            WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L38]「テスト」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(GetMessage("[JSS_E012030]\nテスト実行に失敗しました。"), _
                    MODULE_NM, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
            Exit Sub

        Finally
            'カーソルを元に戻す
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' 「スタイルファイル作成」ボタンイベントハンドラ
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント発生時の情報が格納されているEventArgs</param>
    ''' <remarks>
    ''' [スタイルファイル作成]ボタンのイベントハンドラ。作成されたプロジェクト情報を
    ''' スタイルファイルとして出力する。
    ''' </remarks>
    Private Sub btnStyleOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStyleOutput.Click

        ' Building and saving the style file both happen inside CreateStyleFile; any exception
        ' from it ends here with a log entry and an error box.
        Try

            'イメージ情報からスタイルファイルを作成して保存
            CreateStyleFile()

        Catch ex As Exception
            WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L36]「スタイルファイル作成」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(GetMessage("[JSS_E012028]\nスタイルファイルの保存に失敗しました。"), _
                    MODULE_NM, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' メニュー「新規作成」ボタンイベントハンドラ
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント発生時の情報が格納されているEventArgs</param>
    ''' <remarks>
    ''' ユーザーに新規作成の問い合わせを行い、[新規作成]ボタン押下時の処理を実行する
    ''' </remarks>
    Private Sub mnuNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNew.Click

        ' Does the same as the toolbar New button, with its own log and message IDs.
        Try
            'プロジェクトの新規作成処理
            NewProject()

            'カウントリストの再描画
            DrawCounterList(-1)

        Catch ex As Exception
            ' Logged and reported here, so the menu click never raises an exception.
            WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L30]メニュー「新規作成」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(GetMessage("[JSS_E012024]\nプロジェクトの新規作成に失敗しました。"), _
                    MODULE_NM, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

#End Region

#End Region

End Class
End Namespace
