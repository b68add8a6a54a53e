' Handles the main form's menu commands, the in-place combo box that edits a counter row's
' image-group cell, a geometry check of how two point-list selection areas relate, and loading and
' saving an XML settings file kept beside the executable. Project menu handlers pass the work to
' ReadProject, SaveProject, SaveAsProject and CreateStyleFile. They catch every exception
' themselves, log it and show a message box, so no failure leaves the event. The combo's edit
' state lives in m_objlvItem and m_objlvCounter, which lstCounter_MouseUp sets. The Leave and
' SelectedValueChanged handlers then write the chosen index back and hide the combo. OverlapCheck
' builds its answer from a triangle-fan point-in-polygon test (PosIncludePoly, PosIncludeTriEx,
' intersectM) and a segment-crossing test (intersectionEX).
Option Explicit On
Imports BriviRen
Imports System.IO
Imports System.Xml.Serialization

Namespace CyroTor
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' 管理データ

    '設定項目クラス

    ' リストビュー操作用データ

#Region "イベント処理"
    ''' <summary>
    ''' メニュー「開く」ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub mnuOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpen.Click

        ' Failures in the dialog or in ReadProject are logged and reported with a message box
        ' instead of being rethrown.
        Try
            '---------------------------------------------------------------------------
            '処理概要：プロジェクトの読み込みを行う
            '---------------------------------------------------------------------------
            Dim objDlgResult As DialogResult

            ' ファイルオープンダイアログで指定ファイルの取得
            With dlgOpen
                .Filter = "JsStyleProject(*.jsp)|*.jsp|全て(*.*)|*.*"
                ' The current project path is offered as the default selection, so reopening the
                ' same file takes one click.
                .FileName = m_strProjectFileName
                .Multiselect = False
                objDlgResult = .ShowDialog()
            End With

            ' Cancelling or closing the dialog leaves the loaded project untouched.
            If objDlgResult <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            ReadProject(dlgOpen.FileName)

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E012L31]メニュー「開く」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSS_E012025]\nプロジェクトのオープンに失敗しました。"), _
                            MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' メニュー「保存」ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSave.Click

        ' A project that has never been saved has no file name, so it is routed to SaveAsProject
        ' to ask for one; otherwise the known file is overwritten in place.
        Try
            '---------------------------------------------------------------------------
            '処理概要：プロジェクトの保存を行う
            '---------------------------------------------------------------------------
            ' ファイル名が設定済
            If m_strProjectFileName <> "" Then
                ' 設定ファイルで上書き
                SaveProject(m_strProjectFileName)
            Else
                ' 未設定
                SaveAsProject()
            End If

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E012L32]メニュー「保存」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSS_E012026]\nプロジェクトの保存に失敗しました。"), _
                            MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' メニュー「名前を付けて保存」ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub mnuSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSaveAs.Click

        Try
            '---------------------------------------------------------------------------
            '処理概要：プロジェクトの名前を付けて保存を行う
            '---------------------------------------------------------------------------
            SaveAsProject()

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E012L33]メニュー「名前を付けて保存」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSS_E012027]\nプロジェクトの名前を付けて保存に失敗しました。"), _
                            MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' メニュー「スタイルファイル作成」ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub mnuStyleOutput_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStyleOutput.Click

        ' Any failure in CreateStyleFile is logged and shown here, not passed on.
        Try
            '---------------------------------------------------------------------------
            '処理概要：スタイルファイルの保存を行う
            '---------------------------------------------------------------------------
            CreateStyleFile()

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E012L37]メニュー「スタイルファイル作成」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSS_E012029]\nスタイルファイルの保存に失敗しました。"), _
                            MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' メニュー「バージョン情報」ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub mnuVersion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuVersion.Click

        'ダイアログオブジェクトの表示
        My.Forms.VersionInfo.ShowDialog()

    End Sub

    ''' <summary>
    ''' メニュー「閉じる」ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuClose.Click

        ' Close goes through the form's normal closing path, the same one the title-bar close
        ' button uses.
        Me.Close()

    End Sub

    ''' <summary>
    ''' メニュー「ヘルプ」ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub mnuHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHelp.Click

        Try
            '---------------------------------------------------------------------------
            '処理概要：ヘルプファイルの表示を行う
            '---------------------------------------------------------------------------
            MessageBox.Show("ただいま作成中です。もうしばらくお待ちください。")

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E012L39]メニュー「ヘルプ」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSS_E012031]\nヘルプファイルの表示に失敗しました。"), _
                            MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' オプションメニュー選択(クリックのみ）
    ''' </summary>
    Private Sub mnuOption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOption.Click
        Try
            ' A fresh dialog is built on each use and is given the current settings object.
            Dim dlgSetting As New dlgSetting()

            ' Settings are taken back and written to disk only when the user confirms with OK and
            ' the dialog reports a change. Cancel, or OK with nothing changed, writes nothing. A
            ' write failure comes back from writeSettingFile as an ApplicationException and is
            ' reported by the Catch below.
            dlgSetting.Settings = m_objSettings
            If dlgSetting.ShowDialog = Windows.Forms.DialogResult.OK AndAlso dlgSetting.ChangeFlag Then
                '設定値を取得
                m_objSettings = dlgSetting.Settings
                'ファイルの出力
                writeSettingFile()

            End If

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E012L59]メニュー「オプション」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSS_E012044]\nオプションの設定処理に失敗しました。"), _
                        MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' コンボボックスのキープレスイベント
    ''' </summary>
    Private Sub cboListViewCombo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboListViewCombo.KeyPress

        ' Both keys hide the combo while it still has focus. When cboListViewCombo_Leave then
        ' runs, its visibility check returns early, so neither key commits through that handler.
        Select Case e.KeyChar

            ' Escape puts back the cell's stored text, discarding anything typed, before hiding.
            Case ChrW(Keys.Escape)
                ' [ESC]
                cboListViewCombo.Text = m_objlvItem.SubItems(COL_IMG_GROUP).Text
                cboListViewCombo.Visible = False

            Case ChrW(Keys.Enter)
                ' [Enter]
                cboListViewCombo.Visible = False

        End Select

    End Sub

    ''' <summary>
    ''' イメージリスト設定コンボボックスのフォーカス喪失イベント処理
    ''' </summary>
    Private Sub cboListViewCombo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboListViewCombo.Leave
        Try
            ' Returns while the combo is hidden, meaning the value was already committed or
            ' cancelled by a key, and while m_blnProjectLoad is set, so combo changes made during
            ' loading do not mark the project as changed.
            If Not cboListViewCombo.Visible Or m_blnProjectLoad Then
                Exit Sub
            End If

            ' The cell text is updated even when the index is unchanged, so typed text that
            ' matches the current group still shows in the list.
            m_objlvItem.SubItems(COL_IMG_GROUP).Text = cboListViewCombo.Text

            ' The group id stored is the combo's item position, so the combo's item order must
            ' match the group ids, with position 0 as the no-group entry.
            If m_objlvCounter.ImageGroupId <> cboListViewCombo.SelectedIndex Then
                m_blnChangeFlag = True
                m_objlvCounter.ImageGroupId = cboListViewCombo.SelectedIndex
                ' イメージグループなしの場合、初期化
                If m_objlvCounter.ImageGroupId = 0 Then
                    ' Going back to no group restores the clip rectangle and points to their base
                    ' values, discarding any clip the group had set.
                    m_objlvCounter.ClipSourceRect = m_objlvCounter.ClipBaseRect
                    m_objlvCounter.ClipSourcePoints = m_objlvCounter.ClipBasePoints
                End If
                ' SetImgSelectArea(-1) runs only when the group really changed.
                SetImgSelectArea(-1)
            End If

            ' Hiding after the commit makes a following selection change or Leave return early, so
            ' the value is not written twice.
            cboListViewCombo.Visible = False

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E012L56]イメージグループ設定処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSS_E012041]\nイメージグループの設定処理に失敗しました。"), _
                        MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Same commit rule as cboListViewCombo_Leave, applied as soon as an item is picked. Because it
    ''' hides the combo at the end, the Leave that follows does nothing. Keep the two handlers
    ''' identical when changing the rule.
    ''' </summary>
    Private Sub cboListViewCombo_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboListViewCombo.SelectedValueChanged
        Try
            If Not cboListViewCombo.Visible Or m_blnProjectLoad Then
                Exit Sub
            End If

            m_objlvItem.SubItems(COL_IMG_GROUP).Text = cboListViewCombo.Text

            If m_objlvCounter.ImageGroupId <> cboListViewCombo.SelectedIndex Then
                m_blnChangeFlag = True
                m_objlvCounter.ImageGroupId = cboListViewCombo.SelectedIndex
                ' イメージグループなしの場合、初期化
                If m_objlvCounter.ImageGroupId = 0 Then
                    m_objlvCounter.ClipSourceRect = m_objlvCounter.ClipBaseRect
                    m_objlvCounter.ClipSourcePoints = m_objlvCounter.ClipBasePoints
                End If
                SetImgSelectArea(-1)
            End If

            cboListViewCombo.Visible = False

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E012L56]イメージグループ設定処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSS_E012041]\nイメージグループの設定処理に失敗しました。"), _
                        MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' イメージリスト設定用コンボボックス表示
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub lstCounter_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lstCounter.MouseUp

        ' objRect starts as the cell's bounds in list-view client coordinates and ends as the
        ' combo's bounds in the coordinates of the list's parent.
        Dim objRect As Rectangle

        Try
            '---------------------------------------------------------------------------
            '処理概要：選択されたインデックスのコンボボックスを設定する
            '---------------------------------------------------------------------------
            ' 選択されていない場合
            If lstCounter.SelectedItems.Count <> 1 Then
                ' With no row or several rows selected, no combo is shown.
                Exit Sub
            End If

            ' 選択されたアイテムをインスタンスに設定
            m_objlvItem = lstCounter.GetItemAt(e.X, e.Y)

            ' A click on empty space below the last row hits no item.
            If m_objlvItem Is Nothing Then
                Exit Sub
            End If

            ' 対象アイテムの矩形領域を取得
            objRect = m_objlvItem.SubItems(COL_IMG_GROUP).Bounds

            ' Only a click inside the image group column opens the box.
            If objRect.Left <= e.X And e.X <= objRect.Left + objRect.Width Then
                ' 選択されたイメージリストグループ設定部分が選択された場合

                If objRect.Left + lstCounter.Columns(COL_IMG_GROUP).Width < 0 Then
                    ' The whole column is scrolled off to the left, e.g. Left -200 with width 120
                    ' ends at -80, so there is nothing visible to cover.
                    Exit Sub
                End If

                ' コンボボックスのサイズを対象アイテムの矩形に一致させる
                If objRect.Left < 0 Then
                    'リストビューをスクロールして選択した場合
                    If objRect.Left + lstCounter.Columns(COL_IMG_GROUP).Width > lstCounter.Width Then
                        '右端まで考慮
                        objRect.Width = lstCounter.Width
                        ' The column overflows the visible area on both sides, so the combo spans
                        ' the whole list width from its left edge.
                        objRect.X = 0
                    Else
                        ' A column partly scrolled off is covered only for its visible part, from
                        ' the list's left edge: width 120 with Left -30 gives 90.
                        objRect.Width = lstCounter.Columns(COL_IMG_GROUP).Width + objRect.Left
                        objRect.X = 0
                    End If
                Else
                    ' The column starts on screen. If it is wider than the list, the width is
                    ' clamped to the list width and X keeps the cell's own Left.
                    If lstCounter.Columns(COL_IMG_GROUP).Width > lstCounter.Width Then
                        '右端まで考慮
                        objRect.Width = lstCounter.Width
                    Else
                        objRect.Width = lstCounter.Columns(COL_IMG_GROUP).Width
                        objRect.X = objRect.Left + 2  '何故か右にずれるので調整
                    End If
                End If
                ' Adding the list's Top and Left turns client coordinates into parent coordinates,
                ' e.g. a cell Y of 40 in a list at Top 100 places the combo at 140. This lines up
                ' only because the combo shares the list's parent.
                objRect.Y = objRect.Y + lstCounter.Top
                objRect.X = objRect.X + lstCounter.Left
                cboListViewCombo.Bounds = objRect
                ' Text is set before the combo is made visible, so any selection change this
                ' triggers is ignored by cboListViewCombo_SelectedValueChanged's visibility check.
                cboListViewCombo.Text = m_objlvItem.SubItems(COL_IMG_GROUP).Text
                ' コンボボックスを表示する
                cboListViewCombo.Visible = True
                cboListViewCombo.BringToFront()
                ' Focusing the combo means a later click elsewhere raises its Leave event, which
                ' commits the value.
                cboListViewCombo.Focus()

                ' The first selected row's index picks the CounterInfo entry at the same position,
                ' so list rows and m_objProject.StyleInfo.CounterInfo must stay in the same order.
                For nIdx As Integer = 0 To lstCounter.Items.Count - 1
                    If lstCounter.Items(nIdx).Selected Then
                        m_objlvCounter = m_objProject.StyleInfo.CounterInfo(nIdx)
                        Exit For
                    End If
                Next

            End If

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E012L45]イメージグループ設定コンボボックス表示処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSS_E012034]\nイメージリストグループの削除に失敗しました。"), _
                            MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

