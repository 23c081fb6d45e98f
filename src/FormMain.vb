' Holds the main form's shared declarations: Win32 entry points for reading and writing INI-style
' profile files and for finding a window and changing its stacking order, the designer-created
' panels, picture boxes, text boxes and splitters, and per-form state for paging through ten
' picture slots. Option Compare Text makes string comparisons in this file, such as = and Like,
' ignore case. The constructor builds the child controls through InitializeComponent, and Dispose
' frees the designer's component container before the base form is torn down.
Option Compare Text

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

	'ウィンドウ配置関数
	Declare Auto Function GetPrivateProfileString Lib "KERNEL32.DLL" (ByVal lpAppName As String, _
		ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, _
		ByVal nSize As Integer, ByVal lpFileName As String) As Integer

	''' <summary>
	''' Unlike its neighbours, this declaration has no Auto, so its strings are marshaled as ANSI.
	''' </summary>
	Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" (ByVal lpAppName As String, _
		ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

	''' <summary>
	''' Returns nDefault when the section or key is not found in the file.
	''' </summary>
	Declare Auto Function GetPrivateProfileInt Lib "KERNEL32.DLL" (ByVal lpAppName As String, _
		ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer

	''' <summary>
	''' Used with HWND_TOPMOST and the SWP flags below; combining SWP_NOSIZE and SWP_NOMOVE (value
	''' 3) changes only the stacking order and keeps the window's position and size.
	''' </summary>
	Private Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
	''' <summary>
	''' Bound to the ANSI FindWindowA export, so both strings are passed as LPStr; the result is 0
	''' when no window matches.
	''' </summary>
	Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpClassName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpWindowName As String) As Integer

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The ten picture boxes Pic1 to Pic10 match the ten slots in the Integer(9) arrays below.
    ''' </summary>
    Friend WithEvents Pic4 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic5 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic10 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic9 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic8 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic7 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic6 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic3 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic2 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TextComment1 As System.Windows.Forms.TextBox
    Friend WithEvents TextExif1 As System.Windows.Forms.TextBox
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents TextExif7 As System.Windows.Forms.TextBox
    Friend WithEvents TextComment6 As System.Windows.Forms.TextBox
    Friend WithEvents Sp6 As System.Windows.Forms.Splitter
    Friend WithEvents TextExif6 As System.Windows.Forms.TextBox
    Friend WithEvents TextComment3 As System.Windows.Forms.TextBox
    Friend WithEvents Sp3 As System.Windows.Forms.Splitter
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TextExif3 As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents TextComment2 As System.Windows.Forms.TextBox
    Friend WithEvents Sp2 As System.Windows.Forms.Splitter
    Friend WithEvents TextExif2 As System.Windows.Forms.TextBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Sp1 As System.Windows.Forms.Splitter
    Friend WithEvents PanelMenu As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel

	''' <summary>
	''' These control arrays are declared without a size, so they stay Nothing until they are
	''' assigned.
	''' </summary>
	Dim CtextBoxArray() As System.Windows.Forms.TextBox 'コントロール配列（Textコメント）
	Dim EtextBoxArray() As System.Windows.Forms.TextBox 'コントロール配列（TextExifデータ）
	Dim PicArray() As System.Windows.Forms.PictureBox 'コントロール配列（Pic写真）
	Dim BigArray() As System.Windows.Forms.Button 'コントロール配列（BigB）
	''' <summary>
	''' Integer(9) allocates ten elements, indices 0 to 9, one for each picture slot.
	''' </summary>
	Dim SY_Pos() As Integer = New Integer(9) {}
	Dim NowPage As Integer
	Dim TopPicNo As Integer
	Dim EndPicNo As Integer
	Dim TopPage As Integer
	Dim EndPage As Integer
	Dim BigX() As Integer = New Integer(9) {}

	''' <summary>
	''' -1 places the window above all non-topmost windows.
	''' </summary>
	Const HWND_TOPMOST As Integer = -1
	Const SWP_NOSIZE As Long = &H1
	Const SWP_NOMOVE As Long = &H2

    'データ用グローバル
	Dim PNo() As Integer = New Integer(9) {}
	Dim YPos() As Integer = New Integer(9) {}

	Dim iniFileName As String                   'iniファイル用
	''' <summary>
	''' Starts at 1, so page numbering is one-based.
	''' </summary>
	Dim Pageno As Integer = 1                   '現在のページNo

	Dim m_FL As FormLaunch '控えのランチャーフォーム
	''' <summary>
	''' Starts False when the form is created.
	''' </summary>
	Dim BigOpen As Boolean = False
	Dim Hi As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, so managed components are released
        ' only then and not during finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs in both cases so that the base form can release its own window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
