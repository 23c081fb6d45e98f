' Shows one photo, whose path comes from Tool.SelPic, in a window and prints it on a single page.
' PicView draws the photo scaled into a bitmap held by Pic, and it is rerun from CBox and resize
' events while fit mode is checked; unchecked, Pic takes the photo at its own size inside the
' scrolling Panel1. Load stores the path in NowPicName, which printing uses, and PicView sets
' TateNaga, which the page setup button reads to preset the orientation. Printing goes through
' PrintDocument1, reached from the preview and page setup buttons, and its PrintPage handler
' scales the photo to the page margins.
Imports System.IO

Partial Public Class FormPic
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Path captured once at load; printing reads this and not Tool.SelPic, so a later change of
    ''' Tool.SelPic does not change what is printed.
    ''' </summary>
    Dim NowPicName As String
    ''' <summary>
    ''' True when the last photo drawn by PicView is taller than wide; it stays False until PicView
    ''' runs, and a square photo also gives False.
    ''' </summary>
    Dim TateNaga As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    '----------------------------------------------
    '　プロシージャ名：FormPic_Load
    '　機能　　　　　：写真フォームのロード処理
    '　備考　　　　　：
    '----------------------------------------------
    Private Sub FormPic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any runtime error skips the rest and hands Tool.HandleError a label naming the form and
        ' step; the other handlers follow the same pattern.
        On Error GoTo ErrorHandler

        NowPicName = Tool.SelPic '印刷のために現在の写真のPATHを取得しておく

        Me.Text = Tool.SelPic

        Panel1.AutoScroll = True
        ' Pic starts at the panel's top-left corner, and AutoScroll lets Panel1 scroll it when it
        ' grows past the panel in original-size mode.
        Pic.Location = New Point(0, 0)

        ToolTip1.SetToolTip(BtnPrint, "選択した用紙に合わせて印刷を行ないます。")
        ToolTip1.SetToolTip(CBox, "オリジナルサイズ、ウィンドウサイズの" & vbCrLf & _
                                "切替を行ないます。")

        Exit Sub

ErrorHandler:
        Call Tool.HandleError("写真-ロード")

    End Sub

    '----------------------------------------------
    '　プロシージャ名：PicView
    '　機能　　　　　：画面上への表示処理
    '　備考　　　　　：TargetPic=対象の写真のパス
    '----------------------------------------------
    Public Sub PicView(ByVal TargetPic As String)
        On Error GoTo ErrorHandler

        Dim PicGr As Graphics
        Dim picB As Bitmap

        Dim PicHeight As Integer, PicWidth As Integer
        Dim BoxWidth As Integer, BoxHeight As Integer
        Dim NowX As Integer, NowY As Integer, NowHeight As Integer, NowWidth As Integer
        Dim RHeight As Single, RWidth As Single

        Cursor.Current = Cursors.WaitCursor

        ' While minimized nothing is drawn; restoring raises SizeChanged, which calls PicView
        ' again in fit mode.
        If Me.WindowState = FormWindowState.Minimized Then
            Exit Sub
        End If

        PicGr = Pic.CreateGraphics
        ' A blank bitmap the size of Pic is made and drawn on, so the scaled photo is shown
        ' through Pic.Image. The image and the Graphics it replaces are released.
        If Not Pic.Image Is Nothing Then Pic.Image.Dispose()
        Pic.Image = New Bitmap(Pic.Size.Width, Pic.Size.Height)
        PicGr.Dispose()
        PicGr = Graphics.FromImage(Pic.Image)

        picB = New Bitmap(Path.GetFullPath(TargetPic))

        Dim fs As Object
        ' The dimensions are read through a separate stream, and that image and stream are
        ' released at once, while picB stays open for drawing.
        fs = New FileStream(TargetPic, FileMode.Open, FileAccess.Read)
        Dim Probe As Image = Image.FromStream(fs)
        PicWidth = Probe.Width
        PicHeight = Probe.Height
        Probe.Dispose()
        fs.Close()

        If PicWidth < PicHeight Then TateNaga = True Else TateNaga = False

        PicGr.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        BoxWidth = Pic.Width
        BoxHeight = Pic.Height

        ' A photo smaller than the box in both directions is centred at its own size. Otherwise it
        ' is scaled down: the width rule runs first, and the height rule, when the height still
        ' does not fit, overwrites its results. Example: box 800x575, photo 1200x400 gives RWidth
        ' about 66.7, so 800x267 drawn at Y 154.
        If PicWidth < BoxWidth And PicHeight < BoxHeight Then
            ' Example: box 800x575, photo 400x300 gives X 200 and Y 137.5, which the Integer
            ' assignment rounds to 138 (half to even).
            NowX = (BoxWidth - PicWidth) / 2
            NowY = (BoxHeight - PicHeight) / 2
            NowWidth = PicWidth
            NowHeight = PicHeight
        Else
            If PicWidth > BoxWidth Then
                RWidth = ((BoxWidth * 100) / PicWidth)
                NowWidth = BoxWidth
                NowHeight = PicHeight * RWidth / 100
                NowX = 0
                NowY = (BoxHeight - NowHeight) / 2
            End If
            ' Example of the height rule alone: box 800x575, photo 600x1000 skips the width rule,
            ' RHeight is 57.5, so it is drawn 345x575 at X 227.5, stored as 228.
            If PicHeight > BoxHeight And (PicWidth <= BoxWidth Or NowHeight > BoxHeight) Then
                RHeight = ((BoxHeight * 100) / PicHeight)
                NowHeight = BoxHeight
                NowWidth = PicWidth * RHeight / 100
                NowY = 0
                NowX = (BoxWidth - NowWidth) / 2
            End If
        End If
        ' The photo is drawn into the bitmap that Pic displays, and picB is released afterwards so
        ' the file it was loaded from is no longer held.
        PicGr.DrawImage(picB, NowX, NowY, NowWidth, NowHeight)
        picB.Dispose()

        PicGr.Dispose()

        Cursor.Current = Cursors.Default

        Exit Sub

