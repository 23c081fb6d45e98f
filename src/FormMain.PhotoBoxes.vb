' Runs the album window's grid of ten photo slots. Each slot's photo and comment are files in the
' album folder, named by a three-digit number (slot index + 1 + (NowPage - 1) * 10) followed by
' P.jpg or C.txt. Load wires the slot controls and restores the comment box heights from the ini
' file. Drag and drop then moves, copies or swaps those files and redraws the slots. GetPicNo
' rescans the folder after a change to reset PicName, the first and last photo numbers and their
' pages. Option Compare Text makes the string equality tests below, on paths and extensions,
' ignore case.
Option Compare Text
Imports System.xml.XPath
Imports System.io
Imports System.Drawing.Printing
Imports System.Text
Imports Printing = System.Drawing.Printing
Imports System.Runtime.InteropServices 'DLL（GetprivateProfileIntで必要）

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrHand
        ' PicName is indexed directly by photo number, from 0 to LimitPageNo * 10, and GetPicNo
        ' clears that whole range before refilling it.
        ReDim PicName(LimitPageNo * 10)
        Me.Text = "S-Album [" & AlbumPath & "]"

        'ツールチップ
        ToolTip1.SetToolTip(BtnTemp, "ﾄﾞﾗｯｸﾞ&ﾄﾞﾛｯﾌﾟで画像を保管します。" & vbNewLine & _
                                    "クリックで保管庫を開きます。" & vbNewLine & _
                                    "※アルバム内の画像のみ保管可能です。")
        ToolTip1.SetToolTip(BtnExp, "エクスプローラ（ﾏｲ ｺﾝﾋﾟｭｰﾀ）を開きます。" & vbNewLine & _
                                    "ここから画像を選択してください。")
        ToolTip1.SetToolTip(PanelTrush, "ﾄﾞﾗｯｸﾞ&ﾄﾞﾛｯﾌﾟで画像を" & vbNewLine & _
                                        "ゴミ箱へ移動します。")
        ToolTip1.SetToolTip(PanelIn, "ﾄﾞﾗｯｸﾞ&ﾄﾞﾛｯﾌﾟで画像を最後尾から" & vbNewLine & _
                                        "アルバムに貼り付けます。" & vbNewLine & _
                                        "※アルバム内からの画像は許可されません。")
        ToolTip1.SetToolTip(BtnPset, "A4用紙縦に合わせてあります。" & vbNewLine & _
                                        "他の用紙へはプリンターで拡大縮小してください。" & vbNewLine & _
                                        "コメントの印字は10行までです。")
        ToolTip1.SetToolTip(CheckP, "印刷プレビューの作成にはかなりの時間が必要です。" & vbNewLine & _
                                       "ご了承ください。")

        Dim mPath As String
        Dim cPath As String
        Dim ctrl As Control
        ' These are the staging files used by the swap branch of Pic_DragDrop, so a copy left over
        ' from an interrupted swap is removed at start-up.
        mPath = AlbumPath & "\temppic.jpg"
        cPath = AlbumPath & "\temptxt.txt"
        If File.Exists(mPath) Then
            File.Delete(mPath)
        End If
        If File.Exists(cPath) Then
            File.Delete(cPath)
        End If

        ' The track bar's values stand for page numbers, so its maximum is the last page.
        TBar.Maximum = LimitPageNo

        ' Every loop below runs from 0 to 9, so each array needs at least ten entries, and the
        ' same index must mean the same slot in all four arrays.
        CtextBoxArray = GetControlArrayByName(Me, "TextComment")
        EtextBoxArray = GetControlArrayByName(Me, "TextExif")
        PicArray = GetControlArrayByName(Me, "Pic")
        BigArray = GetControlArrayByName(Me, "BigB")

        'コントロール配列にイベントを追加
        For Each ctrl In BigArray
            AddHandler ctrl.Click, AddressOf BigB_Click
        Next

        Dim ctrlA As Windows.Forms.TextBox
        For Each ctrlA In CtextBoxArray
            AddHandler ctrlA.LostFocus, AddressOf TextComment_LostFocus
        Next
        ' Loop through the control array, setting properties for each control.
        Dim c As Integer
        ' Every photo box acts both as a drag source (MouseDown) and as a drop target (DragEnter,
        ' DragDrop).
        For c = 0 To 9
            PicArray(c).AllowDrop = True
            AddHandler PicArray(c).MouseDown, AddressOf Pic_MouseDown
            AddHandler PicArray(c).QueryContinueDrag, AddressOf Pic_QueryContinueDrag
            AddHandler PicArray(c).DragEnter, AddressOf Pic_DragEnter
            AddHandler PicArray(c).DragDrop, AddressOf Pic_DragDrop
            AddHandler PicArray(c).MouseHover, AddressOf Pic_MouseHover
        Next
        For c = 0 To 9
            CtextBoxArray(c).Text = ""
            EtextBoxArray(c).Text = ""
            Application.DoEvents()
        Next

        '_____各項目の大きさの設定用のiniファイルがあれば読み込みを行う
        iniFileName = GetAppPath() & "\salbum.ini"

        'レジストリ
        Dim iniPNo As Integer
        Dim yPos As Integer
        Dim rNo As Integer  'レジストリの戻り値
        ' When the ini file exists, each comment box takes its saved height. A missing Ypos key
        ' yields the default 0. Otherwise the current designer heights are written out, so the
        ' next load finds them.
        If System.IO.File.Exists(iniFileName) Then 'ファイル(iniFileName)が存在するとき
            For c = 0 To 9
                iniPNo = GetPrivateProfileInt("Spliter", "PNo" & CStr(c), 0, iniFileName)

                yPos = GetPrivateProfileInt("Spliter", "Ypos" & CStr(c), 0, iniFileName)
                CtextBoxArray(c).Height = yPos

            Next
        Else
            For c = 0 To 9
                rNo = WritePrivateProfileString("Spliter", "PNo" & CStr(c), CStr(c), iniFileName)
                rNo = WritePrivateProfileString("Spliter", "Ypos" & CStr(c), CStr(CtextBoxArray(c).Height), iniFileName)
            Next
        End If

        ' GetPicNo must run before TopPage is read on the next lines, because it is what computes
        ' TopPage.
        GetPicNo()

        TBar.Value = TopPage
        NowPage = TopPage
        LabelTrack.Text = CStr(TopPage)

        Dim btn As Button
        Dim circlePath As System.Drawing.Drawing2D.GraphicsPath
        ' Each button grows by 10 pixels and is clipped to a circle 21 pixels across, inset 7
        ' pixels. BigX keeps each button's left edge.
        For c = 0 To 9
            btn = BigArray(c)
            'btnの大きさを広げる
            btn.SetBounds(btn.Left, btn.Top, btn.Width + 10, btn.Height + 10)

            circlePath = New System.Drawing.Drawing2D.GraphicsPath
            '円の座標を指定（四角の座標を指定→その中に入る円を描画）
            circlePath.AddEllipse(New Rectangle(7, 7, 21, 21))

            '描画する図形の領域を指定
            btn.Region = New Region(circlePath)
            '描画先のX位置取得
            BigX(c) = btn.Left
            btn = Nothing

        Next

        Exit Sub

