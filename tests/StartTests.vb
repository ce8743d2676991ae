Public Class StartTests
    <Fact>
    Public Sub MessageBoxIsAnswered()
        Answering("OK", Sub() MessageBox.Show("hello"))
        Assert.Equal(New String() {"hello"}, Shown.ToArray)
    End Sub
End Class
