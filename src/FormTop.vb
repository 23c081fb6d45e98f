' Shows the picture store as a two-level tree of category folders and album folders under the
' application's Picture folder, labelled with sizes and JPEG counts, and lets the user pick,
' register or delete entries. Load creates the Picture and Temp folders, sets the shared PicPath
' and TempPath, then fills the tree through SetFolderName. Selecting a node strips the bracketed
' labels with CommentCut and stores AlbumPath, CategoryPath and AlbumName for use elsewhere.
' Deleting, and returning from the category or album dialogs, rebuild the tree from disk.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Drawing.Color
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Security

Public Class FormTop

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ' 起動フォーム
    Private m_FL As FormLaunch

    Private Sub FormTop_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any runtime error jumps to HandleError with a label naming this screen and the action
        ' that failed.
        On Error GoTo ErrorHandler

        ' バージョンの取得
        Dim asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim sversion As String = asm.GetName.Version.ToString

        ' 表示
        LabelVer.Text = "Ver " & sversion

        ' 写真のパスのセットとフォルダの作成
        PicPath = GetAppPath()
        ' PicPath first holds the application folder so the check and MkDir target its Picture
        ' subfolder; it is then reassigned to the Picture folder itself, which everything below
        ' builds on.
        If Directory.Exists(PicPath & "\Picture") = True Then
            ' 存在する場合の処理
        Else
            MkDir(PicPath & "\Picture")
        End If
        PicPath = GetAppPath() & "\Picture"
        If Directory.Exists(GetAppPath() & "\Temp") Then
            ' 存在する場合の処理
        Else
            MkDir(GetAppPath() & "\Temp")
        End If
        TempPath = GetAppPath() & "\Temp"

        ' Runs last because it reads PicPath.
        SetFolderName()

        Exit Sub
