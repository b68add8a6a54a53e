' Event argument types for handlers: one holds the result of calling Copy on a given point item,
' the other holds an integer area ID.
Namespace CyroTor
    Public Class ChangePointArgs
        Inherits EventArgs
        Public PointInfo As clsPointItem

        Public Sub New(ByVal p_PointInfo As clsPointItem)
            PointInfo = p_PointInfo.Copy
        End Sub
    End Class

    Public Class SelectAreaArgs
        Inherits EventArgs
        Public ID As Integer

        Public Sub New(ByVal p_ID As Integer)
            ID = p_ID

        End Sub
    End Class

End Namespace
