Namespace CyroTor
''' <summary>
''' One area shown on ctlImgSelect: the outline of a counter (ID is its index in the style), its
''' selection and the text drawn in it.
''' </summary>
Public Class clsPointItem

    Public Property ID As Integer = -1
    Public Property Selected As Boolean
    Public Property Points As New List(Of Point)
    Public Property Text As String = ""
    Public Property FontColor As Color = Color.Black
    Public Property Font As Font

    Public Sub New()
    End Sub

    ''' <summary>The area keeps its own copy of lstPoints, so editing it leaves the caller's list alone.</summary>
    Public Sub New(ByVal intID As Integer, ByVal blnSelected As Boolean, ByVal lstPoints As List(Of Point), _
                   ByVal strText As String, ByVal clrFontColor As Color, ByVal objFont As Font)
        ID = intID
        Selected = blnSelected
        Points = New List(Of Point)(lstPoints)
        Text = strText
        FontColor = clrFontColor
        Font = objFont
    End Sub

    Public Function Copy() As clsPointItem
        Return New clsPointItem(ID, Selected, Points, Text, FontColor, Font)
    End Function

    ''' <summary>
    ''' The bounding rectangle of Points, counting pixels: points from X 10 to 39 give Width 30.
    ''' Rectangle.Empty without points.
    ''' </summary>
    Public ReadOnly Property SelectAreaBound() As Rectangle
        Get
            If Points.Count = 0 Then Return Rectangle.Empty
            Dim intMinX As Integer = Points.Min(Function(pt) pt.X)
            Dim intMinY As Integer = Points.Min(Function(pt) pt.Y)
            Return New Rectangle(intMinX, intMinY, Points.Max(Function(pt) pt.X) - intMinX + 1, Points.Max(Function(pt) pt.Y) - intMinY + 1)
        End Get
    End Property

End Class
End Namespace
