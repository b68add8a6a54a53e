Namespace BriviRen
''' <summary>A named group of images; a counter draws its frames from one group.</summary>
<Serializable()> _
Public Class clsImageGropuItem

    Public Property GroupName As String
    Public Property ImageList As New List(Of clsImageListItem)

    Public Sub New(ByVal strGroupName As String)
        GroupName = strGroupName
    End Sub

End Class
End Namespace
