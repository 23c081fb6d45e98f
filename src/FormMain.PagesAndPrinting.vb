' Runs an album form's page of ten photo slots. It shows each photo scaled into its picture box
' with selected Exif values, saves and reloads captions when the page changes, prints pages of ten
' photos with captions, and moves or deletes photo files dropped on its controls. Photo number n
' lives under AlbumPath as a three-digit number plus "P.jpg", with its caption as the same number
' plus "C.txt", so it belongs to page (n-1)\10+1. PageProc saves edited captions for NowPage,
' switches NowPage to the trackbar value and redraws through PicView and CommentView. Printing
' goes from BtnPset_Click to pd_PrintPage, which keeps the current page in Pageno between
' PrintPage events and draws each cell through PicSet and fStrCut. Option Compare Text makes this
' file's string comparisons case-insensitive, including the tag Select Case, the drop-path checks
' and the ".jpg" test.
Option Compare Text

Imports System.IO

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws photo number TargetNo into its slot's picture box and fills the slot's detail box from
    ''' the photo's property items, or clears the slot when the file is missing. Scaling uses the
    ''' size taken from the properties and falls back to the pixel size read from the file itself.
    ''' </summary>
    Private Sub PicView(ByVal TargetNo As Integer)
        On Error GoTo ErrorTrap
        Dim Bmpg As System.Drawing.Bitmap
        Dim Width As Integer
        Dim Height As Integer
        Dim NewWidth As Integer
        Dim NewHeight As Integer
        Dim FilePath As String
        Dim Ratio As Single
        Dim PicIndex As Integer
        Dim TmpStr As String
        Dim g As System.Drawing.Graphics
        Dim ImageWidth As Integer
        Dim ImageHeight As Integer
        Dim PNo As Integer
        Dim PropertyIDList As Integer()
        Dim PropertyItempRop As System.Drawing.Imaging.PropertyItem

        Dim sbDetail As System.Text.StringBuilder

        Dim sReadPic() As String

        Dim Tmp(,) As String
        Dim ColumnNo As Integer

        Dim index As Integer
        Dim Str1 As String
        Dim II As Integer
        Dim Array() As Byte

        FilePath = AlbumPath & "\" & Format(TargetNo, "000") & "P.jpg"
        ' The slot comes from the last digit: 23 gives "023", digit 3 and index 2; 30 gives digit
        ' 0, index -1, which becomes 9.
        PicIndex = Val(Strings.Right(Format(TargetNo, "000"), 1)) - 1  'ピクチャーボックス配列インデックス
        If PicIndex = -1 Then PicIndex = 9

        '写真がない場合は表示を消す
        If File.Exists(FilePath) = False Then
            If Not PicArray(PicIndex).Image Is Nothing Then PicArray(PicIndex).Image.Dispose()
            PicArray(PicIndex).Image = Nothing
            EtextBoxArray(PicIndex).Text = ""
            Exit Sub
        End If

        ' Drawing goes into a new bitmap the size of the box, replacing the previous image after
        ' it is disposed, so every redraw starts from a blank box.
        g = PicArray(PicIndex).CreateGraphics
        'ピクチャーの作成
        If Not PicArray(PicIndex).Image Is Nothing Then PicArray(PicIndex).Image.Dispose()
        PicArray(PicIndex).Image = New System.Drawing.Bitmap(PicArray(PicIndex).Size.Width, PicArray(PicIndex).Size.Height)
        '実Gの作成
        g.Dispose()
        g = Graphics.FromImage(PicArray(PicIndex).Image)

        Bmpg = New System.Drawing.Bitmap(Path.GetFullPath(FilePath))

        ' Up to the GoTo ErrorTrap below, a failing statement is skipped instead of aborting, so
        ' one property that will not decode does not stop the display.
        On Error GoTo 0
        On Error Resume Next


        '画像説明文初期化
        EtextBoxArray(PicIndex).Text = ""

        'Exif情報の取得
        PropertyIDList = Bmpg.PropertyIdList()

        ColumnNo = 1
        ReDim sReadPic(10)
        ' Tmp keeps one column per property, starting at column 1, with rows for index, hex ID,
        ' type, TYT name, length, decoded text and a hex byte dump.
        ReDim Tmp(6, PropertyIDList.Length + 1)
        For Each PNo In PropertyIDList
            ' The position of the ID in the list selects the matching entry of PropertyItems; if
            ' an ID appears twice, IndexOf returns its first position.
            index = Array.IndexOf(PropertyIDList, PNo)
            PropertyItempRop = Bmpg.PropertyItems(index)
            Str1 = PropertyItempRop.Type.ToString("0")
            Dim MyByteStr As String = ""
            Array = PropertyItempRop.Value
            II = 0
            ' The check runs after each append, so the dump stops after 31 bytes.
            For Each Byt As Byte In Array
                MyByteStr = MyByteStr & " " & pHex(Byt)
                II = II + 1
                If II > 30 Then Exit For
            Next
            ' The count passed is the item's byte length divided by BCT of its type; the decoded
            ' text comes back in TmpStr.
            GetByteAndValue(Tool.Endian.II, Array, PropertyItempRop.Type, PropertyItempRop.Len / BCT(PropertyItempRop.Type), TmpStr)

            Tmp(0, ColumnNo) = index
            Tmp(1, ColumnNo) = Hex(PropertyItempRop.Id)
            Tmp(2, ColumnNo) = PropertyItempRop.Type
            Tmp(3, ColumnNo) = TYT(PropertyItempRop.Type)
            Tmp(4, ColumnNo) = PropertyItempRop.Len
            Tmp(5, ColumnNo) = TmpStr
            Tmp(6, ColumnNo) = MyByteStr

            ' Hex gives upper case with no leading zeros, so ID 0x011A compares as "11A". Each
            ' matched tag fills the sReadPic slot printed under the same position in the detail
            ' text below. Slots 2 and 3 also drive the scaling.
            Select Case Tmp(1, ColumnNo)
                Case "132"
                    sReadPic(1) = Tmp(5, ColumnNo)
                Case "A002"
                    sReadPic(2) = Tmp(5, ColumnNo)
                Case "A003"
                    sReadPic(3) = Tmp(5, ColumnNo)
                Case "829A"
                    sReadPic(4) = Tmp(5, ColumnNo)
                Case "829D"
                    sReadPic(5) = Tmp(5, ColumnNo)
                Case "8827"
                    sReadPic(6) = Tmp(5, ColumnNo)
                Case "11A"
                    sReadPic(7) = Tmp(5, ColumnNo)
                Case "11B"
                    sReadPic(8) = Tmp(5, ColumnNo)
                Case "10F"
                    sReadPic(9) = Tmp(5, ColumnNo)
                Case "110"
                    sReadPic(10) = Tmp(5, ColumnNo)
            End Select

            ColumnNo = ColumnNo + 1
        Next

        g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic

        '写真の大きさ情報がない時、写真自体から取得
        If sReadPic(2).Length = 0 Or sReadPic(3).Length = 0 Then
            ' The file is opened only to read its pixel size, and the stream is closed once the
            ' probe image is disposed.
            Dim fs As New FileStream(FilePath, FileMode.Open, FileAccess.Read)
            Dim Probe As Image = Image.FromStream(fs)
            sReadPic(2) = Probe.Width
            sReadPic(3) = Probe.Height
            Probe.Dispose()
            fs.Close()
        End If

        On Error GoTo ErrorTrap
        ImageWidth = PicArray(PicIndex).Width
        ImageHeight = PicArray(PicIndex).Height
        ' The string slots are converted to numbers here. A photo smaller than the box in both
        ' directions keeps its size and is centred: 120*90 in 200*150 is drawn at 40,30.
        If sReadPic(2) < ImageWidth And sReadPic(3) < ImageHeight Then
            '長短とも単位領域より小さい時
            NewWidth = (ImageWidth - sReadPic(2)) / 2
            NewHeight = (ImageHeight - sReadPic(3)) / 2
            Width = sReadPic(2)
            Height = sReadPic(3)
        Else
            ' A photo that is too wide is scaled to the full width, keeping its aspect as a
            ' percentage, and centred vertically: 400*200 in 200*150 gives Ratio 50 and 200*100 at
            ' y=25.
            If sReadPic(2) > ImageWidth Then '長辺が領域より大きい時
                Ratio = CSng((ImageWidth * 100) / sReadPic(2))
                Width = ImageWidth
                Height = sReadPic(3) * Ratio / 100
                NewWidth = 0
                NewHeight = (ImageHeight - Height) / 2
            End If
            ' When the height still does not fit after the width step, this check starts again from
            ' the original size and overrides it. For 300*600 in 200*150, the width step gives
            ' 200*400, then this gives 75*150 at x=62.
            If sReadPic(3) > ImageHeight And (sReadPic(2) <= ImageWidth Or Height > ImageHeight) Then '短辺が領域より大きい時
                Ratio = CSng((ImageHeight * 100) / sReadPic(3))
                Height = ImageHeight
                Width = sReadPic(2) * Ratio / 100
                NewWidth = (ImageWidth - Width) / 2
                NewHeight = 0
            End If
        End If

        ' Only the computed rectangle is drawn, so the rest of the new bitmap stays blank around
        ' the photo.
        g.DrawImage(Bmpg, NewWidth, NewHeight, Width, Height)

        Bmpg.Dispose()
        g.Dispose()

        'Exif情報の表示
        sbDetail = New System.Text.StringBuilder()
        ' Replacing only the first two colons turns a value shaped "YYYY:MM:DD hh:mm:ss" into
        ' "YYYY/MM/DD hh:mm:ss" and leaves the time part unchanged.
        sbDetail.Append("撮影日時 :" & Replace(sReadPic(1), ":", "/", 1, 2) & vbCrLf)
        sbDetail.Append("幅*高さ  :" & sReadPic(2) & "*" & sReadPic(3) & vbCrLf)
        sbDetail.Append("露出時間 :" & sReadPic(4) & vbCrLf)
        sbDetail.Append("F値      :" & sReadPic(5) & vbCrLf)
        sbDetail.Append("ISO速度  :" & sReadPic(6) & vbCrLf)
        sbDetail.Append("解像度H*V:" & sReadPic(7) & "*" & sReadPic(8) & vbCrLf)
        sbDetail.Append("ﾒｰｶｰ名   :" & sReadPic(9) & vbCrLf)
        sbDetail.Append("ｶﾒﾗ名    :" & sReadPic(10) & vbCrLf)
        EtextBoxArray(PicIndex).Text = sbDetail.ToString()

        ' Pending window messages are processed before returning, so the slot can repaint while
        ' PageProc draws the next one.
        Application.DoEvents()
        Exit Sub
ErrorTrap:
        HandleError("アルバム-画像表示処理")
    End Sub

    ''' <summary>
    ''' Hides the form and presses BtnTop on the launcher form passed to New, if there is one,
    ''' before this form closes.
    ''' </summary>
    Private Sub BtnRet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRet.Click
        On Error GoTo ErrorTrap

        Me.Hide()
        If (Not m_FL Is Nothing) Then
            m_FL.BtnTop.PerformClick()
        End If
        Close()

        Exit Sub
ErrorTrap:
        HandleError("アルバム-戻るボタン")
    End Sub

    ''' <summary>
    ''' Prints one page per event: the album name as a header, then the ten photo cells for Pageno,
    ''' then it decides HasMorePages. Pageno 1 stands for a job that has not started. For pages 3 to
    ''' 4, the first event moves Pageno to 3 and prints 021-030; ToPage 4 is above 3, so Pageno
    ''' becomes 4. The second event prints 031-040 and ends the job.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        On Error GoTo ErrorTrap

        Dim Fnt As System.Drawing.Font
        Dim i As Integer
        Dim PicPath(9) As String
        Dim TxtPath(9) As String

        Application.DoEvents()

        If e.PageSettings.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.SomePages Then
            If Me.Pageno = 1 Then Me.Pageno = e.PageSettings.PrinterSettings.FromPage
        End If

        Fnt = New Font("Arial", 20)

        e.Graphics.DrawString(AlbumName, Fnt, System.Drawing.Brushes.Black, 250, 50)
        Fnt.Dispose()

        For i = 0 To 9
            ' Page 3 gives photo numbers 021 through 030, one per cell index 0 to 9.
            PicPath(i) = AlbumPath & "\" & Format(i + 1 + (Me.Pageno - 1) * 10, "000") & "P.jpg"
            TxtPath(i) = AlbumPath & "\" & Format(i + 1 + (Me.Pageno - 1) * 10, "000") & "C.txt"
            PicSet(PicPath(i), TxtPath(i), i, e.Graphics)
        Next i

        ' MaximumPage is the EndPage set in BtnPset_Click. Every path that ends the job resets
        ' Pageno to 1, which the start check above needs for the next print or preview.
        If Me.Pageno >= e.PageSettings.PrinterSettings.MaximumPage Then
            e.HasMorePages = False
            Me.Pageno = 1
            Application.DoEvents()
        ElseIf e.PageSettings.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.SomePages Then
            If e.PageSettings.PrinterSettings.ToPage <= Me.Pageno Then
                e.HasMorePages = False
                Me.Pageno = 1
                Application.DoEvents()
            Else
                Me.Pageno = Me.Pageno + 1
                e.HasMorePages = True
            End If
        Else
            Me.Pageno = Me.Pageno + 1
            e.HasMorePages = True
        End If

        Exit Sub
