Namespace CyroTor
''' <summary>The editor's options, kept in Setting.xml beside the program.</summary>
Public Class clsSetting

    ''' <summary>The test window clears itself before each draw.</summary>
    Public Property DrawBeforeClear As Boolean

    Public Function Copy() As clsSetting
        Return CType(Me.MemberwiseClone, clsSetting)
    End Function

End Class
End Namespace
