Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace BriviRen
''' <summary>
''' Reads and writes the project file (.jsp) and the style file (.jss) with the resource file
''' (.jsr) written beside it, which carries the images the monitor draws.
''' </summary>
Public Class clsFileManager
    Implements IDisposable

    Private m_objStyleInfo As clsStyleInfo
    Private m_objResource As clsMonitorResource

    ''' <summary>The style read by ReadStyleFile.</summary>
    Public ReadOnly Property StyleInfo() As clsStyleInfo
        Get
            Return m_objStyleInfo
        End Get
    End Property

    ''' <summary>The resource read by ReadStyleFile.</summary>
    Public ReadOnly Property Resource() As clsMonitorResource
        Get
            Return m_objResource
        End Get
    End Property

    Public Sub SaveProjectFile(ByVal strFileName As String, ByVal objProject As clsProjectInfo)
        WriteObject(strFileName, objProject)
    End Sub

    Public Function ReadProjectFile(ByVal strFileName As String) As clsProjectInfo
        Return CType(ReadObject(strFileName), clsProjectInfo)
    End Function

    ''' <summary>Writes the style to strFileName and the resource beside it as .jsr.</summary>
    Public Sub SaveStyleFile(ByVal strFileName As String, ByVal objStyleInfo As clsStyleInfo, ByVal objResource As clsMonitorResource)
        WriteObject(strFileName, objStyleInfo)
        WriteObject(Path.ChangeExtension(strFileName, "jsr"), objResource)
    End Sub

    ''' <summary>Reads the style and the .jsr beside it into StyleInfo and Resource.</summary>
    Public Sub ReadStyleFile(ByVal strFileName As String)
        m_objStyleInfo = CType(ReadObject(strFileName), clsStyleInfo)
        m_objResource = CType(ReadObject(Path.ChangeExtension(strFileName, "jsr")), clsMonitorResource)
    End Sub

    Private Sub WriteObject(ByVal strFileName As String, ByVal objData As Object)
        Using objStream As New FileStream(strFileName, FileMode.Create, FileAccess.Write)
            Call New BinaryFormatter().Serialize(objStream, objData)
        End Using
    End Sub

    Private Function ReadObject(ByVal strFileName As String) As Object
        Using objStream As New FileStream(strFileName, FileMode.Open, FileAccess.Read)
            Return New BinaryFormatter().Deserialize(objStream)
        End Using
    End Function

    ''' <summary>Nothing is held open between calls; what was read stays with the caller.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
End Namespace