ErrorTrap:
        HandleError("アルバム-印刷内容作成")
    End Sub

    ''' <summary>
    ''' Prints one photo in a 200*150 cell of the page, with its file name above it and its caption
    ''' lines to the right, and prints nothing when the photo file is missing. Cells 0-4 form the
    ''' left column at x=65 and cells 5-9 the right column at x=425, with y=115+200*row; cell 7
    ''' lands at 425,515.
    ''' </summary>
    Private Sub PicSet(ByVal PicName As String, ByVal CommentName As String, ByVal PicNo As Integer, ByVal g As Graphics)
        Dim Bmpg As System.Drawing.Bitmap
        Dim Width As Integer
        Dim Height As Integer
        Dim NewWidth As Integer
        Dim NewHeight As Integer
        Dim Ratio As Single
        Dim g2 As System.Drawing.Graphics
        Dim strTmp As String
        Dim Fnt As Font
        Dim Sr As System.IO.StreamReader

        Dim PicWidth As Integer
        Dim PicHeight As Integer

        Dim ImageWidth As Integer
        Dim ImageHeight As Integer

        Dim Add1 As Integer
        Dim Add2 As Integer
        Dim Add3 As Integer

        ImageWidth = 200
        ImageHeight = 150
        Add1 = 65
        Add2 = 115
        Add3 = 0

        Select Case PicNo
            Case 0, 1, 2, 3, 4
                Add2 = 115 + 200 * PicNo
            Case 5, 6, 7, 8, 9
                Add1 = Add1 + 360
                Add2 = 115 + 200 * (PicNo - 5)
        End Select

        If File.Exists(PicName) Then
            '指定番目に写真がある場合

            Fnt = New Font("ＭＳ ゴシック", 8)

            'read photo
            Dim fs As New FileStream(PicName, FileMode.Open, FileAccess.Read)
            If Not Me.PicP.Image Is Nothing Then Me.PicP.Image.Dispose()
            Me.PicP.Image = Image.FromStream(fs)
            ' The pixel size is taken here, before the stream closes and before the loaded image
            ' is replaced by a blank bitmap below.
            PicWidth = Me.PicP.Image.Width
            PicHeight = Me.PicP.Image.Height
            fs.Close()

            ' The photo is first fitted into PicP's bitmap. Its part of that bitmap is then drawn
            ' into the 200*150 page cell.
            g2 = Me.PicP.CreateGraphics
            Me.PicP.Image.Dispose()
            Me.PicP.Image = New System.Drawing.Bitmap(Me.PicP.Size.Width, Me.PicP.Size.Height)
            g2.Dispose()
            g2 = Graphics.FromImage(Me.PicP.Image)

            Bmpg = New System.Drawing.Bitmap(Path.GetFullPath(PicName))
            g2.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic

            Dim ImageWidthP As Integer
            Dim ImageHeightP As Integer
            ImageWidthP = Me.PicP.Width
            ImageHeightP = Me.PicP.Height

            Dim Turn As Boolean
            Turn = False

            ' These are the same fitting rules as PicView, applied against PicP's size instead of
            ' a slot box.
            If PicWidth < ImageWidthP And PicHeight < ImageHeightP Then
                '長短とも単位領域より小さい時
                NewWidth = (ImageWidthP - PicWidth) / 2
                NewHeight = (ImageHeightP - PicHeight) / 2
                Width = PicWidth
                Height = PicHeight
            Else
                If PicWidth > ImageWidthP Then '長辺が領域より大きい時
                    Ratio = CSng((ImageWidthP * 100) / PicWidth)
                    Width = ImageWidthP
                    Height = PicHeight * Ratio / 100
                    NewWidth = 0
                    NewHeight = (ImageHeightP - Height) / 2
                End If
                If PicHeight > ImageHeightP And (PicWidth <= ImageWidthP Or Height > ImageHeightP) Then '短辺が領域より大きい時
                    Ratio = CSng((ImageHeightP * 100) / PicHeight)
                    Height = ImageHeightP
                    Width = PicWidth * Ratio / 100
                    NewWidth = (ImageWidthP - Width) / 2
                    NewHeight = 0
                    Turn = True
                End If
            End If

            'Graphicsオブジェクトに描画をしてからデータを移す
            g2.DrawImage(Bmpg, NewWidth, NewHeight, Width, Height)
            ' Fitted marks where the photo lies inside PicP's bitmap, and it is used as the source
            ' rectangle so the blank margins are not printed.
            Dim Fitted As New Rectangle(NewWidth, NewHeight, Width, Height)

            ' The fitted photo keeps its size in the cell unless it is larger, and is centred there.
            NewWidth = (ImageWidth - Width) / 2 + Add1
            NewHeight = (ImageHeight - Height) / 2 + Add2
            ' If PicP's fit gave 300*225, Ratio is about 66.67 and the cell gets 200*150 at Add1,
            ' Add2.
            If Width > ImageWidth Then
                Ratio = CSng((ImageWidth * 100) / Width)
                Width = ImageWidth
                Height = Height * Ratio / 100
                NewWidth = 0 + Add1
                NewHeight = (ImageHeight - Height) / 2 + Add2
            End If

            If Height > ImageHeight Then
                Ratio = CSng((ImageHeight * 100) / Height)
                Height = ImageHeight
                Width = Width * Ratio / 100
                NewWidth = (ImageWidth - Width) / 2 + Add1
                NewHeight = 0 + Add2
                Turn = True
            End If
            g.DrawImage(Me.PicP.Image, New Rectangle(NewWidth, NewHeight, Width, Height), Fitted, GraphicsUnit.Pixel)

            Bmpg.Dispose()
            g2.Dispose()

            ' The file name without extension is printed 10 units above the cell's top edge.
            g.DrawString(System.IO.Path.GetFileNameWithoutExtension(PicName), Fnt, System.Drawing.Brushes.Black, Add1, Add2 - 10)

            If System.IO.File.Exists(CommentName) Then
                ' The caption is read in the system default encoding, the same one PageProc uses
                ' to write it.
                Sr = New System.IO.StreamReader(CommentName, System.Text.Encoding.Default)
                strTmp = Sr.ReadToEnd()

                Dim ary() As String
                ary = fStrCut(strTmp)
                ' Entries that are empty or Nothing are skipped. Each printed line moves 15 units
                ' down, starting 5 units right of the cell.
                For Each str As String In ary
                    If Len(str) > 0 Then
                        g.DrawString(str, Fnt, System.Drawing.Brushes.Black, Add1 + ImageWidth + 5, Add2 + 5 + Add3)
                        Add3 = Add3 + 15
                    End If
                Next str
                Sr.Close()
            End If
            Fnt.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Splits a caption into at most ten lines of up to 25 Shift_JIS bytes each, cutting a line
    ''' early at a CR LF, for PicSet's print layout. A caption of 25 bytes or fewer comes back as a
    ''' single element. Res otherwise has indexes 0 to 9, and lines that are never filled stay
    ''' Nothing. Sixty single-byte characters with no line break give lines of 25, 25 and 10.
    ''' </summary>
    Private Function fStrCut(ByVal Mystring As String) As String()
        On Error GoTo ErrorTrap
        Dim T As Integer
        Dim i As Integer
        Dim ii As Integer
        Dim Len0 As Integer
        Dim ChL As Integer

        Dim En As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim ByteCount As Integer = En.GetByteCount(Mystring)

        Const MaxLine As Integer = 9  '折り返し行数

        Dim Res(MaxLine) As String
        Dim LineByteNo As Integer = 25  '１ラインのバイト数
        If ByteCount <= LineByteNo Or Mystring.Length < 1 Then
            ReDim Preserve Res(0)
            Res(0) = Mystring
            Return Res
        End If

        Dim St As String = "" & vbCrLf
        Len0 = Len(Mystring)
        ii = 0

        Dim bytes() As Byte = En.GetBytes(Mystring)
        Dim sTmp As String = En.GetString(bytes, 0, LineByteNo)
        Dim Myg As String = Mystring
        Do
            ' A line break inside the 25-byte window shortens the line to the text before it.
            i = sTmp.IndexOf(St, T) '改行検索
            If i >= 0 Then '改行有？
                sTmp = Mid(sTmp, 1, i) '改行までコピー
                bytes = En.GetBytes(sTmp)
            End If
            ' When the cut text ends in a null char or CR, the line is cut again one byte shorter.
            ' When it ends in LF, it is cut two bytes shorter, which drops a CR LF pair.
            If sTmp.EndsWith(vbNullChar, StringComparison.Ordinal) Then
                sTmp = En.GetString(bytes, 0, LineByteNo - 1)
            ElseIf sTmp.EndsWith(vbCr) Then
                sTmp = En.GetString(bytes, 0, LineByteNo - 1)
            ElseIf sTmp.EndsWith(vbLf) Then
                sTmp = En.GetString(bytes, 0, LineByteNo - 2)
            End If
            Res(ii) = sTmp
            ' The remainder starts after as many characters as the stored line holds. A leading
            ' null char or LF is then dropped as one byte, and a leading CR as two, taken as a CR
            ' LF pair.
            sTmp = Mid(Myg, Len(sTmp) + 1, Len0 - Len(sTmp))

            '残り
            ChL = En.GetByteCount(sTmp)
            bytes = En.GetBytes(sTmp)
            If sTmp.StartsWith(vbNullChar, StringComparison.Ordinal) Then
                sTmp = En.GetString(bytes, 1, ChL - 1)
            ElseIf sTmp.StartsWith(vbCr) Then
                sTmp = En.GetString(bytes, 2, ChL - 2)
            ElseIf sTmp.StartsWith(vbLf) Then
                sTmp = En.GetString(bytes, 1, ChL - 1)
            End If
            Myg = sTmp
            Len0 = Len(sTmp)

            ByteCount = En.GetByteCount(sTmp)
            If sTmp.Length < 1 Then Exit Do
            ' A remainder shorter than 25 bytes shrinks the cut length so GetString does not read
            ' past the byte array. The loop stops on an empty remainder or once ii reaches 10.
            If ByteCount <= LineByteNo Then LineByteNo = ByteCount
            bytes = En.GetBytes(sTmp)
            sTmp = En.GetString(bytes, 0, LineByteNo)
            ii = ii + 1
        Loop Until ii > MaxLine
        Return Res

