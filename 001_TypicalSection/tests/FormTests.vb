Public Class FormTests
    <Fact>
    Public Sub Load_BesideCadProcess_SendsKeyins()
        Using host As New TestHost()
            Dim lines As String() = host.TakeOutput()
            Assert.True(host.Form.Visible)
            Assert.Contains("keyin: lock useannotationscale on", lines)
            Assert.Contains("keyin: textstyle active ""BRINODEX_Medium-Left Center""", lines)
        End Using
    End Sub

    <Fact>
    Public Sub Load_WithoutCadProcess_Closes()
        Using host As New TestHost(False)
            Assert.False(host.Form.Visible)
            Assert.Empty(host.TakeOutput())
        End Using
    End Sub
End Class
