Public Class ModelTest

    <Fact>
    Public Sub Smoke()
        Assert.Equal("a" & vbCrLf & "b 1", clsCommon.GetMessage("a\nb {0}", 1))
    End Sub

End Class