ErrorTrap:
        HandleError("アルバム-コメント印字処理")
    End Function
    ''' <summary>
    ''' Builds a new PrintDocument on each click, so only one PrintPage handler is attached. The
    ''' dialog opens preset to the TopPage-EndPage range, and the job is then either previewed or
    ''' printed.
    ''' </summary>
    Private Sub BtnPset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPset.Click
        On Error GoTo ErrorTrap

        Dim pd As New System.Drawing.Printing.PrintDocument
        AddHandler pd.PrintPage, AddressOf pd_PrintPage

        Dim pdlg As New PrintDialog
        pdlg.Document = pd
        With pdlg
            .PrinterSettings.PrintRange = Drawing.Printing.PrintRange.SomePages
            ' MaximumPage doubles as the last page pd_PrintPage will print.
            .PrinterSettings.MaximumPage = Me.EndPage
            .PrinterSettings.MinimumPage = Me.TopPage
            .PrinterSettings.FromPage = Me.TopPage
            .PrinterSettings.ToPage = Me.EndPage
            .AllowPrintToFile = False
            .AllowSelection = True
            .AllowSomePages = True
            .PrinterSettings.Copies = 1
            .ShowHelp = False
            .ShowNetwork = True
        End With
        If pdlg.ShowDialog = DialogResult.OK Then

            ' The preview builds its pages through the same pd_PrintPage handler.
            If Me.CheckP.Checked Then
                Dim dlg As New PrintPreviewDialog
                dlg.Text = "プレビュー作成に時間がかかりますが、しばらくお待ちください..."
                dlg.StartPosition = FormStartPosition.Manual
                dlg.Location = New Point(200, 10)
                dlg.Size = New Size(600, 700)
                ' Mono's PrintDialog leaves its printer controller on the document, which would send
                ' the preview to the printer; with none set, the preview uses its own.
                pd.PrintController = Nothing
                dlg.Document = pd
                Application.DoEvents()
                dlg.ShowDialog()
                dlg.Dispose()
            Else
                pd.Print()
            End If
        End If
        pdlg.Dispose()

        Exit Sub
ErrorTrap:
        HandleError("アルバム-印刷ボタン")
    End Sub

    ''' <summary>
    ''' The launcher form kept in m_FL is the one BtnRet_Click acts on when this form is left.
    ''' </summary>
    Public Sub New(ByVal fr As FormLaunch)
        MyBase.New()
        m_FL = fr
        InitializeComponent()
    End Sub

    Private Sub TBar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBar.ValueChanged
        On Error GoTo ErrorTrap

        ' Only the label follows the trackbar while it moves. Pages load on mouse release or
        ' arrow-key release through PageProc, so values passed during a drag do not each trigger
        ' ten photo loads.
        LabelTrack.Text = TBar.Value.ToString()

        Exit Sub
