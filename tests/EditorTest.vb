''' <summary>The style editor's jobs, clicked through frmMain as a user does.</summary>
Public Class EditorTest

    ''' <summary>The editor, opened; the warning about the runner's own argument is answered.</summary>
    Private Function OpenEditor() As frmMain
        Dim frm As New frmMain
        ' The editor warns about the argument the test runner passes it; OK answers that warning
        ' so Show returns with the form up.
        Using New ModalAnswer(DialogResult.OK)
            frm.Show()
            ' DoEvents lets the Load and Shown handlers finish before the caller touches the
            ' controls.
            Application.DoEvents()
        End Using
        Return frm
    End Function

    ''' <summary>A new project in a new editor, its base group holding the given images.</summary>
    Private Function NewProject(ByVal ParamArray strFiles() As String) As frmMain
        Dim frm As frmMain = OpenEditor()
        frm.btnNew.PerformClick()
        If strFiles.Length > 0 Then
            ' The file dialog gets every path quoted and space-separated in one text, as a
            ' multi-select gives them: "a" "b" for a and b.
            Using New ModalAnswer(DialogResult.OK, Sub(dlg) AnswerFileDialog(frm.dlgOpen, """" & String.Join(""" """, strFiles) & """"))
                ' Images go into the group selected after btnNew, which is the base group.
                frm.btnImgAdd.PerformClick()
            End Using
        End If
        Return frm
    End Function

    ''' <summary>A project that passes the input check: five base images and one counter.</summary>
    Private Function ReadyProject() As frmMain
        ' Five colours give five 40 × 20 images; later tests rely on both, through ImageCount 5
        ' and an ImageSize of 40 × 20.
        Dim frm As frmMain = NewProject(MakeImages(NewFolder(), 40, 20, Color.White, Color.Red, Color.Lime, Color.Blue, Color.Black))
        ' One counter plus the images is what the input check needs before Test or style output.
        frm.btnCntAdd.PerformClick()
        Return frm
    End Function

    Private Function Project(ByVal frm As frmMain) As clsProjectInfo
        ' The project is held in a private field, so the tests read it through Field instead of
        ' through the form.
        Return CType(Field(frm, "m_objProject"), clsProjectInfo)
    End Function

    ''' <summary>Adds an image group through dlgImgGroup, named as given.</summary>
    Private Sub AddImageGroup(ByVal frm As frmMain, ByVal strName As String)
        Using New ModalAnswer(DialogResult.OK, Sub(dlg)
                                                   CType(dlg, dlgImgGroup).txtGroupName.Text = strName
                                                   CType(dlg, dlgImgGroup).OK_Button.PerformClick()
                                               End Sub)
            ' The dialog's handler fills the name and clicks OK itself, so the group is added as
            ' if typed.
            frm.btnImgGrAdd.PerformClick()
        End Using
    End Sub

    Private Sub CloseWithoutSaving(ByVal frm As frmMain)
        ' No answers the question about saving changes, so the form closes and nothing is written.
        Using New ModalAnswer(DialogResult.No)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub NewProjectUnlocksWithTheBaseGroup()
        Dim frm As frmMain = OpenEditor()
        frm.btnNew.PerformClick()
        Assert.True(frm.btnSave.Enabled)
        Assert.True(frm.lstCounter.Enabled)
        ' The base group's name is the one item the combo shows, and the project holds that single
        ' group.
        Assert.Equal(New Object() {"基本イメージ"}, frm.cboImgGroup.Items.Cast(Of Object).ToArray())
        Assert.Single(Project(frm).ImageGroup)
        CloseWithoutSaving(frm)
    End Sub

    <Fact>
    Public Sub ImagesAreAddedShownMovedAndDeleted()
        Dim strFolder As String = NewFolder()
        ' The second image sits in subfolder b under the same file name img0.bmp, so only the path
        ' column tells the two apart.
        Dim frm As frmMain = NewProject(MakeImages(strFolder, 40, 20, Color.Red)(0), MakeImages(Path.Combine(strFolder, "b"), 30, 10, Color.Blue)(0))
        Assert.Equal(2, frm.lstImage.Items.Count)

        frm.lstImage.Items(0).Selected = True
        ' Selecting the first item puts its size, 40 × 20, in the status bar.
        Assert.Equal("Image:40 × 20", frm.lblStsImgSize.Text)

        frm.btnImgDown.PerformClick()
        ' Item texts are positions, renumbered after each move, so they read 0, 1 while the paths
        ' swap; the moved image stays selected at index 1.
        Assert.Equal(New String() {"0", "1"}, frm.lstImage.Items.Cast(Of ListViewItem).Select(Function(item) item.Text).ToArray())
        Assert.True(frm.lstImage.Items(1).Selected)
        Assert.Equal(Path.Combine(strFolder, "img0.bmp"), frm.lstImage.Items(1).SubItems(2).Text)

        frm.btnImgUp.PerformClick()
        Assert.Equal(Path.Combine(strFolder, "img0.bmp"), frm.lstImage.Items(0).SubItems(2).Text)

        ' The Delete key removes the selected red image; the blue one moves up and is renumbered
        ' 0.
        Raise(frm.lstImage, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.Equal(1, frm.lstImage.Items.Count)
        Assert.Equal("0", frm.lstImage.Items(0).Text)
        Assert.Equal(Path.Combine(strFolder, "b", "img0.bmp"), frm.lstImage.Items(0).SubItems(2).Text)

        frm.lstImage.Items(0).Selected = True
        frm.btnImgDel.PerformClick()
        Assert.Equal(0, frm.lstImage.Items.Count)
        CloseWithoutSaving(frm)
    End Sub

    <Fact>
    Public Sub ImageGroupsAreAddedSwitchedAndDeleted()
        Dim frm As frmMain = NewProject(MakeImages(NewFolder(), 40, 20, Color.Red)(0))
        AddImageGroup(frm, "Digits")
        ' A new group is appended after the base group and becomes the selected one, so the list
        ' shows its images, none yet.
        Assert.Equal(New Object() {"基本イメージ", "Digits"}, frm.cboImgGroup.Items.Cast(Of Object).ToArray())
        Assert.Equal(1, frm.cboImgGroup.SelectedIndex)
        Assert.Equal(0, frm.lstImage.Items.Count)

        frm.cboImgGroup.SelectedIndex = 0
        ' Going back to the base group shows its one image again.
        Assert.Equal(1, frm.lstImage.Items.Count)

        frm.cboImgGroup.SelectedIndex = 1
        ' Yes confirms deleting the selected Digits group.
        Using New ModalAnswer(DialogResult.Yes)
            frm.btnImgGrDel.PerformClick()
        End Using
        Assert.Equal(1, frm.cboImgGroup.Items.Count)
        Assert.Single(Project(frm).ImageGroup)

        ' The base group stays.
        Using objAnswer As New ModalAnswer(DialogResult.OK)
            frm.btnImgGrDel.PerformClick()
            ' The base group cannot be deleted: the click only shows the message with this ID, and
            ' the combo keeps its item.
            Assert.Contains(objAnswer.Messages, Function(strText) strText.Contains("JSS_W012008"))
        End Using
        Assert.Equal(1, frm.cboImgGroup.Items.Count)
        CloseWithoutSaving(frm)
    End Sub

    <Fact>
    Public Sub CountersAreAddedEditedMovedAndDeleted()
        Dim frm As frmMain = NewProject()
        frm.btnCntAdd.PerformClick()
        frm.btnCntAdd.PerformClick()
        ' A new counter goes to the top of the list, so the second one added is item 0. Its
        ' columns are name, shown, position, size, category, the column after it and image group;
        ' column 6 is the one the group tests click.
        Assert.Equal(New String() {"NewCounter2", "表示", "X:020 Y:020", "W:050 H:030", "CPU使用率", "直接", "基本イメージ"}, _
                     frm.lstCounter.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(item) item.Text).ToArray())

        ' The second add left item 0 selected; it is cleared so only NewCounter1 moves.
        frm.lstCounter.Items(0).Selected = False
        frm.lstCounter.Items(1).Selected = True
        frm.btnCntUp.PerformClick()
        Assert.Equal("NewCounter1", frm.lstCounter.Items(0).Text)
        frm.btnCntDown.PerformClick()
        Assert.Equal("NewCounter1", frm.lstCounter.Items(1).Text)

        ' The button, Enter and a double-click each open dlgCounter on the selected counter.
        Dim actEdits() As Action = {Sub() frm.btnCntEdit.PerformClick(), _
                                    Sub() Raise(frm.lstCounter, "OnKeyDown", New KeyEventArgs(Keys.Enter)), _
                                    Sub() Raise(frm.lstCounter, "OnDoubleClick", EventArgs.Empty)}
        For intEdit As Integer = 0 To actEdits.Length - 1
            Dim strName As String = "Edited" & intEdit
            Using New ModalAnswer(DialogResult.OK, Sub(dlg)
                                                       CType(dlg, dlgCounter).txtCounterName.Text = strName
                                                       CType(dlg, dlgCounter).OK_Button.PerformClick()
                                                   End Sub)
                ' The counter is re-selected each round because the edit may rebuild the list;
                ' item 1 of the list and CounterInfo(1) are the same counter.
                frm.lstCounter.Items(1).Selected = True
                actEdits(intEdit)()
            End Using
            Assert.Equal(strName, frm.lstCounter.Items(1).Text)
            Assert.Equal(strName, Project(frm).StyleInfo.CounterInfo(1).CounterName)
        Next

        ' A fixed text shows in its area as it is.
        Using New ModalAnswer(DialogResult.OK, Sub(dlg)
                                                   ' Category index 8 with a text is the fixed-text
                                                   ' case the comment above describes; the area whose
                                                   ' ID is 1 belongs to counter 1.
                                                   CType(dlg, dlgCounter).cboCategory.SelectedIndex = 8
                                                   CType(dlg, dlgCounter).txtText.Text = "Hello"
                                                   CType(dlg, dlgCounter).OK_Button.PerformClick()
                                               End Sub)
            ' Item 1 is still selected from the last loop round, so this edits the same counter.
            frm.btnCntEdit.PerformClick()
        End Using
        Assert.Equal("Hello", frm.ctlImage.SelectPoints.Find(Function(objArea) objArea.ID = 1).Text)

        frm.lstCounter.Items(0).Selected = False
        frm.lstCounter.Items(1).Selected = True
        Using New ModalAnswer(DialogResult.Yes)
            Raise(frm.lstCounter, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        End Using
        Assert.Equal(1, frm.lstCounter.Items.Count)
        ' The drawn areas follow the counters, so one area is left.
        Assert.Equal(1, frm.ctlImage.SelectPoints.Count)
        frm.lstCounter.Items(0).Selected = True
        Using New ModalAnswer(DialogResult.Yes)
            frm.btnCntDel.PerformClick()
        End Using
        Assert.Equal(0, frm.lstCounter.Items.Count)
        CloseWithoutSaving(frm)
    End Sub

    <Fact>
    Public Sub TheImageGroupColumnSetsTheCountersGroup()
        Dim frm As frmMain = NewProject()
        AddImageGroup(frm, "NewGroup")
        AddImageGroup(frm, "Later")
        frm.cboImgGroup.SelectedIndex = 0
        frm.btnCntAdd.PerformClick()
        frm.btnCntAdd.PerformClick()
        frm.lstCounter.Items(0).Selected = True

        ' A point 5 px inside column 6 and 3 px below the row's top hits that row's group cell.
        Dim intX As Integer = frm.lstCounter.Items(0).SubItems(6).Bounds.Left + 5
        Raise(frm.lstCounter, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, intX, frm.lstCounter.Items(0).Bounds.Top + 3, 0))
        ' Releasing the mouse on the cell shows the combo over it.
        Assert.True(frm.cboListViewCombo.Visible)

        ' Picking an item hides the combo and writes the group into both the cell and the model;
        ' index 1 is NewGroup, so ImageGroupId is 1.
        frm.cboListViewCombo.SelectedIndex = 1
        Assert.False(frm.cboListViewCombo.Visible)
        Assert.Equal("NewGroup", frm.lstCounter.Items(0).SubItems(6).Text)
        Assert.Equal(1, Project(frm).StyleInfo.CounterInfo(0).ImageGroupId)
        frm.lstCounter.Items(0).Selected = False
        frm.lstCounter.Items(1).Selected = True
        Raise(frm.lstCounter, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, intX, frm.lstCounter.Items(1).Bounds.Top + 3, 0))
        ' The second counter gets index 2, the Later group.
        frm.cboListViewCombo.SelectedIndex = 2

        ' Deleting the group puts its counter back in the base group, shown at once; a counter of a
        ' later group keeps its group.
        frm.cboImgGroup.SelectedIndex = 1
        Using New ModalAnswer(DialogResult.Yes)
            ' NewGroup, index 1, goes; Later moves down from 2 to 1, so its counter shows the same
            ' name with ImageGroupId 1.
            frm.btnImgGrDel.PerformClick()
        End Using
        Assert.Equal("基本イメージ", frm.lstCounter.Items(0).SubItems(6).Text)
        Assert.Equal("Later", frm.lstCounter.Items(1).SubItems(6).Text)
        Assert.Equal(1, Project(frm).StyleInfo.CounterInfo(1).ImageGroupId)
        CloseWithoutSaving(frm)
    End Sub

    <Fact>
    Public Sub AreasAreDraggedMovedByKeysAndGainAndLosePoints()
        ' A 200 × 100 image leaves room to drag the area past its first size.
        Dim frm As frmMain = NewProject(MakeImages(NewFolder(), 200, 100, Color.White)(0))
        frm.btnCntAdd.PerformClick()
        frm.lstCounter.Items(0).Selected = True
        ' Selecting the counter selects its area in ctlImage.
        Assert.True(frm.ctlImage.SelectPoints(0).Selected)
        Dim objCounter As clsCounterInfoItem = Project(frm).StyleInfo.CounterInfo(0)

        ' Drag the bottom-right corner (60, 40), then move it one pixel right with the arrow key.
        Raise(frm.ctlImage, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 59, 39, 0))
        Raise(frm.ctlImage, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 80, 50, 0))
        Raise(frm.ctlImage, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 80, 50, 0))
        ' The area is inclusive of both ends: from (10, 10) to the released point (80, 50) it is
        ' 80 − 10 + 1 = 71 wide and 50 − 10 + 1 = 41 high.
        Assert.Equal(New Rectangle(10, 10, 71, 41), objCounter.ClipBaseRect)
        Assert.Equal("W:071 H:041", frm.lstCounter.Items(0).SubItems(3).Text)
        Raise(frm.ctlImage, "OnKeyDown", New KeyEventArgs(Keys.Right))
        ' The dragged corner is still the picked one, so Right moves only it and the width grows
        ' to 72.
        Assert.Equal(New Rectangle(10, 10, 72, 41), objCounter.ClipBaseRect)
        Assert.Equal("Base:(10 × 10) - (72 × 41)", frm.lblStsBaseArea.Text)

        ' A click on the outline picks the whole area; Tab then picks its first corner.
        Using objAnswer As New ModalAnswer(DialogResult.OK)
            Raise(frm.ctlImage, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 40, 10, 0))
            Raise(frm.ctlImage, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 40, 10, 0))
            Raise(frm.ctlImage, "OnKeyDown", New KeyEventArgs(Keys.Tab))
            Raise(frm.ctlImage, "OnKeyDown", New KeyEventArgs(Keys.Right))
            ' No dialog comes up while picking and moving.
            Assert.Empty(objAnswer.Messages)
        End Using
        ' The first corner moves from x 10 to 11 while the right edge stays at 10 + 72 − 1 = 81,
        ' so the width drops to 71.
        Assert.Equal(New Rectangle(11, 10, 71, 41), objCounter.ClipBaseRect)

        ' A polygon gains a point on its top edge and loses it again.
        frm.btnImgPolygon.PerformClick()
        frm.btnImgAddPoint.PerformClick()
        Raise(frm.ctlImage, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 40, 10, 0))
        Raise(frm.ctlImage, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 40, 10, 0))
        ' The new point goes between the first two corners, at index 1, giving 5.
        Assert.Equal(5, objCounter.ClipBasePoints.Count)
        Assert.Equal(New Point(40, 10), objCounter.ClipBasePoints(1))
        frm.btnImgDelPoint.PerformClick()
        ' In delete mode the same click removes the point it hits.
        Raise(frm.ctlImage, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 40, 10, 0))
        Raise(frm.ctlImage, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 40, 10, 0))
        Assert.Equal(4, objCounter.ClipBasePoints.Count)
        ' Redrawing the areas keeps the mode the point toggles set.
        frm.btnCntAdd.PerformClick()
        ' Adding a counter redraws every area, and the mode is still DelPoint.
        Assert.Equal(ctlImgSelect.EditModeType.DelPoint, frm.ctlImage.EditMode)
        CloseWithoutSaving(frm)
    End Sub

    <Fact>
    Public Sub PropertiesAreEditedInDlgProperty()
        Dim frm As frmMain = NewProject()
        Using New ModalAnswer(DialogResult.OK, Sub(dlg)
                                                   Dim dlgProp As dlgProperty = CType(dlg, dlgProperty)
                                                   dlgProp.txtMonitorName.Text = "Renamed"
                                                   dlgProp.clrTransmitColor.SelectColor = Color.Lime
                                                   ' The dialog's fields go into the project's
                                                   ' StyleInfo only when OK is clicked.
                                                   dlgProp.updFrameNumber.Value = 5
                                                   dlgProp.chkDrawStyle.Checked = True
                                                   dlgProp.OK_Button.PerformClick()
                                               End Sub)
            frm.btnProperty.PerformClick()
        End Using
        With Project(frm).StyleInfo
            Assert.Equal("Renamed", .MonitorName)
            ' Colours are compared by ARGB because Color equality also compares whether a colour
            ' is a named one.
            Assert.Equal(Color.Lime.ToArgb, .TransmitColor.ToArgb)
            Assert.Equal(5, .FrameNumber)
            Assert.Equal(clsStyleInfo.DrawStyleType.Need, .DrawStyle)
        End With
        ' The change flag is set, so closing would ask to save.
        Assert.True(CBool(Field(frm, "m_blnChangeFlag")))
        CloseWithoutSaving(frm)
    End Sub

    <Fact>
    Public Sub OptionsAreKeptInSettingXml()
        ' The options file lies beside the program; Finally deletes it so other tests start
        ' without it.
        Dim strSetting As String = Path.Combine(Application.StartupPath, "Setting.xml")
        Try
            Dim frm As frmMain = OpenEditor()
            Using New ModalAnswer(DialogResult.OK, Sub(dlg)
                                                       CType(dlg, CyroTor.dlgSetting).chkDrawClear.Checked = True
                                                       CType(dlg, CyroTor.dlgSetting).OK_Button.PerformClick()
                                                   End Sub)
                frm.mnuOption.PerformClick()
            End Using
            ' The setting is written by the time the form has closed.
            frm.Close()
            Assert.Contains("<DrawBeforeClear>true</DrawBeforeClear>", File.ReadAllText(strSetting))

            Dim blnChecked As Boolean
            frm = OpenEditor()
            Using New ModalAnswer(DialogResult.OK, Sub(dlg)
                                                       blnChecked = CType(dlg, CyroTor.dlgSetting).chkDrawClear.Checked
                                                       ' Cancel reads the value without writing the file
                                                       ' again.
                                                       CType(dlg, CyroTor.dlgSetting).Cancel_Button.PerformClick()
                                                   End Sub)
                frm.mnuOption.PerformClick()
            End Using
            frm.Close()
            ' A new editor reads the saved option back and the dialog shows it checked.
            Assert.True(blnChecked)
        Finally
            File.Delete(strSetting)
        End Try
    End Sub

    <Fact>
    Public Sub TestOpensTheMonitorInTestMode()
        Dim frm As frmMain = ReadyProject()
        Dim frmTest As frmMonitor = Nothing
        Dim blnSettingEnabled As Boolean = True
        Using New ModalAnswer(DialogResult.OK, Sub(dlg)
                                                   ' The monitor is shown modally, so the answer's
                                                   ' handler is where it can be checked and closed.
                                                   frmTest = CType(dlg, frmMonitor)
                                                   blnSettingEnabled = frmTest.mnuSetting.Enabled
                                                   dlg.Close()
                                               End Sub)
            frm.btnTest.PerformClick()
        End Using
        Assert.NotNull(frmTest)
        Assert.True(frmTest.TestMode)
        ' In test mode the monitor's settings menu is off.
        Assert.False(blnSettingEnabled)
        ' Test takes the image size from the base images, 40 × 20.
        Assert.Equal(New Size(40, 20), Project(frm).StyleInfo.ImageSize)
        CloseWithoutSaving(frm)
    End Sub

    <Fact>
    Public Sub StyleOutputWritesTheStyleAndItsResource()
        Dim frm As frmMain = ReadyProject()
        Dim strStyle As String = Path.Combine(NewFolder(), "out.jss")
        Using objAnswer As New ModalAnswer(DialogResult.OK, Sub(dlg) AnswerFileDialog(frm.dlgFileSave, strStyle))
            frm.btnStyleOutput.PerformClick()
            ' The message shown after the click is the one for a finished style file.
            Assert.Contains(objAnswer.Messages, Function(strText) strText.Contains("スタイルファイル作成完了"))
        End Using
        ' The resource is written beside the style under the same name with the jsr extension.
        Assert.True(File.Exists(Path.ChangeExtension(strStyle, "jsr")))
        Using objFileMng As New clsFileManager
            objFileMng.ReadStyleFile(strStyle)
            Assert.Equal("NewCounter1", objFileMng.StyleInfo.CounterInfo(0).CounterName)
            ' The counter gets one frame for each of the five base images.
            Assert.Equal(5, objFileMng.StyleInfo.CounterInfo(0).ImageCount)
            Assert.NotNull(objFileMng.Resource)
        End Using
        CloseWithoutSaving(frm)
    End Sub

    <Fact>
    Public Sub ProjectsAreSavedOpenedAndClosingAsksToSave()
        Dim frm As frmMain = ReadyProject()
        ' Cancelling the save-as that closing asks for keeps the editor open with its changes.
        Using New ModalAnswer(DialogResult.Yes, Sub(dlg) dlg.Close())
            frm.Close()
        End Using
        Assert.False(frm.IsDisposed)
        Assert.True(CBool(Field(frm, "m_blnChangeFlag")))

        Dim strProject As String = Path.Combine(NewFolder(), "test.jsp")
        Using New ModalAnswer(DialogResult.OK, Sub(dlg) AnswerFileDialog(frm.dlgFileSave, strProject))
            frm.btnSave.PerformClick()
        End Using
        Assert.True(File.Exists(strProject))
        ' After saving, the title shows the project path.
        Assert.Contains(strProject, frm.Text)

        frm.btnCntAdd.PerformClick()
        Using objAnswer As New ModalAnswer(DialogResult.No)
            ' A new change sets the flag again, so closing asks to save; No closes without
            ' writing.
            frm.Close()
            Assert.Contains(objAnswer.Messages, Function(strText) strText.Contains("保存しますか"))
        End Using

        frm = OpenEditor()
        Using New ModalAnswer(DialogResult.OK, Sub(dlg) AnswerFileDialog(frm.dlgOpen, strProject))
            frm.mnuOpen.PerformClick()
        End Using
        Assert.Equal(1, frm.lstCounter.Items.Count)
        ' The opened project shows the one counter and the five images saved.
        Assert.Equal(5, frm.lstImage.Items.Count)
        Assert.True(frm.btnSave.Enabled)
        frm.Close()
    End Sub

    <Fact>
    Public Sub VersionInformationAndHelpMessageShow()
        Dim frm As frmMain = OpenEditor()
        Dim strInfo As String = ""
        Using objAnswer As New ModalAnswer(DialogResult.OK, Sub(dlg)
                                                                strInfo = CType(dlg, VersionInfo).lblInfo.Text
                                                                dlg.Close()
                                                            End Sub)
            frm.mnuVersion.PerformClick()
            ' Help shows a message instead of a window; the same ModalAnswer answers both.
            frm.mnuHelp.PerformClick()
            Assert.Contains(objAnswer.Messages, Function(strText) strText.Contains("作成中"))
        End Using
        ' The version is the running program's, here the test runner's.
        Assert.StartsWith("Version: ", strInfo)
        frm.Close()
    End Sub

End Class
