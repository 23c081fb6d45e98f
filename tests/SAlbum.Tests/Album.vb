' Helpers for the tests: the program's folders beside SAlbum.exe, a small album on disk, and a
' timer that answers message boxes as a user does.
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Album

    Public ReadOnly Property AppDir() As String
        Get
            Return GetAppPath()
        End Get
    End Property

    ''' <summary>Closes every form and removes what earlier tests left beside the program.</summary>
    Public Sub Reset()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            f.Dispose()
        Next
        For Each d As String In {"Picture", "Temp"}
            If Directory.Exists(Path.Combine(AppDir, d)) Then Directory.Delete(Path.Combine(AppDir, d), True)
        Next
        File.Delete(Path.Combine(AppDir, "salbum.ini"))
        Tool.lngErrNo = 0
    End Sub

    ''' <summary>Writes a file of the given size, making its folders.</summary>
    Public Sub WriteBytes(ByVal FilePath As String, ByVal Size As Integer)
        Directory.CreateDirectory(Path.GetDirectoryName(FilePath))
        File.WriteAllBytes(FilePath, New Byte(Size - 1) {})
    End Sub

End Module