ErrHand:
        HandleError("アルバム-ロード")
    End Sub

    ''' <summary>
    ''' Saves one comment box to its file when focus leaves it, and only if its text changed since
    ''' the last save.
    ''' </summary>
    Private Sub TextComment_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error GoTo ErrHand
        Dim c As Integer
        Dim cNo As Integer = -1

        ' Finds the index of the box that raised the event. If none matches, cNo stays -1, and the
        ' indexing below raises an error that goes to HandleError.
        For c = 0 To CtextBoxArray.Length - 1
            If CtextBoxArray(c).Equals(sender) Then
                cNo = c
                Exit For
            End If
        Next

        Dim sw3 As StreamWriter
        Dim tFile3 As String

        If CtextBoxArray(cNo).Modified Then

            ' For example, index 2 on page 3 gives 2 + 1 + 20 = 23, which writes 023C.txt. Because
            ' the loop exits on the match, c equals cNo here.
            tFile3 = AlbumPath & "\" & Format(cNo + 1 + (NowPage - 1) * 10, "000") & "C.txt"
            sw3 = New StreamWriter(tFile3, False, System.Text.Encoding.Default)
            sw3.Write(CtextBoxArray(c).Text)
            sw3.Close()
            ' Clearing Modified stops a later focus loss from rewriting unchanged text.
            CtextBoxArray(cNo).Modified = False
        End If
        Exit Sub