ErrorHandler:
        Call Tool.HandleError("写真-画像表示")

    End Sub

    '----------------------------------------------
    '　プロシージャ名：BtnClose_Click
    '　機能　　　　　：コマンドボタンの閉じるボタン処理。
    '　　　　　　　　：閉じるボタンをクリックすると
    '　　　　　　　　：ウィンドウを閉じます。
    '　備考　　　　　：
    '----------------------------------------------
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    '----------------------------------------------
    '　プロシージャ名：CBox_CheckedChanged
    '　機能　　　　　：切替チェックボックスをクリックすると
    '　　　　　　　　：オリジナルサイズ…ウィンドウサイズ
    '　備考　　　　　：
    '----------------------------------------------
    Private Sub CBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBox.CheckedChanged
        On Error GoTo ErrorHandler

        ' Checked fits the photo to Panel1 through PicView and fixes the border; unchecked lets
        ' Pic take the photo's own pixel size and makes the window resizable again.
        If CBox.CheckState = CheckState.Checked Then
            CBox.Text = "オリジナルサイズ"
            Pic.SizeMode = PictureBoxSizeMode.Normal
            Pic.Width = Panel1.Width
            Pic.Height = Panel1.Height
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Call PicView(Tool.SelPic)
        Else
            CBox.Text = "ウィンドウサイズ"
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
            Pic.SizeMode = PictureBoxSizeMode.AutoSize
            ' AutoSize makes Pic as large as the loaded photo, and Panel1's AutoScroll from Load
            ' provides the scroll bars.
            Pic.Image = Image.FromFile(Path.GetFullPath(Tool.SelPic))
        End If

        Exit Sub

ErrorHandler:
        Call Tool.HandleError("写真-サイズ変更ボタン")

    End Sub

    '----------------------------------------------
    '　プロシージャ名：FormPic_SizeChanged
    '　機能　　　　　：フォームを触って大きさを
    '　　　　　　　　：変更した時の処理
    '　備考　　　　　：
    '----------------------------------------------
    Private Sub FormPic_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        On Error GoTo ErrorHandler

        ' Same steps as the checked branch of CBox_CheckedChanged, so fit mode redraws at the new
        ' panel size on every resize.
        If CBox.CheckState = CheckState.Checked Then
            CBox.Text = "オリジナルサイズ"
            Pic.SizeMode = PictureBoxSizeMode.Normal
            Pic.Width = Panel1.Width
            Pic.Height = Panel1.Height
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Call PicView(Tool.SelPic)
        End If

        Exit Sub

ErrorHandler:
        Call Tool.HandleError("写真-ウィンドウサイズ変更")

    End Sub


    '----------------------------------------------
    '　プロシージャ名：FormPic_Activated
    '　機能　　　　　：印刷中のカーソル変化
    '　　　　　　　　：
    '　備考　　　　　：
    '----------------------------------------------
    Private Sub FormPic_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        On Error GoTo ErrorHandler

        ' Static keeps FirstFlg across calls for this form, so only the first activation resets
        ' the cursor.
        Static FirstFlg As Integer = 0

        If FirstFlg = 0 Then
            Cursor.Current = Cursors.Default
        End If
        FirstFlg = 1

        Exit Sub