ErrorTrap:
        HandleError("アルバム-ページ変更")
    End Sub

    Private Sub TBar_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TBar.MouseUp
        PageProc()
    End Sub

    Private Sub TBar_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TBar.KeyUp
        Select Case e.KeyCode
            Case Keys.Left, Keys.Up, Keys.Right, Keys.Down
                PageProc()
        End Select
    End Sub

    ''' <summary>
    ''' Saves every caption box edited on the current page, then loads the page shown by the
    ''' trackbar: page 3 loads photos 21 to 30. The save must come before NowPage changes, or the
    ''' edits would be written under the new page's numbers. The menu panel stays disabled during
    ''' the work and is re-enabled on the error path as well.
    ''' </summary>
    Private Sub PageProc()
        On Error GoTo ErrorTrap

        Cursor.Current = Cursors.WaitCursor
        PanelMenu.Enabled = False

        Dim i As Integer
        Dim CommentPath As String
        Dim Sw As System.IO.StreamWriter

        'コメントの保存
        For i = 0 To 9
            If CtextBoxArray(i).Modified Then
                CommentPath = AlbumPath & "\" & Format(i + 1 + (NowPage - 1) * 10, "000") & "C.txt"
                ' An existing caption file is overwritten, not appended to, in the system default
                ' encoding.
                Sw = New System.IO.StreamWriter(CommentPath, False, System.Text.Encoding.Default)
                Sw.Write(CtextBoxArray(i).Text)
                Sw.Close()
            End If
        Next i

        NowPage = TBar.Value
        For i = NowPage * 10 - 9 To NowPage * 10
            PicView(i)
            CommentView(i)
        Next i

        Cursor.Current = Cursors.Default
        PanelMenu.Enabled = True

        Exit Sub
