' Stand-in for Windows Explorer (explorer.exe), which the album screen starts: with
' "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}" (My Computer) it lists the user's home folder, with
' "/n,<folder>" that folder. A double-click opens a sub-folder; dragging a file drags it, or all
' the checked files, out as a FileDrop, which is how photos reach the album here.
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

Public Class ExplorerForm
    Inherits Form

    Private WithEvents List As New ListView()
    Private m_Folder As String

    <STAThread()> _
    Public Shared Sub Main(ByVal Args() As String)
        Dim Folder As String = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
        If Args.Length > 0 AndAlso Args(0).StartsWith("/n,") Then
            Folder = Rejoin(Args(0).Substring(3))
        End If
        Application.Run(New ExplorerForm(Folder))
    End Sub

    ''' <summary>
    ''' Mono splits the arguments of Process.Start as a shell does, so a "\" separator in the folder
    ''' is lost ("...\Temp" arrives as "...Temp"): the folder is found again by splitting each missing
    ''' part of the path into a folder that exists and the rest.
    ''' </summary>
    Private Shared Function Rejoin(ByVal Folder As String) As String
        Folder = Path.GetFullPath(Folder)
        If Directory.Exists(Folder) OrElse Path.GetDirectoryName(Folder) Is Nothing Then Return Folder
        Dim Parent As String = Rejoin(Path.GetDirectoryName(Folder))
        Dim Name As String = Path.GetFileName(Folder)
        For Cut As Integer = 1 To Name.Length - 1
            If Directory.Exists(Path.Combine(Parent, Name.Substring(0, Cut))) Then
                Return Rejoin(Path.Combine(Parent, Name.Substring(0, Cut), Name.Substring(Cut)))
            End If
        Next
        Return Path.Combine(Parent, Name)
    End Function

    Public Sub New(ByVal Folder As String)
        List.Dock = DockStyle.Fill
        List.View = View.Details
        List.CheckBoxes = True
        List.FullRowSelect = True
        List.Columns.Add("Name", 400)
        Controls.Add(List)
        Size = New Drawing.Size(520, 420)
        ShowFolder(Folder)
    End Sub

    Private Sub ShowFolder(ByVal Folder As String)
        m_Folder = Path.GetFullPath(Folder)
        Text = m_Folder
        List.Items.Clear()
        If Directory.GetParent(m_Folder) IsNot Nothing Then
            List.Items.Add(New ListViewItem("../") With {.Tag = Directory.GetParent(m_Folder).FullName})
        End If
        For Each SubFolder As String In Directory.GetDirectories(m_Folder).OrderBy(Function(Name) Name)
            List.Items.Add(New ListViewItem(Path.GetFileName(SubFolder) & "/") With {.Tag = SubFolder})
        Next
        For Each FileName As String In Directory.GetFiles(m_Folder).OrderBy(Function(Name) Name)
            List.Items.Add(New ListViewItem(Path.GetFileName(FileName)) With {.Tag = FileName})
        Next
    End Sub

    Private Sub List_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles List.DoubleClick
        If List.SelectedItems.Count = 1 AndAlso Directory.Exists(CStr(List.SelectedItems(0).Tag)) Then
            ShowFolder(CStr(List.SelectedItems(0).Tag))
        End If
    End Sub

    Private Sub List_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles List.ItemDrag
        Dim Files As New List(Of String)
        For Each Item As ListViewItem In List.CheckedItems
            If File.Exists(CStr(Item.Tag)) Then Files.Add(CStr(Item.Tag))
        Next
        If Files.Count = 0 AndAlso File.Exists(CStr(CType(e.Item, ListViewItem).Tag)) Then
            Files.Add(CStr(CType(e.Item, ListViewItem).Tag))
        End If
        If Files.Count > 0 Then
            List.DoDragDrop(New DataObject(DataFormats.FileDrop, Files.ToArray()), DragDropEffects.Copy Or DragDropEffects.Move)
        End If
    End Sub

End Class