ErrHand:
        HandleError("アルバム-コメント変更")

    End Sub
    ''' <summary>
    ''' Writes every edited comment to disk before the drag starts. A drop can move, copy or delete
    ''' comment files, so unsaved text must already be in the file that belongs to it.
    ''' </summary>
    Private Sub Pic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error GoTo ErrHand
        Dim j As Integer
        For j = 0 To 9
            If CtextBoxArray(j).Modified Then
                Dim sw3 As StreamWriter
                Dim tFile3 As String

                tFile3 = AlbumPath & "\" & Format(j + 1 + (NowPage - 1) * 10, "000") & "C.txt"
                sw3 = New StreamWriter(tFile3, False, System.Text.Encoding.Default)
                sw3.Write(CtextBoxArray(j).Text)
                sw3.Close()
                CtextBoxArray(j).Modified = False
            End If
        Next j

        Dim c As Integer
        Dim cNo As Integer = -1
        For c = 0 To PicArray.Length - 1
            If PicArray(c).Equals(sender) Then
                cNo = c
                Exit For
            End If
        Next

        ' Only the left button starts a drag. It offers the slot's photo path as a FileDrop list,
        ' so the same data can be dropped on other slots or outside the program.
        If e.Button = MouseButtons.Left Then
            Dim customData(0) As String
            customData(0) = AlbumPath & "\" & Format(cNo + 1 + (NowPage - 1) * 10, "000") & "P.jpg"
            Dim dataObj As New DataObject(DataFormats.FileDrop, customData)

            ' DoDragDrop does not return until the drag ends, so any drop on a slot of this form
            ' is handled before this line completes.
            PicArray(cNo).DoDragDrop(dataObj, DragDropEffects.All)

        End If
        Exit Sub

ErrHand:
        HandleError("アルバム-画像ドロップ")
    End Sub
    Private Sub Pic_QueryContinueDrag(ByVal sender As Object, ByVal e As QueryContinueDragEventArgs)
        ' Bit 2 of KeyState is the right mouse button, so pressing it during a drag cancels the
        ' drag.
        If (e.KeyState And 2) = 2 Then
            e.Action = DragAction.Cancel
        End If
    End Sub
    Private Sub Pic_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        On Error GoTo ErrHand
        Dim c As Integer
        Dim cNo As Integer = -1

        For c = 0 To PicArray.Length - 1
            If PicArray(c).Equals(sender) Then
                cNo = c
                Exit For
            End If
        Next
        ' Any file-list drag is accepted as a copy. The file type is checked only in Pic_DragDrop.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then

            e.Effect = DragDropEffects.Copy

        Else

            e.Effect = DragDropEffects.None

        End If
        Exit Sub