ErrorTrap:
        Cursor.Current = Cursors.Default
        PanelMenu.Enabled = True
        HandleError("アルバム-ページ変更処理")
    End Sub

    Private Sub BtmMae_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtmMae.Click
        On Error GoTo ErrorTrap

        ' The page moves back only above page 1; BtnUsiro moves forward only below LimitPageNo.
        ' Changing TBar.Value updates the label through ValueChanged.
        If TBar.Value > 1 Then
            TBar.Value -= 1
            PageProc()
        End If

        Exit Sub
ErrorTrap:
        HandleError("アルバム-前ページボタン")
    End Sub

    Private Sub BtnUsiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUsiro.Click
        On Error GoTo ErrorTrap

        If TBar.Value < LimitPageNo Then
            TBar.Value += 1
            PageProc()
        End If

        Exit Sub
ErrorTrap:
        HandleError("アルバム-後ページボタン")
    End Sub

    Private Sub BtnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTop.Click
        ' TBar jumps straight to TopPage, and BtnEnd below to EndPage, and each reloads through
        ' PageProc.
        TBar.Value = TopPage
        PageProc()
    End Sub

    Private Sub BtnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnd.Click
        TBar.Value = EndPage
        PageProc()
    End Sub

    Private Sub BtnExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExp.Click
        On Error GoTo ErrorTrap

        ' Waiting for explorer to go idle and one more second gives its window time to exist
        ' before ExpExe searches for it.
        Dim Prc As System.Diagnostics.Process = System.Diagnostics.Process.Start("explorer.exe", "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}")
        Prc.WaitForInputIdle()
        System.Threading.Thread.Sleep(1000)
        Prc.Close()
        Prc.Dispose()

        If CheckB.Checked Then
            ExpExe()
        End If

        Exit Sub
