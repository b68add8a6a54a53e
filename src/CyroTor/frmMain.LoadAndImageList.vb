' Handles the main form's load and close, and lets the user edit the image list of the current
' project group. Load resets the shared project fields, clears and locks the screen, reads the
' settings and opens a project file if one is given as the first command-line argument. Closing
' asks to save whenever m_blnChangeFlag is set, which the image-list handlers set on every edit.
' Those handlers change lstImage rows in place: column 1 holds the file name and column 2 the full
' path, which the selection handler loads into ctlImage. DrawImageList refills the rows from one
' image group of m_objProject, and DrawCounterList lists the counters while
' m_blnCounterEventCancel holds back their selection event.
Imports System.IO
Imports System.IO.File
Imports BriviRen.clsLogWriter
Imports BriviRen.clsCommon
Imports BriviRen

Namespace CyroTor
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。

#Region "イベント処理"

    ''' <summary>
    ''' ページロードイベント処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failure in the steps below is logged and shown as an error, but the form still
        ' opens.
        Try
            ' Runs before every other step, so the log, error and debug files are set up first;
            ' all three are placed in the application's startup folder.
            Call Initialize(System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "Log.txt"), _
                           System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "Error.txt"), _
                           System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "Debug.txt"), False, _
                           1024000)

            m_blnSetPos = False
            m_ptStPos = Point.Empty
            '初期化
            m_objProject = Nothing
            ' An empty project file name marks a project that has never been saved, and
            ' FormClosing uses this to choose save-as over save.
            m_strProjectFileName = ""
            ' Cleared so that closing the form right after loading asks nothing.
            m_blnChangeFlag = False
            m_strStyleFileName = ""
            m_strImageDirName = ""
            m_blnImgCancel = False
            m_intSelectGrId = 0

            '画面クリア
            Call DisplayClear()
            '画面ロック
            Call DisplayLock(True)

            'タイトルの表示
            Me.Text = MODULE_NM

            '設定ファイルから設定値列表示を取得する。
            Call readSettingsFile()

            ' Element 0 of GetCommandLineArgs is the program itself, so a launch such as "app.exe
            ' proj.xml" gives a length of 2 and loads proj.xml; any further arguments are ignored.
            Dim arrArgs() As String = Environment.GetCommandLineArgs
            '引数が指定されている場合はファイル読込
            If arrArgs.Length > 1 Then
                ' The inner Try turns a file that fails to load into a warning only, so the outer
                ' error message is not shown and loading still counts as done.
                Try
                    '読込
                    Call ReadProject(arrArgs(1))
                Catch ex As Exception
                    Dim strfmt As String = "[JSS_E012043]\n[{0}]は J.S StyleCreate のプロジェクトファイルではありません。"
                    Call MessageBox.Show(GetMessage(strfmt, arrArgs(1)), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End Try
            End If
        Catch ex As Exception
            Call WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L01]ページロードイベント処理失敗"), ex))
            Call MessageBox.Show(GetMessage("[JSS_E012001]\nスタイル作成画面の表示に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 画面クローズイベント処理
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Choosing No discards the changes, and a failed save is logged while the form still
            ' closes. Cancelling the save-as dialog cancels the close.
            If m_blnChangeFlag = True Then
                If MessageBox.Show(GetMessage("プロジェクトの内容が変更されています。保存しますか？"), _
                                   MODULE_NM, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    ' Leaving here keeps e.Cancel False, so the form closes and the edits are
                    ' lost.
                    Exit Sub
                Else
                    ' An unsaved project has no file name, so save-as runs, and saves it.
                    If m_strProjectFileName = "" Then
                        Call SaveAsProject()
                        e.Cancel = (m_strProjectFileName = "")
                    Else
                        ' Overwrites the file the project was last loaded from or saved to.
                        SaveProject(m_strProjectFileName)
                    End If
                End If
            End If

        Catch ex As Exception
            Call WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L02]画面クローズイベント処理失敗"), ex))
            Call MessageBox.Show(GetMessage("[JSS_E012002]\nスタイル作成画面を正常に閉じれませんでした。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' 画面ロック制御処理
    ''' </summary>
    ''' <param name="blnLock">制御↓ True:ロック、 False:アンロック</param>
    ''' <remarks></remarks>
    Private Sub DisplayLock(ByVal blnLock As Boolean)
        Try
            ' The flag is inverted because every control below is enabled exactly when the screen
            ' is unlocked.
            Dim blnSts As Boolean = Not blnLock

            'メニュー
            Me.mnuSave.Enabled = blnSts
            Me.mnuSaveAs.Enabled = blnSts
            Me.mnuStyleOutput.Enabled = blnSts

            'ボタン
            Me.btnSave.Enabled = blnSts
            Me.btnStyleOutput.Enabled = blnSts
            Me.btnProperty.Enabled = blnSts
            Me.btnTest.Enabled = blnSts

            'イメージ
            Me.ctlImage.Enabled = blnSts

            Me.btnImgRect.Enabled = blnSts
            Me.btnImgPolygon.Enabled = blnSts
            Me.btnImgAddPoint.Enabled = blnSts
            Me.btnImgDelPoint.Enabled = blnSts
            Me.cboImgGroup.Enabled = blnSts
            Me.btnImgGrAdd.Enabled = blnSts
            Me.btnImgGrDel.Enabled = blnSts

            Me.btnImgAdd.Enabled = blnSts
            Me.btnImgDel.Enabled = blnSts
            Me.btnImgDown.Enabled = blnSts
            Me.btnImgUp.Enabled = blnSts

            'カウンタ
            Me.btnCntAdd.Enabled = blnSts
            Me.btnCntEdit.Enabled = blnSts
            Me.btnCntDel.Enabled = blnSts
            Me.btnCntDown.Enabled = blnSts
            Me.btnCntUp.Enabled = blnSts

            'リストビュー
            Me.lstImage.Enabled = blnSts
            Me.lstCounter.Enabled = blnSts

        Catch ex As Exception
            ' The error is wrapped and rethrown, so the caller's Catch logs it; in frmMain_Load it
            ' reaches the page-load error message.
            Throw New ApplicationException(GetMessage("[JSS_E012L12]画面ロック処理失敗　ロック[{0}]", blnLock.ToString), ex)
        End Try

    End Sub

    ''' <summary>
    ''' 画面クリア処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DisplayClear()
        ' Has no Try of its own, so any exception goes straight to the caller's handler.
        Me.cboImgGroup.Items.Clear()
        Me.cboListViewCombo.Items.Clear()

        ' An empty file name is the same value DrawImageList gives ctlImage for an empty group.
        Me.ctlImage.ImageFile = ""
        Me.lstImage.Items.Clear()
        m_intSelectGrId = 0
        btnImgAddPoint.Checked = False
        btnImgDelPoint.Checked = False

        Me.lstCounter.Items.Clear()

        ctlImage.SelectPoints = Nothing

        ' The status labels go back to their bare prefixes; lstImage_SelectedIndexChanged fills in
        ' the image size again.
        lblStsImgSize.Text = "Image:"
        lblStsBaseArea.Text = "Base:"
        lblStsSourceArea.Text = "Source:"

    End Sub

    ''' <summary>
    ''' カウンタリスト描画処理
    ''' </summary>
    ''' <param name="intSelectIndex">選択するインデックス</param>
    ''' <remarks></remarks>
    Private Sub DrawCounterList(Optional ByVal intSelectIndex As Integer = -1)
        Try
            ' With no project loaded, the current rows are left as they are and are not cleared.
            If IsNothing(m_objProject) = True Then Exit Sub

            Me.lstCounter.Items.Clear()
            Me.cboListViewCombo.Visible = False

            ' A project without counter info leaves the list empty, because it was already cleared
            ' above.
            If IsNothing(m_objProject.StyleInfo.CounterInfo) = True Then Exit Sub

            For Each objCounterInfoItem As clsCounterInfoItem In m_objProject.StyleInfo.CounterInfo
                With objCounterInfoItem
                    '名称
                    Dim objItem As New ListViewItem(.CounterName)
                    '表示
                    objItem.SubItems.Add(IIf(.UseFlag = True, "表示", "非表示"))
                    '位置
                    objItem.SubItems.Add(String.Format("X:{0:000} Y:{1:000}", .ClipBaseRect.Left, .ClipBaseRect.Top))
                    'サイズ
                    objItem.SubItems.Add(String.Format("W:{0:000} H:{1:000}", .ClipBaseRect.Width, .ClipBaseRect.Height))
                    'タイプ
                    objItem.SubItems.Add(CounterTypeToName(.Type))
                    '描画速度
                    objItem.SubItems.Add(DrawSpeed2Name(.DrwaSpeed))
                    '描画グループ
                    objItem.SubItems.Add(m_objProject.ImageGroup(.ImageGroupId).GroupName)
                    'カウンタリストに追加
                    lstCounter.Items.Add(objItem)
                End With
            Next

            ' The range check lets the default of -1, or any index past the end, select nothing.
            If intSelectIndex >= 0 And intSelectIndex < lstCounter.Items.Count Then
                '選択操作のイベントを行わせない。
                m_blnCounterEventCancel = True
                lstCounter.Items(intSelectIndex).Selected = True
            End If
        Catch ex As Exception
            Throw New ApplicationException(GetMessage("[JSS_E012L13]カウンタリスト描画処理失敗"), ex)
        Finally
            ' Runs on both success and failure, so the flag is never left on.
            m_blnCounterEventCancel = False
        End Try
    End Sub

#Region "イメージリスト関連のイベント処理"

    ''' <summary>
    ''' イメージ「追加」ボタンクリック処理
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub btnImgAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImgAdd.Click
        Try
            dlgOpen.Filter = "ﾋﾞｯﾄﾏｯﾌﾟ(*.bmp)|*.bmp|jpeg(*.jpg)|*.jpg|全て(*.*)|*.*"
            ' Combining the last used folder with "*.bmp" opens the dialog in that folder with a
            ' bitmap pattern; if no folder is remembered yet, only "*.bmp" is passed.
            dlgOpen.FileName = System.IO.Path.Combine(m_strImageDirName, "*.bmp")
            dlgOpen.Multiselect = True
            If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' By default the new files are added at the end.
                Dim intInsertPos As Integer = lstImage.Items.Count
                '既に選択されているアイテムがある場合、その位置にインサートする。
                For intCnt As Integer = 0 To lstImage.Items.Count - 1
                    ' Only the first selected row counts, and the new files go in front of it.
                    If lstImage.Items(intCnt).Selected = True Then
                        intInsertPos = intCnt
                        Exit For
                    End If
                Next

                ' The position moves up after each insert, so the files keep their dialog order;
                ' with rows 0 to 2 and row 1 selected, files a and b land at 1 and 2, and the old
                ' row 1 moves to 3.
                For Each strFile As String In dlgOpen.FileNames
                    ' The item's own text stays empty until it is renumbered below, and the two
                    ' sub-items become columns 1 and 2, which the move and selection handlers read
                    ' by index.
                    Dim item As New ListViewItem
                    item.SubItems.Add(System.IO.Path.GetFileName(strFile))
                    item.SubItems.Add(strFile)
                    lstImage.Items.Insert(intInsertPos, item)
                    'ファイルパスを記憶
                    m_strImageDirName = System.IO.Path.GetDirectoryName(strFile)

                    intInsertPos += 1
                Next

                m_blnChangeFlag = True

                'IDの振り直し
                For intCnt As Integer = 0 To lstImage.Items.Count - 1
                    ' The ID column is just the row position, given as a number and turned into
                    ' text, so it is rewritten after every insert.
                    lstImage.Items(intCnt).Text = intCnt
                Next
            End If
        Catch ex As Exception
            Call WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L03]イメージ「追加」ボタンクリック処理失敗"), ex))
            Call MessageBox.Show(GetMessage("[JSS_E012003]\nイメージリストの追加に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' イメージ「削除」ボタンクリック処理
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub btnImgDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImgDel.Click
        Try
            Dim intSelectPosNo As Integer = -1
            '選択行を削除
            For intCnt As Integer = lstImage.Items.Count - 1 To 0 Step -1
                If lstImage.Items(intCnt).Selected = True Then
                    If intSelectPosNo < 0 Then
                        ' Because the loop runs backwards, this catches the highest selected
                        ' index; with rows 0 to 4 and rows 1 and 2 deleted, index 2 then points to
                        ' the old row 4.
                        intSelectPosNo = intCnt
                    End If
                    Call lstImage.Items.RemoveAt(intCnt)
                    m_blnChangeFlag = True
                End If
            Next
            'IDの振り直し
            For intCnt As Integer = 0 To lstImage.Items.Count - 1
                lstImage.Items(intCnt).Text = intCnt
            Next
            ' If the kept index is now past the end, for example after deleting rows 1 and 3 of
            ' five rows, nothing is selected.
            If intSelectPosNo >= 0 And intSelectPosNo < lstImage.Items.Count Then
                lstImage.Items(intSelectPosNo).Selected = True
            End If
        Catch ex As Exception
            Call WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L04]イメージ「削除」ボタンクリック処理失敗"), ex))
            Call MessageBox.Show(GetMessage("[JSS_E012004]\n選択されたイメージの削除に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' イメージ「下に移動」ボタンクリック処理
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub btnImgDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImgDown.Click
        Try
            '最終行は下に移動できません。
            If lstImage.Items.Count = 0 OrElse lstImage.Items(lstImage.Items.Count - 1).Selected = True Then Exit Sub

            ' Goes bottom-up so that a block of adjacent selected rows moves down in one pass;
            ' only columns 1 and 2 are swapped, so the ID column stays tied to the position and
            ' needs no renumbering.
            For intCnt As Integer = lstImage.Items.Count - 2 To 0 Step -1
                If lstImage.Items(intCnt).Selected = True Then
                    Dim strName As String = lstImage.Items(intCnt).SubItems(1).Text
                    Dim strFile As String = lstImage.Items(intCnt).SubItems(2).Text

                    lstImage.Items(intCnt).SubItems(1).Text = lstImage.Items(intCnt + 1).SubItems(1).Text
                    lstImage.Items(intCnt).SubItems(2).Text = lstImage.Items(intCnt + 1).SubItems(2).Text
                    ' The row takes over the selection state of the row below it; with rows 2 and
                    ' 3 of five selected, row 3 swaps first, then row 2, and rows 3 and 4 end up
                    ' selected.
                    lstImage.Items(intCnt).Selected = lstImage.Items(intCnt + 1).Selected

                    lstImage.Items(intCnt + 1).SubItems(1).Text = strName
                    lstImage.Items(intCnt + 1).SubItems(2).Text = strFile
                    lstImage.Items(intCnt + 1).Selected = True
                    m_blnChangeFlag = True
                End If
            Next
        Catch ex As Exception
            Call WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L05]イメージ「下に移動」ボタンクリック処理失敗"), ex))
            Call MessageBox.Show(GetMessage("[JSS_E012005]\n選択されたイメージリストの移動に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' イメージリスト描画処理
    ''' </summary>
    ''' <param name="intGroupIndex">グループインデックス</param>
    ''' <remarks></remarks>
    Public Sub DrawImageList(ByVal intGroupIndex As Integer)
        ' Needs m_objProject to be loaded and intGroupIndex to be a valid group; any failure is
        ' wrapped with the index and rethrown.
        Try
            lstImage.Items.Clear()
            For Each objImgInfo As clsImageListItem In m_objProject.ImageGroup(intGroupIndex).ImageList
                ' The ID column shows the stored ID here, while the add and delete handlers write
                ' the row position instead.
                Dim item As New ListViewItem(objImgInfo.ID)
                item.SubItems.Add(IO.Path.GetFileName(objImgInfo.ImageName))
                item.SubItems.Add(objImgInfo.FilePath)
                ' Inserting at Count simply adds each row to the end, keeping the stored order.
                lstImage.Items.Insert(lstImage.Items.Count, item)
            Next
            ' Remembers which group is shown in the list.
            m_intSelectImgGrIndex = intGroupIndex

            If lstImage.Items.Count > 0 Then
                ' The first row is selected and its column 2 path is loaded at once; an empty
                ' group leaves ctlImage with no file.
                lstImage.Items(0).Selected = True
                Dim strName As String = lstImage.SelectedItems(0).SubItems(2).Text
                Me.ctlImage.ImageFile = strName
            Else
                Me.ctlImage.ImageFile = ""
            End If
        Catch ex As Exception
            Throw New ApplicationException(GetMessage("[JSS_E012L41]イメージリスト描画処理失敗　グループインデックス[{0}]", intGroupIndex), ex)
        End Try
    End Sub

    ''' <summary>
    ''' イメージ「上に移動」ボタンクリック処理
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub btnImgUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImgUp.Click
        Try
            '先頭行は上に移動できません。
            If lstImage.Items.Count = 0 OrElse lstImage.Items(0).Selected = True Then Exit Sub

            ' Goes top-down so that a block of adjacent selected rows moves up one place in a
            ' single pass.
            For intCnt As Integer = 1 To lstImage.Items.Count - 1
                If lstImage.Items(intCnt).Selected = True Then
                    Dim strName As String = lstImage.Items(intCnt).SubItems(1).Text
                    Dim strFile As String = lstImage.Items(intCnt).SubItems(2).Text

                    lstImage.Items(intCnt).SubItems(1).Text = lstImage.Items(intCnt - 1).SubItems(1).Text
                    lstImage.Items(intCnt).SubItems(2).Text = lstImage.Items(intCnt - 1).SubItems(2).Text
                    lstImage.Items(intCnt).Selected = lstImage.Items(intCnt - 1).Selected

                    lstImage.Items(intCnt - 1).SubItems(1).Text = strName
                    lstImage.Items(intCnt - 1).SubItems(2).Text = strFile
                    lstImage.Items(intCnt - 1).Selected = True
                    m_blnChangeFlag = True
                End If
            Next
        Catch ex As Exception
            Call WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L06]イメージ「上に移動」ボタンクリック処理失敗"), ex))
            Call MessageBox.Show(GetMessage("[JSS_E012006]\n選択されたイメージリストの移動に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' イメージリスト選択変更処理
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub lstImage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstImage.SelectedIndexChanged
        ' Declared outside the Try so that the error messages can name the file; it is still empty
        ' if the failure happens before the path is read.
        Dim strName As String = ""
        Try
            ' The event also fires when rows are only deselected; the image shown before stays
            ' loaded.
            If lstImage.SelectedItems.Count = 0 Then Exit Sub
            strName = lstImage.SelectedItems(0).SubItems(2).Text
            Me.ctlImage.ImageFile = strName

            '選択イメージのサイズをステータスに表示する。
            lblStsImgSize.Text = String.Format("Image:{0} × {1}", ctlImage.ImageSize.Width, ctlImage.ImageSize.Height)


        Catch ex As Exception
            Call WriteExceptionLog(New ApplicationException(GetMessage("[JSS_E012L07]イメージ一覧選択変更イベント処理失敗　ファイル名[{0}]", strName), ex))
            Call MessageBox.Show(GetMessage("[JSS_E012007]\n選択されたイメージを表示できませんでした。　ファイル名[{0}]", strName), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
End Namespace