#Region "形態チェック関数"
    ''' <summary>
    ''' 選択範囲の包含関係の形態チェックを行う
    ''' </summary>
    ''' <param name="objPoints1">選択範囲1</param>
    ''' <param name="objPoints2">選択範囲2</param>
    ''' <returns>形態状態</returns>
    Private Function OverlapCheck(ByVal objPoints1 As List(Of Point), ByVal objPoints2 As List(Of Point)) As clsCounterInfoItem.OverlapType

        ' Returns Overlap when a vertex of area 1 lies in area 2 or any two edges cross. Returns
        ' Include when no vertex of area 1 is in area 2 but every vertex of area 2 is in area 1.
        ' Otherwise returns None.
        Dim eRetOverlap As clsCounterInfoItem.OverlapType = clsCounterInfoItem.OverlapType.None

        Try
            ' どちらかの選択範囲が3点未満の場合
            If 3 > objPoints1.Count Or 3 > objPoints2.Count Then
                ' Fewer than three points enclose no area, so the result is None.
                Return eRetOverlap
            End If

            ' 重なり判定を行う
            eRetOverlap = clsCounterInfoItem.OverlapType.None
            '1つ目判定
            For Each objPoint As Point In objPoints1
                ' Boundary points count as inside, so a shared vertex or a vertex lying on an edge
                ' already gives Overlap.
                If PosIncludePoly(objPoints2.ToArray(), objPoint) = True Then
                    eRetOverlap = clsCounterInfoItem.OverlapType.Overlap
                    Exit For
                End If
            Next

            ' 重なっていない場合
            If eRetOverlap = clsCounterInfoItem.OverlapType.None Then
                '包含チェックを行う
                eRetOverlap = clsCounterInfoItem.OverlapType.Include

                ' One vertex of area 2 outside area 1 is enough to turn Include back into None.
                For Each objPoint As Point In objPoints2
                    If PosIncludePoly(objPoints1.ToArray(), objPoint) = False Then
                        eRetOverlap = clsCounterInfoItem.OverlapType.None
                        Exit For
                    End If
                Next

            End If


            ' Vertex tests miss shapes that cross with no vertex inside the other, such as two
            ' thin rectangles forming a plus sign, so every pair of edges is tested as well.
            If eRetOverlap = clsCounterInfoItem.OverlapType.None Then
                ' Starting nBack at the last index makes the first edge the closing one, from the
                ' last point to point 0; each later edge then runs from point i-1 to point i.
                Dim nBack As Integer = objPoints1.Count - 1
                For nIdx1 As Integer = 0 To objPoints1.Count - 1
                    ' Reset on every outer pass so area 2's edges are also walked from its closing
                    ' edge.
                    Dim nBack2 As Integer = objPoints2.Count - 1

                    For nIdx2 As Integer = 0 To objPoints2.Count - 1

                        If intersectionEX(objPoints1(nBack), objPoints1(nIdx1), _
                                          objPoints2(nBack2), objPoints2(nIdx2)) Then
                            eRetOverlap = clsCounterInfoItem.OverlapType.Overlap
                            Return eRetOverlap
                        End If

                        nBack2 = nIdx2
                    Next

                    nBack = nIdx1
                Next
            End If

            Return eRetOverlap

        Catch ex As Exception
            ' Errors are wrapped and rethrown, leaving reporting to the caller.
            Throw New ApplicationException(clsCommon.GetMessage("[JSS_E012L52]イメージ選択範囲重なりチェック処理失敗"), ex)
        End Try

    End Function

    ''' <summary>
    ''' 1点が多角形領域に含まれるか判定
    ''' </summary>
    ''' <returns>True:含まれる、False：含まれない</returns>
    Private Function PosIncludePoly(ByVal ppos As Point(), ByVal xp As Point) As Boolean

        Dim sUbound As Long
        Dim sIdx As Long

        ' For n points, sUbound is n-2 and the polygon is split into n-2 triangles fanned from
        ' vertex 0, e.g. 4 points give (0,1,2) and (0,2,3). With fewer than 3 points the loop
        ' never runs and the result is False.
        sUbound = ppos.Length - 2
        For sIdx = 0 To sUbound - 1
            If PosIncludeTriEx(ppos(0), ppos(sIdx + 1), ppos(sIdx + 2), xp) Then
                Return True
            End If
        Next sIdx

        Return False
    End Function

    ''' <summary>
    ''' 指定点が、三角形領域の中にあるか否か [正確版]
    ''' </summary>
    ''' <param name="tp1">頂点１</param>
    ''' <param name="tp2">頂点２</param>
    ''' <param name="tp3">頂点３</param>
    ''' <param name="xp">対象の点</param>
    ''' <returns>True:中またはライン上にある／False:範囲外にある。</returns>
    Private Function PosIncludeTriEx(ByVal tp1 As Point, ByVal tp2 As Point, ByVal tp3 As Point, _
                                                                                ByVal xp As Point) As Boolean
        '点対象の補正値
        Dim l1 As Double
        Dim l2 As Double
        Dim l3 As Double

        ' 三点が直線状にならんでいる？
        If (tp1.X - tp3.X) * (tp1.Y - tp2.Y) = (tp1.X - tp2.X) * (tp1.Y - tp3.Y) Then
            ' A zero-area triangle, where the cross-product test finds the three points collinear,
            ' contains no point.
            Return False
        End If

        ' The point is inside when, for each edge, it lies on the same side as the opposite
        ' vertex. E.g. with triangle (0,0),(10,0),(0,10) and point (2,2), edge (0,0)-(10,0) gives
        ' -20 for the point and -100 for (0,10), product 2000, which passes.
        l1 = intersectM(tp1, tp2, xp, tp3)
        ' 指定された座標が、その線分の、一方の頭の外側にある
        If l1 < 0.0 Then
            Return False
        End If

        l2 = intersectM(tp1, tp3, xp, tp2)
        If l2 < 0.0 Then
            Return False
        End If

        l3 = intersectM(tp2, tp3, xp, tp1)
        If l3 < 0.0 Then
            Return False
        End If

        ' Zero results pass the checks above, so a point on an edge or a vertex counts as inside.
        Return True

    End Function

    ''' <summary>
    ''' PosIncludeTriEx の補助関数
    ''' </summary>
    ''' <param name="p1">直線１の端点１</param>
    ''' <param name="p2">直線１の端点２</param>
    ''' <param name="p3">直線２の端点１</param>
    ''' <param name="p4">直線２の端点２</param>
    Private Function intersectM(ByVal p1 As Point, ByVal p2 As Point, _
                                ByVal p3 As Point, ByVal p4 As Point) As Double

        ' Each factor is a cross product whose sign tells which side of line p1-p2 p3 or p4 lies
        ' on. The product is positive for the same side, zero when one is on the line, and
        ' negative for opposite sides. Each factor is computed as Integer, and only the product is
        ' formed in Double.
        Return CDbl((p1.X - p2.X) * (p3.Y - p1.Y) + (p1.Y - p2.Y) * (p1.X - p3.X)) * _
                  CDbl((p1.X - p2.X) * (p4.Y - p1.Y) + (p1.Y - p2.Y) * (p1.X - p4.X))

    End Function

    '線分(xa1,ya1)-(xa2,ya2)と線分(xb1,yb1)-(xb2,yb2)は交わっているか
    ' [ 改良版 ]
    Private Function intersectionEX(ByVal p1 As Point, ByVal p2 As Point, _
                                    ByVal p3 As Point, ByVal p4 As Point) As Boolean

        ' Bounding-box rejection on X: if both ends of segment 2 lie beyond the same end of
        ' segment 1's X range, the segments cannot meet. The two branches handle p1 left or right
        ' of p2.
        If p1.X < p2.X Then
            If (p2.X < p3.X And p2.X < p4.X) Or (p1.X > p3.X And p1.X > p4.X) Then
                Return False
            End If
        Else
            If (p1.X < p3.X And p1.X < p4.X) Or (p2.X > p3.X And p2.X > p4.X) Then
                Return False
            End If
        End If
        ' The same rejection on Y.
        If p1.Y < p2.Y Then
            If (p2.Y < p3.Y And p2.Y < p4.Y) Or (p1.Y > p3.Y And p1.Y > p4.Y) Then
                Return False
            End If
        Else
            If (p1.Y < p3.Y And p1.Y < p4.Y) Or (p2.Y > p3.Y And p2.Y > p4.Y) Then
                Return False
            End If
        End If

        ' If p3 and p4 lie strictly on the same side of line p1-p2, there is no crossing. An
        ' endpoint exactly on the line gives zero and passes.
        If ((p1.X - p2.X) * (p3.Y - p1.Y) + (p1.Y - p2.Y) * (p1.X - p3.X)) * _
          ((p1.X - p2.X) * (p4.Y - p1.Y) + (p1.Y - p2.Y) * (p1.X - p4.X)) > 0.0 Then
            Return False
        End If

        ' The symmetric test: p1 and p2 against line p3-p4.
        If ((p3.X - p4.X) * (p1.Y - p3.Y) + (p3.Y - p4.Y) * (p3.X - p1.X)) * _
              ((p3.X - p4.X) * (p2.Y - p3.Y) + (p3.Y - p4.Y) * (p3.X - p2.X)) > 0.0 Then
            Return False
        End If

        ' Segments that only touch at an endpoint, or that lie collinear and overlap after the box
        ' test, count as intersecting.
        Return True
    End Function
#End Region

    ''' <summary>
    ''' 設定ファイルの読み込み処理
    ''' </summary>
    Private Sub readSettingsFile()
        Dim strFilePath As String = ""
        Try
            ' The settings file is looked up in the application's startup folder, the same place
            ' writeSettingFile stores it.
            strFilePath = System.IO.Path.Combine(Application.StartupPath, SETTING_FILE)
            ' A missing file yields default settings; read or parse errors are only logged, and
            ' give default settings too.
            If File.Exists(strFilePath) Then

                Dim serializer As New XmlSerializer(GetType(clsSetting))
                ' The file is opened read-only, and Using closes it even when Deserialize throws.
                Using fstr As New FileStream(strFilePath, FileMode.Open, FileAccess.Read)

                    ' 読み込んだデータを逆シリアル化し、設定項目に代入します
                    m_objSettings = CType(serializer.Deserialize(fstr), clsSetting)

                End Using

            Else
                m_objSettings = New clsSetting()
            End If

        Catch ex As Exception
            ' The path is logged so the failing file can be identified.
            clsLogWriter.WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E012L60]設定ファイル読込処理失敗　ファイル名[{0}]", strFilePath), ex))
            m_objSettings = New clsSetting()
        End Try

    End Sub

    ''' <summary>
    ''' 設定ファイルの書き込み処理
    ''' </summary>
    Private Sub writeSettingFile()
        Dim strFilePath As String = ""
        Try
            ' Uses the same location as readSettingsFile, so saved options are what the next start
            ' reads. FileMode.Create empties any existing file before writing.
            strFilePath = System.IO.Path.Combine(Application.StartupPath, SETTING_FILE)
            ' XmlSerializerオブジェクトを作成します
            Dim serializer As New XmlSerializer(GetType(clsSetting))
            ' 書き込むファイルが既に存在している場合は、上書きする
            Using fstr As New FileStream(strFilePath, FileMode.Create, FileAccess.Write)
                'シリアル化し、XMLファイルに保存します
                serializer.Serialize(fstr, m_objSettings)
                'ファイルを閉じます
            End Using

        Catch ex As Exception
            ' The option handler logs it and tells the user.
            Throw New ApplicationException(clsCommon.GetMessage("[JSS_E012L61]設定ファイル書込処理失敗　ファイル名[{0}]", strFilePath), ex)

        End Try

    End Sub

End Class
End Namespace
