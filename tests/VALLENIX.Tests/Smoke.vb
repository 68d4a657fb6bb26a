Public Class Smoke
    <Fact> Public Sub Runs()
        Dim f As New VALLENIX.FrmList
        f.Show()
        Assert.Equal("Title", f.Text)
        f.Close()
    End Sub
End Class
