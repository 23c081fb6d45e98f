''' <summary>
''' End-to-end tests of the top screen, which build folders under AppDir, open it with OpenTop, and
''' drive the category and album dialogs, deletion and closing. Dialog answers are queued with
''' Expect and OnForm before the click that shows them, and Texts and Pending then report the
''' messages shown and any answers left unused.
''' </summary>
Public Class TopScreenTests

    <Fact>
    Public Sub StartOpensTopScreenListingCategoriesAndAlbums()
        OnUi(Sub()
                 ' 1,000,000 + 500,000 + 100,000 bytes make the 1.6 MBytes shown; the .txt file
                 ' adds to the size but not to the count of 2.
                 WriteBytes(Path.Combine(AlbumDir, "001P.jpg"), 1000000)
                 WriteBytes(Path.Combine(AlbumDir, "002P.jpg"), 500000)
                 WriteBytes(Path.Combine(AlbumDir, "001C.txt"), 100000)

                 Dim Top As FormTop = OpenTop()

                 ' Starting the top screen creates the Temp folder under AppDir.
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

                 ' Two in the same top screen: the tree is rebuilt as each dialog returns.
                 For Each Name As String In {"Family", "Misc"}
                     ' The dialog's input is queued before the click that opens it, because the
                     ' click waits for the dialog to return.
                     Expect(OnForm(Of FormCategory)(Sub(f)
                                                        f.TextCate.Text = Name
                                                        f.BtnOK.PerformClick()
                                                    End Sub), "OK")
                     Top.BtnCReg.PerformClick()
                 Next

                 ' Zero pending means every queued answer was used.
                 Assert.Equal(0, Pending())
                 Assert.Contains("Family", Texts(0))
                 Assert.True(Directory.Exists(Path.Combine(AppDir, "Picture", "Family")))
                 ' Sorted because only the set of nodes is checked, not their order.
                 Assert.Equal({"Family [0.0 MBytes]", "Misc [0.0 MBytes]"}, Top.TView.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).OrderBy(Function(t) t))
             End Sub)
    End Sub

    <Fact>
    Public Sub CreateAlbumMakesFolderWithViewer()
        OnUi(Sub()
                 Directory.CreateDirectory(Path.Combine(AppDir, "Picture"))
                 ' The autorun.inf at AppDir is what the new album folder is expected to receive
                 ' alongside Sviewer.exe.
                 File.WriteAllText(Path.Combine(AppDir, "autorun.inf"), "[autorun]")
                 Dim Top As FormTop = OpenTop()
                 Expect(OnForm(Of FormCategory)(Sub(f)
                                                    f.TextCate.Text = "Trip"
                                                    f.BtnOK.PerformClick()
                                                End Sub), "OK")
                 Top.BtnCReg.PerformClick()

                 ' The album is created in the selected category.
                 Top.TView.SelectedNode = Top.TView.Nodes(0)
                 Expect(OnForm(Of FormAlbum)(Sub(f)
                                                 f.TextAlbum.Text = "Sea"
                                                 f.BtnOK.PerformClick()
                                             End Sub), "OK")
                 Top.BtnAReg.PerformClick()

                 Assert.Equal(0, Pending())
                 Assert.Equal({"autorun.inf", "Sviewer.exe"}, Directory.GetFiles(Path.Combine(AppDir, "Picture", "Trip", "Sea")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
                 ' A new album shows zero photos and 0.0 MBytes.
                 Assert.Equal("Sea [ 0 枚 / 0.0 MBytes]", Top.TView.Nodes(0).Nodes(0).Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub CloseFromTheWindowEndsTheProgram()
        OnUi(Sub()
                 Dim Top As FormTop = OpenTop()

                 ' The close request arrives as a window-manager message, then messages are pumped
                 ' until every form has gone, so closing the top screen ends the program.
                 CloseFromWindowManager(Top)
                 PumpUntil(Function() Application.OpenForms.Count = 0)

                 Assert.Empty(Application.OpenForms)
             End Sub)
    End Sub

    <Fact>
    Public Sub DeleteMovesAlbumAndCategoryToTrash()
        OnUi(Sub()
                 AddPhoto(1)
                 Directory.CreateDirectory(Path.Combine(AppDir, "Picture", "Trip", "Lake"))
                 ' Trash is located under HOME in the .local/share/Trash layout, and earlier Beach
                 ' entries are counted so that only this deletion is measured.
                 Dim Trash As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".local", "share", "Trash", "files")
                 Dim Trashed As Integer = If(Directory.Exists(Trash), Directory.GetDirectories(Trash, "Beach*").Length, 0)
                 Dim Top As FormTop = OpenTop()

                 Top.TView.SelectedNode = Top.TView.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text.StartsWith("Beach"))
                 ' The confirmation answer is queued before the delete click that asks for it.
                 Expect("OK")
                 Top.BtnDel.PerformClick()

                 ' Exactly one message is shown, and it names the album.
                 Assert.Contains("Beach", Texts.Single())
                 Assert.False(Directory.Exists(AlbumDir))
                 Assert.Equal(Trashed + 1, Directory.GetDirectories(Trash, "Beach*").Length)
                 ' The sibling album Lake stays in the category.
                 Assert.Equal({"Lake [ 0 枚 / 0.0 MBytes]"}, Top.TView.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))

                 Top.TView.SelectedNode = Top.TView.Nodes(0)
                 Expect("OK")
                 Top.BtnDel.PerformClick()

                 ' The second message names the category being deleted.
                 Assert.Contains("Trip", Texts(1))
                 Assert.False(Directory.Exists(Path.Combine(AppDir, "Picture", "Trip")))
                 Assert.Equal(0, Top.TView.Nodes.Count)
             End Sub)
    End Sub

    <Fact>
    Public Sub NodeTextLosesSizesForPaths()
        OnUi(Sub()
                 Dim Top As FormTop = OpenTop()
                 Dim NodePath As String = "Trip [1.2 MBytes]\Beach [ 10 枚 / 3.4 MBytes]"

                 ' The bracketed sizes are stripped from each segment; with 0 the whole path is
                 ' kept, with 1 only the category.
                 Assert.Equal("Trip\Beach", CallPrivate(Top, "CommentCut", NodePath, 0))
                 Assert.Equal("Trip", CallPrivate(Top, "CommentCut", NodePath, 1))
             End Sub)
    End Sub

    <Fact>
    Public Sub DialogsRefuseEmptyForbiddenAndExistingNames()
        OnUi(Sub()
                 Directory.CreateDirectory(AlbumDir)
                 Dim Top As FormTop = OpenTop()
                 Top.TView.SelectedNode = Top.TView.Nodes(0)
                 Dim Category As New FormCategory()
                 Dim NewAlbum As New FormAlbum()
                 ' Shown modeless, so the test can type into the dialogs and click them directly.
                 Category.Show()
                 NewAlbum.Show()

                 For Each Box As TextBox In {Category.TextCate, NewAlbum.TextAlbum}
                     Dim OK As Button = If(Box Is Category.TextCate, Category.BtnOK, NewAlbum.BtnOK)
                     Box.Text = "x"
                     ' Clearing the box after typing leaves OK disabled, so an empty name cannot
                     ' be submitted.
                     Box.Text = ""
                     Assert.False(OK.Enabled)

                     ' One answer for each of the three refused names that follow.
                     Expect("OK", "OK", "OK")
                     ' A colon is a forbidden character, the second name already exists, and 21
                     ' full-width characters are 42 bytes, over the 40-byte limit.
                     For Each Name As String In {"a:b", If(Box Is Category.TextCate, "Trip", "Beach"), New String("あ"c, 21)}
                         Box.Text = Name
                         OK.PerformClick()
                     Next
                 Next

                 ' Three refusals per dialog, in the order they were tried.
                 Assert.Equal(6, Texts.Count)
                 Assert.StartsWith("許可されていない文字", Texts(0))
                 Assert.Equal("同じカテゴリー名は使用できません。", Texts(1))
                 Assert.Equal("文字数が40byteを超えています。", Texts(2))
                 Assert.StartsWith("許可されていない文字", Texts(3))
                 Assert.Equal("同じアルバム名は使用できません。", Texts(4))
                 Assert.Equal("文字数が40byteを超えています。", Texts(5))
                 ' Only the folders made before the dialogs remain, so no refused name created a
                 ' folder.
                 Assert.Equal({"Trip"}, Directory.GetDirectories(Path.Combine(AppDir, "Picture")).Select(Function(d) Path.GetFileName(d)))
                 Assert.Equal({"Beach"}, Directory.GetDirectories(Path.Combine(AppDir, "Picture", "Trip")).Select(Function(d) Path.GetFileName(d)))
             End Sub)
    End Sub

End Class
