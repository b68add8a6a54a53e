Namespace BriviRen
''' <summary>
''' A project of the style editor (.jsp): the style being built and the image groups its counters
''' draw from. Group 0 holds the base images.
''' </summary>
<Serializable()> _
Public Class clsProjectInfo

    ''' <summary>The project format this program reads and writes.</summary>
    Private Const SUPPORT_VERSION As String = "1.0"

    ''' <summary>The version the project was written with; a read file keeps its own.</summary>
    Private m_strVersion As String = SUPPORT_VERSION

    Public Property StyleInfo As New clsStyleInfo
    Public Property ImageGroup As New List(Of clsImageGropuItem)

    ''' <summary>True when the project was written in the format this program supports.</summary>
    Public Function CheckSupportVersion() As Boolean
        Return m_strVersion = SUPPORT_VERSION
    End Function

End Class
End Namespace
