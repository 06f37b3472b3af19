Public Class Placeholder
    <Fact>
    Public Sub RunnerWorks()
        Assert.Equal("1,5", CStr(1.5))
    End Sub
End Class
