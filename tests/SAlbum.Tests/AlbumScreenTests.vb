''' <summary>
''' Tests of the album screen run against the album folder Picture\Trip\Beach under the program's
''' folder. Each test goes through OnUi, which clears what earlier tests left and answers message
''' boxes from the steps queued with Expect. A test lays out NNNP.jpg photos and NNNC.txt comments,
''' opens the album through the top screen, then acts through buttons, raised events, dropped
''' FileDrops or private members reached by reflection. It then checks the files, pictures and
''' message texts that result. ClosePreview captures print preview pages as a queued step, and
''' Started finds processes through /proc and ends them so none outlives its test.
''' </summary>
Public Class AlbumScreenTests

    ''' <summary>
    ''' Pads the number to three digits, the way AddPhoto names photos: 7 gives 007P.jpg inside
    ''' AlbumDir.
    ''' </summary>
    Private Shared Function PhotoFile(ByVal No As Integer) As String
        Return Path.Combine(AlbumDir, Format(No, "000") & "P.jpg")
    End Function

    ''' <summary>
    ''' Uses the same three-digit numbering for the comment beside a photo: 7 gives 007C.txt.
    ''' </summary>
    Private Shared Function CommentFile(ByVal No As Integer) As String
        Return Path.Combine(AlbumDir, Format(No, "000") & "C.txt")
    End Function

    ''' <summary>A copy of a data/ photo outside the program's folder, as a user's own file.</summary>
    Private Shared Function OutsideFile(ByVal Name As String, Optional ByVal Photo As String = "exif.jpg") As String
        ' The files go under the system temp folder rather than AppDir, so Reset never deletes
        ' them and the program receives them as files from outside the album.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "salbum-tests")
        Directory.CreateDirectory(Folder)
        ' Overwrite is on because the same name is copied again within a test (a.jpg twice in the
        ' failed-copy case) and across tests.
        File.Copy(DataFile(Photo), Path.Combine(Folder, Name), True)
        Return Path.Combine(Folder, Name)
    End Function

    Private Shared Function SameFile(ByVal A As String, ByVal B As String) As Boolean
        ' Compares whole contents byte by byte, and this is how the tests tell which data/ photo
        ' ended up under which number; a missing file throws instead of returning False.
        Return File.ReadAllBytes(A).SequenceEqual(File.ReadAllBytes(B))
    End Function

    <Fact>
    Public Sub OpenAlbumShowsFirstPageWithExifAndComment()
        ' Photos 12 and 15 both fall on page 2, which covers 11–20. Photo 12 lands in box (12 - 1)
        ' Mod 10 + 1 = 2 and photo 15 in box 5, so box 1 (photo 11) stays empty.
        OnUi(Sub()
                 AddPhoto(12, "exif.jpg", "Hello")
                 AddPhoto(15, "tall.jpg")

                 Dim Main As FormMain = OpenAlbum()

                 Assert.Equal(2, Main.TBar.Value)
                 Assert.Null(Main.Pic1.Image)
                 Assert.NotNull(Main.Pic2.Image)
                 Assert.NotNull(Main.Pic5.Image)
                 Assert.Equal("Hello", Main.TextComment2.Text)
                 ' The rational EXIF values are written as the fraction followed by its decimal in
                 ' brackets, so 14/5 becomes 2.8 and 72/1 becomes 72.
                 Assert.Equal("撮影日時 :2024/05/06 07:08:09" & vbCrLf &
                              "幅*高さ  : 640* 480" & vbCrLf &
                              "露出時間 : 1/250(1/250)" & vbCrLf &
                              "F値      : 14/5(2.8)" & vbCrLf &
                              "ISO速度  : 200" & vbCrLf &
                              "解像度H*V: 72/1(72)* 72/1(72)" & vbCrLf &
                              "ﾒｰｶｰ名   :TestMaker" & vbCrLf &
                              "ｶﾒﾗ名    :TestCam" & vbCrLf, Main.TextExif2.Text)
                 ' Only the size line of tall.jpg is checked, which shows that the box 5 text
                 ' comes from the second photo's own EXIF.
                 Assert.Contains("幅*高さ  :300*600", Main.TextExif5.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub PageButtonsLoadPagesOfTen()
        ' Photos 5 and 25 open on page 1 and span pages 1–3. BtnUsiro moves forward to page 2,
        ' where box 5 (photo 15) is empty, and BtnEnd jumps to page 3, where box 5 holds 25.
        ' BtmMae and then BtnTop return to page 1. A further BtmMae on page 1 stays there.
        OnUi(Sub()
                 AddPhoto(5)
                 AddPhoto(25)
                 Dim Main As FormMain = OpenAlbum()

                 Main.BtnUsiro.PerformClick()
                 Assert.Equal(2, Main.TBar.Value)
                 Assert.Null(Main.Pic5.Image)
                 Main.BtnEnd.PerformClick()
                 Assert.Equal(3, Main.TBar.Value)
                 Assert.NotNull(Main.Pic5.Image)
                 Main.BtmMae.PerformClick()
                 Main.BtnTop.PerformClick()
                 Assert.Equal(1, Main.TBar.Value)
                 Assert.NotNull(Main.Pic5.Image)
                 Main.BtmMae.PerformClick()
                 Assert.Equal(1, Main.TBar.Value)
             End Sub)
    End Sub

    <Fact>
    Public Sub PhotoNumbersGiveFirstAndLastPages()
        OnUi(Sub()
                 AddPhoto(10)
                 AddPhoto(20)
                 ' None of these names counts as a photo: "abc" is not a number, 101 lies past
                 ' 100, X and .txt are the wrong suffixes. So only 10 and 20 set the page range.
                 For Each Other As String In {"abcP.jpg", "101P.jpg", "030X.jpg", "040P.txt"}
                     WriteBytes(Path.Combine(AlbumDir, Other), 10)
                 Next
                 Dim Main As FormMain = OpenAlbum()

                 Assert.Equal(1, GetPrivate(Main, "TopPage"))
                 Assert.Equal(2, GetPrivate(Main, "EndPage"))
                 Assert.Equal("010P.jpg", PicName(10))
                 Assert.Equal("", PicName(30))
                 Assert.NotNull(Main.Pic10.Image)

                 ' Adding 100 and deleting 10 before GetPicNo moves the lowest photo to 20, giving
                 ' page 2, and the highest to 100, giving page (100 - 1) \ 10 + 1 = 10.
                 AddPhoto(100)
                 File.Delete(PhotoFile(10))
                 CallPrivate(Main, "GetPicNo")
                 Assert.Equal(2, GetPrivate(Main, "TopPage"))
                 Assert.Equal(10, GetPrivate(Main, "EndPage"))
                 Assert.Equal("", PicName(10))

                 For Each f As String In Directory.GetFiles(AlbumDir)
                     File.Delete(f)
                 Next
                 ' With no files left, TopPicNo becomes 0 and TopPage falls back to page 1 rather
                 ' than 0.
                 CallPrivate(Main, "GetPicNo")
                 Assert.Equal(0, GetPrivate(Main, "TopPicNo"))
                 Assert.Equal(1, GetPrivate(Main, "TopPage"))
             End Sub)
    End Sub

    <Fact>
    Public Sub PhotosLandInTheirBoxesScaledToFit()
        OnUi(Sub()
                 ' Photos 23, 30, 24 and 25 land in boxes 3, 10, 4 and 5 of page 3, one shape per
                 ' box.
                 AddPhoto(23, "small.jpg")
                 AddPhoto(30, "tall.jpg")
                 AddPhoto(24, "exif.jpg")
                 AddPhoto(25, DrawnPhoto("slight.jpg", 240, 160))
                 Dim Main As FormMain = OpenAlbum()

                 ' The small photo is centred at its own size, the others scaled down into the box.
                 Dim Small As Bitmap = CType(Main.Pic3.Image, Bitmap)
                 ' A red centre with a transparent margin that starts between 45 and 55 px left of
                 ' the centre shows the small photo drawn unscaled in the middle of its box.
                 Assert.True(Small.GetPixel(Small.Width \ 2, Small.Height \ 2).R > 200)
                 Assert.Equal(0, Small.GetPixel(Small.Width \ 2 - 55, Small.Height \ 2).A)
                 Assert.NotEqual(0, Small.GetPixel(Small.Width \ 2 - 45, Small.Height \ 2).A)
                 Dim Tall As Bitmap = CType(Main.Pic10.Image, Bitmap)
                 ' tall.jpg is 300*600, so once fitted to the box height H it is H / 2 wide; for H
                 ' = 150 that is 75 px, and the point 3 px beyond half of that width must be
                 ' transparent.
                 Dim TallWidth As Integer = 300 * Tall.Height \ 600
                 Assert.NotEqual(0, Tall.GetPixel(Tall.Width \ 2, 1).A)
                 Assert.Equal(0, Tall.GetPixel(Tall.Width \ 2 - TallWidth \ 2 - 3, Tall.Height \ 2).A)
                 Dim Wide As Bitmap = CType(Main.Pic4.Image, Bitmap)
                 ' exif.jpg is 640*480, and depending on the box's proportions it reaches either
                 ' both sides or both top and bottom; either outcome passes.
                 Dim LeftRight As Boolean = Wide.GetPixel(1, Wide.Height \ 2).A <> 0 AndAlso Wide.GetPixel(Wide.Width - 2, Wide.Height \ 2).A <> 0
                 Dim TopBottom As Boolean = Wide.GetPixel(Wide.Width \ 2, 1).A <> 0 AndAlso Wide.GetPixel(Wide.Width \ 2, Wide.Height - 2).A <> 0
                 Assert.True(LeftRight OrElse TopBottom)
                 ' Wider in proportion than the box and a little larger: the width decides.
                 Dim Slight As Bitmap = CType(Main.Pic5.Image, Bitmap)
                 ' At 240*160, a ratio of 1.5, the drawn photo touches the left edge while the top
                 ' row stays transparent, leaving bands above and below.
                 Assert.NotEqual(0, Slight.GetPixel(1, Slight.Height \ 2).A)
                 Assert.Equal(0, Slight.GetPixel(Slight.Width \ 2, 1).A)

                 ' PicView on a number whose file has gone clears both the picture and the EXIF
                 ' text instead of keeping the old ones.
                 File.Delete(PhotoFile(24))
                 CallPrivate(Main, "PicView", 24)
                 Assert.Null(Main.Pic4.Image)
                 Assert.Equal("", Main.TextExif4.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub ImportCopiesDroppedPhotosAfterTheLast()
        OnUi(Sub()
                 AddPhoto(3)
                 Dim Main As FormMain = OpenAlbum()
                 ' This file sits inside the program's folder, and dropping it adds nothing: the
                 ' album ends with only 003, 004 and 005.
                 Dim Inside As String = Path.Combine(AppDir, "inside.jpg")
                 File.Copy(DataFile("tall.jpg"), Inside, True)

                 ' The drop holds b.jpg before a.jpg, yet a (exif) becomes 4 and b (tall) becomes
                 ' 5, so the files are taken in name order; c.txt is skipped.
                 DropFiles(Main.PanelIn, OutsideFile("b.jpg", "tall.jpg"), OutsideFile("a.jpg"), OutsideFile("c.txt"))
                 DropFiles(Main.PanelIn, Inside)
                 ' Reset does not clear the program's folder itself, so the test removes the file
                 ' it put there.
                 File.Delete(Inside)

                 Assert.True(SameFile(DataFile("exif.jpg"), PhotoFile(4)))
                 Assert.True(SameFile(DataFile("tall.jpg"), PhotoFile(5)))
                 Assert.Equal(3, Directory.GetFiles(AlbumDir).Length)
                 Assert.NotNull(Main.Pic5.Image)
                 Assert.Equal(5, GetPrivate(Main, "EndPicNo"))
             End Sub)
    End Sub

    <Fact>
    Public Sub ImportStopsAtTheHundredthPhotoOrAFailedCopy()
        OnUi(Sub()
                 AddPhoto(98)
                 Dim Main As FormMain = OpenAlbum()
                 ' Two OK answers are queued: each of the two drops stops at the 100-photo message
                 ' once.
                 Expect("OK", "OK")

                 DropFiles(Main.PanelIn, OutsideFile("a.jpg"), OutsideFile("b.jpg"), OutsideFile("c.jpg"))
                 DropFiles(Main.PanelIn, OutsideFile("d.jpg"))

                 ' Starting from 98, the first drop fills 99 and 100 and nothing goes past 100,
                 ' whatever is dropped after that.
                 Assert.True(File.Exists(PhotoFile(100)))
                 Assert.False(File.Exists(PhotoFile(101)))
                 Assert.Equal(2, Texts.Count)
                 Assert.All(Texts, Sub(t) Assert.StartsWith("画像数が100枚に達しました。", t))

                 ' A copy that fails (the second file is gone since it was dragged) is reported, and
                 ' the progress window closes.
                 For n As Integer = 1 To 100
                     File.Delete(PhotoFile(n))
                 Next
                 ' The album is brought down to photo 1 alone, and GetPicNo recounts so the next
                 ' copy goes to number 2.
                 AddPhoto(1)
                 CallPrivate(Main, "GetPicNo")
                 Expect("OK")
                 DropFiles(Main.PanelIn, OutsideFile("a.jpg"), Path.Combine(Path.GetDirectoryName(OutsideFile("a.jpg")), "gone.jpg"))
                 Assert.Equal(3, Texts.Count)
                 Assert.Contains("アルバム-アルバムへドロップ", Texts(2))
                 Assert.Empty(Application.OpenForms.OfType(Of ProgressForm)())
                 ' EndPicNo 2 shows that a.jpg was copied before gone.jpg failed, and that the
                 ' failure stopped the import.
                 Assert.Equal(2, GetPrivate(Main, "EndPicNo"))
             End Sub)
    End Sub

    <Fact>
    Public Sub DropOnPhotoBoxReplacesMovesAndSwaps()
        OnUi(Sub()
                 AddPhoto(1, "exif.jpg", "one")
                 AddPhoto(2, "tall.jpg", "two")
                 AddPhoto(3, "small.jpg", "three")
                 Dim Main As FormMain = OpenAlbum()

                 ' An album photo onto another: the two swap, comments too.
                 DropFiles(Main.Pic2, AlbumPath & "\001P.jpg")
                 Assert.True(SameFile(DataFile("exif.jpg"), PhotoFile(2)))
                 Assert.True(SameFile(DataFile("tall.jpg"), PhotoFile(1)))
                 Assert.Equal("one", File.ReadAllText(CommentFile(2)))
                 Assert.Equal("two", File.ReadAllText(CommentFile(1)))
                 Assert.Equal("two", Main.TextComment1.Text)

                 ' Onto an empty box: it moves there.
                 DropFiles(Main.Pic7, AlbumPath & "\001P.jpg")
                 Assert.False(File.Exists(PhotoFile(1)))
                 Assert.True(SameFile(DataFile("tall.jpg"), PhotoFile(7)))
                 Assert.Equal("two", File.ReadAllText(CommentFile(7)))

                 ' A file from outside replaces the photo there and its comment.
                 DropFiles(Main.Pic3, OutsideFile("x.jpg", "tall.jpg"))
                 Assert.True(SameFile(DataFile("tall.jpg"), PhotoFile(3)))
                 Assert.False(File.Exists(CommentFile(3)))
                 Assert.Equal("", Main.TextComment3.Text)

                 ' One from the temp store moves back in; the one it displaces goes to the temp store.
                 Dim Stored As String = Path.Combine(AppDir, "Temp", Format(Date.Today, "yyyyMMdd") & "_001")
                 File.Copy(DataFile("small.jpg"), Stored & ".jpg")
                 File.WriteAllText(Stored & ".txt", "stored")
                 DropFiles(Main.Pic2, Stored & ".jpg")
                 Assert.True(SameFile(DataFile("small.jpg"), PhotoFile(2)))
                 Assert.Equal("stored", File.ReadAllText(CommentFile(2)))
                 ' The displaced photo 2 and its comment take _002, the next number after today's
                 ' _001.
                 Dim Displaced As String = Path.Combine(AppDir, "Temp", Format(Date.Today, "yyyyMMdd") & "_002")
                 Assert.True(SameFile(DataFile("exif.jpg"), Displaced & ".jpg"))
                 Assert.Equal("one", File.ReadAllText(Displaced & ".txt"))

                 ' A swap with a photo that has no comment moves the only comment across.
                 DropFiles(Main.Pic3, AlbumPath & "\002P.jpg")
                 Assert.Equal("stored", File.ReadAllText(CommentFile(3)))
                 Assert.False(File.Exists(CommentFile(2)))
                 Assert.Equal("", Main.TextComment2.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub CommentsAreSavedOnLostFocusPageChangeAndClose()
        OnUi(Sub()
                 AddPhoto(1)
                 AddPhoto(2, "exif.jpg", "old")
                 Dim Main As FormMain = OpenAlbum()

                 ' Setting Text from code leaves the TextBox's Modified flag False, so it is set
                 ' by hand as typing would set it; each save below depends on it.
                 Main.TextComment1.Text = "first"
                 Main.TextComment1.Modified = True
                 Raise(Main.TextComment1, "OnLostFocus", EventArgs.Empty)
                 Assert.Equal("first", File.ReadAllText(CommentFile(1)))

                 Main.TextComment3.Text = "third"
                 Main.TextComment3.Modified = True
                 ' Changing pages saves box 3's comment even though no photo 3 exists.
                 Main.BtnUsiro.PerformClick()
                 Assert.Equal("third", File.ReadAllText(CommentFile(3)))

                 Main.BtmMae.PerformClick()
                 ' An empty comment file is deleted when the screen closes, while the modified box
                 ' 1 is written.
                 File.WriteAllBytes(CommentFile(2), New Byte() {})
                 Main.TextComment1.Text = "again"
                 Main.TextComment1.Modified = True
                 Main.Close()
                 Assert.Equal("again", File.ReadAllText(CommentFile(1)))
                 Assert.False(File.Exists(CommentFile(2)))
             End Sub)
    End Sub

    <Fact>
    Public Sub CommentBoxHeightsAreKeptInIni()
        OnUi(Sub()
                 AddPhoto(1)
                 Dim Ini As String = Path.Combine(AppDir, "salbum.ini")
                 Dim Main As FormMain = OpenAlbum()
                 Dim Designed As Integer = Main.TextComment1.Height
                 ' The album screen writes the designed height to salbum.ini as soon as it opens.
                 ' Ypos0 is box 1 and Ypos9 is box 10.
                 Assert.Contains("Ypos0=" & Designed, File.ReadAllText(Ini))

                 Main.TextComment1.Height = Designed - 20
                 Main.TextComment10.Height = Designed - 30
                 Main.Close()
                 Assert.Contains("Ypos9=" & (Designed - 30), File.ReadAllText(Ini))

                 ' Reopening restores both changed heights; box 5, which was never changed, keeps
                 ' the designed height.
                 Main = OpenAlbum()
                 Assert.Equal(Designed - 20, Main.TextComment1.Height)
                 Assert.Equal(Designed - 30, Main.TextComment10.Height)
                 Assert.Equal(Designed, Main.TextComment5.Height)
             End Sub)
    End Sub

    <Fact>
    Public Sub TempStoreTakesAlbumPhotoAndOpensExplorer()
        OnUi(Sub()
                 AddPhoto(4, "exif.jpg", "four")
                 Dim Main As FormMain = OpenAlbum()
                 Dim Stored As String = Path.Combine(AppDir, "Temp", Format(Date.Today, "yyyyMMdd") & "_001")

                 ' An album photo dropped on the temp button moves out of the album, with its
                 ' comment, to today's _001, and its box is cleared.
                 DropFiles(Main.BtnTemp, AlbumPath & "\004P.jpg")

                 Assert.False(File.Exists(PhotoFile(4)))
                 Assert.True(SameFile(DataFile("exif.jpg"), Stored & ".jpg"))
                 Assert.Equal("four", File.ReadAllText(Stored & ".txt"))
                 Assert.Null(Main.Pic4.Image)

                 ' The outside file is not taken into the temp store: there is still one .jpg.
                 DropFiles(Main.BtnTemp, OutsideFile("a.jpg"))
                 Assert.Single(Directory.GetFiles(Path.Combine(AppDir, "Temp"), "*.jpg"))

                 Main.BtnTemp.PerformClick()
                 ' Started also ends the explorer it finds, so no window is left open after the
                 ' test.
                 Assert.Single(Started("explorer.exe", "/n,"))
             End Sub)
    End Sub

    <Fact>
    Public Sub TempNumbersFollowTodaysHighest()
        OnUi(Sub()
                 Directory.CreateDirectory(Path.Combine(AppDir, "Temp"))
                 Dim Main As FormMain = OpenAlbum()
                 ' An empty Temp folder gives number 1.
                 Assert.Equal(1, Main.GetTempNo())

                 ' Today's highest is _004, so the next is 5. Yesterday's _009 does not count,
                 ' because only today's date prefix is matched.
                 For Each Name As String In {Format(Date.Today, "yyyyMMdd") & "_001.jpg", Format(Date.Today, "yyyyMMdd") & "_004.jpg", Format(Date.Today.AddDays(-1), "yyyyMMdd") & "_009.jpg"}
                     WriteBytes(Path.Combine(AppDir, "Temp", Name), 10)
                 Next
                 Assert.Equal(5, Main.GetTempNo())
             End Sub)
    End Sub

    <Fact>
    Public Sub TrashDeletesAlbumPhotoWithComment()
        OnUi(Sub()
                 AddPhoto(6, "exif.jpg", "six")
                 Dim Other As String = Path.Combine(AppDir, "Picture", "Trip", "Other")
                 Directory.CreateDirectory(Other)
                 File.Copy(DataFile("small.jpg"), Path.Combine(Other, "006P.jpg"))
                 File.WriteAllText(Path.Combine(Other, "006C.txt"), "other")
                 Dim Main As FormMain = OpenAlbum()
                 ' One OK is queued, for the refusal of the outside file; Texts.Single below shows
                 ' that no other message appeared.
                 Expect("OK")

                 DropFiles(Main.PanelTrush, OutsideFile("a.jpg"))
                 ' A photo of another album goes with its own comment.
                 DropFiles(Main.PanelTrush, Path.Combine(Other, "006P.jpg"))
                 Assert.Empty(Directory.GetFiles(Other))
                 Assert.Equal("six", File.ReadAllText(CommentFile(6)))
                 DropFiles(Main.PanelTrush, AlbumPath & "\006P.jpg")

                 Assert.Equal("アルバム以外からの画像は許可されません。", Texts.Single())
                 Assert.True(File.Exists(OutsideFile("a.jpg")))
                 Assert.False(File.Exists(PhotoFile(6)))
                 Assert.False(File.Exists(CommentFile(6)))
                 Assert.Null(Main.Pic6.Image)
                 Assert.Equal("", Main.TextComment6.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub EnlargeShowsPhotoSizesAndPrintPreview()
        OnUi(Sub()
                 AddPhoto(1, DrawnPhoto("photo.jpg", 1500, 1000))
                 Dim Main As FormMain = OpenAlbum()
                 ' Hovering slides BigB1 out over time, so PumpUntil runs the message loop for up
                 ' to five seconds until it has moved more than 20 px.
                 Dim Home As Integer = Main.BigB1.Left

                 Raise(Main.Pic1, "OnMouseHover", EventArgs.Empty)
                 PumpUntil(Function() Main.BigB1.Left > Home + 20)
                 Assert.True(Main.BigB1.Left > Home + 20)
                 Main.BigB1.PerformClick()
                 Dim Pic As FormPic = Application.OpenForms.OfType(Of FormPic)().Single()
                 ' Wider in proportion than the box: it fills the width and leaves bands above and below.
                 Dim Fitted As Bitmap = CType(Pic.Pic.Image, Bitmap)
                 Assert.NotEqual(New Size(1500, 1000), Fitted.Size)
                 Assert.NotEqual(0, Fitted.GetPixel(1, Fitted.Height \ 2).A)
                 Assert.Equal(0, Fitted.GetPixel(Fitted.Width \ 2, 1).A)
                 ' Unchecking CBox shows the photo at its full 1500*1000; checking it again fits
                 ' the photo once more.
                 Pic.CBox.Checked = False
                 Assert.Equal(New Size(1500, 1000), Pic.Pic.Image.Size)
                 Pic.CBox.Checked = True
                 Assert.NotEqual(New Size(1500, 1000), Pic.Pic.Image.Size)

                 ' The queued step closes the Page Setup dialog by its title, and the landscape
                 ' setting is checked after that.
                 Expect(OnForm(Of Form)(Sub(f) f.Close(), "Page Setup"))
                 Pic.BtnPageSet.PerformClick()
                 Assert.True(Pic.PrintDocument1.DefaultPageSettings.Landscape)

                 Dim Margins As Rectangle
                 ' The handler records the margins that the preview's own drawing uses, so the
                 ' pixel checks below follow the actual layout.
                 AddHandler Pic.PrintDocument1.PrintPage, Sub(s, a) Margins = a.MarginBounds
                 Dim Pages As Bitmap() = Nothing
                 Expect(ClosePreview(Sub(p) Pages = p))
                 Pic.BtnPrint.PerformClick()
                 Assert.Single(Pages)
                 ' Pending 0 proves that the preview step ran and captured the pages.
                 Assert.Equal(0, Pending())
                 ' The photo stays inside the landscape margins.
                 Dim Page As Bitmap = Pages(0)
                 ' A point inside the margins is coloured, while points 3 px above the top margin
                 ' and 3 px below the bottom margin stay white.
                 Assert.NotEqual(Color.White.ToArgb(), Page.GetPixel(Margins.Left + 50, Margins.Top + 300).ToArgb())
                 Assert.Equal(Color.White.ToArgb(), Page.GetPixel(Margins.Left + 50, Margins.Top - 3).ToArgb())
                 Assert.Equal(Color.White.ToArgb(), Page.GetPixel(Margins.Left + 50, Margins.Bottom + 3).ToArgb())
             End Sub)
    End Sub

    <Fact>
    Public Sub PrintPreviewsTheAlbumPageRange()
        OnUi(Sub()
                 AddPhoto(12, "exif.jpg", "comment")
                 AddPhoto(13, "small.jpg")
                 AddPhoto(14, DrawnPhoto("thin.jpg", 2000, 500))
                 AddPhoto(15)
                 AddPhoto(35)
                 Dim Main As FormMain = OpenAlbum()
                 Dim Pages As Bitmap() = Nothing
                 ' The steps run in order: OK in the Print dialog, then capture and close the
                 ' preview.
                 Expect(OnForm(Of Form)(Sub(f) Click(f, "OK"), "Print"), ClosePreview(Sub(p) Pages = p))

                 ' Photo 15 is open in another program, which lets others read it.
                 Using Held As New FileStream(PhotoFile(15), FileMode.Open, FileAccess.Read, FileShare.Read)
                     Main.BtnPset.PerformClick()
                 End Using

                 ' Photos 12–15 lie on page 2 and 35 on page 4. The range 2–4 gives three pages,
                 ' page 3 empty included.
                 Assert.Equal(3, Pages.Length)
                 Assert.Equal(0, Pending())
                 Assert.Empty(Texts)
                 ' Page 2 comes first. Its cells are 200*150 at x 65, y 115 + 200 * row. The small photo
                 ' is centred at its own size, and the thin one keeps its shape, red left edge included:
                 ' 200*50 in the middle.
                 Dim Page As Bitmap = Pages(0)
                 ' Photo 13 is third on page 2 (row 2), so its cell spans y 515–665 with its
                 ' centre at (165, 590). Photo 14 is in row 3, at y 715–865. Its 200*50 image lies
                 ' at y 765–815, and the red tenth covers x 65–85, which is why (70, 790) is red.
                 For Each Red As Color In {Page.GetPixel(165, 590), Page.GetPixel(70, 790)}
                     Assert.True(Red.R > 200 AndAlso Red.G < 100)
                 Next
                 For Each Inside As Point In {New Point(260, 790), New Point(165, 768), New Point(165, 812)}
                     Assert.NotEqual(Color.White.ToArgb(), Page.GetPixel(Inside.X, Inside.Y).ToArgb())
                 Next
                 ' The point (165, 760) lies 5 px above the thin photo's top at 765, so it must
                 ' stay white.
                 Assert.Equal(Color.White.ToArgb(), Page.GetPixel(165, 760).ToArgb())
             End Sub)
    End Sub

    <Fact>
    Public Sub ExplorerButtonStartsExplorerOnMyComputerKeptInFront()
        OnUi(Sub()
                 Dim Main As FormMain = OpenAlbum()
                 Dim Home As String = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
                 ' With CheckB checked, the explorer window must carry the keep-above state.
                 Main.CheckB.Checked = True

                 Main.BtnExp.PerformClick()
                 ' The window is matched by the home folder, which the explorer form shows as its
                 ' title for the My Computer argument.
                 PumpUntil(Function() ManagedWindows("_NET_WM_STATE_ABOVE").Any())
                 Assert.Equal({Home}, ManagedWindows("_NET_WM_STATE_ABOVE"))
                 Assert.Single(Started("explorer.exe", "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"))

                 Main.CheckB.Checked = False
                 Main.BtnExp.PerformClick()
                 PumpUntil(Function() ManagedWindows().Contains(Home))
                 Assert.Contains(Home, ManagedWindows())
                 Assert.Empty(ManagedWindows("_NET_WM_STATE_ABOVE"))
                 ' Started again finds exactly one process, because the earlier one was ended when
                 ' it was found.
                 Assert.Single(Started("explorer.exe", "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"))
                 Assert.Empty(Texts)
             End Sub)
    End Sub

    <Fact>
    Public Sub SlideshowCopiesViewerIntoAlbumAndStartsIt()
        OnUi(Sub()
                 AddPhoto(1)
                 Dim Main As FormMain = OpenAlbum()

                 Main.BtnSlide.PerformClick()
                 ' The viewer is copied into the album folder byte for byte before it is started.
                 Assert.True(SameFile(Path.Combine(AppDir, "Sviewer.exe"), Path.Combine(AlbumDir, "Sviewer.exe")))
                 Dim Viewers As Integer = 0
                 PumpUntil(Function()
                               ' Each call to Started ends what it finds, so the count is summed
                               ' over the polls; the total must be exactly one start.
                               Viewers += Started("SViewer.exe", Nothing).Count
                               Return Viewers > 0
                           End Function)
                 Assert.Equal(1, Viewers)

                 ' Both copies of the viewer, in the album and in the program's folder, must be
                 ' gone before the not-found message appears.
                 File.Delete(Path.Combine(AlbumDir, "SViewer.exe"))
                 File.Move(Path.Combine(AppDir, "Sviewer.exe"), Path.Combine(AppDir, "Sviewer.exe.away"))
                 Try
                     Expect("OK")
                     Main.BtnSlide.PerformClick()
                 Finally
                     ' Finally puts the viewer back even if the click throws, so later tests still
                     ' find it.
                     File.Move(Path.Combine(AppDir, "Sviewer.exe.away"), Path.Combine(AppDir, "Sviewer.exe"))
                 End Try
                 Assert.Equal("ｽﾗｲﾄﾞｼｮｰ(SViewer.exe)が見つかりませんでした。", Texts.Single())
             End Sub)
    End Sub

    <Fact>
    Public Sub BackReturnsToANewTopScreenAndEndCloses()
        OnUi(Sub()
                 Dim Main As FormMain = OpenAlbum()

                 ' BtnRet closes the album screen and opens a new top screen; End on that screen
                 ' then closes every form.
                 Main.BtnRet.PerformClick()

                 Assert.False(Application.OpenForms.OfType(Of FormMain)().Any())
                 Dim Top As FormTop = Application.OpenForms.OfType(Of FormTop)().Single()
                 Top.BtnEnd.PerformClick()
                 Assert.Empty(Application.OpenForms)
             End Sub)
    End Sub

    <Fact>
    Public Sub CloseFromTheWindowEndsTheProgram()
        OnUi(Sub()
                 Dim Main As FormMain = OpenAlbum()
                 Assert.Single(Application.OpenForms.OfType(Of FormLaunch)())

                 ' Closing from the window manager also closes the hidden launcher, which leaves
                 ' no form open.
                 CloseFromWindowManager(Main)
                 PumpUntil(Function() Application.OpenForms.Count = 0)

                 Assert.Empty(Application.OpenForms)
             End Sub)
    End Sub

    ''' <summary>
    ''' A step that waits for the print preview to draw its pages, through the document's own
    ''' PrintPage handler, then hands on copies of them and closes the preview.
    ''' </summary>
    Private Shared Function ClosePreview(ByVal Take As Action(Of Bitmap())) As Func(Of Boolean)
        ' The step returns False, and is retried on the next tick, until a preview is open and its
        ' page_infos are filled.
        Return Function()
                   Dim Preview As PrintPreviewDialog = Application.OpenForms.OfType(Of PrintPreviewDialog)().LastOrDefault()
                   If Preview Is Nothing Then Return False
                   Dim Pages As Array = CType(GetPrivate(Preview.PrintPreviewControl, "page_infos"), Array)
                   If Pages Is Nothing Then Return False
                   ' The page images are copied into new bitmaps before the preview closes, so the
                   ' test keeps images of its own.
                   Take(Pages.Cast(Of Drawing.Printing.PreviewPageInfo)().Select(Function(Info) New Bitmap(Info.Image)).ToArray())
                   Preview.Close()
                   Return True
               End Function
    End Function

    ''' <summary>The processes started with this program and argument, ended once they are found.</summary>
    Private Shared Function Started(ByVal Program As String, ByVal Argument As String) As List(Of Integer)
        ' Each numeric /proc folder is a process. Its cmdline separates arguments with NUL, which
        ' is replaced by spaces so that plain substring matching works.
        Dim Found As New List(Of Integer)()
        For Each Dir As String In Directory.GetDirectories("/proc")
            Dim Id As Integer
            If Not Integer.TryParse(Path.GetFileName(Dir), Id) Then Continue For
            Dim CommandLine As String
            Try
                CommandLine = File.ReadAllText(Path.Combine(Dir, "cmdline")).Replace(vbNullChar, " ")
            Catch
                Continue For
            End Try
            If CommandLine.Contains(Program) AndAlso (Argument Is Nothing OrElse CommandLine.Contains(Argument)) Then
                Found.Add(Id)
                ' Each match is ended straight away, so a later call finds only processes started
                ' since.
                Process.GetProcessById(Id).Kill()
            End If
        Next
        Return Found
    End Function

End Class
