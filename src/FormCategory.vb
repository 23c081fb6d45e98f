''' <summary>
''' Dialog that creates a new category folder directly under the shared PicPath. Typing enables OK
''' only while the text box is non-empty. OK rejects names over 40 by GetByteNo, names with any
''' forbidden character and names that match an existing subfolder of PicPath, then asks for
''' confirmation. On OK it creates the folder from the trimmed name, sets CateOKF and closes, while
''' declining leaves everything unchanged.
''' </summary>
Public Class FormCategory

#Region "フォーム起動時処理"
    Private Sub FormCategory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        Label1.Text = "40byte（全角2byte、半角1byte）以内で入力してください。" & vbLf & "\ / : * ? " & Chr(34) _
        & " < > | [ ] は使用できません。"

    End Sub
#End Region

#Region "キャンセルボタン"
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Close()
    End Sub
#End Region

#Region "カテゴリー入力"
    Private Sub TextCate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextCate.TextChanged
        On Error GoTo e0

        'カテゴリー名が入力されていればOKボタンを押せるようにする
        If Len(TextCate.Text) = 0 Then
            'フォルダ名が入力されていない場合
            BtnOK.Enabled = False
        Else
            'フォルダ名が入力されていればOKボタンをONにする
            BtnOK.Enabled = True
        End If

        Exit Sub

e0:
        HandleError("カテゴリ登録-名称変更")
    End Sub

#End Region

#Region "OKボタン（カテゴリー作成）"
    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        On Error GoTo e0

        Dim SpRights() As String
        Dim SpRight As String

        Dim MyStr As String
        Dim pLenB As Integer

        'カテゴリー名文字数制限のメッセージ
        If GetByteNo(TextCate.Text) > 40 Then
            ' Counted on the untrimmed text, as in the album dialog's check.
            MsgBox("文字数が40byteを超えています。", MsgBoxStyle.Exclamation, "文字数エラー")
            Exit Sub
        End If

        '入力文字制限
        For pLenB = 1 To Len(TextCate.Text)

            MyStr = Mid(TextCate.Text, pLenB, 1)

            Select Case MyStr
                Case "\"c, "/"c, ":"c, "*"c, "?"c, Chr(34), "<"c, ">"c, "|"c, "["c, "]"c
                    '\ / : * ? " < > | [ ] は使用不可
                    MsgBox("許可されていない文字が含まれています。" & vbLf _
                    & "\ / : * ? " & Chr(34) & " < > | [ ] は使用できません。", MsgBoxStyle.Exclamation, "入力文字エラー")

                    Exit Sub
            End Select
        Next

        'ダブりチェック
        SpRights = System.IO.Directory.GetDirectories(PicPath)
        For Each SpRight In SpRights
            ' Compared against the trimmed input because that is the name MkDir gets; only direct
            ' subfolders of PicPath are checked.
            If System.IO.Path.GetFileName(SpRight) = Trim(TextCate.Text) Then
                MsgBox("同じカテゴリー名は使用できません。", MsgBoxStyle.Exclamation, "入力エラー")
                Exit Sub
            End If
        Next

        ' The Select has no Case Else, so Cancel falls through to Exit Sub with no folder made.
        Select Case MsgBox("カテゴリー名：" & Trim(TextCate.Text) & " を作成しますか？", MsgBoxStyle.OKCancel Or MsgBoxStyle.Exclamation, "確認")
            Case vbOK

                ' A MkDir failure jumps to e0, so CateOKF is set only once the folder exists.
                MkDir(PicPath & "\" & Trim(TextCate.Text))
                CateOKF = True
                Close()

        End Select
        Exit Sub

e0:
        HandleError("カテゴリ登録-OKボタン")

    End Sub
#End Region

End Class
