Public Class PrintTests
    <Fact>
    Sub Mode3()
        Dim str As String = Print("カラー→サイズ")
        IO.File.WriteAllText("/tmp/out3.txt", str)
    End Sub
End Class
