''' <summary>
''' Dialog that creates a new album folder inside the category folder named by the shared
''' CategoryPath. On load it shows the last segment of CategoryPath in the prompt, and typing
''' enables OK only while the text box is non-empty. OK checks the name's length, characters and
''' uniqueness, asks for confirmation, creates the folder, sets AlbumOKF and closes. It then copies
''' Sviewer.exe and autorun.inf from the application folder into the new folder when they exist, and
''' any error goes to HandleError with a label naming the step.
''' </summary>
Public Class FormAlbum

#Region "フォーム起動時処理"
    Private Sub FormAlbum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        On Error Resume Next

        Dim MyStr As String
        Dim pLenB As Integer
        Dim pYen As Integer
        Dim CateRight As String

        'CategoryPathからカレントカテゴリー名を取り出す
        pYen = 0
        ' Grows a suffix of CategoryPath one character at a time and stops at the first suffix
        ' that begins with a backslash, so CateRight keeps the text after the last backslash; for
        ' C:\Pic\Trip the suffixes "", "p" … "Trip" are kept and "\Trip" ends the loop, giving
        ' Trip, while a trailing backslash gives an empty name.
        For pLenB = 1 To Len(CategoryPath)
            MyStr = Strings.Right(CategoryPath, pYen)
            If Strings.Left(MyStr, 1) = "\"c Then
                Exit For
            Else
                CateRight = Strings.Right(CategoryPath, pYen)
                pYen = pYen + 1
            End If
        Next

        Label1.Text = "カテゴリー　: " & CateRight & " にアルバムを作成します。" & vbNewLine & vbNewLine _
        & "40byte（全角2byte、半角1byte）以内で入力してください。" & vbLf & "\ / : * ? " & Chr(34) _
        & " < > | [ ] は使用できません。"

    End Sub
#End Region

#Region "キャンセルボタン"
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click

        Close()
    End Sub
#End Region

#Region "TextAlbum_TextChanged（アルバムが入力されたら作成ボタンをONにする）"
    Private Sub TextAlbum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextAlbum.TextChanged

        On Error GoTo e0

        'アルバム名が入力されていればOKボタンを押せるようにする
        If Len(TextAlbum.Text) = 0 Then
            'フォルダ名が入力されていない場合
            BtnOK.Enabled = False

        Else
            'フォルダ名が入力されていればOKボタンをONにする
            BtnOK.Enabled = True
        End If

        Exit Sub

e0:
        HandleError("アルバム登録-名称変更")

    End Sub

#End Region

#Region "OKボタン（アルバムの作成）"
    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click

        On Error GoTo e0

        Dim SpRights() As String
        Dim SpRight As String

        Dim MyStr As String
        Dim pLenB As Integer
        Dim pYen As Integer = 1
        Dim CateRight As String = ""

        'アルバム名文字数制限のメッセージ
        If GetByteNo(TextAlbum.Text) > 40 Then
            ' The limit is checked on the untrimmed text, so leading or trailing spaces count
            ' toward the 40 even though Trim removes them from the folder name.
            MsgBox("文字数が40byteを超えています。", MsgBoxStyle.Exclamation, "文字数エラー")
            Exit Sub
        End If

        '入力文字制限
        For pLenB = 1 To Len(TextAlbum.Text)

            ' Each character is tested on its own; the first forbidden one (Chr(34) is the double
            ' quote) shows the message and stops before anything is created.
            MyStr = Mid(TextAlbum.Text, pLenB, 1)

            Select Case MyStr
                Case "\"c, "/"c, ":"c, "*"c, "?"c, Chr(34), "<"c, ">"c, "|"c, "["c, "]"c
                    '\ / : * ? " < > | [ ] は使用不可
                    MsgBox("許可されていない文字が含まれています。" & vbLf _
                    & "\ / : * ? " & Chr(34) & " < > | [ ] は使用できません。", MsgBoxStyle.Exclamation, "入力文字エラー")

                    Exit Sub
            End Select
        Next

        'ダブりチェック
        SpRights = System.IO.Directory.GetDirectories(CategoryPath)
        For Each SpRight In SpRights
            ' Only direct subfolders of the category are compared, and against the trimmed input,
            ' because that trimmed form is the name MkDir will use.
            If System.IO.Path.GetFileName(SpRight) = Trim(TextAlbum.Text) Then
                MsgBox("同じアルバム名は使用できません。", MsgBoxStyle.Exclamation, "入力エラー")
                Exit Sub
            End If
        Next

        'CategoryPathからカレントカテゴリー名を取り出す
        For pLenB = 1 To Len(CategoryPath)
            MyStr = Strings.Right(CategoryPath, pYen)
            If Strings.Left(MyStr, 1) = "\"c Then
                Exit For
            Else
                CateRight = Strings.Right(CategoryPath, pYen)
                pYen = pYen + 1
            End If
        Next

        Select Case MsgBox("カテゴリー：　" & CateRight & "　に" & vbNewLine & "アルバム名：　" _
        & Trim(TextAlbum.Text) & "　を作成しますか？", MsgBoxStyle.OKCancel Or MsgBoxStyle.Exclamation, "確認")
            Case vbOK

                ' If MkDir fails, control jumps to e0, so AlbumOKF stays unchanged and the form
                ' stays open.
                MkDir(CategoryPath & "\" & Trim(TextAlbum.Text))
                AlbumOKF = True
                ' Close does not leave this method, so after confirmation execution continues to
                ' the file copies below; only Cancel exits early.
                Close()

            Case Else
                Exit Sub

        End Select


        'Sviewerのコピー
        If IO.File.Exists(GetAppPath() & "\Sviewer.exe") Then
            ' Overwrite is True, so an existing file in the new folder is replaced; a missing
            ' source file is skipped.
            IO.File.Copy(GetAppPath() & "\Sviewer.exe", CategoryPath & "\" _
                & Trim(TextAlbum.Text) & "\Sviewer.exe", True)
        End If

        'autorun.infのコピー
        If IO.File.Exists(GetAppPath() & "\autorun.inf") Then
            IO.File.Copy(GetAppPath() & "\autorun.inf", CategoryPath & "\" _
                & Trim(TextAlbum.Text) & "\autorun.inf", True)
        End If

        Exit Sub

e0:
        HandleError("アルバム登録-OKボタン")

    End Sub
#End Region

End Class
