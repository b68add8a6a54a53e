' This code validates a project before it runs and lets the user add, edit, delete and reorder
' counters on the main form. Each handler edits m_objProject.StyleInfo.CounterInfo directly. It
' then calls DrawCounterList to rebuild lstCounter, clears the image selection with
' SetImgSelectArea(-1) and sets m_blnChangeFlag. Throughout, lstCounter row i and CounterInfo(i)
' are treated as the same counter. The selection-change handler copies the list selection into
' ctlImage and the status bar, and it does nothing while m_blnCounterEventCancel is set. The click
' handlers log and show their own errors, while InputCheck and CheckSelectArea wrap failures in an
' ApplicationException for their caller.
Imports System
Imports System.IO
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Drawing

Imports BriviRen
Imports BriviRen.clsCommon
Imports BriviRen.clsLogWriter

Namespace CyroTor
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "定数・変数定義"

    'プロジェクト情報

    '------------------------------------------------------------------------
    '   GUIエレメント

    'テーマイメージコンボボックス
    'カウンタリストボックス
    'ステータスバー

    '------------------------------------------------------------------------
    'その他

#End Region


#Region "プロシージャ"

    '--------------------------------------------------------------------
    '   機能:入力チェック
    '   引数:なし
    '   戻値:True:成功、False:失敗
    '   機能説明:
    '   備考:
    '--------------------------------------------------------------------
    Private Function InputCheck() As Boolean

        ' Stops with a warning and False at the first rule that fails. The rules are checked in
        ' this order: the project exists, each group has enough images, every image file exists,
        ' at least one counter exists, each counter has a non-empty clipping area, and then (only
        ' for non-Full draw styles) the user confirms any overlaps. It returns True only when all
        ' of them pass.
        Dim intIndex As Integer             'ループインデックス
        Dim intMinImg As Integer            'グループ内の最低限必要なイメージ数

        Try
            'プロジェクト作成済み
            If IsNothing(m_objProject) Then
                MessageBox.Show(GetMessage("[JSS_W012003]\nプロジェクトが作成されていいません。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                InputCheck = False
                Exit Function
            End If

            '------------------------------------------------------------------------
            '   カウンタ踊りアニメ構成チェック

            'グループ内イメージ数チェック
            'カウンタが最低一つ踊りアニメの場合
            For intIndex = 0 To (m_objProject.ImageGroup.Count - 1)
                ' Group 0 needs only one image unless some non-text counter animates from it.
                ' Every other group needs five. For example, if a counter whose type has no
                ' TEXT_MASK bits uses ImageGroupId 0, a group 0 holding 3 images fails against a
                ' minimum of 5.
                If intIndex = 0 Then
                    intMinImg = 1
                    For Each objCounter As clsCounterInfoItem In m_objProject.StyleInfo.CounterInfo
                        ' This is a bitwise And with TEXT_MASK, and any nonzero result counts as
                        ' True, so text-type counters never raise group 0's minimum.
                        If objCounter.Type And clsCounterInfoItem.CounterType.TEXT_MASK Then
                            '寄せ数字・テキストの場合はスキップ
                        Else
                            If objCounter.ImageGroupId = 0 Then
                                intMinImg = 5
                                ' One qualifying counter is enough to set the minimum to 5, so the
                                ' scan stops here.
                                Exit For
                            End If
                        End If
                    Next
                Else
                    intMinImg = 5
                End If
                ' intMinImg is set again on every pass, so group 0's value never carries over to
                ' later groups.
                If m_objProject.ImageGroup(intIndex).ImageList.Count < intMinImg Then
                    MessageBox.Show(GetMessage("[JSS_W012004]\n{0}のイメージファイルは {1}枚以上必要です。", _
                    m_objProject.ImageGroup(intIndex).GroupName, intMinImg), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    InputCheck = False
                    Exit Function
                End If
            Next

            'イメージファイルの存在チェック
            For Each Group As clsImageGropuItem In m_objProject.ImageGroup
                For Each obj As clsImageListItem In Group.ImageList
                    ' Every image of every group is checked, stopping at the first missing path.
                    ' File.Exists also returns False for a path that names a directory.
                    If Not System.IO.File.Exists(obj.FilePath) Then
                        MessageBox.Show(GetMessage("[JSS_W012005]\n{0}のイメージファイル[{1}]が存在しません。", _
                        Group.GroupName, obj.FilePath), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        InputCheck = False
                        Exit Function
                    End If
                Next
            Next

            'カウンタ登録済み
            If lstCounter.Items.Count <= 0 Then
                ' This counts rows in the list control, which the handlers rebuild from
                ' CounterInfo after every change.
                MessageBox.Show(GetMessage("[JSS_W012006]\nカウンタが追加されていません。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                InputCheck = False
                Exit Function
            End If

            'カウンタデータのクリッピング領域設定済み
            For Each objCounter As clsCounterInfoItem In m_objProject.StyleInfo.CounterInfo
                ' A zero width or a zero height is treated as a clipping area that has not been
                ' set.
                If objCounter.ClipBaseRect.Width = 0 Or objCounter.ClipBaseRect.Height = 0 Then
                    MessageBox.Show(GetMessage("[JSS_W012007]\nカウンタ[{0}]のクリッピング領域を設定してください。", objCounter.CounterName), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    InputCheck = False
                    Exit Function
                End If
            Next

            '描画スタイル特殊描画時のみチェック

            If Not m_objProject.StyleInfo.DrawStyle = clsStyleInfo.DrawStyleType.Full Then

                'カウンタ間のカウンタ領域重なりチェック
                For Each objCounter As clsCounterInfoItem In m_objProject.StyleInfo.CounterInfo
                    ' CounterOverlap is read as parallel to CounterInfo: entry intIndex refers to
                    ' the counter at the same position, whose name appears in the prompt. When
                    ' both counters record the overlap, the pair is asked about from both sides.
                    For intIndex = 0 To objCounter.CounterOverlap.Count - 1
                        If objCounter.CounterOverlap(intIndex) <> clsCounterInfoItem.OverlapType.None Then
                            ' Yes moves on to the next entry. Only No returns False.
                            If MessageBox.Show(GetMessage("カウンタ[{0}]とカウンタ[{1}]の選択範囲が重なっていますがこのまま実行しますか？\n※選択範囲が重なっている場合はプロパティ画面で「値が変化した場所のみ描画」のチェックをはずしてください。", objCounter.CounterName, m_objProject.StyleInfo.CounterInfo(intIndex).CounterName), MODULE_NM, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.No Then
                                InputCheck = False
                                Exit Function
                            End If
                        End If
                    Next
                Next
            End If

        Catch ex As Exception
            '呼び出し元にスロー
            Throw New ApplicationException(GetMessage("[JSS_E012L35]入力チェック処理失敗"), ex)
        End Try

        ' Reached only when no rule exited early, including when the user accepted every overlap
        ' prompt.
        Return True
    End Function

    '--------------------------------------------------------------------
    '   機能:カウンタ追加
    '   引数:sender: イベント発生インスタンス; e: 発生イベント
    '   戻値:なし
    '   機能説明:
    '   備考:
    '--------------------------------------------------------------------
    Private Sub btnCntAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCntAdd.Click
        Dim strCounterName As String = "NewProject"

        Try
            ' ColItems refers to the project's own list, so the Insert below changes the project
            ' directly.
            Dim ColItems As List(Of BriviRen.clsCounterInfoItem) = m_objProject.StyleInfo.CounterInfo

            Dim intIndex As Integer
            Dim intInsertLocate As Integer
            Dim intX As Integer, intY As Integer

            '新しいカウンタ名決定
            For intIndex = 1 To 100
                ' VB's + between the Integer count and intIndex.ToString adds the two as numbers.
                ' With 3 counters the candidates are NewCounter4, NewCounter5 and so on up to
                ' count+100, and the first name not already in use is kept.
                strCounterName = "NewCounter" & (ColItems.Count + intIndex.ToString)
                For Each objExistsItems As clsCounterInfoItem In ColItems
                    If objExistsItems.CounterName = strCounterName Then
                        ' Clearing the name marks this candidate as taken, so the outer loop tries
                        ' the next number.
                        strCounterName = ""
                        Exit For
                    End If
                Next
                If strCounterName <> "" Then Exit For
            Next

            'カウンタデータのインスタンス作成
            Dim objNewItem As New BriviRen.clsCounterInfoItem

            '新しい座標決定
            intY = 10
            ' Each pass of the outer loop moves the start 10 pixels down and right, whatever the
            ' inner scan finds. The new area therefore starts at 10 + 10 × counter count on both
            ' axes; with two counters it starts at (30,30).
            intX = 10
            For intIndex = 0 To m_objProject.StyleInfo.CounterInfo.Count - 1
                For Each objExistsItems As clsCounterInfoItem In m_objProject.StyleInfo.CounterInfo
                    If objExistsItems.ClipBaseRect.X <> intX And objExistsItems.ClipBaseRect.Y <> intY Then
                        Exit For
                    End If
                Next
                intY = intY + 10
                intX = intX + 10
            Next

            '選択範囲座標
            objNewItem.ClipBaseRect = New Rectangle(intX, intY, 50, 30)
            ' The base and source areas get the same 50×30 rectangle and four corners ordered
            ' top-left, top-right, bottom-right, bottom-left. The right and bottom corners sit at
            ' X+50 and Y+30, which CheckSelectArea accepts as a rectangle.
            objNewItem.ClipBasePoints.Add(New Point(intX, intY))
            objNewItem.ClipBasePoints.Add(New Point(intX + 50, intY))
            objNewItem.ClipBasePoints.Add(New Point(intX + 50, intY + 30))
            objNewItem.ClipBasePoints.Add(New Point(intX, intY + 30))
            objNewItem.ClipSourceRect = New Rectangle(intX, intY, 50, 30)
            objNewItem.ClipSourcePoints.Add(New Point(intX, intY))
            objNewItem.ClipSourcePoints.Add(New Point(intX + 50, intY))
            objNewItem.ClipSourcePoints.Add(New Point(intX + 50, intY + 30))
            objNewItem.ClipSourcePoints.Add(New Point(intX, intY + 30))

            'カウンタ名称
            objNewItem.CounterName = strCounterName

            '選択カウンタ検索
            intInsertLocate = lstCounter.Items.Count
            ' The new counter goes before the first selected row, or is appended when nothing is
            ' selected. For example, with rows 0–3 and row 2 selected, the new counter becomes
            ' index 2 and the old row 2 moves to 3.
            For intIndex = 0 To lstCounter.Items.Count - 1
                If lstCounter.Items(intIndex).Selected Then
                    intInsertLocate = intIndex
                    Exit For
                End If
            Next intIndex

            'リストに挿入
            ColItems.Insert(intInsertLocate, objNewItem)

            'カウンタ再描画
            DrawCounterList(intInsertLocate)
            'イメージ上の選択領域を削除
            SetImgSelectArea(-1)

            'データ変更フラグセット
            m_blnChangeFlag = True

        Catch ex As Exception
            ' Failures are logged and shown to the user here, not passed back up from this event
            ' handler.
            WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L20]カウンタ「追加」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(GetMessage("[JSS_E012014]\nカウンタの追加に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '--------------------------------------------------------------------
    '   機能:カウンタ編集
    '   引数:sender: イベント発生インスタンス; e: 発生イベント
    '   戻値:なし
    '   機能説明:
    '   備考:
    '--------------------------------------------------------------------
    Private Sub btnCntEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCntEdit.Click

        ' Only the first selected row is edited, even when several rows are selected.
        Dim intSelectIndex As Integer            '選択カウンタ

        Try

            intSelectIndex = -1
            For intIndex As Integer = 0 To lstCounter.Items.Count - 1
                If lstCounter.Items(intIndex).Selected Then
                    intSelectIndex = intIndex
                    Exit For
                End If
            Next intIndex

            If intSelectIndex < 0 Then
                MessageBox.Show(GetMessage("[JSS_W012001]\n編集するカウンタが選択されていません。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' The dialog gets the whole counter list and the row index. On OK, the list it returns
            ' replaces the project's list. The change flag, area check and redraw are applied only
            ' when the dialog reports a change.
            Dim objDialog As New dlgCounter
            objDialog.CounterList = m_objProject.StyleInfo.CounterInfo
            objDialog.SelectIndex = intSelectIndex
            objDialog.MonitorMode = False
            If objDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                'カウンタデータ取得
                m_objProject.StyleInfo.CounterInfo = objDialog.CounterList
                ' CheckSelectArea runs before the redraw and may rewrite this counter's clip
                ' points.
                If objDialog.ChangeFlag Then
                    'プロジェクトデータ変更フラグ
                    m_blnChangeFlag = True
                    'カウンタ選択範囲チェック
                    CheckSelectArea(intSelectIndex)
                    '選択カウンタ再描画
                    DrawCounterList(intSelectIndex)
                    'イメージ上の選択領域を削除
                    SetImgSelectArea(-1)
                End If
            End If

        Catch ex As Exception
            WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L21]カウンタ「編集」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(GetMessage("[JSS_E012015]\nカウンタの編集に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '--------------------------------------------------------------------
    '   機能:カウンタ選択範囲チェック
    '   引数:intIndex: チェック対象カウンタインデックス
    '   戻値:なし
    '   機能説明:
    '   備考:
    '--------------------------------------------------------------------
    Private Sub CheckSelectArea(ByVal intIndex As Integer)
        ' Only counters whose type has TEXT_MASK bits are checked. For them, the base clip polygon
        ' must be exactly four points forming an axis-aligned rectangle. If it is not, an
        ' information message is shown and both the base and source polygons are rebuilt from
        ' ClipBaseRect and ClipSourceRect. Non-text counters are left untouched.
        Try
            Dim objCounter As BriviRen.clsCounterInfoItem

            objCounter = m_objProject.StyleInfo.CounterInfo.Item(intIndex)

            If objCounter.Type And clsCounterInfoItem.CounterType.TEXT_MASK Then

                Dim blnConvFlag As Boolean

                blnConvFlag = True

                If objCounter.ClipBasePoints.Count = 4 Then
                    ' The expected point order is top-left, top-right, bottom-right, bottom-left:
                    ' points 0 and 3 share X, 0 and 1 share Y, 1 and 2 share X, and 2 and 3 share
                    ' Y. A four-point shape in any other order, or a skewed one, fails the test.
                    If objCounter.ClipBasePoints(0).X = objCounter.ClipBasePoints(3).X And _
                        objCounter.ClipBasePoints(0).Y = objCounter.ClipBasePoints(1).Y And _
                        objCounter.ClipBasePoints(2).X = objCounter.ClipBasePoints(1).X And _
                        objCounter.ClipBasePoints(2).Y = objCounter.ClipBasePoints(3).Y Then
                        '長方形
                    Else
                        blnConvFlag = False
                    End If
                Else
                    ' Any point count other than four, including zero, forces the conversion.
                    blnConvFlag = False
                End If

                ' Only the base polygon is tested, but both the base and source polygons are
                ' rewritten when the test fails.
                If Not blnConvFlag Then
                    MessageBox.Show(GetMessage("テキストが設定されているため選択範囲を四角形に変換しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Dim objTmpRect As Rectangle

                    objTmpRect = objCounter.ClipBaseRect
                    objCounter.ClipBasePoints.Clear()
                    objCounter.ClipBasePoints.Add(New Point(objTmpRect.X, objTmpRect.Y))
                    ' The far corners use Width-1 and Height-1, so they land on the last pixels
                    ' inside the rectangle. For example, Rectangle(10,10,50,30) becomes
                    ' (10,10),(59,10),(59,39),(10,39).
                    objCounter.ClipBasePoints.Add(New Point(objTmpRect.X + objTmpRect.Width - 1, objTmpRect.Y))
                    objCounter.ClipBasePoints.Add(New Point(objTmpRect.X + objTmpRect.Width - 1, objTmpRect.Y + objTmpRect.Height - 1))
                    objCounter.ClipBasePoints.Add(New Point(objTmpRect.X, objTmpRect.Y + objTmpRect.Height - 1))

                    objTmpRect = objCounter.ClipSourceRect
                    objCounter.ClipSourcePoints.Clear()
                    objCounter.ClipSourcePoints.Add(New Point(objTmpRect.X, objTmpRect.Y))
                    objCounter.ClipSourcePoints.Add(New Point(objTmpRect.X + objTmpRect.Width - 1, objTmpRect.Y))
                    objCounter.ClipSourcePoints.Add(New Point(objTmpRect.X + objTmpRect.Width - 1, objTmpRect.Y + objTmpRect.Height - 1))
                    objCounter.ClipSourcePoints.Add(New Point(objTmpRect.X, objTmpRect.Y + objTmpRect.Height - 1))

                End If
            End If

        Catch ex As Exception
            '呼び出し元にスロー
            Throw New ApplicationException(GetMessage("[JSS_E012L50]イメージ選択範囲チェック処理失敗"), ex)
        End Try
    End Sub

    '--------------------------------------------------------------------
    '   機能:カウンタ削除
    '   引数:sender: イベント発生インスタンス; e: 発生イベント
    '   戻値:なし
    '   機能説明:
    '   備考:
    '--------------------------------------------------------------------
    Private Sub btnCntDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCntDel.Click

        ' This ends up holding the lowest confirmed row index, and that row position is selected
        ' again after deletion.
        Dim intLastSelect As Integer    '最後の選択カウンタ位置
        Dim blnSelect() As Boolean      '削除対象

        blnSelect = Nothing

        Try
            intLastSelect = -1

            ' There is one flag per row. With an empty list this becomes an empty array, and the
            ' loops below do nothing.
            ReDim blnSelect(lstCounter.Items.Count - 1)

            '選択カウンタ検索
            For intIndex As Integer = 0 To lstCounter.Items.Count - 1
                blnSelect(intIndex) = False
                If lstCounter.Items(intIndex).Selected Then
                    ' Each selected counter is confirmed separately, so answering No keeps only
                    ' that one.
                    If MessageBox.Show(GetMessage("[{0}] を削除してもよろしいですか？", _
                        lstCounter.Items(intIndex).Text), MODULE_NM, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        blnSelect(intIndex) = True
                        If intLastSelect < 0 Then
                            intLastSelect = intIndex
                        End If
                    End If
                End If
            Next intIndex

            ' If nothing was confirmed, nothing is removed and the change flag is left as it was.
            If intLastSelect < 0 Then
                Exit Sub
            End If

            'カウンタ削除処理
            Dim ColItems As List(Of BriviRen.clsCounterInfoItem) = m_objProject.StyleInfo.CounterInfo
            ' Removing from the highest index down keeps the lower flagged indexes valid while
            ' later items shift.
            For intIndex As Integer = blnSelect.Length - 1 To 0 Step -1
                If blnSelect(intIndex) Then
                    ColItems.RemoveAt(intIndex)
                End If
            Next intIndex

            'カウンタ再描画
            DrawCounterList(-1)

            '選択カウンタがまだある場合選択してイベント発生
            If intLastSelect >= 0 And intLastSelect < lstCounter.Items.Count Then
                ' After the rebuild, the row at the first removed position, now the next surviving
                ' counter, is selected. This raises the selection-change handler. If the removed
                ' rows were at the end, no row is selected.
                lstCounter.Items.Item(intLastSelect).Selected = True
            End If

            'イメージ上の選択領域を削除
            SetImgSelectArea(-1)

            'データ変更フラグセット
            m_blnChangeFlag = True

        Catch ex As Exception
            WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L22]カウンタ「削除」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(GetMessage("[JSS_E012016]\nカウンタの削除に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '--------------------------------------------------------------------
    '   機能:カウンタ下に移動
    '   引数:sender: イベント発生インスタンス; e: 発生イベント
    '   戻値:なし
    '   機能説明:
    '   備考:
    '--------------------------------------------------------------------
    Private Sub btnCntDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCntDown.Click

        ' Moves every selected counter down one place. The whole move is refused if the last row
        ' is selected, so every swap below has a row beneath it.
        Dim intNextSelect As Integer              '最後の選択カウンタ位置
        Dim blnSelect() As Boolean              '移動対象

        blnSelect = Nothing

        Try
            intNextSelect = -1

            ReDim blnSelect(lstCounter.Items.Count - 1)

            '選択カウンタ検索
            For intIndex As Integer = 0 To lstCounter.Items.Count - 1
                ' The selection is recorded before any swap, because DrawCounterList rebuilds the
                ' rows afterwards.
                blnSelect(intIndex) = lstCounter.Items(intIndex).Selected
                If lstCounter.Items(intIndex).Selected Then
                    intNextSelect = intIndex
                    ' Leaving here leaves the counters and the change flag untouched.
                    If intNextSelect = lstCounter.Items.Count - 1 Then
                        Exit Sub
                    End If
                End If
            Next intIndex

            If intNextSelect < 0 Then
                Exit Sub
            End If

            'カウンタ移動処理
            Dim ColItems As List(Of BriviRen.clsCounterInfoItem) = m_objProject.StyleInfo.CounterInfo
            ' Swapping from the bottom up lets a block of adjacent selected rows move together.
            ' For example, with [A,B,C,D] and B and C selected, C swaps with D first and then B
            ' with D, giving [A,D,B,C].
            For intIndex As Integer = blnSelect.Length - 1 To 0 Step -1
                If blnSelect(intIndex) Then
                    Dim objTmp As BriviRen.clsCounterInfoItem
                    objTmp = ColItems.Item(intIndex)
                    ColItems.Item(intIndex) = ColItems.Item(intIndex + 1)
                    ColItems.Item(intIndex + 1) = objTmp
                End If
            Next intIndex

            'カウンタ再描画
            DrawCounterList(-1)

            '移動したカウンタを選択してイベント発生
            For intIndex As Integer = blnSelect.Length - 2 To 0 Step -1
                ' The loop starts at Length-2 because the last row can never be flagged here. Each
                ' moved counter's new row, one lower, is selected again.
                If blnSelect(intIndex) Then
                    lstCounter.Items.Item(intIndex + 1).Selected = True
                End If
            Next intIndex

            'イメージ上の選択領域を削除
            SetImgSelectArea(-1)

            'データ変更フラグセット
            m_blnChangeFlag = True

        Catch ex As Exception
            WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L23]カウンタ「下に移動」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(GetMessage("[JSS_E012017]\nカウンタの移動に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '--------------------------------------------------------------------
    '   機能:カウンタ上に移動
    '   引数:sender: イベント発生インスタンス; e: 発生イベント
    '   戻値:なし
    '   機能説明:
    '   備考:
    '--------------------------------------------------------------------
    Private Sub btnCntUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCntUp.Click

        ' This mirrors the move-down handler. The move is refused when row 0 is selected, so every
        ' swap has a row above it.
        Dim intNextSelect As Integer              'リストアップカウンタ位置
        Dim blnSelect() As Boolean              '移動対象

        blnSelect = Nothing

        Try
            intNextSelect = -1

            ReDim blnSelect(lstCounter.Items.Count - 1)

            '選択カウンタ検索
            For intIndex As Integer = 0 To lstCounter.Items.Count - 1
                blnSelect(intIndex) = lstCounter.Items(intIndex).Selected
                If lstCounter.Items(intIndex).Selected Then
                    intNextSelect = intIndex
                    If intNextSelect = 0 Then
                        Exit Sub
                    End If
                End If
            Next intIndex

            If intNextSelect < 0 Then
                Exit Sub
            End If

            'カウンタ移動処理
            Dim ColItems As List(Of BriviRen.clsCounterInfoItem) = m_objProject.StyleInfo.CounterInfo
            ' Swapping from the top down moves a block of adjacent selected rows together. For
            ' example, [A,B,C,D] with B and C selected becomes [B,A,C,D] and then [B,C,A,D].
            For intIndex As Integer = 1 To blnSelect.Length - 1
                If blnSelect(intIndex) Then
                    Dim objTmp As BriviRen.clsCounterInfoItem
                    objTmp = ColItems.Item(intIndex)
                    ColItems.Item(intIndex) = ColItems.Item(intIndex - 1)
                    ColItems.Item(intIndex - 1) = objTmp
                End If
            Next intIndex

            'カウンタ再描画
            DrawCounterList(-1)

            '移動したカウンタを選択してイベント発生
            For intIndex As Integer = blnSelect.Length - 1 To 0 Step -1
                ' Index 0 is never flagged here, because selecting row 0 exited earlier, so
                ' intIndex - 1 stays in range.
                If blnSelect(intIndex) Then
                    lstCounter.Items.Item(intIndex - 1).Selected = True
                End If
            Next intIndex

            'イメージ上の選択領域を削除
            SetImgSelectArea(-1)

            'データ変更フラグセット
            m_blnChangeFlag = True

        Catch ex As Exception
            WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L24]カウンタ「上に移動」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(GetMessage("[JSS_E012018]\nカウンタの移動に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '--------------------------------------------------------------------
    '   機能:一覧ダブルクリックイベント
    '   引数:sender: イベント発生インスタンス; e: 発生イベント
    '   戻値:なし
    '   機能説明:
    '   備考:
    '--------------------------------------------------------------------
    Private Sub lstCounter_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCounter.DoubleClick
        ' This does the same as the Edit button, but it gives no warning when nothing is selected,
        ' and it redraws before the area check.
        Try
            Dim intSelectIndex As Integer
            Dim intIndex As Integer

            intSelectIndex = -1
            For intIndex = 0 To lstCounter.Items.Count - 1
                If lstCounter.Items(intIndex).Selected Then
                    intSelectIndex = intIndex
                    Exit For
                End If
            Next intIndex

            If intSelectIndex < 0 Then
                Exit Sub
            End If

            Dim objDialog As New dlgCounter
            objDialog.CounterList = m_objProject.StyleInfo.CounterInfo
            ' After Exit For, intIndex still holds the selected row, so here it equals
            ' intSelectIndex.
            objDialog.SelectIndex = intIndex
            objDialog.MonitorMode = False
            If objDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                'カウンタデータ取得
                m_objProject.StyleInfo.CounterInfo = objDialog.CounterList
                If objDialog.ChangeFlag Then
                    '選択カウンタ再描画
                    DrawCounterList(intIndex)
                    'カウンタ選択範囲チェック
                    CheckSelectArea(intIndex)
                    'イメージ上の選択領域を削除
                    SetImgSelectArea(-1)
                    'プロジェクトデータ変更フラグ
                    m_blnChangeFlag = True
                End If
            End If

        Catch ex As Exception
            WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L25]カウンタ一覧ダブルクリックイベント処理失敗"), ex))
            MessageBox.Show(GetMessage("[JSS_E012019]\nカウンタの編集に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    '--------------------------------------------------------------------
    '   機能:一覧選択変更イベント
    '   引数:sender: イベント発生インスタンス; e: 発生イベント
    '   戻値:なし
    '   機能説明:
    '   備考:
    '--------------------------------------------------------------------
    Private Sub lstCounter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCounter.SelectedIndexChanged
        ' Copies the list selection into ctlImage's per-counter flags and shows one selected
        ' counter's base and source rectangles in the status bar.
        Try

            '一覧作成時セットイベントキャンセル
            If m_blnCounterEventCancel Then
                ' The existing comment ties this flag to building the list. While it is set,
                ' ctlImage and the status bar keep their current state.
                Exit Sub
            End If

            ' DrawFlag is cleared while the per-counter flags are written one by one. The Finally
            ' block sets it back to True, even on error.
            ctlImage.DrawFlag = False

            Dim intSelectIndex As Integer

            intSelectIndex = -1
            For intIndex As Integer = 0 To lstCounter.Items.Count - 1
                If lstCounter.Items(intIndex).Selected Then
                    ' ctlImage's default indexer takes the counter index. When several rows are
                    ' selected, intSelectIndex ends as the last selected row.
                    ctlImage(intIndex) = True
                    intSelectIndex = intIndex
                Else
                    ctlImage(intIndex) = False
                End If
            Next intIndex

            ' With nothing selected, the status bar keeps its previous text.
            If intSelectIndex >= 0 Then
                'ステータスバーに座標表示
                With m_objProject.StyleInfo.CounterInfo(intSelectIndex)
                    ' Shows left, top, width and height. For example, the first counter added to
                    ' an empty project shows "Base:(10 × 10) - (50 × 30)".
                    lblStsBaseArea.Text = String.Format("Base:({0} × {1}) - ({2} × {3})", .ClipBaseRect.Left, .ClipBaseRect.Top, .ClipBaseRect.Width, .ClipBaseRect.Height)
                    lblStsSourceArea.Text = String.Format("Source:({0} × {1}) - ({2} × {3})", .ClipSourceRect.Left, .ClipSourceRect.Top, .ClipSourceRect.Width, .ClipSourceRect.Height)
                End With
            End If

            ctlImage.DrawFlag = False

        Catch ex As Exception
            ' Errors are logged and shown to the user rather than passed back up.
            WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L26]カウンタ一覧選択変更イベント処理失敗"), ex))
            MessageBox.Show(GetMessage("[JSS_E012020]\nカウンタ一覧選択の選択に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' This runs on success, on error and after the early Exit Sub, so ctlImage's DrawFlag
            ' is True whenever this handler finishes.
            If Not ctlImage.DrawFlag Then
                ctlImage.DrawFlag = True
            End If
        End Try
    End Sub

#End Region

End Class
End Namespace