ErrorTrap:
        HandleError("アルバム-エクスプローラボタン")
    End Sub

    ''' <summary>
    ''' Finds the first top-level window whose class name matches and makes it topmost without
    ''' moving or resizing it. It returns quietly when no such window exists.
    ''' </summary>
    Private Sub ExpExe()
        Dim hWnd As Integer
        On Error GoTo ErrorTrap
        Dim Ret As Integer
        Dim ClassName As String = "cabinetwclass"

        'エクスプローラを最前面に表示する
        If Len(ClassName) <> 0 Then
            hWnd = FindWindow(ClassName, Nothing)
            If hWnd = 0 Then Exit Sub
        End If
        Ret = SetWindowPos(hWnd, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE)

        Exit Sub
ErrorTrap:
        HandleError("アルバム-最前面処理")
    End Sub

    Private Sub BtnTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTemp.Click
        On Error GoTo ErrorTrap

        ' The "/n," argument opens TempPath in a new explorer window.
        Dim Prc As System.Diagnostics.Process = System.Diagnostics.Process.Start("explorer.exe", "/n," & TempPath)
        Prc.WaitForInputIdle()
        System.Threading.Thread.Sleep(1000)
        Prc.Close()
        Prc.Dispose()

        If CheckB.Checked Then
            ExpExe()
        End If

        Exit Sub
