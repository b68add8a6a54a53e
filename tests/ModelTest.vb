''' <summary>The rules of the data model and the shared helpers.</summary>
Public Class ModelTest

    <Fact>
    Public Sub CounterTypesFitTheTestsTheCodeMakes()
        For Each eType As clsCounterInfoItem.CounterType In [Enum].GetValues(GetType(clsCounterInfoItem.CounterType))
            Dim strName As String = eType.ToString
            ' The mask values are bit sets, not counter types, so they are skipped.
            If strName.EndsWith("_MASK") Then Continue For
            Dim objItem As New clsCounterInfoItem With {.Type = eType}
            ' Each name suffix and prefix must match its bit: TEXT_ with the text mask and _C1 to
            ' _C3 with the column masks.
            Assert.True(strName.StartsWith("TEXT_") = ((eType And clsCounterInfoItem.CounterType.TEXT_MASK) <> 0), strName)
            Assert.True(strName.EndsWith("_C1") = ((eType And clsCounterInfoItem.CounterType.COLUMN1_MASK) <> 0), strName)
            Assert.True(strName.EndsWith("_C2") = ((eType And clsCounterInfoItem.CounterType.COLUMN2_MASK) <> 0), strName)
            Assert.True(strName.EndsWith("_C3") = ((eType And clsCounterInfoItem.CounterType.COLUMN3_MASK) <> 0), strName)
            ' frmMonitor.tmrDraw_Tick: date and clock types jump to their value, no other type does.
            Dim blnJumps As Boolean = (eType And clsCounterInfoItem.CounterType.DATE_MASK) <> 0 Or eType >= clsCounterInfoItem.CounterType.TIME_MASK
            Assert.True(blnJumps = (clsCommon.CategoryToName(objItem.Category) = "日付" Or clsCommon.CategoryToName(objItem.Category) = "時刻"), strName)
            ' Every type gets a category name and a type name.
            Assert.NotEqual("", clsCommon.CategoryToName(objItem.Category))
            Assert.NotEqual("", clsCommon.CounterTypeToName(eType))
        Next
    End Sub

    <Fact>
    Public Sub GetMessageBreaksLinesAndFillsPlaceholders()
        ' A \n becomes a CR LF line break, and placeholders are filled from the arguments; the
        ' third argument is there for {2}.
        Assert.Equal("[ID]" & vbCrLf & "a 1 b", clsCommon.GetMessage("[ID]\n{0} {1} {2}", "a", 1, "b"))
        ' A string array passed alone fills the placeholders as its items.
        Assert.Equal("x y", clsCommon.GetMessage("{0} {1}", New String() {"x", "y"}))
        ' With no arguments the placeholders stay as written.
        Assert.Equal("{0} stays", clsCommon.GetMessage("{0} stays"))
    End Sub

    <Fact>
    Public Sub ConvValueFitsByteCountsInFourCharacters()
        ' A value under 1000 is padded to four characters with spaces, or with zeros when the flag
        ' is True.
        Assert.Equal(" 999", clsCommon.ConvValue(999, False))
        Assert.Equal("0005", clsCommon.ConvValue(5, True))
        ' 1536 / 1024 = 1.5, so kilobytes get one decimal.
        Assert.Equal("1.5K", clsCommon.ConvValue(1536, False))
        ' 10 MB takes three characters plus the unit and is right-aligned to four.
        Assert.Equal(" 10M", clsCommon.ConvValue(10L * 1024 * 1024, False))
        Assert.Equal("2.0G", clsCommon.ConvValue(2L * 1024 * 1024 * 1024, False))
    End Sub

    <Fact>
    Public Sub AnEditedCopyLeavesTheOriginalAlone()
        Dim objStyle As New clsStyleInfo
        objStyle.CounterInfo.Add(New clsCounterInfoItem With {.CounterName = "A"})
        objStyle.CounterInfo(0).ClipBasePoints.Add(New Point(1, 1))

        ' The copy shares no lists with the original: changing its name, its counter, that
        ' counter's points or the counter list leaves the original as it was.
        Dim objCopy As clsStyleInfo = objStyle.Copy
        objCopy.MonitorName = "Copy"
        objCopy.CounterInfo(0).CounterName = "B"
        objCopy.CounterInfo(0).ClipBasePoints.Add(New Point(2, 2))
        objCopy.CounterInfo.Add(New clsCounterInfoItem)

        Assert.Equal("NewMonitor", objStyle.MonitorName)
        Assert.Single(objStyle.CounterInfo)
        Assert.Equal("A", objStyle.CounterInfo(0).CounterName)
        Assert.Single(objStyle.CounterInfo(0).ClipBasePoints)
    End Sub

    <Fact>
    Public Sub CounterOverlapKeepsItsOwnList()
        Dim lstOverlap As New List(Of clsCounterInfoItem.OverlapType) From {clsCounterInfoItem.OverlapType.Overlap}
        Dim objCounter As New clsCounterInfoItem With {.CounterOverlap = lstOverlap}
        ' The counter keeps its own list, so clearing the list it was given changes nothing in it.
        lstOverlap.Clear()
        Assert.Equal(New clsCounterInfoItem.OverlapType() {clsCounterInfoItem.OverlapType.Overlap}, objCounter.CounterOverlap.ToArray())
    End Sub

    <Fact>
    Public Sub SelectAreaBoundCountsThePixelsOfAPolygon()
        Dim objItem As New clsPointItem(0, True, New List(Of Point) From {New Point(10, 20), New Point(39, 25), New Point(20, 59)}, "", Color.Black, Nothing)
        ' The bound counts pixels inclusively: x runs 10 to 39, 30 wide; y runs 20 to 59, 40 high.
        Assert.Equal(New Rectangle(10, 20, 30, 40), objItem.SelectAreaBound)
        ' An item without points has an empty bound.
        Assert.Equal(Rectangle.Empty, New clsPointItem().SelectAreaBound)
    End Sub

    <Fact>
    Public Sub WriteExceptionLogWritesTheMessageChain()
        Dim strError As String = Path.Combine(NewFolder(), "Error.txt")
        ' Only the error log path is given.
        clsLogWriter.Initialize("", strError, "", False, 1024000)
        clsLogWriter.WriteExceptionLog(New ApplicationException("outer", New IOException("inner")))
        Dim strText As String = File.ReadAllText(strError)
        Assert.Contains("outer", strText)
        Assert.Contains("inner", strText)

        ' A log that cannot be written is skipped.
        clsLogWriter.Initialize("", Path.Combine(strError, "no", "Error.txt"), "", False, 1024000)
        ' The log path has the log file itself as a folder, so it cannot be created; the test
        ' passes if this call does not throw.
        clsLogWriter.WriteExceptionLog(New ApplicationException("lost"))
    End Sub

End Class
