Imports System.Reflection

''' <summary>The program's start (My.MyApplication), run on a given command line.</summary>
Friend Class Start
    Inherits Global.My.MyApplication

    ''' <summary>The window the start opens, or Nothing when it ends without one.</summary>
    Public Function MainFormFor(ByVal ParamArray args() As String) As Form
        InternalCommandLine = New ObjectModel.ReadOnlyCollection(Of String)(args)
        If OnStartup(New ApplicationServices.StartupEventArgs(CommandLineArgs)) = False Then Return Nothing
        OnCreateMainForm()
        Return MainForm
    End Function
End Class

''' <summary>
''' Answers the modal windows a test's click opens while it lives, as a user would: each message
''' box with the given button (its text kept in Messages), every other modal window through the
''' given action. A poll timer runs inside the modal loop that the window started.
''' </summary>
Friend Class ModalAnswer
    Implements IDisposable

    Private WithEvents m_tmrPoll As New Timer With {.Interval = 20}
    Private ReadOnly m_eResult As DialogResult
    Private ReadOnly m_actDialog As Action(Of Form)
    Private ReadOnly m_lstSeen As New List(Of Form)
    Public ReadOnly Messages As New List(Of String)

    Public Sub New(ByVal eResult As DialogResult, Optional ByVal actDialog As Action(Of Form) = Nothing)
        m_eResult = eResult
        m_actDialog = actDialog
        m_tmrPoll.Start()
    End Sub

    Private Sub m_tmrPoll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_tmrPoll.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If frm.Modal AndAlso frm.Visible AndAlso Not m_lstSeen.Contains(frm) Then
                m_lstSeen.Add(frm)
                If frm.GetType.Name = "MessageBoxForm" Then
                    Messages.Add(CStr(frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm)))
                    frm.DialogResult = m_eResult
                ElseIf m_actDialog IsNot Nothing Then
                    ' Run from the window's own message loop, so a window it opens in turn is answered too.
                    frm.BeginInvoke(m_actDialog, frm)
                End If
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_tmrPoll.Stop()
        m_tmrPoll.Dispose()
    End Sub

End Class

Friend Module TestUi

    ''' <summary>Types strText into a file dialog's name box and presses its Open or Save button.</summary>
    Public Sub AnswerFileDialog(ByVal dlg As FileDialog, ByVal strText As String)
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text = strText
        GetType(FileDialog).GetMethod("OnClickOpenSaveButton", flags).Invoke(dlg, New Object() {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>Raises a control's protected On... event method, as Windows Forms does for user input.</summary>
    Public Sub Raise(ByVal ctl As Control, ByVal strMethod As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {e})
    End Sub

    ''' <summary>A private field of a form, for what the window shows but does not expose.</summary>
    Public Function Field(ByVal obj As Object, ByVal strName As String) As Object
        Return obj.GetType.GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(obj)
    End Function

    ''' <summary>A new empty folder for one test's files.</summary>
    Public Function NewFolder() As String
        Dim strPath As String = Path.Combine(Path.GetTempPath(), "AppTests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strPath)
        Return strPath
    End Function

    ''' <summary>Bitmaps of the given colours, w x h, saved in strFolder as img0.bmp, img1.bmp, ...</summary>
    Public Function MakeImages(ByVal strFolder As String, ByVal w As Integer, ByVal h As Integer, ByVal ParamArray clrs() As Color) As String()
        Directory.CreateDirectory(strFolder)
        Dim lstFiles As New List(Of String)
        For i As Integer = 0 To clrs.Length - 1
            Using bmp As New Bitmap(w, h)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(clrs(i))
                End Using
                lstFiles.Add(Path.Combine(strFolder, "img" & i & ".bmp"))
                bmp.Save(lstFiles(i), Imaging.ImageFormat.Bmp)
            End Using
        Next
        Return lstFiles.ToArray()
    End Function

    ''' <summary>
    ''' A project on images made in strFolder: group 0 a white 40 x 20 base image, group 1 one frame
    ''' of each colour, and one counter of type eType drawing from group 1 at (10, 5), 10 x 10.
    ''' </summary>
    Public Function MakeProject(ByVal strFolder As String, ByVal eType As clsCounterInfoItem.CounterType, ByVal ParamArray clrFrames() As Color) As clsProjectInfo
        Dim objProject As New clsProjectInfo
        objProject.ImageGroup.Add(New clsImageGropuItem("Base"))
        objProject.ImageGroup.Add(New clsImageGropuItem("Frames"))
        For Each strFile As String In MakeImages(Path.Combine(strFolder, "base"), 40, 20, Color.White)
            objProject.ImageGroup(0).ImageList.Add(New clsImageListItem With {.ImageName = Path.GetFileName(strFile), .FilePath = strFile})
        Next
        For Each strFile As String In MakeImages(Path.Combine(strFolder, "frames"), 40, 20, clrFrames)
            objProject.ImageGroup(1).ImageList.Add(New clsImageListItem With {.ImageName = Path.GetFileName(strFile), .FilePath = strFile})
        Next
        Dim objCounter As New clsCounterInfoItem With {.CounterName = "Counter", .Type = eType, .ImageGroupId = 1, .ImageCount = clrFrames.Length, .ZeroSuppress = True}
        objCounter.ClipBaseRect = New Rectangle(10, 5, 10, 10)
        objCounter.ClipBasePoints.AddRange(New Point() {New Point(10, 5), New Point(19, 5), New Point(19, 14), New Point(10, 14)})
        objCounter.ClipSourceRect = objCounter.ClipBaseRect
        objCounter.ClipSourcePoints.AddRange(objCounter.ClipBasePoints)
        objProject.StyleInfo.MonitorName = "TestMonitor"
        objProject.StyleInfo.ImageSize = New Size(40, 20)
        objProject.StyleInfo.CounterInfo.Add(objCounter)
        Return objProject
    End Function

    ''' <summary>Writes the project's style and its resource as the editor's style output does.</summary>
    Public Sub SaveStyle(ByVal objProject As clsProjectInfo, ByVal strFileName As String)
        Using objResource As New clsMonitorResource(objProject.StyleInfo, objProject.ImageGroup)
            Using objFileMng As New clsFileManager
                objFileMng.SaveStyleFile(strFileName, objProject.StyleInfo, objResource)
            End Using
        End Using
    End Sub

End Module