ErrorTrap:
        HandleError("アルバム-保管庫ボタン")
    End Sub

    Private Sub BtnTemp_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles BtnTemp.DragDrop
        On Error GoTo ErrorTrap

        Dim DestPath As String
        Dim DestComment As String
        Dim SrcPath As String
        Dim SrcComment As String

        'アルバム以外からのドロップは無視
        If Path.GetFullPath(AlbumPath) <> Path.GetDirectoryName(e.Data.GetData(DataFormats.FileDrop)(0)) Then Exit Sub

        If File.Exists(e.Data.GetData(DataFormats.FileDrop)(0)) Then
            SrcPath = e.Data.GetData(DataFormats.FileDrop)(0)
            ' The destination name joins today's date as yyyyMMdd with the next number from
            ' GetTempNo. The caption moves along under the same name with a .txt extension.
            DestPath = TempPath & "\" & Format(Date.Today, "yyyyMMdd") & "_" & Format(GetTempNo(), "000") & ".jpg"
            ' Val reads digits up to the first other character, so "017P" gives 17 and the caption
            ' path ends in "017C.txt".
            SrcComment = Path.GetDirectoryName(SrcPath) & "\" & Format(Val(Path.GetFileNameWithoutExtension(SrcPath)), "000") & "C.txt"
            DestComment = Path.ChangeExtension(DestPath, ".txt")

            '保管庫へ移動
            File.Move(SrcPath, DestPath)
            If File.Exists(SrcComment) Then
                File.Move(SrcComment, DestComment)
            End If

            ' The photo file is gone by now, so PicView clears its slot.
            PicView(Val(Path.GetFileNameWithoutExtension(SrcPath)))
            CommentView(Val(Path.GetFileNameWithoutExtension(SrcPath)))
        End If

        Exit Sub