ErrorHandler:
        Call Tool.HandleError("写真-アクティブ")

    End Sub

    '----------------------------------------------
    '　プロシージャ名：BtnPrint_Click
    '　機能　　　　　：コマンドボタンの印刷ボタン処理。
    '　　　　　　　　：印刷ボタンをクリックすると
    '　　　　　　　　：印刷プレビューダイアログを
    '　　　　　　　　：表示します。
    '　備考　　　　　：
    '----------------------------------------------
    Private Sub BtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        On Error GoTo ErrorHandler

        'プレビュー画面表示
        Dim dialog As New PrintPreviewDialog()
        dialog.StartPosition = FormStartPosition.Manual
        Dim scrw As Integer = Screen.PrimaryScreen.Bounds.Width
        ' Centres the 600-wide dialog on the primary screen; for a 1920-pixel screen X is 660.
        dialog.Location = New Point(scrw / 2 - 300, 10)
        dialog.Size = New Size(600, 700)
        dialog.Document = PrintDocument1
        ' The preview renders its page by raising PrintDocument1.PrintPage; the dialog is disposed
        ' once it closes.
        dialog.ShowDialog()
        dialog.Dispose()

        Exit Sub

ErrorHandler:
        Call Tool.HandleError("写真-印刷ボタン")

    End Sub

    '----------------------------------------------
    '　プロシージャ名：BtnPageSet_Click
    '　機能　　　　　：ページ設定ボタン
    '　　　　　　　　：
    '　備考　　　　　：
    '----------------------------------------------
    Private Sub BtnPageSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPageSet.Click
        Dim R As DialogResult

        ' The orientation is preset on every click, portrait for a taller-than-wide photo and
        ' landscape otherwise, replacing the previous choice; the dialog then edits
        ' PrintDocument1's DefaultPageSettings, which the preview uses.
        If TateNaga = False Then PrintDocument1.DefaultPageSettings.Landscape = True Else PrintDocument1.DefaultPageSettings.Landscape = False

        PageSetupDialog1.Document = PrintDocument1
        R = PageSetupDialog1.ShowDialog
        If R = DialogResult.OK Then
        End If
    End Sub

    '----------------------------------------------
    '　プロシージャ名：PrintDocument1_PrintPage
    '　機能　　　　　：印刷処理
    '　備考　　　　　：
    '----------------------------------------------
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim PicHeight As Integer, PicWidth As Integer
        Dim PrtWidth As Integer, PrtHeight As Integer
        Dim DrawWidth As Integer, DrawHeight As Integer
        Dim PrtX As Integer, PrtY As Integer
        Dim RWidth As Single, RHeight As Single

        On Error GoTo ErrorHandler

        Dim PrintPic As Image

        ' The file at NowPicName is opened twice: once for drawing and once through a stream only
        ' to read its size.
        PrintPic = Image.FromFile(Path.GetFullPath(NowPicName))

        Dim fs As Object
        fs = New FileStream(NowPicName, FileMode.Open, FileAccess.Read)
        Dim Probe As Image = Image.FromStream(fs)
        PicWidth = Probe.Width
        PicHeight = Probe.Height
        Probe.Dispose()
        fs.Close()

        ' MarginBounds is the printable area inside the page margins, in hundredths of an inch;
        ' the photo is placed relative to it and then offset by its left and top.
        PrtWidth = e.MarginBounds.Width
        PrtHeight = e.MarginBounds.Height

        PrtX = 0 : PrtY = 0

        ' Example: margins 650x900, photo 400x300 is centred unscaled at 125,300 inside the
        ' margins.
        If PicWidth < PrtWidth And PicHeight < PrtHeight Then
            PrtX = (PrtWidth - PicWidth) / 2
            PrtY = (PrtHeight - PicHeight) / 2
            DrawWidth = PicWidth
            DrawHeight = PicHeight
        Else
            ' A photo wider in proportion than the margins is scaled to the margin width, any other
            ' to the margin height. Example: margins 650x900, photo 3000x2000 gives RWidth about
            ' 21.7, drawn 650x433 and centred at Y 234 inside the margins.
            If PicWidth * PrtHeight > PicHeight * PrtWidth Then
                RWidth = (PrtWidth * 100 / PicWidth)
                DrawWidth = PicWidth * RWidth / 100
                DrawHeight = PicHeight * RWidth / 100
            ElseIf PicWidth * PrtHeight <= PicHeight * PrtWidth Then
                RHeight = (PrtHeight * 100 / PicHeight)
                DrawHeight = PicHeight * RHeight / 100
                DrawWidth = PicWidth * RHeight / 100
            End If
            PrtX = (PrtWidth - DrawWidth) / 2
            PrtY = (PrtHeight - DrawHeight) / 2
        End If


        ' With a left margin of 100, the X of 125 from the example above becomes 225 on the page.
        PrtX = PrtX + e.MarginBounds.Left
        PrtY = PrtY + e.MarginBounds.Top

        e.Graphics.DrawImage(PrintPic, PrtX, PrtY, DrawWidth, DrawHeight)

        ' Only one page is printed for the photo.
        e.HasMorePages = False

        PrintPic.Dispose()


        Exit Sub

ErrorHandler:
        Call Tool.HandleError("写真-印刷処理")

    End Sub

End Class