ErrorHandler:   ' エラー発生時の飛び先
        HandleError("トップ-ロード")
    End Sub

    Private Sub BtnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnd.Click
        Application.Exit()
    End Sub

    Private Sub SetFolderName()

        ' フォルダ/ファイルの初期表示
        Dim FilSName() As String
        Dim FlsName() As String
        Dim TmpName As String
        Dim FileSystemObject As Object
        Dim folder As Object
        Dim Cnt As Integer = 0

        On Error GoTo ErrorHandler

        ' The late-bound FileSystemObject supplies folder.size, the byte total of a folder and its
        ' contents, which the Directory class does not give.
        FileSystemObject = CreateObject("Scripting.FileSystemObject")
        FilSName = Directory.GetDirectories(PicPath)
        For Each sPath In FilSName
            TmpName = System.IO.Path.GetFileName(sPath)
            folder = FileSystemObject.Getfolder(sPath)
            ' Sizes are divided by 1,000,000 and shown to one decimal, e.g. 2,345,678 bytes gives
            ' "Trip [2.3 MBytes]"; CommentCut later removes this bracketed part.
            TView.Nodes.Add(TmpName & " [" & Format(folder.size / 1000000, "0.0") & " MBytes]")
            FlsName = Directory.GetDirectories(PicPath & "\" & TmpName)
            For Each tPath In FlsName
                folder = FileSystemObject.Getfolder(tPath)
                ' TmpName is reused to hold the JPEG count as text; only files directly inside the
                ' album folder are counted.
                TmpName = Directory.GetFiles(tPath, "*.jpg").Length
                ' Cnt is the index of the category node just added, which matches because each
                ' caller starts from an empty tree.
                TView.Nodes(Cnt).Nodes.Add(System.IO.Path.GetFileName(tPath) & " [ " & TmpName & " 枚 / " & Format(folder.size / 1000000, "0.0") & " MBytes]")
            Next
            Cnt += 1
        Next

        System.Reflection.MethodBase.GetCurrentMethod()

        Exit Sub
ErrorHandler:   ' エラー発生時の飛び先
        HandleError("トップ-ツリー表示")
    End Sub

    Private Sub BtnCReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCReg.Click

        On Error GoTo ErrorHandler

        Dim fc As FormCategory

        fc = New FormCategory
        fc.ShowDialog(Me)
        fc.Dispose()
        ' Calling the Activated handler directly rebuilds the tree only if the dialog set CateOKF
        ' or AlbumOKF.
        FormTop_Activated(Me, EventArgs.Empty)

        Exit Sub
ErrorHandler:   ' エラー発生時の飛び先
        HandleError("トップ-カテゴリーボタン")
    End Sub

    Private Sub BtnAReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAReg.Click

        On Error GoTo ErrorHandler

        Dim fr As FormAlbum

        fr = New FormAlbum
        fr.ShowDialog(Me)
        fr.Dispose()
        FormTop_Activated(Me, EventArgs.Empty)

        Exit Sub
ErrorHandler:   ' エラー発生時の飛び先
        HandleError("トップ-アルバムボタン")
    End Sub

    Private Sub TView_AfterSelect(ByVal sender As Object, ByVal e As Windows.Forms.TreeViewEventArgs) Handles TView.AfterSelect
        On Error GoTo ErrorHandler

        ' FullPath joins node texts with the tree separator, by default a backslash, e.g. "Trip
        ' [2.3 MBytes]\Day1 [ 5 枚 / 1.2 MBytes]".
        Label2.Text = e.Node.FullPath
        ' アルバムボタンEnableチェック
        If e.Node.FullPath.Length Then
            BtnAReg.Enabled = True
        End If

        ' ツリーの場所が子の場合
        If InStr(e.Node.FullPath, "\") Then
            BtnOK.Enabled = True
            BtnCReg.Enabled = False
        Else
            BtnOK.Enabled = False
            BtnCReg.Enabled = True
        End If

        ' For the example path this gives AlbumPath PicPath\Trip\Day1, CategoryPath PicPath\Trip
        ' and AlbumName Day1; for a category node both paths are PicPath\Trip.
        AlbumPath = PicPath & "\" & CommentCut(e.Node.FullPath, 0)
        CategoryPath = PicPath & "\" & CommentCut(e.Node.FullPath, 1)
        AlbumName = CommentCut(e.Node.Text, 1)

        Exit Sub
ErrorHandler:   ' エラー発生時の飛び先
        HandleError("トップ-ツリー選択")
    End Sub

    ''' <summary>
    ''' Copies characters one at a time, switching n to 1 at each " [" and back at "]", so the
    ''' space, the brackets and their contents are all dropped. A nonzero SW then keeps only the
    ''' text before the first backslash.
    ''' </summary>
    Private Function CommentCut(ByVal TargetPath As String, Optional ByVal SW As Integer = 0) As String

        On Error GoTo ErrorHandler

        Dim n As Integer = 0
        Dim P As Integer
        Dim AP As String = ""

        For P = 1 To Len(TargetPath)
            If n = 0 And Mid(TargetPath, P, 2) = " [" Then
                n = 1
            ElseIf n = 1 And Mid(TargetPath, P, 1) = "]" Then
                n = 0
            Else
                If n = 0 Then
                    AP &= Mid(TargetPath, P, 1)
                End If
            End If
        Next

        If SW Then
            If InStr(AP, "\") Then
                AP = Mid(AP, 1, InStr(AP, "\") - 1)
            End If
        End If

        Return AP

ErrorHandler:   ' エラー発生時の飛び先
        HandleError("トップ-ファイルサイズ削除")
    End Function

    Private Sub BtnDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDel.Click

        On Error GoTo ErrorHandler

        Dim n As Integer
        Dim NameCnt As Integer
        Dim TargetName As String

        ' BtnOK is disabled while a category node is selected, so this branch deletes the whole
        ' category.
        If Not BtnOK.Enabled Then
            ' カテゴリーの削除
            For n = 1 To Len(CategoryPath)
                ' Takes ever longer tails of the path until the tail starts with a backslash; for
                ' "...\Picture\Trip" the last tail before that is "Trip", which becomes
                ' TargetName.
                If (Strings.Left(Strings.Right(CategoryPath, NameCnt), 1) <> "\") Then
                    TargetName = Strings.Right(CategoryPath, NameCnt)
                    NameCnt = NameCnt + 1
                Else
                    Exit For
                End If
            Next
            If MsgBox("カテゴリー名：　" & TargetName & "　をごみ箱へ移しますか？" & vbCrLf & "カテゴリー内の全てが対象です。", MsgBoxStyle.OKCancel + MsgBoxStyle.Exclamation, "カテゴリー削除") = MsgBoxResult.Ok Then
                ' Only after OK in the prompt is the folder passed on, and the tree is then
                ' cleared and rebuilt from disk.
                sFileDelete(Me, CategoryPath)

                TView.Nodes.Clear()
                SetFolderName()

            End If
        Else
            ' アルバムの削除
            For n = 1 To Len(AlbumPath)
                If (Strings.Left(Strings.Right(AlbumPath, NameCnt), 1) <> "\") Then
                    TargetName = Strings.Right(AlbumPath, NameCnt)
                    NameCnt = NameCnt + 1
                Else
                    Exit For
                End If
            Next
            If MsgBox("アルバム名：　" & TargetName & "　をごみ箱へ移しますか？", MsgBoxStyle.OKCancel + MsgBoxStyle.Exclamation, "アルバム削除") = MsgBoxResult.Ok Then
                sFileDelete(Me, AlbumPath)

                TView.Nodes.Clear()
                SetFolderName()

            End If
        End If

        Exit Sub
ErrorHandler:   ' エラー発生時の飛び先
        HandleError("トップ-削除ボタン")
    End Sub

    Private Sub BtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOK.Click

        On Error GoTo ErrorHandler

        ' Shows the wait cursor while the launch form's main button runs; the following Close is
        ' from code, so the Closing handler lets the application continue.
        Cursor.Current = Cursors.WaitCursor
        If Not (m_FL Is Nothing) Then
            m_FL.BtnMain.PerformClick()
        End If
        Close()

        Exit Sub
ErrorHandler:   ' エラー発生時の飛び先
        HandleError("トップ-OKボタン")
    End Sub

    ''' <summary>
    ''' Keeps the launch form for BtnOK; with the parameterless constructor m_FL stays Nothing and
    ''' OK only closes this form.
    ''' </summary>
    Public Sub New(ByVal fr As FormLaunch)
        MyBase.New()
        m_FL = fr
        InitializeComponent()

    End Sub

    Private Sub FormTop_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        On Error GoTo ErrorHandler

        ' Rebuilds only when either flag is set, clearing both first so later activations skip the
        ' rebuild.
        If (CateOKF Or AlbumOKF) Then
            CateOKF = False
            AlbumOKF = False
            TView.Nodes.Clear()
            SetFolderName()
        End If

        Exit Sub
ErrorHandler:   ' エラー発生時の飛び先
        HandleError("トップ-アクティブ")
    End Sub

    ''' <summary>
    ''' Decides whether closing this form ends the application by the method names on the call
    ''' stack: a close from the window (title-bar x, Alt+F4) comes from the message loop's dispatch
    ''' and ends it; Close() from code (決定) comes through SendMessage and does not. Windows shows
    ''' this at frame 7 (DispatchMessageW / SendMessage); Mono has WndProc there and the dispatch or
    ''' SendMessage at frame 9.
    ''' </summary>
    Private Sub FormTop_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim stTrace As StackTrace
        Dim sfFrame As StackFrame
        Dim sfSubFrame As StackFrame

        stTrace = New StackTrace(True)
        sfFrame = stTrace.GetFrame(7)
        Select Case sfFrame.GetMethod.Name
            Case "DispatchMessageW"
                Application.Exit()
            Case "SendMessage"
            Case "WndProc"
                If stTrace.GetFrame(9).GetMethod.Name = "DispatchMessage" Then Application.Exit()
            ' This route is checked at frame 14, but only when the stack is deep enough for that
            ' frame to exist; WmSysCommand or WndProc there ends the application.
            Case "CallWindowProc"
                If stTrace.FrameCount > 14 Then
                    sfSubFrame = stTrace.GetFrame(14)
                    If sfSubFrame.GetMethod.Name = "WmSysCommand" Then
                        Application.Exit()
                    ElseIf sfSubFrame.GetMethod.Name = "WndProc" Then
                        Application.Exit()
                    End If
                End If
            ' These names, like any name not listed, leave the application running.
            Case "DefMDIChildProc"
            Case "DefFrameProc"
            Case "ShowDialog"
        End Select
    End Sub
End Class
