Imports System.IO

Namespace BriviRen
''' <summary>
''' The programs' error log. Initialize names the files once at start; every handler then hands
''' its exception to WriteExceptionLog.
''' </summary>
Public Class clsLogWriter

    Private Shared m_strErrorFile As String = ""
    Private Shared m_lngMaxSize As Long

    ''' <summary>
    ''' Names the log files. Only the error file is written; it starts again once it has grown to
    ''' lngMaxSize bytes.
    ''' </summary>
    Public Shared Sub Initialize(ByVal strLogFile As String, ByVal strErrorFile As String, ByVal strDebugFile As String, _
                                 ByVal blnDebug As Boolean, ByVal lngMaxSize As Long)
        m_strErrorFile = strErrorFile
        m_lngMaxSize = lngMaxSize
    End Sub

    ''' <summary>
    ''' Appends the time and the message of the exception and of each inner exception to the error
    ''' file. It never throws: a log that cannot be written is skipped.
    ''' </summary>
    Public Shared Sub WriteExceptionLog(ByVal ex As Exception)
        Try
            If m_strErrorFile = "" Then Exit Sub
            If File.Exists(m_strErrorFile) AndAlso New FileInfo(m_strErrorFile).Length >= m_lngMaxSize Then
                File.Delete(m_strErrorFile)
            End If
            Dim strText As String = Now.ToString("yyyy/MM/dd HH:mm:ss") & vbCrLf
            Do While ex IsNot Nothing
                strText &= "  " & ex.GetType.Name & ": " & ex.Message & vbCrLf
                ex = ex.InnerException
            Loop
            File.AppendAllText(m_strErrorFile, strText)
        Catch
        End Try
    End Sub

End Class
End Namespace
