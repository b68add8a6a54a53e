Option Strict On
Option Explicit On


Namespace My
    
    Partial Friend Class MyApplication

        Private m_objMonitor As BriviRen.frmMonitor

        ''' <summary>
        ''' With a style file (.jss) as the first argument the monitor is made to show it; when
        ''' the file can't be read, that is reported and the program ends without a window.
        ''' </summary>
        Protected Overrides Function OnStartup(ByVal eventArgs As ApplicationServices.StartupEventArgs) As Boolean
            If eventArgs.CommandLine.Count > 0 AndAlso IO.Path.GetExtension(eventArgs.CommandLine(0)).ToLower = ".jss" Then
                BriviRen.clsLogWriter.Initialize(IO.Path.Combine(Windows.Forms.Application.StartupPath, "Log.txt"), _
                               IO.Path.Combine(Windows.Forms.Application.StartupPath, "Error.txt"), _
                               IO.Path.Combine(Windows.Forms.Application.StartupPath, "Debug.txt"), False, _
                               1024000)
                Try
                    Dim objMonitor As New BriviRen.frmMonitor
                    Using objFileMng As New BriviRen.clsFileManager
                        objFileMng.ReadStyleFile(eventArgs.CommandLine(0))
                        objMonitor.StyleFileName = eventArgs.CommandLine(0)
                        objMonitor.StyleInfo = objFileMng.StyleInfo
                        objMonitor.Resource = objFileMng.Resource
                    End Using
                    m_objMonitor = objMonitor
                Catch ex As Exception
                    BriviRen.clsLogWriter.WriteExceptionLog(ex)
                    Windows.Forms.MessageBox.Show(BriviRen.clsCommon.GetMessage("[JSL_E013005]\nスタイルファイルの読込に失敗しました。"), _
                                                  Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Return MyBase.OnStartup(eventArgs)
        End Function

        ''' <summary>
        ''' The start: the monitor when a style file was read; otherwise the style editor opens,
        ''' with the project given as argument if any.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            If IsNothing(m_objMonitor) = False Then
                Me.MainForm = m_objMonitor
            Else
                Me.MainForm = New CyroTor.frmMain
            End If
        End Sub
    End Class
End Namespace
