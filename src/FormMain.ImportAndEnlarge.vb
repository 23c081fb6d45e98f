' Manages the album window's pictures and comments. Dropped JPEG files are copied into the album
' folder as numbered NNNP.jpg files, up to 100. The first activation loads the top page's pictures
' and comment boxes. Hovering a picture slides out its enlarge button, which opens the picture
' viewer. Closing saves box heights and edited comments, removes empty and temporary files, and
' reads the call stack to decide whether the whole application ends. With Option Compare Text, the
' string tests below (".jpg", the app-path prefix) ignore case.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    Private Sub PanelIn_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PanelIn.DragDrop
        On Error GoTo ErrorHandle

        Dim AppPath As String = Tool.GetAppPath()
        Dim CopyPath As String
        Dim strFilePath() As String
        strFilePath = CType(e.Data.GetData(DataFormats.FileDrop), String())

        ' Sorting by full path sets the order in which the files receive album numbers.
        Array.Sort(strFilePath)
        Dim strFile As String

        ' New pictures are numbered after the last existing one, so if EndPicNo is 37 the first
        ' copy becomes 038P.jpg.
        Dim PNo As Integer = EndPicNo + 1

        Dim pform As New ProgressForm

        Dim cnt As Integer
        pform.Title = "画像取り込み中"
        pform.Minimum = 0

        pform.Maximum = strFilePath.Length
        pform.Value = 0
        pform.Show(Me)

        For Each strFile In strFilePath
            ' A dropped file from inside the application folder ends the whole import, not just
            ' that file.
            If Mid(strFile, 1, Len(AppPath)) = AppPath Then Exit For

            If Path.GetExtension(strFile) = ".jpg" Then
                CopyPath = Tool.AlbumPath & "\" & Format(PNo, "000") & "P.jpg"
                ' Nothing is copied past photo 100, so a full album only shows the message.
                If PNo <= 100 Then FileCopy(strFile, CopyPath)
                ' The picture is shown at once only if it falls on the visible page; for example,
                ' page 4 covers 31 to 40.
                Select Case PNo
                    Case NowPage * 10 - 9 To NowPage * 10
                        PicView(PNo)
                End Select
                ' The bar is set before cnt is incremented and only JPEG files count, so it trails
                ' the real position and may stop short of Maximum.
                pform.Value = cnt
                pform.Message = _
                    "おおよそ　" & cnt.ToString & "/" & _
                    strFilePath.Length.ToString & " を処理中..."
                cnt += 1
                ' Reaching 100 happens after the 100th copy, so the album is full and the
                ' remaining files are skipped.
                If PNo >= 100 Then
                    MsgBox("画像数が100枚に達しました。" & vbCrLf & _
                        "一つのアルバムにつき100枚までです。", MsgBoxStyle.Critical)
                    Exit For
                End If
                PNo = PNo + 1
            End If
        Next strFile

        pform.Close()
        ' Runs after both a normal finish and an error, because pictures may have been copied
        ' either way.
        GetPicNo()

        Exit Sub


ErrorHandle:
        ' A failed copy also closes the progress window and counts what was copied.
        If Not pform Is Nothing Then pform.Close()
        Tool.HandleError("アルバム-アルバムへドロップ")
        GetPicNo()

    End Sub


    Private Sub PanelTrush_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PanelTrush.DragEnter

        On Error Resume Next

        ' Only file lists get the Copy effect; with None the panel raises no DragDrop.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub PanelIn_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PanelIn.DragEnter
        On Error Resume Next

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub FormMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        On Error GoTo ErrorHandle

        ' The Static counter limits the loading to the first activation, so returning from other
        ' windows does not reload the page.
        Static fst As Integer = 0
        If fst = 0 Then

            Cursor.Current = Cursors.WaitCursor

            Dim PNo As Integer
            ' Page TopPage holds pictures TopPage*10-9 to TopPage*10, so page 1 is 1 to 10.
            For PNo = TopPage * 10 - 9 To TopPage * 10

                PicView(PNo)
                CommentView(PNo)
                ' Lets the form repaint after each picture during the slow first load.
                Application.DoEvents()

            Next PNo
            Cursor.Current = Cursors.Default
            fst = 1
        End If
        Exit Sub

