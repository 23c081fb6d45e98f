''' <summary>
''' Unit tests for the comment line cutter, the EXIF byte readers and the EXIF value formatter,
''' which run private FormMain methods through CallPrivate inside OnUi where a form is needed.
''' </summary>
Public Class RuleTests

    Private Shared Function Lines(ByVal Text As String) As String()
        Dim Main As New FormMain()
        ' The result array can hold unused Nothing slots, so they are dropped to leave only the
        ' produced lines.
        Return CType(CallPrivate(Main, "fStrCut", Text), String()).Where(Function(l) l IsNot Nothing).ToArray()
    End Function

    <Fact>
    Public Sub CommentsAreCutIntoLinesOf25BytesAtMostTen()
        OnUi(Sub()
                 Assert.Equal({"short"}, Lines("short"))
                 ' 60 single-byte characters split into 25, 25 and 10, so a line never exceeds 25
                 ' bytes.
                 Assert.Equal({New String("a"c, 25), New String("b"c, 25), New String("c"c, 10)},
                              Lines(New String("a"c, 25) & New String("b"c, 25) & New String("c"c, 10)))
                 ' The CrLf ends the first line early, and 30 b's then wrap as 25 plus 5.
                 Assert.Equal({"first", New String("b"c, 25), "bbbbb"}, Lines("first" & vbCrLf & New String("b"c, 30)))
                 ' Each full-width character counts as two bytes, so 12 of them (24 bytes) fill a
                 ' line and a 13th would reach 26.
                 Assert.Equal({New String("あ"c, 12), New String("い"c, 12), "うう"}, Lines(New String("あ"c, 12) & New String("い"c, 12) & "うう"))
                 ' 300 characters would make 12 lines of 25, but the output stops at 10.
                 Assert.Equal(10, Lines(New String("x"c, 300)).Length)
             End Sub)
    End Sub

    <Fact>
    Public Sub ExifNumbersFollowByteOrderAndWidth()
        ' MM reads big-endian: 1*256+2 = 258; II reads little-endian: 2*256+1 = 513.
        Assert.Equal(258S, ConvInt16({1, 2}, 0, Endian.MM))
        Assert.Equal(513S, ConvInt16({1, 2}, 0, Endian.II))
        ' The same bytes give -1 signed and 65535 unsigned.
        Assert.Equal(-1S, ConvInt16({255, 255}, 0, Endian.II))
        Assert.Equal(65535, ConvUInt16({255, 255}, 0, Endian.II))
        Assert.Equal(258, ConvUInt16({9, 1, 2}, 1, Endian.MM))
        Assert.Equal(4294967295L, ConvUInt32({255, 255, 255, 255}, 0, Endian.MM))
        ' Little-endian {0,0,0,1} puts the 1 in the top byte: 1*2^24 = 16777216.
        Assert.Equal(16777216L, ConvUInt32({0, 0, 0, 1}, 0, Endian.II))
        Assert.Equal(256, ConvInt32({0, 0, 1, 0}, 0, Endian.MM))
        ' Bytes FE FF FF FF little-endian are 0xFFFFFFFE, which is -2 as a signed 32-bit value.
        Assert.Equal(-2, ConvInt32({254, 255, 255, 255}, 0, Endian.II))
        Assert.Equal(200S, ConvUInt8({200}, 0, Endian.II))
        ' An embedded null is kept as a character, not treated as the end of the text.
        Assert.Equal("Canon" & vbNullChar & "x", ConvAscii({67, 97, 110, 111, 110, 0, 120}, 0, 7))
        Assert.Equal("", ConvAscii({67}, 0, 0))
    End Sub

    <Fact>
    Public Sub ExifValuesBecomeText()
        OnUi(Sub()
                 Dim Main As New FormMain()
                 Dim Text As Func(Of Integer, Integer, Byte(), String) =
                     Function(Type, Count, Bytes)
                         ' The last slot is filled by the call and read back after it.
                         Dim Args() As Object = {Endian.II, Bytes, Bytes.Length, Type, Count, Nothing}
                         CallPrivate(Main, "ValueInString", Args)
                         Return CStr(Args(5))
                     End Function
                 Dim Fraction As Func(Of Integer, Integer, Byte()) =
                     Function(Top, Bottom) BitConverter.GetBytes(Top).Concat(BitConverter.GetBytes(Bottom)).ToArray()

                 ' Type 5 prints the raw fraction, then 10/2500 reduced to 1/250 in parentheses.
                 Assert.Equal(" 10/2500(1/250)", Text(5, 1, Fraction(10, 2500)))
                 ' 28/10 shows its decimal, 2.8, instead.
                 Assert.Equal(" 28/10(2.8)", Text(5, 1, Fraction(28, 10)))
                 Assert.Equal(" -1/2(-0.5)", Text(10, 1, Fraction(-1, 2)))
                 Assert.Equal(" 1/3(1/3)", Text(10, 1, Fraction(1, 3)))
                 ' ASCII text has no leading space, and its trailing null is dropped.
                 Assert.Equal("TestCam", Text(2, 8, System.Text.Encoding.ASCII.GetBytes("TestCam" & vbNullChar)))
                 ' Two little-endian shorts: 128+2*256 = 640 and 224+1*256 = 480.
                 Assert.Equal(" 640 480", Text(3, 2, {128, 2, 224, 1}))
                 Assert.Equal(" 4294967295", Text(4, 1, {255, 255, 255, 255}))
                 Assert.Equal(" -2", Text(8, 1, {254, 255}))
                 ' Of 40 byte values only 32 are written, each after a space.
                 Assert.Equal(32, Text(1, 40, New Byte(39) {}).Split(" "c).Length - 1)
             End Sub)
    End Sub

End Class
