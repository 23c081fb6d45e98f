Public Class TopScreenTests

    <Fact>
    Public Sub StartOpensTopScreenListingCategoriesAndAlbums()
        Reset()
        WriteBytes(Path.Combine(AppDir, "Picture", "Trip", "Beach", "001P.jpg"), 1000000)
        WriteBytes(Path.Combine(AppDir, "Picture", "Trip", "Beach", "002P.jpg"), 500000)
        WriteBytes(Path.Combine(AppDir, "Picture", "Trip", "Beach", "001C.txt"), 100000)

        Dim launcher As New FormLaunch()
        launcher.Show()
        Dim top As FormTop = Application.OpenForms.OfType(Of FormTop)().Single()

        Assert.True(Directory.Exists(Path.Combine(AppDir, "Temp")))
        Assert.StartsWith("Ver ", top.LabelVer.Text)
        Assert.Equal("Trip [1.6 MBytes]", top.TView.Nodes(0).Text)
        Assert.Equal("Beach [ 2 枚 / 1.6 MBytes]", top.TView.Nodes(0).Nodes(0).Text)
        Reset()
    End Sub

End Class