ErrorHandle:
        Tool.HandleError("アルバム-アクティブ")

    End Sub


    Private Sub CommentView(ByVal TargetNo As Integer)
        On Error GoTo ErrorHandle

        Dim CommentFile As String = Tool.AlbumPath & "\" & Format(TargetNo, "000") & "C.txt"
        ' The last digit of the three-digit number selects the box: 23 gives "023", digit 3, index
        ' 2; 30 gives digit 0, index -1, which becomes box 9.
        Dim textNo As Integer = Val(Microsoft.VisualBasic.Right(Format(TargetNo, "000"), 1)) - 1
        Dim sr As StreamReader

        If textNo = -1 Then textNo = 9
        ' Clearing a box that has no comment file stops text from a previous page staying on
        ' screen.
        If Not File.Exists(CommentFile) Then
            CtextBoxArray(textNo).Clear()
            Exit Sub
        End If
        CtextBoxArray(textNo).Clear()
        ' Uses the same system default encoding that FormMain_Closing writes with.
        sr = New StreamReader(CommentFile, System.Text.Encoding.Default)
        CtextBoxArray(textNo).Text = sr.ReadToEnd()
        sr.Close()

        ' Resetting Modified keeps text loaded from disk from counting as an edit, so closing
        ' saves only what the user changed.
        CtextBoxArray(textNo).Modified = False

        Exit Sub

ErrorHandle:
        Tool.HandleError("アルバム-コメント表示")
    End Sub

    Private Sub BigB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo ErrorHandle
        Dim Num As Integer = -1
        Dim i As Integer

        ' BigArray is searched using PicArray's length, so the two arrays must hold the same
        ' number of entries.
        For i = 0 To PicArray.Length - 1

            If BigArray(i).Equals(sender) Then
                Num = i
                Exit For
            End If

        Next

        If Num > -1 Then
            ' Button index plus page offset gives the picture number; for example, button 2 (index
            ' 1) on page 3 is number 22.
            Tool.SelPic = Tool.AlbumPath & "\" & Tool.PicName((Num + 1) + ((NowPage - 1) * 10))
        Else
            Exit Sub
        End If
        If Not File.Exists(Tool.SelPic) Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        Dim frm As New FormPic
        frm.Show()

        Exit Sub

ErrorHandle:

        Tool.HandleError("アルバム-写真拡大")
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error GoTo ErrorHandle

        ' One cycle: the button moves right 2 pixels per tick until it passes BigX+23 (from 100 it
        ' stops at 124), waits for Timer2, then moves back to BigX, and Timer1 stops.
        If Not BigOpen And BigX(Hi) + 23 >= BigArray(Hi).Left Then
            BigArray(Hi).Left += 2
        ElseIf BigOpen And BigX(Hi) < BigArray(Hi).Left Then
            BigArray(Hi).Left -= 2
        Else
            If BigOpen Then
                Timer1.Enabled = False
                BigOpen = False
            Else
                ' Ticks during the wait land here again, which only re-enables the already running
                ' Timer2.
                Timer2.Enabled = True
            End If
        End If

        Exit Sub

ErrorHandle:

        Tool.HandleError("アルバム-拡大ボタン表示")

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False
        ' Setting BigOpen turns Timer1's next ticks into the return movement.
        BigOpen = True
    End Sub


    Private Sub Pic_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error GoTo errorHandle

        ' Hovers during a running cycle are ignored, so only one button moves at a time.
        If Not BigOpen And Not Timer1.Enabled Then
            Dim Num As Integer = -1
            Dim i As Integer

            ' The timer ticks on the UI thread, so no tick runs before Hi is set below.
            Timer1.Enabled = True
            For i = 0 To PicArray.Length - 1

                If PicArray(i).Equals(sender) Then
                    Num = i
                    Exit For
                End If

            Next
            Hi = Num

        End If
        Exit Sub

