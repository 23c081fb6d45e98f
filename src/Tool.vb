' Shared helpers for picture and album handling: global path and selection state, a Shift_JIS byte
' counter, moving a file to the Recycle Bin through the shell, byte-order-aware readers that turn
' raw Exif bytes into numbers and strings, reflection lookups of form controls by name, and one
' common error reporter. Each helper that traps errors passes a short location label to
' HandleError and then returns its type's default value. A failed read therefore gives the caller
' 0 or Nothing rather than an exception. The Exif readers all take a byte array, a start offset
' and, where order matters, an Endian value.
Option Strict On

Imports System.Runtime.InteropServices
Imports System.Reflection
Imports Microsoft.VisualBasic
Module Tool
    Public PicPath As String
    Public AlbumPath As String
    Public CategoryPath As String
    Public TempPath As String
    Public PicName() As String
    Public SelPic As String
    Public CateOKF As Boolean = False
    Public AlbumOKF As Boolean = False
    Public AlbumName As String
    Public LimitPageNo As Integer = 10

    'Exif情報関連
    Public PicType() As String = {".jpg"}

    'Exif解析
    Public Enum Endian As Integer
        ''' <summary>
        ''' With II the bytes are converted in the order they appear, low byte first, straight
        ''' through BitConverter. With MM the readers reverse the bytes before converting.
        ''' </summary>
        II = 0
        MM = 1
    End Enum
    ''' <summary>
    ''' BCT and TYT are indexed by the same type code. For example, code 3 pairs 2 bytes with
    ''' "UInt16", and code 5 pairs 8 bytes with its fraction name. Index 0 is a placeholder.
    ''' </summary>
    Friend BCT() As Integer = New Integer() {0, 1, 1, 2, 4, 8, 1, 1, 2, 4, 8}
    Friend TYT() As String = New String() {"", "UByte", "Ascii", "UInt16", "UInt32", "Uint32分数", _
                                        "SByte", "任意", "Int16", "Int32", "Int32分数"}

    Private Const FO_DELETE As Integer = 3
    Private Const FOF_ALLOWUNDO As Integer = 64
    Private Const FOF_NOCONFIRMATION As Integer = 16
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Private Structure SHFILEOPSTRUCT
        Public hWnd As IntPtr
        Public wFunc As Integer
        <MarshalAsAttribute(UnmanagedType.LPStr)> Public pFrom As String
        <MarshalAsAttribute(UnmanagedType.LPStr)> Public pTo As String
        Public fFlags As Integer
        Public fAnyOperationsAborted As Boolean
        Public hNameMappings As Integer
        <MarshalAsAttribute(UnmanagedType.LPStr)> Public lpszProgressTitle As String
    End Structure

    ''' <summary>
    ''' Error number of the last message HandleError showed. The same number arriving again is not
    ''' shown a second time.
    ''' </summary>
    Public lngErrNo As Long
    Public strErrDESCription As String

    ''' <summary>
    ''' The Ansi declaration and the LPStr fields both marshal the strings as single-byte ANSI text.
    ''' </summary>
    Private Declare Ansi Function SHFileOperation Lib "shell32" Alias "SHFileOperationA" (ByRef lpFileOp As SHFILEOPSTRUCT) As Integer

    Public Function GetByteNo(ByVal TargetStr As String) As Integer
        ' Counts bytes, not characters. For example, "aあ" gives 3: one byte for the ASCII letter
        ' and two for the kana.
        GetByteNo = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(TargetStr)
    End Function

    Public Function GetAppPath() As String
        Dim path As String _
               = System.Reflection.Assembly.GetExecutingAssembly().Location
        '実行ファイルのパスを初期表示するパスの既定値とする
        Return System.IO.Path.GetDirectoryName(path)
    End Function

    Public Sub sFileDelete(ByVal meForm As Form, ByVal DelFile As String)
        On Error GoTo errHandle
        Dim SFO As SHFILEOPSTRUCT
        ' ALLOWUNDO makes FO_DELETE send the file to the Recycle Bin instead of erasing it.
        ' NOCONFIRMATION suppresses the shell prompt.
        Dim flags As Integer = FOF_ALLOWUNDO Or FOF_NOCONFIRMATION
        Dim ret As Integer

        With SFO
            .hWnd = meForm.Handle
            .wFunc = FO_DELETE
            ' The shell reads pFrom as a null-separated list, so the extra null marks the end of a
            ' one-item list.
            .pFrom = DelFile & vbNullChar & vbNullChar
            .fFlags = flags
            .fAnyOperationsAborted = True
        End With
        ' Shell failures come back in ret rather than as exceptions, so they are raised here for
        ' HandleError to report.
        ret = SHFileOperation(SFO)
        If ret <> 0 Then Err.Raise(ret)
        Exit Sub

errHandle:
        Call HandleError("ツール-ゴミ箱へ")
    End Sub

    '以下、Exif情報関連
    Friend Function ConvUInt8(ByVal B() As Byte, ByVal p As Integer, ByVal Endian As Endian) As Short

        On Error GoTo ErrFunc

        ' One byte is padded with a zero high byte, so the result is 0 to 255. Endian is ignored
        ' because a single byte has no order.
        Dim tb(1) As Byte

        tb(0) = B(p)
        tb(1) = 0
        ConvUInt8 = BitConverter.ToInt16(tb, 0)
        Exit Function

ErrFunc:
        HandleError("ツール-Int8変換")
        Exit Function

    End Function
    Friend Function ConvInt16(ByVal B() As Byte, ByVal p As Integer, ByVal Endian As Endian) As Short

        On Error GoTo ErrFunc

        Dim tb(1) As Byte

        Select Case Endian
            Case Endian.II
                ConvInt16 = BitConverter.ToInt16(B, p)
            Case Endian.MM
                ' Big-endian bytes 01 02 become 02 01, which BitConverter reads as 258.
                tb(0) = B(p + 1)
                tb(1) = B(p + 0)
                ConvInt16 = BitConverter.ToInt16(tb, 0)
        End Select
        Exit Function

ErrFunc:
        HandleError("ツール-Int16S変換")
        Exit Function

    End Function
    Friend Function ConvUInt16(ByVal B() As Byte, ByVal p As Integer, ByVal Endian As Endian) As System.Int32
        On Error GoTo ErrFunc

        ' Four bytes with the top two left at zero keep the result unsigned. For example, FF FF
        ' gives 65535 rather than -1.
        Dim tb(3) As Byte

        Select Case Endian
            Case Endian.II
                tb(0) = B(p + 0)
                tb(1) = B(p + 1)
                tb(2) = 0
                tb(3) = 0
            Case Endian.MM
                tb(0) = B(p + 1)
                tb(1) = B(p + 0)
                tb(2) = 0
                tb(3) = 0
        End Select
        ConvUInt16 = BitConverter.ToInt32(tb, 0)
        Exit Function

ErrFunc:
        HandleError("ツール-Int16I変換")
        Exit Function

    End Function

    Friend Function ConvInt32(ByVal B() As Byte, ByVal p As Integer, ByVal Endian As Endian) As Integer
        On Error GoTo ErrFunc

        Dim tb(3) As Byte

        Select Case Endian
            Case Endian.II
                ConvInt32 = BitConverter.ToInt32(B, p)
            Case Endian.MM
                tb(0) = B(p + 3)
                tb(1) = B(p + 2)
                tb(2) = B(p + 1)
                tb(3) = B(p + 0)
                ConvInt32 = BitConverter.ToInt32(tb, 0)
        End Select
        Exit Function

ErrFunc:
        HandleError("ツール-Int32I変換")
        Exit Function

    End Function
    Friend Function ConvUInt32(ByVal B() As Byte, ByVal p As Integer, ByVal Endian As Endian) As Long
        On Error GoTo ErrFunc

        ' Zero-filling the upper four bytes of a 64-bit value keeps it unsigned. For example, FF
        ' FF FF FF gives 4294967295 instead of -1.
        Dim tb(7) As Byte

        Select Case Endian
            Case Endian.II
                tb(0) = B(p + 0)
                tb(1) = B(p + 1)
                tb(2) = B(p + 2)
                tb(3) = B(p + 3)
                tb(4) = 0
                tb(5) = 0
                tb(6) = 0
                tb(7) = 0
            Case Endian.MM
                tb(0) = B(p + 3)
                tb(1) = B(p + 2)
                tb(2) = B(p + 1)
                tb(3) = B(p + 0)
                tb(4) = 0
                tb(5) = 0
                tb(6) = 0
                tb(7) = 0
        End Select
        ConvUInt32 = BitConverter.ToInt64(tb, 0)
        Exit Function

ErrFunc:
        HandleError("ツール-Int32L変換")
        Exit Function

    End Function

    Friend Function ConvAscii(ByVal B() As Byte, ByVal p As Integer, ByVal c As Integer) As String
        On Error GoTo ErrFunc

        Dim i As Integer

        Dim tstr As String
        Dim buf() As Byte

        ' A zero or negative count returns an empty string without touching B.
        If c <= 0 Then
            ConvAscii = ""
            Exit Function
        End If

        tstr = ""
        For i = 0 To c - 1
            ReDim buf(1)
            ' Each byte becomes one UTF-16 character with a zero high byte, so byte 41 becomes "A"
            ' and values above 7F map to U+0080 to U+00FF.
            buf(0) = B(p + i)
            buf(1) = 0
            tstr &= BitConverter.ToChar(buf, 0)
        Next

        ConvAscii = tstr
        Exit Function

ErrFunc:
        HandleError("ツール-Ascii変換")
        Exit Function

    End Function


    Friend Function ConvUnicode(ByVal B() As Byte, ByVal p As Integer, ByVal c As Integer, ByVal Endian As Endian) As String
        On Error GoTo ErrFunc

        Dim i As Integer

        Dim tstr As String
        Dim buf() As Byte

        If c <= 0 Then
            ConvUnicode = ""
            Exit Function
        End If

        tstr = ""
        For i = 0 To c - 1
            ReDim buf(1)
            ' c counts characters, so 2*c bytes are read starting at p.
            buf(0) = B(p + i * 2)
            buf(1) = B(p + i * 2 + 1)
            Select Case Endian
                Case Endian.II
                Case Endian.MM
                    Array.Reverse(buf)
            End Select
            tstr &= BitConverter.ToChar(buf, 0)
        Next

        ConvUnicode = tstr
        Exit Function

ErrFunc:
        HandleError("ツール-Uniコード変換")
        Exit Function

    End Function

    Public Function GetControlArrayByName(ByVal frm As Form, ByVal name As String) As Object
        On Error GoTo ErrFunc

        Dim list As New System.Collections.ArrayList()
        ' Control names are numbered from 1 upward. The search stops at the first missing number,
        ' so with name1, name2 and name4 present only two controls are returned.
        Dim i As Integer = 1
        While True
            Dim ctrl As Object = FindControlByFieldName(frm, name & i.ToString)
            i += 1
            If ctrl Is Nothing Then
                Exit While
            End If
            list.Add(ctrl)
        End While
        If (list.Count = 0) Then
            Return Nothing
        Else
            ' The array is typed after the first control found, so the caller gets, for example,
            ' Button() rather than Object().
            Return list.ToArray(list(0).GetType)
        End If
        Exit Function

ErrFunc:
        HandleError("ツール-コントロール配列取得")
        Exit Function

    End Function

    Public Function FindControlByFieldName(ByVal frm As Form, ByVal name As String) As Object
        On Error GoTo ErrFunc

        Dim t As Type = frm.GetType()
        '隠しコントロールを含めたプロパティ(Friend)を取得
        Dim pi As PropertyInfo = t.GetProperty(name, _
            BindingFlags.IgnoreCase Or BindingFlags.Instance Or BindingFlags.Public _
            Or BindingFlags.NonPublic)
        ' A property is tried before a field of the same name. Both lookups ignore case and
        ' include non-public members, so controls declared WithEvents or Private are found too.
        If Not pi Is Nothing Then
            Return pi.GetValue(frm, Nothing)
        End If

        '隠しコントロールを含めたフィールド(Private/Public)を取得
        Dim fldi As FieldInfo = t.GetField(name, _
            BindingFlags.IgnoreCase Or BindingFlags.Instance Or BindingFlags.Public _
            Or BindingFlags.NonPublic)
        ' Nothing here means neither a property nor a field matched. GetControlArrayByName uses
        ' this to end its loop.
        If fldi Is Nothing Then
            Return Nothing
        End If
        Return fldi.GetValue(frm)
        Exit Function

ErrFunc:
        HandleError("ツール-フィールド名検索")
        Exit Function

    End Function
    '
    ' ファンクション名 : HandleError
    ' 機能             : エラー処理
    '
    Public Sub HandleError(ByVal strOpeName As String)

        Dim strError As String
        ' 発生場所を設定
        If lngErrNo = Err.Number Then
            Exit Sub
        End If
        ' Reached only when the number differs from the last one shown. Two failures with error 9
        ' in a row show one message box. A call while no error is pending, with Err.Number 0
        ' matching the initial lngErrNo, shows nothing.
        lngErrNo = Err.Number

        strErrDESCription = Err.Description()

        '全ルーチンの共通エラー処理
        On Error Resume Next
        ' From here on, a failure inside the reporting itself is ignored, so reporting cannot
        ' trigger another error.
        Beep()
        If strOpeName <> "" Then
            strError = strError & vbCrLf & "発生場所: " & strOpeName & vbLf & vbLf
        End If

        strError = strError & _
            "予期しないエラーが発生しました。" & vbLf & _
            "発生原因は、「" & strErrDESCription & "(" & CStr(lngErrNo) & ")" & _
            "」です。" & vbLf & _
            "処理を継続することができません。" & vbCrLf & vbCrLf & _
            "※同じ手順で常に同じエラーが発生するときは、" & vbCrLf & _
            "　　　　　　このメッセージ内容と発生手順を開発元へご連絡ください。"

        MsgBox(strError, vbCritical, "S-Album エラー")

        ' Clearing Err lets the trapping function exit normally after the message.
        Err.Clear()
    End Sub
End Module
