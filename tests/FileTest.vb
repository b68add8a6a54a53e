''' <summary>Project, style and resource files: clsFileManager and clsMonitorResource.</summary>
Public Class FileTest

    <Fact>
    Public Sub AProjectReadsBackAsSaved()
        Dim strFolder As String = NewFolder()
        ' The project's second group, Frames, holds the image the counter uses.
        Dim objProject As clsProjectInfo = MakeProject(strFolder, clsCounterInfoItem.CounterType.TEXT_CPU_NOW, Color.Red)
        objProject.StyleInfo.CounterInfo(0).TextFont = New Font(FontFamily.GenericMonospace, 12.0!)
        objProject.StyleInfo.CounterInfo(0).FontColor = Color.Lime
        objProject.StyleInfo.TransmitColor = Color.Blue

        Dim objRead As clsProjectInfo
        Using objFileMng As New clsFileManager
            ' One file manager both writes and reads, so the read is a round trip of the same
            ' file.
            objFileMng.SaveProjectFile(Path.Combine(strFolder, "p.jsp"), objProject)
            objRead = objFileMng.ReadProjectFile(Path.Combine(strFolder, "p.jsp"))
        End Using

        Assert.True(objRead.CheckSupportVersion)
        Assert.Equal(New String() {"Base", "Frames"}, objRead.ImageGroup.Select(Function(g) g.GroupName).ToArray())
        ' Image paths come back as written.
        Assert.Equal(objProject.ImageGroup(1).ImageList(0).FilePath, objRead.ImageGroup(1).ImageList(0).FilePath)
        Assert.Equal(Color.Blue.ToArgb, objRead.StyleInfo.TransmitColor.ToArgb)
        With objRead.StyleInfo.CounterInfo(0)
            Assert.Equal(clsCounterInfoItem.CounterType.TEXT_CPU_NOW, .Type)
            ' Points are compared as lists, item by item.
            Assert.Equal(objProject.StyleInfo.CounterInfo(0).ClipBasePoints, .ClipBasePoints)
            Assert.Equal(New Rectangle(10, 5, 10, 10), .ClipSourceRect)
            Assert.Equal(12.0!, .TextFont.Size)
            Assert.Equal(Color.Lime.ToArgb, .FontColor.ToArgb)
        End With
    End Sub

    <Fact>
    Public Sub AReadStyleDrawsItsFramesInsideTheArea()
        Dim strFolder As String = NewFolder()
        Dim objProject As clsProjectInfo = MakeProject(strFolder, clsCounterInfoItem.CounterType.CPU_NOW, Color.Red, Color.Blue)
        ' A triangle: the frame is drawn inside it only.
        With objProject.StyleInfo.CounterInfo(0)
            ' Relative to (10, 5) the triangle holds pixels with x + y ≤ 9.
            .ClipBasePoints = New List(Of Point) From {New Point(10, 5), New Point(19, 5), New Point(10, 14)}
            ' The source points are set too, since the frame is cut from them.
            .ClipSourcePoints = .ClipBasePoints
        End With
        SaveStyle(objProject, Path.Combine(strFolder, "s.jss"))

        Using objFileMng As New clsFileManager
            objFileMng.ReadStyleFile(Path.Combine(strFolder, "s.jss"))
            Assert.True(objFileMng.StyleInfo.CheckSupportVersion)
            Using bmp As New Bitmap(40, 20), g As Graphics = Graphics.FromImage(bmp)
                ' The base bitmap first fills the whole 40 × 20 target.
                objFileMng.Resource.DrawBaseBitmap(g, New Rectangle(0, 0, 40, 20))
                ' Frame 1 of counter 0 is the blue one; it is drawn at the area's corner (10, 5).
                objFileMng.Resource.DrawBitmap(g, 0, 1, New Point(10, 5))
                ' (12, 7) is (2, 2) in the triangle, 2 + 2 = 4 ≤ 9, so it is blue.
                Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(12, 7).ToArgb)
                ' (18, 13) is (8, 8), 8 + 8 = 16 > 9, outside the triangle, so the base stays
                ' white; (25, 10) is past the area.
                Assert.Equal(Color.White.ToArgb, bmp.GetPixel(18, 13).ToArgb)
                Assert.Equal(Color.White.ToArgb, bmp.GetPixel(25, 10).ToArgb)

                ' -1, a suppressed zero, puts the base image's pixels back.
                objFileMng.Resource.DrawBitmap(g, 0, -1, New Point(10, 5))
                Assert.Equal(Color.White.ToArgb, bmp.GetPixel(12, 7).ToArgb)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FilesOfAnotherVersionAreNotSupported()
        Dim strFolder As String = NewFolder()
        Dim objProject As clsProjectInfo = MakeProject(strFolder, clsCounterInfoItem.CounterType.CPU_NOW, Color.Red)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' The version lives in a private field, so it is set by reflection; both files are then
        ' written with 0.9.
        GetType(clsProjectInfo).GetField("m_strVersion", flags).SetValue(objProject, "0.9")
        GetType(clsStyleInfo).GetField("m_strVersion", flags).SetValue(objProject.StyleInfo, "0.9")
        SaveStyle(objProject, Path.Combine(strFolder, "old.jss"))
        Using objFileMng As New clsFileManager
            objFileMng.SaveProjectFile(Path.Combine(strFolder, "old.jsp"), objProject)
            Assert.False(objFileMng.ReadProjectFile(Path.Combine(strFolder, "old.jsp")).CheckSupportVersion)
            objFileMng.ReadStyleFile(Path.Combine(strFolder, "old.jss"))
            Assert.False(objFileMng.StyleInfo.CheckSupportVersion)
        End Using
    End Sub

End Class
