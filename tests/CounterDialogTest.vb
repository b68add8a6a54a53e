''' <summary>The counter edit dialog dlgCounter.</summary>
Public Class CounterDialogTest

    ''' <summary>
    ''' Two counters give SelectIndex 1 a neighbour at index 0, so the tests can check that only the
    ''' selected entry is edited.
    ''' </summary>
    Private Function Counters() As List(Of clsCounterInfoItem)
        Return New List(Of clsCounterInfoItem) From {New clsCounterInfoItem With {.CounterName = "First"}, New clsCounterInfoItem With {.CounterName = "Second"}}
    End Function

    <Fact>
    Public Sub OkReturnsTheEditedListAndTheChange()
        Dim lstCaller As List(Of clsCounterInfoItem) = Counters()
        Dim dlg As New dlgCounter With {.CounterList = lstCaller, .SelectIndex = 1, .MonitorMode = False}
        ' The callback edits the fields and presses OK; the type is chosen by its display name, so
        ' the test does not depend on the order of cboType's items.
        Using New ModalAnswer(DialogResult.OK, Sub(frm)
                                                   dlg.txtCounterName.Text = "Clock"
                                                   dlg.cboCategory.SelectedIndex = 6
                                                   dlg.cboType.SelectedIndex = dlg.cboType.Items.IndexOf(clsCommon.CounterTypeToName(clsCounterInfoItem.CounterType.TIME_SECOND))
                                                   dlg.chkUseFlag.Checked = False
                                                   dlg.OK_Button.PerformClick()
                                               End Sub)
            Assert.Equal(DialogResult.OK, dlg.ShowDialog())
        End Using
        Assert.True(dlg.ChangeFlag)
        ' The caller's entry still reads "Second" while the dialog's entry reads "Clock", so the
        ' dialog's CounterList does not share its entries with the list passed in.
        Assert.Equal("Second", lstCaller(1).CounterName)
        With dlg.CounterList(1)
            Assert.Equal("Clock", .CounterName)
            Assert.Equal(clsCounterInfoItem.CounterType.TIME_SECOND, .Type)
            Assert.False(.UseFlag)
        End With
        Assert.Equal("First", dlg.CounterList(0).CounterName)
    End Sub

    <Fact>
    Public Sub CancelLeavesTheCountersAsTheyWere()
        Dim lstCaller As List(Of clsCounterInfoItem) = Counters()
        Dim dlg As New dlgCounter With {.CounterList = lstCaller, .SelectIndex = 0}
        ' The answer given is OK, but the callback presses Cancel, and ShowDialog's result follows
        ' the button pressed.
        Using New ModalAnswer(DialogResult.OK, Sub(frm)
                                                   dlg.txtCounterName.Text = "Changed"
                                                   dlg.Cancel_Button.PerformClick()
                                               End Sub)
            Assert.Equal(DialogResult.Cancel, dlg.ShowDialog())
        End Using
        ' A typed name followed by Cancel leaves ChangeFlag False and the caller's entry
        ' unchanged.
        Assert.False(dlg.ChangeFlag)
        Assert.Equal("First", lstCaller(0).CounterName)
    End Sub

    <Fact>
    Public Sub AnEmptyNameKeepsTheDialogOpen()
        Dim dlg As New dlgCounter With {.CounterList = Counters(), .SelectIndex = 0}
        Dim blnStillOpen As Boolean
        Using objAnswer As New ModalAnswer(DialogResult.OK, Sub(frm)
                                                                ' A name of one space is rejected like an empty one:
                                                                ' OK shows the message and leaves the dialog
                                                                ' visible, so Cancel is pressed to let ShowDialog
                                                                ' return.
                                                                dlg.txtCounterName.Text = " "
                                                                dlg.OK_Button.PerformClick()
                                                                blnStillOpen = dlg.Visible
                                                                dlg.Cancel_Button.PerformClick()
                                                            End Sub)
            dlg.ShowDialog()
            Assert.Contains(objAnswer.Messages, Function(strText) strText.Contains("カウンタ名を入力してください"))
        End Using
        Assert.True(blnStillOpen)
        ' The rejected OK does not set ChangeFlag.
        Assert.False(dlg.ChangeFlag)
    End Sub

End Class
