Option Strict On
Option Explicit On


Namespace My
    
    Partial Friend Class MyApplication

        ''' <summary>
        ''' The start: with a style file (.jss) as the first argument the monitor shows it;
        ''' otherwise the style editor opens, with the project given as argument if any.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            If CommandLineArgs.Count > 0 AndAlso IO.Path.GetExtension(CommandLineArgs(0)).ToLower = ".jss" Then
                BriviRen.clsLogWriter.Initialize(IO.Path.Combine(Windows.Forms.Application.StartupPath, "Log.txt"), _
                               IO.Path.Combine(Windows.Forms.Application.StartupPath, "Error.txt"), _
                               IO.Path.Combine(Windows.Forms.Application.StartupPath, "Debug.txt"), False, _
                               1024000)
                Dim objMonitor As New BriviRen.frmMonitor
                Using objFileMng As New BriviRen.clsFileManager
                    objFileMng.ReadStyleFile(CommandLineArgs(0))
                    objMonitor.StyleFileName = CommandLineArgs(0)
                    objMonitor.StyleInfo = objFileMng.StyleInfo
                    objMonitor.Resource = objFileMng.Resource
                End Using
                Me.MainForm = objMonitor
            Else
                Me.MainForm = New CyroTor.frmMain
            End If
        End Sub
    End Class
End Namespace
