' Stand-in for ColorSelect of the maker's control library JsControl_Lib, which no package registry
' serves: a box filled with SelectColor; clicking it lets the user choose another colour.
Namespace JsControl_Lib
Public Class ColorSelect
    Inherits Label

    Public Sub New()
        Me.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
    End Sub

    Public Property SelectColor() As Color
        Get
            Return Me.BackColor
        End Get
        Set(ByVal value As Color)
            Me.BackColor = value
        End Set
    End Property

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        MyBase.OnClick(e)
        Using dlgColor As New ColorDialog
            dlgColor.Color = SelectColor
            If dlgColor.ShowDialog() = DialogResult.OK Then SelectColor = dlgColor.Color
        End Using
    End Sub

End Class
End Namespace
