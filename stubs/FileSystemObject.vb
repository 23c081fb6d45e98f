' Stand-in for Windows' Scripting.FileSystemObject (a COM class that Mono does not have),
' compiled into the program: CreateObject("Scripting.FileSystemObject") finds it by its ProgId.
' Only what FormTop.SetFolderName calls: GetFolder(path).Size, the bytes of all files below the folder.
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("Scripting.FileSystemObject")> _
Public Class FileSystemObject

    Public Function GetFolder(ByVal FolderPath As String) As Folder
        Return New Folder(FolderPath)
    End Function

End Class

Public Class Folder

    Private m_Path As String

    Public Sub New(ByVal FolderPath As String)
        m_Path = FolderPath
    End Sub

    Public ReadOnly Property Size() As Long
        Get
            Dim Total As Long = 0
            For Each FileName As String In Directory.GetFiles(m_Path, "*", SearchOption.AllDirectories)
                Total += New FileInfo(FileName).Length
            Next
            Return Total
        End Get
    End Property

End Class