ErrHand:
        HandleError("アルバム-写真ドラッグ開始")
    End Sub
    ''' <summary>
    ''' Puts a dropped file into the target slot. The branch depends on two flags: aPic (the source
    ''' is already in the album folder) and tPic (the target slot already has a photo).
    ''' </summary>
    Private Sub Pic_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        On Error GoTo ErrHand
        Dim f As String
        Dim tFile As String

        Dim c As Integer
        Dim cNo As Integer = -1

        For c = 0 To PicArray.Length - 1
            If PicArray(c).Equals(sender) Then
                cNo = c
                Exit For
            End If
        Next
        Dim filepath As Object
        filepath = e.Data.GetData(DataFormats.FileDrop)
        ' Only the first of several dropped files is used.
        f = filepath(0)

        'ドロップされたのが画像ファイルでなければ処理中止

        tFile = AlbumPath & "\" & Format(cNo + 1 + (NowPage - 1) * 10, "000") & "P.jpg"
        ' The source's comment path takes the leading number of the source name. 012P.jpg gives
        ' Val 12 and 012C.txt, while a name without a leading number gives 000C.txt.
        Dim tFileComment As String = Path.GetDirectoryName(f) & "\" & Format(Val(Path.GetFileNameWithoutExtension(f)), "000") & "C.txt"
        Dim p3File As String = AlbumPath & "\" & Format(cNo + 1 + (NowPage - 1) * 10, "000") & "C.txt"
        'Fがすでに写真となっているのでややこしい

        Dim aPic As Boolean = False '移動した写真はアルバムの中か
        Dim tPic As Boolean = False 'ドロップされた場所に写真があるか
        ' Dropping a photo back onto its own slot changes nothing.
        If f = tFile Then '同じものをドラッグドロップは無効とする
            Exit Sub
        Else
            If Path.GetFullPath(AlbumPath) = Path.GetDirectoryName(f) Then
                aPic = True
            End If
        End If
        tPic = File.Exists(tFile)
        ' c is reused as a found flag: the drop is ignored unless the source extension, dot
        ' included, is listed in PicType.
        c = 0
        For Each ext As String In PicType
            If ext = Path.GetExtension(f) Then
                c = 1
                Exit For
            End If
        Next
        If c = 0 Then
            Exit Sub
        End If


        'もし、置き換え場所に写真が無い場合
        If aPic = False And tPic = False Then
            If Path.GetDirectoryName(f) = Path.GetFullPath(TempPath) Then
                tFileComment = Path.ChangeExtension(f, ".txt")
                File.Move(f, tFile)
                If File.Exists(tFileComment) Then
                    File.Move(tFileComment, p3File)
                End If
            Else
                FileCopy(f, tFile)
            End If
            '置き換え場所に写真がある場合
        Else
            ' Occupied target, source outside the album. A photo from the store trades places with
            ' the slot: the old photo and comment go into the store under new names, and the
            ' stored ones move in.
            If aPic = False And tPic = True Then
                'このときは移動してきたのとおきかえ場所が上書き
                If Path.GetDirectoryName(f) = Path.GetFullPath(TempPath) Then
                    Dim t1File As String
                    Dim t2File As String

                    tFileComment = Path.ChangeExtension(f, ".txt")

                    ' The stored name is the current date as yyyyMMdd, an underscore and GetTempNo
                    ' padded to three digits. The comment keeps the same name with a .txt
                    ' extension.
                    t1File = TempPath & "\" & Format(Date.Today, "yyyyMMdd") & "_" & Format(GetTempNo(), "000") & ".jpg"
                    t2File = Path.ChangeExtension(t1File, ".txt")
                    File.Move(tFile, t1File)
                    If File.Exists(p3File) Then
                        File.Move(p3File, t2File)
                    End If
                    File.Move(f, tFile)
                    If File.Exists(tFileComment) Then
                        File.Move(tFileComment, p3File)
                    End If
                Else
                    ' For other outside sources, the slot's current photo and comment are removed
                    ' through sFileDelete before the copy. A comment is copied only if the source
                    ' folder holds one under the source's number.
                    If File.Exists(p3File) Then
                        sFileDelete(Me, p3File)

                    End If
                    If File.Exists(tFile) Then

                        sFileDelete(Me, tFile)

                    End If
                    '書き換え場所の写真は削除してから上書き
                    File.Copy(f, tFile, True)
                    If File.Exists(tFileComment) Then
                        File.Copy(tFileComment, p3File, True)
                    End If
                End If
            Else
                ' Album photo dropped on an empty slot: the photo and its comment are moved, which
                ' renumbers them. The existence checks keep either move from overwriting a file.
                If aPic = True And tPic = False Then
                    If File.Exists(tFile) = False And File.Exists(f) Then
                        File.Move(f, tFile)
                    End If
                    If File.Exists(p3File) = False And File.Exists(tFileComment) Then
                        File.Move(tFileComment, p3File)
                    End If
                Else
                    ' Album photo dropped on another album photo: the target is first saved to the
                    ' staging files, then the source is copied over the target, then the staged
                    ' copy is copied over the source. Doing it in any other order would lose one
                    ' of the two.
                    If aPic = True And tPic = True Then
                        'このときは2つの写真を入れ替える
                        Dim rep1 As String = AlbumPath & "\temppic.jpg"
                        Dim rep3 As String = AlbumPath & "\temptxt.txt"
                        If File.Exists(rep1) Then
                            File.Delete(rep1)
                        End If
                        If File.Exists(rep3) Then
                            File.Delete(rep3)
                        End If
                        If File.Exists(tFile) Then
                            File.Copy(tFile, rep1, True)
                        End If
                        If File.Exists(p3File) Then
                            File.Copy(p3File, rep3, True)
                        End If

                        If File.Exists(f) Then
                            File.Copy(f, tFile, True)
                        End If
                        ' A side without a comment leaves none on the other side either.
                        If File.Exists(tFileComment) Then
                            File.Copy(tFileComment, p3File, True)
                        ElseIf File.Exists(p3File) Then
                            File.Delete(p3File)
                        End If

                        If File.Exists(rep1) Then
                            File.Copy(rep1, f, True)
                        End If
                        If File.Exists(rep3) Then
                            File.Copy(rep3, tFileComment, True)
                        ElseIf File.Exists(tFileComment) Then
                            File.Delete(tFileComment)
                        End If
                    End If
                End If
            End If
        End If

        ' The target slot is redrawn. Its comment box is refreshed when a comment file now exists
        ' there, or when it showed the comment of a photo that was there before.
        PicView(Val(Path.GetFileNameWithoutExtension(tFile)))
        If File.Exists(p3File) Or tPic Then
            CommentView(Val(Path.GetFileNameWithoutExtension(tFile)))
        End If

        ' An album source changed its own slot too, so that slot is redrawn from the number in its
        ' file name.
        If aPic Then
            PicView(Val(Path.GetFileNameWithoutExtension(f)))
            CommentView(Val(Path.GetFileNameWithoutExtension(f)))
        End If
        ' Rescans the folder so the page range and PicName match the files after the move.
        GetPicNo()

        Exit Sub

ErrHand:
        HandleError("アルバム-写真ドロップ")
    End Sub


    ''' <summary>
    ''' Rebuilds PicName from the album folder and derives the first and last photo numbers and
    ''' their pages.
    ''' </summary>
    Private Sub GetPicNo()

        On Error GoTo ErrHand

        Dim f As String
        Dim c As Integer
        Dim ext As String

        Dim tPageNo As Integer = 0
        Dim tTopNo As Integer = 1000

        For c = 0 To LimitPageNo * 10
            PicName(c) = ""
        Next
        ' A file counts as a photo when its extension is in PicType, its first three characters
        ' read as 1 to 100 and its fourth character is P. For example, 023P.jpg fills PicName(23).
        For Each f In Directory.GetFiles(AlbumPath)
            For Each ext In PicType
                If Path.GetExtension(Path.GetFileName(f)).ToLower = ext Then
                    If Val(Mid(Path.GetFileName(f), 1, 3)) > 0 And Val(Mid(Path.GetFileName(f), 1, 3)) < 101 And Mid(Path.GetFileName(f), 4, 1) = "P" Then

                        If Val(Path.GetFileName(f)) > tPageNo Then
                            tPageNo = Val(Path.GetFileName(f))
                        End If

                        If Val(Path.GetFileName(f)) < tTopNo Then
                            tTopNo = Val(Path.GetFileName(f))
                        End If

                        PicName(Val(Path.GetFileName(f))) = Path.GetFileName(f)

                    End If
                End If
            Next
        Next
        TopPicNo = tTopNo
        EndPicNo = tPageNo
        ' 1000 is the 'nothing found' start value, so an album with no photos gets TopPicNo 0,
        ' which falls under Is < 10 below and gives page 1.
        If TopPicNo = 1000 Then
            TopPicNo = 0
        End If

        'TopPageの計算
        Select Case TopPicNo
            ' Photo number to page. For example, 25 gives (25 - 1) \ 10 + 1 = 3, and 20 gives 2.
            Case Is < 10
                TopPage = 1
            ' For a number equal to LimitPageNo * 10, this case gives the same page as the general
            ' formula: (L * 10 - 1) \ 10 + 1 = L.
            Case LimitPageNo * 10
                TopPage = LimitPageNo
            Case Else
                TopPage = (TopPicNo - 1) \ 10 + 1
        End Select

        '最終ページの計算
        Select Case EndPicNo
            Case Is < 10
                EndPage = 1
            Case LimitPageNo * 10
                EndPage = LimitPageNo
            Case Else
                ' EndPicNo 0 (no photos) gives EndPage 1, and 31 gives (31 - 1) \ 10 + 1 = 4.
                EndPage = (EndPicNo - 1) \ 10 + 1
        End Select

        Exit Sub

ErrHand:
        HandleError("アルバム-写真番号取得")
    End Sub

    ''' <summary>
    ''' Multiplies the value BCT gives for type code T by the item count C, and passes the product
    ''' to ValueInString as d. Only the two text cases (2 and 7) use d.
    ''' </summary>
    Friend Sub GetByteAndValue(ByVal E As Endian, ByVal B() As Byte, ByVal T As Integer, ByVal C As Integer, ByRef rV As String)

        On Error GoTo ErrHand

        Dim Byte_Count As Integer = BCT(T)
        Byte_Count = Byte_Count * C
        ValueInString(E, B, Byte_Count, T, C, rV)


        Exit Sub
ErrHand:
        HandleError("アルバム-byte処理")
    End Sub


    ''' <summary>
    ''' Formats C values of type code T read from rB into rV. Numeric values are appended one at a
    ''' time, each after a space, so numeric output starts with a space. An unlisted T leaves rV
    ''' empty.
    ''' </summary>
    Private Sub ValueInString(ByVal E As Endian, ByRef rB() As Byte, ByVal d As Integer, ByVal T As Integer, ByVal C As Integer, ByRef rV As String)
        On Error GoTo ErrHand

        rV = ""

        'int
        Dim i As Integer

        'Byte
        Dim i1 As Short

        '2Byte
        Dim i2 As Integer

        '4Byte
        Dim i3 As Long

        'Fraction用
        Dim _Top As Long
        Dim _Bottom As Long
        Dim frs1 As String

        'String
        Dim frs2 As String

        '今回追加
        Dim s_i3 As Integer
        Dim _s_Top As Integer
        Dim _s_Bottom As Integer

        Select Case T
            Case 1 'unsinged Byte
                ' Unsigned bytes stop after index 31, so at most 32 values are shown.
                For i = 0 To C - 1
                    i1 = ConvUInt8(rB, i * 1, E)
                    rV = rV & " " & i1.ToString("0")
                    If i > 30 Then
                        Exit For
                    End If
                Next
            Case 2 'Ascii string
                rV = ConvAscii(rB, 0, d - 1)
            Case 3 'unsigned short
                For i = 0 To C - 1
                    i2 = ConvUInt16(rB, i * 2, E)
                    rV = rV & " " & i2.ToString("0")
                Next
            Case 4 'unsigned long
                For i = 0 To C - 1
                    i3 = ConvUInt32(rB, i * 4, E)
                    rV = rV & " " & i3.ToString("0")
                Next
            Case 5 'unsigned Fraction
                ' Each fraction takes 8 bytes: a 4-byte numerator, then a 4-byte denominator. A
                ' proper fraction is also shown as 1/n with integer division, so 10 and 2500 give
                ' 10/2500(1/250).
                For i = 0 To C - 1
                    _Top = ConvUInt32(rB, i * 8, E)
                    _Bottom = ConvUInt32(rB, (i * 8) + 4, E)
                    frs1 = ""
                    If _Top > 0 AndAlso _Top < _Bottom Then
                        frs1 = "1/" & (_Bottom \ _Top).ToString("0")
                    Else
                        ' Here / works in floating point, so a zero denominator yields an Infinity
                        ' or NaN text instead of an error.
                        frs1 = (_Top / _Bottom).ToString
                    End If
                    rV = rV & " " & _Top.ToString("0") & "/" & _Bottom.ToString("0") & "(" & frs1 & ")"
                Next
            Case 7 'Byte
                '7のときのデータ数は何かおかしい
                If d > 30 Then
                    d = 30
                End If
                rV = ConvAscii(rB, 0, d)

            Case 8 'signed short
                For i = 0 To C - 1
                    i2 = ConvInt16(rB, i * 2, E)
                    rV = rV & " " & i2.ToString("0")
                Next
            Case 9 'signed long
                For i = 0 To C - 1
                    s_i3 = ConvInt32(rB, i * 4, E)
                    rV = rV & " " & s_i3.ToString("0")
                Next
            Case 10 'signed fraction
                ' Signed fractions follow the same 8-byte layout and the same 1/n rule as type 5.
                For i = 0 To C - 1
                    _s_Top = ConvInt32(rB, (i * 8), E)
                    _s_Bottom = ConvInt32(rB, (i * 8) + 4, E)
                    frs2 = ""
                    If _s_Top > 0 AndAlso _s_Top < _s_Bottom Then
                        frs2 = "1/" & (_s_Bottom \ _s_Top).ToString("0")
                    Else
                        frs2 = (_s_Top / _s_Bottom).ToString
                    End If
                    rV = rV & " " & _s_Top.ToString("0") & "/" & _s_Bottom.ToString("0") & "(" & frs2 & ")"
                Next
            Case Else

        End Select

        Exit Sub
ErrHand:
        HandleError("アルバム-文字列変換処理")
    End Sub

    ''' <summary>
    ''' Returns a byte as two uppercase hex digits, so 10 becomes 0A.
    ''' </summary>
    Private Function pHex(ByVal b As Byte) As String
        On Error GoTo ErrHand

        pHex = Hex(b)
        If pHex.Length = 1 Then
            pHex = "0" & pHex
        End If

        Exit Function
ErrHand:
        HandleError("アルバム-Hex処理")
    End Function


    ''' <summary>
    ''' Closes the form, then ends the application. Errors from either call are skipped by Resume
    ''' Next.
    ''' </summary>
    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        On Error Resume Next

        Me.Close()
        Application.Exit()

    End Sub


End Class
