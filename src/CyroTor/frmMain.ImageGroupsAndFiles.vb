' Lets the user edit the current image group's file list, add and delete image groups, switch the
' selection and point-edit tools, keep the counter list in step with the image selector, and
' create, save, open and export projects. The list view lstImage is the working copy of one
' group's images. SetProjectForImageGroup copies it back into m_objProject, so group switches,
' saves and style export call it first. m_blnProjectLoad is raised while combo boxes are refilled
' or a project is replaced, so cboImgGroup_SelectedIndexChanged returns early instead of writing
' the list into a group. m_blnChangeFlag marks unsaved edits and is checked before a new or opened
' project replaces the current one.
Imports BriviRen
Imports System.IO

Namespace CyroTor
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '===============================================
    'クラス変数
    '===============================================

#Region "イメージ選択"

    ''' <summary>
    ''' キーダウンイベント
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub lstImage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles lstImage.KeyDown

        Try
            ' Only the Delete key is handled; any other key leaves the list untouched.
            If (e.KeyCode = Keys.Delete) Then
                Dim intSelectIndex As Integer = -1
                ' Walks from the last item down so RemoveAt never shifts an item that has not been
                ' visited yet; a forward loop would skip the item after each removal.
                For ii As Integer = lstImage.Items.Count - 1 To 0 Step -1
                    If (lstImage.Items(ii).Selected) Then
                        ' The first selected item met on this backward walk has the highest
                        ' selected index, and it is kept so a selection can be restored after the
                        ' removal.
                        If (intSelectIndex < 0) Then
                            intSelectIndex = ii
                        End If
                        lstImage.Items.RemoveAt((ii))
                        ' Only the list view changes here; the project's image group is rebuilt
                        ' from it later by SetProjectForImageGroup.
                        m_blnChangeFlag = True
                    End If
                Next
                '------------------------------------------------
                'インデックスの振り直し
                '------------------------------------------------
                For ii As Integer = 0 To lstImage.Items.Count - 1
                    ' The item text is its position, and SetProjectForImageGroup takes each image
                    ' ID from the list position. Renumbering keeps the shown number equal to the
                    ' stored ID.
                    lstImage.Items(ii).Text = CStr(ii)
                Next
                '------------------------------------------------
                '選択状態の復元
                '------------------------------------------------
                If (intSelectIndex >= 0 And intSelectIndex < lstImage.Items.Count) Then
                    ' Selects whichever item slid into the highest removed slot. Example: with
                    ' five items and only index 1 selected, four remain and the former item 2, now
                    ' at index 1, is selected; with 1 and 3 selected, three remain, index 3 is out
                    ' of range, and nothing is selected.
                    lstImage.Items(intSelectIndex).Selected = True
                End If
            End If

        Catch ex As Exception
            ' As a UI event handler, it logs and shows the error here rather than passing it on.
            clsLogWriter.WriteExceptionLog( _
                        New System.ApplicationException( _
                                        clsCommon.GetMessage("[JSS_E012L46]イメージ一覧キーダウンイベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSS_E012036]\nイメージ一覧キーイベント処理に失敗しました。"), _
                                MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' プロジェクト情報(指定のイメージグループ)設定処理
    ''' </summary>
    Public Sub SetProjectForImageGroup(ByVal intGroupIndex As Integer)
        Try
            'プロジェクトクリア
            m_objProject.ImageGroup(intGroupIndex).ImageList.Clear()
            ' The group's project list was emptied above and is rebuilt in list order, so the
            ' project holds exactly what lstImage shows; an empty list view leaves the group
            ' empty.
            For ii As Integer = 0 To lstImage.Items.Count - 1
                Dim objImg As New clsImageListItem
                objImg.ID = ii
                ' Each row must carry the name in SubItems(1) and the path in SubItems(2); a row
                ' with fewer sub-items throws and is reported through the wrapping exception
                ' below.
                objImg.ImageName = lstImage.Items(ii).SubItems(1).Text
                objImg.FilePath = lstImage.Items(ii).SubItems(2).Text
                m_objProject.ImageGroup(intGroupIndex).ImageList.Add(objImg)
            Next
            ' Only the first group can clear the image size: when group 0 has no images, ImageSize
            ' becomes 0 by 0, while an empty later group leaves it as it is. CreateStyleFile sets
            ' it again from group 0's first image.
            If (intGroupIndex = 0 And lstImage.Items.Count = 0) Then
                m_objProject.StyleInfo.ImageSize = New Size(0, 0)
            End If

        Catch ex As Exception
            ' Failures are wrapped and rethrown, so the calling handler or file routine decides
            ' how to log and report them.
            Throw New System.ApplicationException( _
                            clsCommon.GetMessage("[JSS_E012L40]イメージグループ情報プロジェクト設定処理失敗"), ex)
        End Try
    End Sub

    ''' <summary>
    ''' イメージグループコンボボックスSelectedIndexChangedイベント処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub cboImgGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles cboImgGroup.SelectedIndexChanged

        Try
            ' Programmatic changes made while m_blnProjectLoad is set, such as refilling the combo
            ' or selecting index 0 after a load, return here so the list view is not written into
            ' the project.
            If (m_blnProjectLoad) Then Return

            'イメージグループ情報をプロジェクトに設定
            SetProjectForImageGroup(m_intSelectImgGrIndex)
            ' m_intSelectGrId moves only after the outgoing list has been stored above;
            ' DrawImageList then replaces lstImage with the chosen group, so reversing these steps
            ' would lose the unsaved list.
            m_intSelectGrId = cboImgGroup.SelectedIndex
            'イメージ選択範囲をクリア
            SetImgSelectArea(-1)
            'リスト表示
            DrawImageList(cboImgGroup.SelectedIndex)

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog( _
                        New System.ApplicationException( _
                                        clsCommon.GetMessage("[JSS_E012L42]「イメージグループ」リスト選択変更イベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSS_E012031]\nヘルプファイルの表示に失敗しました。"), _
                                MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' イメージグループ「追加」ボタンクリックイベント処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub btnImgGrAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles btnImgGrAdd.Click

        Dim dlgImg As dlgImgGroup
        Dim strGrName As String

        Try
            dlgImg = New dlgImgGroup
            dlgImg.GroupName = "NewGroup"
            ' The group is added only when the dialog returns OK; on cancel, the Finally below
            ' still clears m_blnProjectLoad.
            If (dlgImg.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                ' Set before the combo boxes are cleared and reselected below, so the change
                ' handler returns early and this method does the list store and redraw itself.
                m_blnProjectLoad = True
                strGrName = dlgImg.GroupName
                'イメージグループ追加
                m_objProject.ImageGroup.Add(New clsImageGropuItem(strGrName))
                ' With the change handler suppressed, the list view is flushed into the project
                ' here, before it is redrawn for the new group.
                SetProjectForImageGroup(m_intSelectImgGrIndex)

                '----------------------------------------
                'コンボボックスに登録
                '----------------------------------------
                With cboImgGroup
                    ' Both combo boxes are rebuilt from m_objProject.ImageGroup in the same order,
                    ' so a combo index equals a group index in the project.
                    .Items.Clear()
                    cboListViewCombo.Items.Clear()
                    For Each objImgGr As clsImageGropuItem In m_objProject.ImageGroup
                        .Items.Add(objImgGr.GroupName)
                        cboListViewCombo.Items.Add(objImgGr.GroupName)
                    Next
                    ' The new group was appended, so its index is Count - 1; with two existing
                    ' groups, the new one gets index 2.
                    m_intSelectGrId = m_objProject.ImageGroup.Count - 1
                    cboImgGroup.SelectedIndex = m_intSelectGrId
                End With
                'イメージ選択範囲をクリア
                SetImgSelectArea(-1)
                'リスト表示
                DrawImageList(m_intSelectGrId)

                m_blnChangeFlag = True
            End If

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog( _
                        New System.ApplicationException( _
                                        clsCommon.GetMessage("[JSS_E012L43]イメージグループ「追加」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSS_E012033]\nイメージリストグループの追加に失敗しました。"), _
                                MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Cleared in Finally so an exception or a cancelled dialog cannot leave the change
            ' handler suppressed.
            m_blnProjectLoad = False
        End Try
    End Sub

    ''' <summary>
    ''' イメージグループ「削除」ボタンクリックイベント処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub btnImgGrDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles btnImgGrDel.Click

        Dim intSelIndex As Integer

        Try
            intSelIndex = cboImgGroup.SelectedIndex
            '---------------------------------
            '基本イメージ削除禁止
            '---------------------------------
            If (intSelIndex = 0) Then
                ' Group 0 is refused. It is the group NewProject starts with, and the counter
                ' remapping below moves counters of a deleted group onto it.
                MessageBox.Show(clsCommon.GetMessage("[JSS_W012008]\n{0}は削除できません。", cboImgGroup.Text), _
                                MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            If (MessageBox.Show(clsCommon.GetMessage("{0}を削除してもよろしいですか？", cboImgGroup.Text), _
                                MODULE_NM, MessageBoxButtons.YesNo, MessageBoxIcon.Warning _
                                ) = Windows.Forms.DialogResult.Yes) Then
                ' Suppresses cboImgGroup_SelectedIndexChanged while the combos are refilled and
                ' reselected below.
                m_blnProjectLoad = True
                '-------------------------------------------
                'イメージグループ情報から削除
                '-------------------------------------------
                m_objProject.ImageGroup.RemoveAt(intSelIndex)
                '----------------------------------------
                'コンボボックスに登録
                '----------------------------------------
                cboImgGroup.Items.Clear()
                cboListViewCombo.Items.Clear()
                For Each objImgGr As clsImageGropuItem In m_objProject.ImageGroup
                    cboImgGroup.Items.Add(objImgGr.GroupName)
                    cboListViewCombo.Items.Add(objImgGr.GroupName)
                Next
                '-------------------------------------------------------
                '基本イメージに戻る
                '-------------------------------------------------------
                m_intSelectGrId = 0
                ' Selection falls back to group 0, which cannot be deleted and so still exists
                ' after any delete.
                cboImgGroup.SelectedIndex = m_intSelectGrId

                '-------------------------------------------------------
                'カウンタ情報を初期化(0グループインデックス)
                '-------------------------------------------------------
                For Each objCntRec As clsCounterInfoItem In m_objProject.StyleInfo.CounterInfo
                    ' Counter group IDs must keep pointing at the same groups after the removal.
                    ' Example: deleting group 2 of four moves counters of group 2 to group 0 and
                    ' counters of group 3 to group 2, while groups 0 and 1 keep their IDs.
                    If objCntRec.ImageGroupId = intSelIndex Then
                        objCntRec.ImageGroupId = 0
                        ' A counter moved to the base group gives up its per-group clip and takes
                        ' its base points and rectangle as its source again.
                        objCntRec.ClipSourcePoints = objCntRec.ClipBasePoints
                        objCntRec.ClipSourceRect = objCntRec.ClipBaseRect
                    ElseIf objCntRec.ImageGroupId > intSelIndex Then
                        ' Counters of a later group keep that group, now one index lower.
                        objCntRec.ImageGroupId -= 1
                    End If
                Next
                'イメージ選択範囲をクリア
                SetImgSelectArea(-1)
                'リスト表示
                DrawImageList(0)
                ' Both lists are redrawn for group 0 with no counter chosen; the flag is then
                ' cleared here and again in Finally.
                DrawCounterList(-1)
                m_blnProjectLoad = False
            End If

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog( _
                        New System.ApplicationException( _
                                        clsCommon.GetMessage("[JSS_E012L44]イメージグループ「削除」ボタンクリックイベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSS_E012034]\nイメージリストグループの削除に失敗しました。"), _
                                MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            m_blnProjectLoad = False
        End Try
    End Sub

    ''' <summary>
    ''' 選択モード・四角ボタンCheckedChangedイベント処理
    ''' </summary>
    Private Sub btnImgRect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles btnImgRect.CheckedChanged

        ' The rectangle and polygon buttons mirror each other: each handler sets the other button
        ' to the opposite state, and that assignment raises the other handler in turn.
        btnImgPolygon.Checked = Not btnImgRect.Checked
        If (btnImgRect.Checked) Then
            ctlImage.SelectMode = ctlImgSelect.SelectModeType.Rectangle
        Else
            ' A non-empty ctlImage.Text blocks polygon mode. Unchecking the polygon button here
            ' re-enters its handler, which checks this button again, so after the message the tool
            ' ends up back in rectangle mode.
            If (ctlImage.Text <> "") Then
                MessageBox.Show( _
                      clsCommon.GetMessage( _
                      "テキストタイプの場合は多角形指定はできません。"), MODULE_NM, _
                      MessageBoxButtons.OK, MessageBoxIcon.Information)
                btnImgPolygon.Checked = False
                Return
            End If
            If (ctlImage.SelectMode <> ctlImgSelect.SelectModeType.Polygon) Then
                ctlImage.SelectMode = ctlImgSelect.SelectModeType.Polygon
            End If
        End If
    End Sub

    ''' <summary>
    ''' 選択モード・多角形ボタンCheckedChangedイベント処理
    ''' </summary>
    Private Sub btnImgPolygon_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles btnImgPolygon.CheckedChanged

        btnImgRect.Checked = Not btnImgPolygon.Checked
        If (btnImgPolygon.Checked) Then
            ' Modes are assigned only when they differ, so the nested calls between the two
            ' handlers leave ctlImage unchanged once it is in the right mode.
            If (ctlImage.SelectMode <> ctlImgSelect.SelectModeType.Polygon) Then
                ctlImage.SelectMode = ctlImgSelect.SelectModeType.Polygon
            End If
        Else
            If (ctlImage.SelectMode <> ctlImgSelect.SelectModeType.Rectangle) Then
                ctlImage.SelectMode = ctlImgSelect.SelectModeType.Rectangle
            End If
        End If
    End Sub

    ''' <summary>
    ''' 編集モード・ポイント追加ボタンCheckedChangedイベント処理
    ''' </summary>
    Private Sub btnImgAddPoint_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles btnImgAddPoint.CheckedChanged

        ' Add-point and delete-point are exclusive. Checking one unchecks the other, and that
        ' handler then sees this button checked and leaves the mode alone.
        If (btnImgAddPoint.Checked) Then
            If (btnImgDelPoint.Checked) Then
                btnImgDelPoint.Checked = False
            End If
            ctlImage.EditMode = ctlImgSelect.EditModeType.AddPoint
        Else
            ' With neither point tool checked, the mode falls back by group: group 0 moves single
            ' points, and any other group moves the whole area.
            If Not (btnImgDelPoint.Checked) Then
                '------------------------------------------------
                '単一カウンタ、選択のカウンタはポイント移動
                '------------------------------------------------
                If (m_intSelectGrId = 0) Then
                    ctlImage.EditMode = ctlImgSelect.EditModeType.MovePoint
                Else
                    ctlImage.EditMode = ctlImgSelect.EditModeType.Move
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' 編集モード・ポイント削除ボタンCheckedChangedイベント処理
    ''' </summary>
    Private Sub btnImgDelPoint_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles btnImgDelPoint.CheckedChanged

        ' Follows the same exclusivity rule as the add-point handler, with DelPoint as the mode
        ' while this button is checked.
        If (btnImgDelPoint.Checked) Then
            If (btnImgAddPoint.Checked) Then
                btnImgAddPoint.Checked = False
            End If
            ctlImage.EditMode = ctlImgSelect.EditModeType.DelPoint
        Else
            If Not (btnImgAddPoint.Checked) Then
                '------------------------------------------------
                '単一カウンタ、選択のカウンタはポイント移動
                '------------------------------------------------
                If (m_intSelectGrId = 0) Then
                    ctlImage.EditMode = ctlImgSelect.EditModeType.MovePoint
                Else
                    ctlImage.EditMode = ctlImgSelect.EditModeType.Move
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' イメージ選択範囲変更イベント処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub ctlImage_ChangeSelectArea(ByVal sender As Object, ByVal e As SelectAreaArgs) Handles ctlImage.ChangeSelectArea

        ' m_blnCounterEventCancel stays True while lstCounter selections are set from the image
        ' control, and it is cleared in Finally so an error cannot leave it on.
        Try
            '----------------------------------------
            'イベントキャンセルフラグON
            '----------------------------------------
            m_blnCounterEventCancel = True
            '----------------------------------------
            '一覧同期
            '----------------------------------------
            For ii As Integer = 0 To lstCounter.Items.Count - 1
                ' Counter list rows are matched to the area ID by position; an ID that matches no
                ' row, such as -1, deselects every row.
                If (ii = e.ID) Then
                    lstCounter.Items(ii).Selected = True
                Else
                    lstCounter.Items(ii).Selected = False
                End If
            Next
            ' The image selector is then given the same ID, so the list and the selected area
            ' agree.
            SetImgSelectArea(e.ID)

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog( _
                            New System.ApplicationException( _
                                clsCommon.GetMessage("[JSS_E012L58]イメージ選択範囲変更イベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSS_E012042]\n選択範囲の選択に失敗しました。"), _
                                MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            '----------------------------------------
            'イベントキャンセルフラグOFF
            '----------------------------------------
            m_blnCounterEventCancel = False
        End Try
    End Sub

    ''' <summary>
    ''' イメージ選択範囲変更イベント処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub ctlImage_ChangeSelectPoint(ByVal sender As Object, ByVal e As ChangePointArgs) Handles ctlImage.ChangeSelectPoint

        ' The changed points are written into the project first, and the rectangles shown below
        ' are read back from m_objProject, so they reflect what SetProjectForImgSelectArea stored.
        Try
            '----------------------------------------
            'プロジェクト情報設定
            '----------------------------------------
            SetProjectForImgSelectArea(e.PointInfo)
            '----------------------------------------
            'カウンタ一覧への設定
            '----------------------------------------
            With m_objProject.StyleInfo.CounterInfo(e.PointInfo.ID)
                ' The counter list row and the CounterInfo entry share the index PointInfo.ID, so
                ' the list must be in CounterInfo order.
                Dim objItem As ListViewItem = lstCounter.Items(e.PointInfo.ID)
                ' The 000 format pads to at least three digits: Left 7 and Top 45 show as X:007
                ' Y:045, while 1234 shows in full.
                objItem.SubItems(2).Text = String.Format("X:{0:000} Y:{1:000}", _
                                                .ClipBaseRect.Left, .ClipBaseRect.Top)
                objItem.SubItems(3).Text = String.Format("W:{0:000} H:{1:000}", _
                                        .ClipBaseRect.Width, .ClipBaseRect.Height)
                lblStsBaseArea.Text = String.Format("Base:({0} × {1}) - ({2} × {3})", _
                                 .ClipBaseRect.Left, .ClipBaseRect.Top, .ClipBaseRect.Width, .ClipBaseRect.Height)
                lblStsSourceArea.Text = String.Format("Source:({0} × {1}) - ({2} × {3})", _
                                 .ClipSourceRect.Left, .ClipSourceRect.Top, .ClipSourceRect.Width, .ClipSourceRect.Height)
            End With

        Catch ex As Exception
            clsLogWriter.WriteExceptionLog( _
                            New System.ApplicationException( _
                                clsCommon.GetMessage("[JSS_E012L55]イメージ選択範囲変更イベント処理失敗"), ex))
            MessageBox.Show(clsCommon.GetMessage("[JSS_E012039]\n選択範囲変更イベント処理に失敗しました。"), _
                                MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "ファイル操作"

    ''' <summary>
    ''' Newプロジェクト作成処理
    ''' </summary>
    Private Sub NewProject()
        Try
            ' Answering No discards the current project; cancelling the save dialog inside
            ' SaveAsProject keeps it open.
            If (m_blnChangeFlag) Then
                If (MessageBox.Show( _
                            clsCommon.GetMessage("プロジェクトの内容が変更されています。保存しますか？"), MODULE_NM, _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                    If (m_strProjectFileName = "") Then
                        SaveAsProject()
                        If (m_strProjectFileName = "") Then Return
                    Else
                        SaveProject(m_strProjectFileName)
                    End If
                End If
            End If
            ' Raised before the combo is filled and index 0 is selected below, so the change
            ' handler does not flush the old list into the new project.
            m_blnProjectLoad = True
            m_strProjectFileName = ""
            '-------------------------------
            'プロジェクト初期化
            '-------------------------------
            m_objProject = New clsProjectInfo
            '-------------------------------
            '初期イメージグループの追加
            '-------------------------------
            m_objProject.ImageGroup.Add(New clsImageGropuItem("基本イメージ"))
            '-------------------------------
            'コントロールのクリアと操作ロック
            '-------------------------------
            DisplayClear()
            ' Passes False once a usable project exists; ReadProject passes True when it discards
            ' an unsupported file.
            DisplayLock(False)
            '-------------------------------
            'メインタイトル設定
            '-------------------------------
            Me.Text = "J.S StyleCreator [NewProject]"
            '-------------------------------
            'グループ管理項目の初期化
            '-------------------------------
            With cboImgGroup
                ' A new project holds only the base group, so each combo gets one entry and index
                ' 0 is selected.
                For Each objImgGr As clsImageGropuItem In m_objProject.ImageGroup
                    .Items.Add(objImgGr.GroupName)
                    cboListViewCombo.Items.Add(objImgGr.GroupName)
                Next
                If (.Items.Count > 0) Then
                    .SelectedIndex = 0
                End If
            End With
            ' The new project starts as unchanged; creating the base group does not count as an
            ' edit.
            m_blnChangeFlag = False

        Catch ex As Exception
            Throw New System.ApplicationException( _
                                clsCommon.GetMessage("[JSS_E012L14]Newプロジェクト作成処理失敗"), ex)
        Finally
            m_blnProjectLoad = False
        End Try
    End Sub

    ''' <summary>
    ''' プロジェクト保存処理
    ''' </summary>
    ''' <param name="strFileName">保存ファイル名</param>
    Private Sub SaveProject(ByVal strFileName As String)
        Try
            ' The visible list is flushed into the project before writing, so list edits not yet
            ' stored by a group switch are included in the file.
            SetProjectForImageGroup(m_intSelectImgGrIndex)
            Me.Cursor = Cursors.WaitCursor
            Using objFileMng As New clsFileManager
                objFileMng.SaveProjectFile(strFileName, m_objProject)
            End Using
            ' The change flag is cleared only after SaveProjectFile returns. The cursor is reset
            ' here and again in Finally, which also covers a failed write.
            Me.Cursor = Cursors.Default
            m_blnChangeFlag = False
        Catch ex As Exception
            Throw New System.ApplicationException( _
                                clsCommon.GetMessage("[JSS_E012L15]プロジェクト保存処理失敗　ファイル名[{0}]", strFileName), ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    '''　プロジェクト(内容・画像)読込処理
    ''' </summary>
    Private Sub ReadProject(ByVal strFileName As String)
        Try
            '-------------------------------
            'プロジェクト更新ダイアログ
            '-------------------------------
            If (m_blnChangeFlag) Then
                ' Uses the same save prompt as NewProject: answering No drops the open changes and
                ' loads the file.
                If (MessageBox.Show( _
                            clsCommon.GetMessage("プロジェクトの内容が変更されています。保存しますか？"), MODULE_NM, _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                    If (m_strProjectFileName <> "") Then
                        SaveProject(m_strProjectFileName)
                    Else
                        SaveAsProject()
                        ' A cancelled save-as keeps the open project.
                        If (m_strProjectFileName = "") Then Return
                    End If
                End If
            End If
            Me.Cursor = Cursors.WaitCursor
            DisplayClear()

            ' Set after DisplayClear and held until Finally, covering the combo refill and
            ' SelectedIndex = 0 below.
            m_blnProjectLoad = True
            '-------------------------------
            'ファイル読込
            '-------------------------------
            Using objFileMng As New clsFileManager
                m_objProject = objFileMng.ReadProjectFile(strFileName)
            End Using
            m_strProjectFileName = strFileName
            m_blnChangeFlag = False
            ' The version check runs after the file name and change flag were updated, so a
            ' rejected file still becomes m_strProjectFileName while m_objProject is set to
            ' Nothing and the display is locked.
            If Not (m_objProject.CheckSupportVersion) Then
                MessageBox.Show(clsCommon.GetMessage("指定されたファイルのプロジェクトファイルのバージョンに対応していません。"), _
                        MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                m_objProject = Nothing
                DisplayLock(True)
                Return
            End If
            DisplayLock(False)
            Me.Text = "J.S StyleCreator [ " & m_strProjectFileName & "]"
            '-------------------------------
            '各コントロールに設定
            '-------------------------------
            m_strStyleFileName = ""
            ' Together with the style file name above, this resets per-project names; an emptied
            ' m_strStyleFileName makes CreateStyleFile derive its default from the opened project
            ' file.
            m_strImageDirName = ""
            '----------------------------------------
            'コンボボックスに登録
            '----------------------------------------
            With cboImgGroup
                .Items.Clear()
                cboListViewCombo.Items.Clear()
                For Each objImgGr As clsImageGropuItem In m_objProject.ImageGroup
                    .Items.Add(objImgGr.GroupName)
                    cboListViewCombo.Items.Add(objImgGr.GroupName)
                Next
                ' Index 0 is selected while m_blnProjectLoad is set, so the loaded group lists are
                ' not overwritten from the list view; the list is then drawn explicitly.
                .SelectedIndex = 0
            End With
            DrawImageList(0)
            DrawCounterList(-1)
            SetImgSelectArea(-1)
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Throw New System.ApplicationException( _
                            clsCommon.GetMessage("[JSS_E012L16]プロジェクト読込処理失敗　ファイル名[{0}]", strFileName), ex)
        Finally
            Me.Cursor = Cursors.Default
            m_blnProjectLoad = False
        End Try
    End Sub

    ''' <summary>
    ''' プロジェクトの名前を付けて保存処理
    ''' </summary>
    Private Sub SaveAsProject()
        ' Stays empty when the project already has a file name, so in that case the dialog opens
        ' with no suggested name.
        Dim strFileName As String = ""
        Try
            '------------------------------
            '初期ファイル名取得
            '------------------------------
            If (m_strProjectFileName = "") Then
                ' Suggests the first unused numbered name in the application folder. Example: if
                ' names 1 and 2 exist, name 3 is used; if all 100 exist, the last candidate,
                ' number 100, is suggested anyway.
                For ii As Integer = 1 To 100
                    strFileName = Path.Combine(Application.StartupPath, String.Format("JsStyleProject{0}.jsp", ii))
                    If Not File.Exists(strFileName) Then Exit For
                Next
            End If
            dlgFileSave.FileName = strFileName
            dlgFileSave.Filter = "J.S Style Project(*.jsp)|*.jsp"
            ' On cancel, m_strProjectFileName is left as it was; NewProject and ReadProject test
            ' it afterwards to tell a cancelled save from a completed one.
            If (dlgFileSave.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                m_strProjectFileName = dlgFileSave.FileName
            Else
                Return
            End If

            ' The title changes only after SaveProject returns, but m_strProjectFileName already
            ' holds the chosen name even if the save fails.
            SaveProject(m_strProjectFileName)
            Me.Text = "J.S StyleCreator [ " & m_strProjectFileName & "]"

        Catch ex As Exception
            Throw New System.ApplicationException( _
                                clsCommon.GetMessage("[JSS_E012L17]プロジェクトの名前を付けて保存処理失敗"), ex)
        End Try
    End Sub

#End Region

#Region "スタイルファイルの作成"

    ''' <summary>
    ''' スタイルファイルの作成
    ''' </summary>
    Private Sub CreateStyleFile()
        Dim objMonitorRes As clsMonitorResource = Nothing
        Dim strStylePath As String
        Dim strResPath As String
        Dim objBmp As Bitmap
        ' The steps run in a fixed order: flush the list view, compute counter overlaps, validate,
        ' ask for the path, then set the size and counts, build the resource and save. This way
        ' validation sees the flushed data and the overlaps.
        Try
            '------------------------------------------
            'プロジェクト情報確定設定
            '------------------------------------------
            SetProjectForImageGroup(m_intSelectImgGrIndex)
            '----------------------------------
            'カウンタオーバーラップ設定
            '----------------------------------
            SetProjectForCounterOverlap()
            '------------------------------------------
            '入力チェック
            '------------------------------------------
            If Not InputCheck() Then Return
            '------------------------------------------
            'ダイアログ
            '------------------------------------------
            If (m_strStyleFileName = "") Then
                ' With no stored style name, the default is the project file's base name with
                ' .jss, so a project file MyProj.jsp suggests MyProj.jss.
                m_strStyleFileName = Path.GetFileNameWithoutExtension(m_strProjectFileName) & ".jss"
            End If
            dlgFileSave.FileName = m_strStyleFileName
            dlgFileSave.Filter = "J.S Style File(*.jss)|*.jss"
            If (dlgFileSave.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                strStylePath = dlgFileSave.FileName
                ' The resource path keeps the chosen style path and only swaps the extension, so
                ' Style1.jss pairs with Style1.jsr in the same folder.
                strResPath = Path.ChangeExtension(dlgFileSave.FileName, "jsr")
            Else
                Return
            End If
            ' ImageSize is taken from the first image of group 0, so that group needs at least one
            ' image with a readable file here; otherwise the exception is wrapped below.
            Me.Cursor = Cursors.WaitCursor
            '-------------------------------------------
            '一つ目のイメージからImageSize設定
            '-------------------------------------------
            objBmp = New Bitmap(m_objProject.ImageGroup(0).ImageList(0).FilePath)
            m_objProject.StyleInfo.ImageSize = New System.Drawing.Size(objBmp.Size.Width, objBmp.Size.Height)
            ' Disposing releases the image file, which GDI+ keeps open while a Bitmap loaded from
            ' it is alive.
            objBmp.Dispose()
            '-------------------------------------------
            'ImageCount情報の更新
            '-------------------------------------------
            For Each objCountInfo As clsCounterInfoItem In m_objProject.StyleInfo.CounterInfo
                ' A counter's ImageCount is the number of images in the group it points at, so a
                ' counter in a group of 12 images gets 12. ImageGroupId must be a valid group
                ' index, which the delete handler maintains by remapping IDs.
                objCountInfo.ImageCount = m_objProject.ImageGroup(objCountInfo.ImageGroupId).ImageList.Count
            Next
            '-------------------------------------------
            'リソース作成
            '-------------------------------------------
            objMonitorRes = New clsMonitorResource(m_objProject.StyleInfo, m_objProject.ImageGroup)
            '-------------------------------------------
            'スタイル＆リソースファイル保存
            '-------------------------------------------
            Using objFileMng As New clsFileManager
                ' The resource was built from the same StyleInfo and groups that are saved here,
                ' after ImageSize and ImageCount were updated above.
                objFileMng.SaveStyleFile(strStylePath, m_objProject.StyleInfo, objMonitorRes)
            End Using
            MessageBox.Show(clsCommon.GetMessage("スタイルファイル作成完了。"), _
                MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Throw New System.ApplicationException( _
                            clsCommon.GetMessage("[JSS_E012L34]スタイルファイル作成処理失敗"), ex)
        Finally
            Me.Cursor = Cursors.Default
            ' The resource is disposed whether the save succeeded or failed; when the dialog was
            ' cancelled it is still Nothing and is skipped.
            If Not IsNothing(objMonitorRes) Then
                objMonitorRes.Dispose()
                objMonitorRes = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' カウンタオーバーラップ情報プロジェクト設定処理
    ''' </summary>
    Private Sub SetProjectForCounterOverlap()
        ' A single list is reused for the row being built and is cleared at the start of every
        ' row.
        Dim lstOverlap As List(Of clsCounterInfoItem.OverlapType) = New List(Of clsCounterInfoItem.OverlapType)
        Try
            '------------------------------------------------
            'ボーダーラインチェック用データ作成
            '------------------------------------------------
            For ii As Integer = 0 To m_objProject.StyleInfo.CounterInfo.Count - 1
                lstOverlap.Clear()
                For jj As Integer = 0 To m_objProject.StyleInfo.CounterInfo.Count - 1
                    Dim intLineFlag As clsCounterInfoItem.OverlapType
                    ' A counter is not compared with itself, so its own entry is None. Example:
                    ' with three counters, counter 1's row is OverlapCheck(1,0), None,
                    ' OverlapCheck(1,2) of their base points.
                    If (ii = jj) Then
                        intLineFlag = clsCounterInfoItem.OverlapType.None
                    Else
                        intLineFlag = OverlapCheck( _
                                            m_objProject.StyleInfo.CounterInfo(ii).ClipBasePoints, _
                                            m_objProject.StyleInfo.CounterInfo(jj).ClipBasePoints)
                    End If
                    lstOverlap.Add(intLineFlag)
                Next
                ' Row ii holds one entry per counter in CounterInfo order and is assigned to
                ' counter ii once all its comparisons are done.
                m_objProject.StyleInfo.CounterInfo(ii).CounterOverlap = lstOverlap
            Next

        Catch ex As Exception
            Throw New System.ApplicationException( _
                                clsCommon.GetMessage("[JSS_E012L53]カウンタオーバーラップ情報プロジェクト設定処理失敗"), ex)
        End Try
    End Sub

#End Region

End Class
End Namespace
