Public Class TopScreenTests

    <Fact>
    Public Sub StartOpensTopScreenListingCategoriesAndAlbums()
        OnUi(Sub()
                 WriteBytes(Path.Combine(AlbumDir, "001P.jpg"), 1000000)
                 WriteBytes(Path.Combine(AlbumDir, "002P.jpg"), 500000)
                 WriteBytes(Path.Combine(AlbumDir, "001C.txt"), 100000)

                 Dim Top As FormTop = OpenTop()

                 Assert.True(Directory.Exists(Path.Combine(AppDir, "Temp")))
                 Assert.StartsWith("Ver ", Top.LabelVer.Text)
                 Assert.Equal("Trip [1.6 MBytes]", Top.TView.Nodes(0).Text)
                 Assert.Equal("Beach [ 2 枚 / 1.6 MBytes]", Top.TView.Nodes(0).Nodes(0).Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub CreateCategoryMakesFolderAndRebuildsTree()
        OnUi(Sub()
                 Directory.CreateDirectory(Path.Combine(AppDir, "Picture"))
                 Dim Top As FormTop = OpenTop()
                 Expect(OnForm(Of FormCategory)(Sub(f)
                                                    f.TextCate.Text = "Family"
                                                    f.BtnOK.PerformClick()
                                                End Sub), "OK")

                 Top.BtnCReg.PerformClick()
                 Raise(Top, "OnActivated", EventArgs.Empty)

                 Assert.Equal(0, Pending())
                 Assert.Contains("Family", Texts.Single())
                 Assert.True(Directory.Exists(Path.Combine(AppDir, "Picture", "Family")))
                 Assert.Equal("Family [0.0 MBytes]", Top.TView.Nodes(0).Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub CreateAlbumMakesFolderWithViewer()
        OnUi(Sub()
                 Directory.CreateDirectory(Path.Combine(AppDir, "Picture", "Trip"))
                 File.WriteAllText(Path.Combine(AppDir, "autorun.inf"), "[autorun]")
                 Dim Top As FormTop = OpenTop()
                 Top.TView.SelectedNode = Top.TView.Nodes(0)
                 Expect(OnForm(Of FormAlbum)(Sub(f)
                                                 f.TextAlbum.Text = "Sea"
                                                 f.BtnOK.PerformClick()
                                             End Sub), "OK")

                 Top.BtnAReg.PerformClick()
                 Raise(Top, "OnActivated", EventArgs.Empty)

                 Assert.Equal(0, Pending())
                 Assert.Equal({"autorun.inf", "Sviewer.exe"}, Directory.GetFiles(Path.Combine(AppDir, "Picture", "Trip", "Sea")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
                 Assert.Equal("Sea [ 0 枚 / 0.0 MBytes]", Top.TView.Nodes(0).Nodes(0).Text)
             End Sub)
    End Sub

End Class
