' Stand-in for the slideshow viewer Sviewer.exe that S-Album copies into an album folder and
' starts there: a window that shows the album's NNNP.jpg photos, the ones in its own folder, one
' after another.
Imports System.IO
Imports System.Windows.Forms

Public Class ViewerForm
    Inherits Form

    Private Pic As New PictureBox()
    Private WithEvents SlideTimer As New Timer()
    Private m_Photos() As String
    Private m_Index As Integer = -1

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New ViewerForm())
    End Sub

    Public Sub New()
        Dim Folder As String = Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        m_Photos = Directory.GetFiles(Folder, "???P.jpg")
        Array.Sort(m_Photos)
        Pic.Dock = DockStyle.Fill
        Pic.SizeMode = PictureBoxSizeMode.Zoom
        Pic.BackColor = Drawing.Color.Black
        Controls.Add(Pic)
        Size = New Drawing.Size(640, 520)
        Text = Folder
        SlideTimer.Interval = 3000
        SlideTimer.Enabled = True
        ShowNext()
    End Sub

    Private Sub ShowNext()
        If m_Photos.Length = 0 Then Exit Sub
        m_Index = (m_Index + 1) Mod m_Photos.Length
        If Pic.Image IsNot Nothing Then Pic.Image.Dispose()
        Using Stream As New FileStream(m_Photos(m_Index), FileMode.Open, FileAccess.Read)
            Pic.Image = New Drawing.Bitmap(Drawing.Image.FromStream(Stream))
        End Using
        Text = Path.GetFileName(m_Photos(m_Index))
    End Sub

    Private Sub SlideTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles SlideTimer.Tick
        ShowNext()
    End Sub

End Class
