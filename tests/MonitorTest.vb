''' <summary>The monitor's jobs on a style written by the project's own file manager.</summary>
Public Class MonitorTest

    ''' <summary>
    ''' The style path is kept so a test can read back what the monitor saved.
    ''' </summary>
    Private m_strStyle As String

    ''' <summary>The monitor on a style whose counter has one frame a weekday, opened by the program's start.</summary>
    Private Function OpenMonitor(Optional ByVal blnTrayIcon As Boolean = False) As frmMonitor
        Dim strFolder As String = NewFolder()
        m_strStyle = Path.Combine(strFolder, "week.jss")
        Dim objProject As clsProjectInfo = MakeProject(strFolder, clsCounterInfoItem.CounterType.DATE_WEEK, WeekColors)
        objProject.StyleInfo.ShowTaskTrayIcon = blnTrayIcon
        SaveStyle(objProject, m_strStyle)

        ' The monitor is made the way the program's start makes it for a style file argument.
        Dim frm As frmMonitor = CType(New Start().MainFormFor(m_strStyle), frmMonitor)
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>
    ''' Indexed by DayOfWeek, Sunday = 0, so each weekday gets its own colour.
    ''' </summary>
    Private ReadOnly WeekColors() As Color = {Color.Red, Color.Orange, Color.Yellow, Color.Lime, Color.Cyan, Color.Blue, Color.Purple}

    <Fact>
    Public Sub TheCounterShowsTodaysFrameWithinSeconds()
        Dim frm As frmMonitor = OpenMonitor()
        Dim bmpDraw As Bitmap = CType(Field(frm, "m_bmpDraw"), Bitmap)
        Dim intExpected As Integer = WeekColors(Now.DayOfWeek).ToArgb
        Dim dtmEnd As DateTime = Now.AddSeconds(5)
        ' Drawing runs on the monitor's timer, so the test polls for up to five seconds, letting
        ' the timer run.
        Do While bmpDraw.GetPixel(15, 10).ToArgb <> intExpected And Now < dtmEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.Equal(intExpected, bmpDraw.GetPixel(15, 10).ToArgb)
        ' A pixel outside the counter area keeps the base image's white.
        Assert.Equal(Color.White.ToArgb, bmpDraw.GetPixel(2, 2).ToArgb)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ATextCounterIsDrawnAsText()
        Dim strFolder As String = NewFolder()
        Dim objProject As clsProjectInfo = MakeProject(strFolder, clsCounterInfoItem.CounterType.TEXT_FIXED, Color.White)
        objProject.StyleInfo.CounterInfo(0).Text = "W"
        SaveStyle(objProject, Path.Combine(strFolder, "text.jss"))
        Dim frm As frmMonitor = CType(New Start().MainFormFor(Path.Combine(strFolder, "text.jss")), frmMonitor)
        frm.Show()

        Dim bmpDraw As Bitmap = CType(Field(frm, "m_bmpDraw"), Bitmap)
        ' Any pixel that is not white inside the 10 × 10 area from (10, 5) counts as ink.
        Dim fncInked As Func(Of Boolean) = Function() Enumerable.Range(10, 10).Any(Function(x) Enumerable.Range(5, 10).Any(Function(y) bmpDraw.GetPixel(x, y).ToArgb <> Color.White.ToArgb))
        Dim dtmEnd As DateTime = Now.AddSeconds(5)
        Do Until fncInked() Or Now > dtmEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(fncInked())
        frm.Close()
    End Sub

    <Fact>
    Public Sub EachSecondEveryCounterGetsItsOwnValue()
        Dim strFolder As String = NewFolder()
        ' A user counter without a path, a text average of a user counter (Mono's own memory
        ' counter, held at the ceiling of 100) and a two-digit year as text.
        Dim objProject As clsProjectInfo = MakeProject(strFolder, clsCounterInfoItem.CounterType.USER_NOW, Color.Red)
        objProject.StyleInfo.CounterInfo.Add(New clsCounterInfoItem With {.Type = clsCounterInfoItem.CounterType.TEXT_USER_AVE, .UserCounter = "\Mono Memory\Total Physical Memory"})
        objProject.StyleInfo.CounterInfo.Add(New clsCounterInfoItem With {.Type = clsCounterInfoItem.CounterType.TEXT_DATE_YY})
        SaveStyle(objProject, Path.Combine(strFolder, "sampled.jss"))
        Dim frm As frmMonitor = CType(New Start().MainFormFor(Path.Combine(strFolder, "sampled.jss")), frmMonitor)
        frm.Show()

        Dim dtmEnd As DateTime = Now.AddSeconds(5)
        ' m_intSecond counts the seconds sampled; the loop waits for the first one.
        Do While frm.m_intSecond < 1 And Now < dtmEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.Equal(1, frm.m_intSecond)
        Dim arrValues As Array = CType(Field(frm, "m_objCounterValue"), Array)
        ' Each counter value is a structure with a public dblCurrentValue field, read by
        ' reflection.
        Dim fncValue As Func(Of Integer, Double) = Function(i) CDbl(arrValues.GetValue(i).GetType.GetField("dblCurrentValue").GetValue(arrValues.GetValue(i)))
        ' One sample of 100 in the 60-second history.
        Assert.Equal(100 / 60, fncValue(1), 6)
        ' The two-digit year is the year mod 100.
        Assert.Equal(Now.Year Mod 100, fncValue(2))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ItIsDraggedTippedKeptOnTopAndClosed()
        Dim frm As frmMonitor = OpenMonitor(True)
        Assert.True(frm.NotifyIcon.Visible)
        Assert.NotNull(frm.NotifyIcon.Icon)

        ' (12, 8) lies inside the counter area, so its name shows as the tip; (35, 18) lies
        ' outside, and the tip hides.
        Raise(frm, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 12, 8, 0))
        Assert.True(frm.lblToolTip.Visible)
        Assert.Equal("Counter", frm.lblToolTip.Text)
        Raise(frm, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 35, 18, 0))
        Assert.False(frm.lblToolTip.Visible)

        ' The wheel swings the counter under the cursor to 100 (down) or 0 (up).
        Raise(frm, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 12, 8, -120))
        Dim objValue As Object = CType(Field(frm, "m_objCounterValue"), Array).GetValue(0)
        Assert.Equal(100.0, CDbl(objValue.GetType.GetField("dblCurrentValue").GetValue(objValue)))

        Dim intLeft As Integer = frm.Left
        Raise(frm, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
        ' Dragging from (2, 2) to (12, 2) moves the window 10 px right.
        Raise(frm, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 12, 2, 0))
        Raise(frm, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 12, 2, 0))
        Assert.Equal(intLeft + 10, frm.Left)

        frm.mnuTopMost.PerformClick()
        Assert.True(frm.TopMost)
        ' The menu item toggles TopMost each time.
        frm.mnuTopMost.PerformClick()
        Assert.False(frm.TopMost)

        frm.mnuClose.PerformClick()
        ' Close from the menu disposes the form.
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub SettingsAreAppliedAndSavedToTheStyle()
        Dim frm As frmMonitor = OpenMonitor()
        frm.DrawBeforeClear = True
        Dim blnTypeLocked, blnDrawClearShown As Boolean
        Using New ModalAnswer(DialogResult.OK, Sub(dlg)
                                                   ' One handler answers both dialogs: the settings
                                                   ' dialog and the counter dialog that its Edit button
                                                   ' opens inside it.
                                                   If TypeOf dlg Is BriviRen.dlgSetting Then
                                                       Dim dlgSet As BriviRen.dlgSetting = CType(dlg, BriviRen.dlgSetting)
                                                       blnDrawClearShown = dlgSet.chkDrawClear.Checked
                                                       dlgSet.updFrameNumber.Value = 5
                                                       dlgSet.lstCounter.Items(0).Selected = True
                                                       dlgSet.btnEdit.PerformClick()
                                                       dlgSet.OK_Button.PerformClick()
                                                   Else
                                                       Dim dlgCnt As dlgCounter = CType(dlg, dlgCounter)
                                                       ' The counter's type cannot be changed from the
                                                       ' monitor.
                                                       blnTypeLocked = Not dlgCnt.cboType.Enabled
                                                       dlgCnt.txtCounterName.Text = "Weekday"
                                                       dlgCnt.OK_Button.PerformClick()
                                                   End If
                                               End Sub)
            frm.mnuSetting.PerformClick()
        End Using
        Assert.True(blnTypeLocked)
        ' The clear-before-drawing mode is shown and kept.
        Assert.True(blnDrawClearShown)
        Assert.True(frm.DrawBeforeClear)
        Assert.Equal(5, frm.StyleInfo.FrameNumber)
        ' Five frames a second give one frame each 1000 / 5 = 200 ms.
        Assert.Equal(200, frm.tmrDraw.Interval)
        Using objFileMng As New clsFileManager
            ' The changes are written back to the style file the monitor was opened with.
            objFileMng.ReadStyleFile(m_strStyle)
            Assert.Equal(5, objFileMng.StyleInfo.FrameNumber)
            Assert.Equal("Weekday", objFileMng.StyleInfo.CounterInfo(0).CounterName)
        End Using
        frm.Close()
    End Sub

    <Fact>
    Public Sub SettingsReadAnotherStyleFile()
        Dim strFolder As String = NewFolder()
        Dim objProject As clsProjectInfo = MakeProject(strFolder, clsCounterInfoItem.CounterType.CPU_NOW, Color.Red)
        objProject.StyleInfo.MonitorName = "Other"
        objProject.StyleInfo.ImageSize = New Size(30, 20)
        Dim strOther As String = Path.Combine(strFolder, "other.jss")
        SaveStyle(objProject, strOther)

        Dim frm As frmMonitor = OpenMonitor()
        Dim dlgSet As BriviRen.dlgSetting = Nothing
        Using New ModalAnswer(DialogResult.OK, Sub(dlg)
                                                   If TypeOf dlg Is BriviRen.dlgSetting Then
                                                       dlgSet = CType(dlg, BriviRen.dlgSetting)
                                                       ' dlgSet is set before the Read Style click opens
                                                       ' the file dialog, which the Else branch then
                                                       ' answers.
                                                       dlgSet.btnReadStyle.PerformClick()
                                                       dlgSet.OK_Button.PerformClick()
                                                   Else
                                                       AnswerFileDialog(dlgSet.dlgOpen, strOther)
                                                   End If
                                               End Sub)
            frm.mnuSetting.PerformClick()
        End Using
        Assert.Equal(strOther, frm.StyleFileName)
        Assert.Equal("Other", frm.Text)
        ' The drawing bitmap takes the new style's image size, 30 × 20.
        Assert.Equal(New Size(30, 20), CType(Field(frm, "m_bmpDraw"), Bitmap).Size)
        frm.Close()
    End Sub

    <Fact>
    Public Sub VersionInformationShows()
        Dim frm As frmMonitor = OpenMonitor()
        Dim blnShown As Boolean
        Using New ModalAnswer(DialogResult.OK, Sub(dlg)
                                                   ' Any window that is not VersionInfo leaves the flag
                                                   ' False.
                                                   blnShown = TypeOf dlg Is VersionInfo
                                                   dlg.Close()
                                               End Sub)
            frm.mnuVersion.PerformClick()
        End Using
        Assert.True(blnShown)
        frm.Close()
    End Sub

End Class
