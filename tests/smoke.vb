Public Class smoke
    <Fact>
    Public Sub rect_width()
        Assert.Equal(10, New nlib.Rect(0, 0, 10, 5).Width)
    End Sub
End Class
