Imports System.Drawing.Drawing2D

Namespace BriviRen
''' <summary>
''' The images a style draws: the base image and, for each counter, its frames, cut out of the
''' images of its image group at its source area. It is saved with the style, so the monitor needs
''' neither the project nor its image files.
''' </summary>
<Serializable()> _
Public Class clsMonitorResource
    Implements IDisposable

    ''' <summary>The first image of group 0.</summary>
    Private m_bmpBase As Bitmap
    ''' <summary>Per counter, its frames in image order.</summary>
    Private m_lstFrames As New List(Of List(Of Bitmap))
    ''' <summary>Per counter, the base image's own pixels of its base area.</summary>
    Private m_lstBlank As New List(Of Bitmap)

    ''' <summary>
    ''' Cuts the frames of every counter of objStyleInfo out of the images of its group in
    ''' lstImageGroup (ImageGroupId), at its source area.
    ''' </summary>
    Public Sub New(ByVal objStyleInfo As clsStyleInfo, ByVal lstImageGroup As List(Of clsImageGropuItem))
        m_bmpBase = LoadImage(lstImageGroup(0).ImageList(0).FilePath)
        ' Each group's images are read once, however many counters draw from the group.
        Dim dicImages As New Dictionary(Of Integer, List(Of Bitmap))
        Try
            For Each objCounter As clsCounterInfoItem In objStyleInfo.CounterInfo
                m_lstBlank.Add(CutImage(m_bmpBase, objCounter.ClipBaseRect, objCounter.ClipBasePoints))
                If Not dicImages.ContainsKey(objCounter.ImageGroupId) Then
                    dicImages(objCounter.ImageGroupId) = lstImageGroup(objCounter.ImageGroupId).ImageList.ConvertAll(Function(objImage) LoadImage(objImage.FilePath))
                End If
                m_lstFrames.Add(dicImages(objCounter.ImageGroupId).ConvertAll(Function(bmpImage) CutImage(bmpImage, objCounter.ClipSourceRect, objCounter.ClipSourcePoints)))
            Next
        Finally
            For Each lstImages As List(Of Bitmap) In dicImages.Values
                lstImages.ForEach(Sub(bmpImage) bmpImage.Dispose())
            Next
        End Try
    End Sub

    ''' <summary>Draws the base image into rect.</summary>
    Public Sub DrawBaseBitmap(ByVal g As Graphics, ByVal rect As Rectangle)
        g.DrawImage(m_bmpBase, rect)
    End Sub

    ''' <summary>
    ''' Draws frame intImageIndex of counter intCounterIndex at location. An index without a frame,
    ''' such as -1 for a suppressed zero, draws the base image's pixels of the counter's area.
    ''' </summary>
    Public Sub DrawBitmap(ByVal g As Graphics, ByVal intCounterIndex As Integer, ByVal intImageIndex As Integer, ByVal location As Point)
        Dim bmpDraw As Bitmap = m_lstBlank(intCounterIndex)
        If intImageIndex >= 0 And intImageIndex < m_lstFrames(intCounterIndex).Count Then
            bmpDraw = m_lstFrames(intCounterIndex)(intImageIndex)
        End If
        g.DrawImage(bmpDraw, New Rectangle(location, bmpDraw.Size))
    End Sub

    ''' <summary>A 32-bit copy of an image file, so the file is not kept open.</summary>
    Private Shared Function LoadImage(ByVal strFileName As String) As Bitmap
        Using bmpFile As New Bitmap(strFileName)
            Dim bmpImage As New Bitmap(bmpFile.Width, bmpFile.Height, Imaging.PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(bmpImage)
                g.DrawImage(bmpFile, New Rectangle(0, 0, bmpFile.Width, bmpFile.Height))
            End Using
            Return bmpImage
        End Using
    End Function

    ''' <summary>
    ''' The part of bmpImage inside rectArea; what lies outside the polygon lstPoints stays
    ''' transparent. Four points along the edges of rectArea are a rectangle and cut it whole.
    ''' </summary>
    Private Shared Function CutImage(ByVal bmpImage As Bitmap, ByVal rectArea As Rectangle, ByVal lstPoints As List(Of Point)) As Bitmap
        Dim bmpCut As New Bitmap(Math.Max(rectArea.Width, 1), Math.Max(rectArea.Height, 1), Imaging.PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(bmpCut)
            Dim blnRectangle As Boolean = lstPoints.Count = 4 Or lstPoints.Count < 3
            For Each pt As Point In lstPoints
                If pt.X <> rectArea.Left And pt.X < rectArea.Right - 1 Or pt.Y <> rectArea.Top And pt.Y < rectArea.Bottom - 1 Then
                    blnRectangle = False
                End If
            Next
            If Not blnRectangle Then
                Using objPath As New GraphicsPath
                    objPath.AddPolygon(lstPoints.ConvertAll(Function(pt) New Point(pt.X - rectArea.X, pt.Y - rectArea.Y)).ToArray())
                    g.SetClip(objPath)
                End Using
            End If
            g.DrawImage(bmpImage, New Rectangle(0, 0, rectArea.Width, rectArea.Height), rectArea, GraphicsUnit.Pixel)
        End Using
        Return bmpCut
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_bmpBase.Dispose()
        For intCounter As Integer = 0 To m_lstFrames.Count - 1
            m_lstBlank(intCounter).Dispose()
            For Each bmpFrame As Bitmap In m_lstFrames(intCounter)
                bmpFrame.Dispose()
            Next
        Next
    End Sub

End Class
End Namespace