ErrorTrap:
        HandleError("アルバム-保管庫ドロップ")
    End Sub

    ''' <summary>
    ''' Returns one more than the largest three-digit suffix among today's .jpg files in TempPath,
    ''' or 1 when there are none: suffixes 001 and 004 give 5.
    ''' </summary>
    Public Function GetTempNo() As Integer
        On Error GoTo ErrorTrap

        Dim FileName As String
        Dim Files() As String = Directory.GetFiles(TempPath, Format(Date.Today, "yyyyMMdd") & "*.jpg")
        Dim MaxNo As Integer = 0

        '本日分の最大番号を取得
        For Each FileName In Files
            If Val(Strings.Right(Path.GetFileNameWithoutExtension(FileName), 3)) > MaxNo Then
                MaxNo = Val(Strings.Right(Path.GetFileNameWithoutExtension(FileName), 3))
            End If
        Next

        Return MaxNo + 1

ErrorTrap:
        HandleError("アルバム-保管庫No取得")
    End Function

    ''' <summary>
    ''' Deletes a dropped .jpg that lies under the application path, along with its caption, then
    ''' redraws the emptied slot and calls GetPicNo. Drops from anywhere else only show an error
    ''' message.
    ''' </summary>
    Private Sub PanelTrush_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PanelTrush.DragDrop
        On Error GoTo ErrorTrap

        Dim AppPath As String = GetAppPath()
        Dim CommentPath As String
        Dim DropPath As String
        Dim DelNo As Integer

        DropPath = e.Data.GetData(DataFormats.FileDrop)(0)
        ' The path is accepted only when it starts with the full application path.
        If Mid(DropPath, 1, Len(AppPath)) <> AppPath Then
            MsgBox("アルバム以外からの画像は許可されません。", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If Path.GetExtension(DropPath) = ".jpg" Then
            DelNo = Val(Path.GetFileNameWithoutExtension(DropPath))
            sFileDelete(Me, DropPath)
            PicView(DelNo)

            ' The caption path is rebuilt from the number in the picture's own folder, so it is
            ' deleted together with its picture.
            CommentPath = Path.GetDirectoryName(DropPath) & "\" & Format(DelNo, "000") & "C.txt"
            If File.Exists(CommentPath) Then
                sFileDelete(Me, CommentPath)
                CommentView(DelNo)
            End If
            GetPicNo()
        End If

        Exit Sub
ErrorTrap:
        HandleError("アルバム-ゴミ箱ドロップ")
    End Sub
End Class
