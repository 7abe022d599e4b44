Public Class ApplyTests
    <Fact>
    Public Sub Apply_Defaults_DrawsTheExampleSection()
        Using host As New TestHost()
            Dim lines As String() = host.Apply()
            Assert.Equal("added LineString level=DES_Mesh-Top gg=1 (66, 45.12) (78, 49.12) (88, 49.52) (100, 50) (112, 49.52) (122, 49.12) (134, 45.12)", host.Added(lines, "LineString").Single())
            Assert.Equal(12, host.Added(lines, "Shape").Count(Function(l) l.Contains("level=MOD_TempComp-") And Not l.Contains("filled")))
            Assert.Equal(6, host.Added(lines, "Dimension").Length)
            Assert.Equal(2, host.Added(lines, "Cell").Length)
        End Using
    End Sub
End Class
