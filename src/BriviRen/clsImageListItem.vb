Namespace BriviRen
''' <summary>One image of an image group: its position, its name and its file.</summary>
<Serializable()> _
Public Class clsImageListItem

    Public Property ID As Integer
    Public Property ImageName As String = ""
    Public Property FilePath As String = ""

End Class
End Namespace
