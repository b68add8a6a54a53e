Public Class EditorTest

    Private Function OpenEditor() As frmMain
        Dim frm As New frmMain
        Using New ModalAnswer(DialogResult.OK)
            frm.Show()
            Application.DoEvents()
        End Using
        Return frm
    End Function

    <Fact>
    Public Sub ImagesAreAddedFromTheFileDialog()
        Dim strFolder As String = NewFolder()
        Dim strFiles() As String = MakeImages(strFolder, 40, 20, Color.Red, Color.Blue)
        Dim frm As frmMain = OpenEditor()
        frm.btnNew.PerformClick()
        Using New ModalAnswer(DialogResult.OK, Sub(dlg) AnswerFileDialog(frm.dlgOpen, """" & strFiles(0) & """ """ & strFiles(1) & """"))
            frm.btnImgAdd.PerformClick()
        End Using
        Assert.Equal(2, frm.lstImage.Items.Count)
        Using New ModalAnswer(DialogResult.No)
            frm.Close()
        End Using
    End Sub

End Class
