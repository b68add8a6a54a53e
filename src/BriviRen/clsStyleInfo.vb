Namespace BriviRen
''' <summary>
''' A style: the monitor window's settings and its counters. It is what the style file (.jss)
''' holds and what the monitor shows.
''' </summary>
<Serializable()> _
Public Class clsStyleInfo

    ''' <summary>Full redraws every counter on each change; Need draws only what changed.</summary>
    Public Enum DrawStyleType
        Full = 0
        Need
    End Enum

    ''' <summary>The style format this program reads and writes.</summary>
    Private Const SUPPORT_VERSION As String = "1.0"

    ''' <summary>The version the style was written with; a read file keeps its own.</summary>
    Private m_strVersion As String = SUPPORT_VERSION

    Public Property MonitorName As String = "NewMonitor"
    Public Property ImageSize As Size = New Size(0, 0)
    Public Property TransmitColor As Color = Color.Magenta
    ''' <summary>Frames drawn per second, 1 to 20 as the dialogs allow.</summary>
    Public Property FrameNumber As Integer = 10
    Public Property Memo As String = ""
    Public Property DrawStyle As DrawStyleType = DrawStyleType.Full
    Public Property ShowTaskTrayIcon As Boolean = False
    Public Property TaskTrayIcon As Icon = Nothing
    Public Property CounterInfo As New List(Of clsCounterInfoItem)

    ''' <summary>A copy whose counters can be edited without touching this style.</summary>
    Public Function Copy() As clsStyleInfo
        Dim objCopy As clsStyleInfo = CType(Me.MemberwiseClone, clsStyleInfo)
        objCopy.CounterInfo = New List(Of clsCounterInfoItem)
        For Each objCounter As clsCounterInfoItem In CounterInfo
            objCopy.CounterInfo.Add(objCounter.Copy)
        Next
        Return objCopy
    End Function

    ''' <summary>True when the style was written in the format this program supports.</summary>
    Public Function CheckSupportVersion() As Boolean
        Return m_strVersion = SUPPORT_VERSION
    End Function

End Class
End Namespace
