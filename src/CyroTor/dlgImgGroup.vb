' Dialog for editing a group name: the caller sets GroupName before showing it, the load handler
' puts that value in the text box, and OK stores the edited text and returns DialogResult.OK.
Namespace CyroTor
Public Class dlgImgGroup

    Dim m_strGroupName As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        m_strGroupName = txtGroupName.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel leaves the stored name untouched, so GroupName still returns whatever was set
        ' before showing.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgImgGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        txtGroupName.Text = m_strGroupName
    End Sub

    Public Property GroupName() As String
        Get
            Return m_strGroupName
        End Get
        Set(ByVal value As String)
            m_strGroupName = value
        End Set
    End Property
End Class
End Namespace