errorHandle:
        Tool.HandleError("アルバム-画像ホバー")
    End Sub
    Private Sub BtnTemp_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles BtnTemp.DragEnter
        e.Effect = DragDropEffects.Copy Or DragDropEffects.Move Or DragDropEffects.Scroll
    End Sub

    Private Sub FormMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        On Error GoTo ErrorHandle

        Dim stc As System.Diagnostics.StackTrace '宣言
        Dim sf As System.Diagnostics.StackFrame '宣言

        Dim i As Integer
        Dim ln As Integer
        ' Each comment box's height is stored under the "Spliter" section so the layout can be
        ' restored.
        For i = 0 To 9
            ln = WritePrivateProfileString("Spliter", _
        "PNo" & CStr(i), CStr(i), iniFileName)
            ln = WritePrivateProfileString("Spliter", _
        "Ypos" & CStr(i), CStr(CtextBoxArray(i).Height), iniFileName)
        Next
        For i = 0 To 9
            If CtextBoxArray(i).Modified Then
                ' Box i maps to picture i+1+(NowPage-1)*10, the inverse of CommentView's mapping,
                ' so edits go back to the file they came from.
                Dim CP As String = Tool.AlbumPath & "\" & Format(i + 1 + ((NowPage - 1) * 10), "000") & "C.txt"
                Dim FS As System.IO.StreamWriter = New StreamWriter(CP, False, System.Text.Encoding.Default)
                FS.Write(CtextBoxArray(i).Text)
                FS.Close()
            End If
        Next

        ' Deleting zero-length files means emptying a comment box removes its file after it is
        ' saved.
        For i = 1 To 100
            If File.Exists(Tool.AlbumPath & "\" & Format(i, "000") & "C.txt") Then
                Dim minfo As New FileInfo(Tool.AlbumPath & "\" & Format(i, "000") & "C.txt")
                If minfo.Length = 0 Then File.Delete(Tool.AlbumPath & "\" & Format(i, "000") & "C.txt")
            End If
        Next

        Dim tmppicfile As String = Tool.AlbumPath & "\" & "temppic.jpg"
        Dim tmptxtfile As String = Tool.AlbumPath & "\" & "temptxt.txt"

        If File.Exists(tmppicfile) Then
            File.Delete(tmppicfile)
        End If
        If File.Exists(tmptxtfile) Then
            File.Delete(tmptxtfile)
        End If

        stc = New System.Diagnostics.StackTrace(True) 'すべての呼び出し元のスタック情報を取得
        ' The method names up the call stack decide whether closing this form also ends the
        ' application: a close from the window comes from the message loop's dispatch and ends it,
        ' Close() from code (戻る) comes through SendMessage and does not. Windows shows this at
        ' frame 7; Mono has WndProc there and the dispatch or SendMessage at frame 9.
        sf = stc.GetFrame(7)

        Select Case sf.GetMethod.Name
            Case "DispatchMessageW"
                Application.Exit()
            Case "SendMessage"
                Exit Sub
            Case "WndProc"
                If stc.GetFrame(9).GetMethod.Name = "DispatchMessage" Then Application.Exit()
            Case "CallWindowProc"
                ' The frame count is checked first because frame 14 exists only in deep enough
                ' stacks.
                If stc.FrameCount > 14 Then
                    sf = stc.GetFrame(14)
                    If sf.GetMethod.Name = "WmSysCommand" Then
                        Application.Exit()
                    ElseIf sf.GetMethod.Name = "WndProc" Then
                        Application.Exit()
                    End If
                End If
            ' MDI and dialog closes, like any name not listed, leave the application running.
            Case "DefMDIChildProc"
                Exit Sub
            Case "DefFrameProc"
                Exit Sub
            Case "ShowDialog"
                Exit Sub
        End Select

        Exit Sub
ErrorHandle:

        Tool.HandleError("アルバム-クローズ")
    End Sub


    Private Sub BtnSlide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSlide.Click

        On Error GoTo ErrorHandle
        Dim Exe As String = Tool.AlbumPath & "\" & "SViewer.exe"

        ' The slide-show program is copied into the album folder, with autorun.inf if present, so
        ' the folder carries its own viewer.
        If Not File.Exists(Exe) Then
            If File.Exists(Tool.GetAppPath() & "\Sviewer.exe") Then
                System.IO.File.Copy(Tool.GetAppPath() & "\Sviewer.exe", Exe, True)
                If File.Exists(Tool.GetAppPath() & "\autorun.inf") Then
                    System.IO.File.Copy(Tool.GetAppPath() & "\autorun.inf", Tool.AlbumPath & "\autorun.inf", True)
                End If
            Else
                ' The Cancel button changes nothing; either answer ends the click.
                MsgBox("ｽﾗｲﾄﾞｼｮｰ(SViewer.exe)が見つかりませんでした。", MsgBoxStyle.OKCancel Or MsgBoxStyle.Exclamation, "ｲﾝｽﾄｰﾙｴﾗｰ")
                Exit Sub
            End If
        End If

        ' Quoting the path keeps album folders with spaces working.
        Shell("""" & Exe & """", AppWinStyle.NormalFocus)

        Exit Sub
ErrorHandle:
        Tool.HandleError("アルバム-スライドショー")
    End Sub

End Class
