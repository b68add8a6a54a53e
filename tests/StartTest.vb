''' <summary>The program's start with a given command line.</summary>
Public Class StartTest

    <Fact>
    Public Sub WithoutStyleFileTheEditorOpensLocked()
        Dim frm As frmMain = CType(New Start().MainFormFor(), frmMain)
        ' The runner's own argument (a .dll) is passed on to the editor as "another file".
        Using objAnswer As New ModalAnswer(DialogResult.OK)
            frm.Show()
            Application.DoEvents()
            Assert.Contains(objAnswer.Messages, Function(strText) strText.Contains("JSS_E012043"))
        End Using
        Assert.True(frm.Visible)
        Assert.False(frm.btnSave.Enabled)
        Assert.False(frm.lstCounter.Enabled)
        Assert.Equal(0, frm.cboImgGroup.Items.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub WithStyleFileTheMonitorShowsIt()
        Dim strFolder As String = NewFolder()
        Dim strStyle As String = Path.Combine(strFolder, "test.jss")
        SaveStyle(MakeProject(strFolder, clsCounterInfoItem.CounterType.CPU_NOW, Color.Red, Color.Blue), strStyle)

        ' A style file that can't be read is reported and logged, and no window opens.
        Dim strMissing As String = Path.Combine(strFolder, "missing.jss")
        Using objAnswer As New ModalAnswer(DialogResult.OK)
            Assert.Null(New Start().MainFormFor(strMissing))
            Assert.Contains(objAnswer.Messages, Function(strText) strText.Contains("JSL_E013005"))
        End Using
        Assert.Contains(strMissing, File.ReadAllText(Path.Combine(Application.StartupPath, "Error.txt")))

        Dim frm As frmMonitor = CType(New Start().MainFormFor(strStyle), frmMonitor)
        frm.Show()
        Application.DoEvents()

        Assert.Equal("TestMonitor", frm.Text)
        Dim bmpDraw As Bitmap = CType(Field(frm, "m_bmpDraw"), Bitmap)
        Assert.Equal(Color.Red.ToArgb, bmpDraw.GetPixel(15, 10).ToArgb)
        Assert.Equal(Color.White.ToArgb, bmpDraw.GetPixel(2, 2).ToArgb)
        frm.Close()
    End Sub

End Class
