Imports System.IO
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test runs in a fresh temporary folder made the current folder, since the parts resolve
''' every data file from CurDir().
''' </summary>
Public MustInherit Class TempFolder
    Implements IDisposable

    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Previous As String = Directory.GetCurrentDirectory()

    Protected Sub New()
        Directory.CreateDirectory(Folder)
        Directory.SetCurrentDirectory(Folder)
    End Sub

    ''' <summary>Writes lines to a file under the folder, creating its subfolder.</summary>
    Protected Sub Plik(name As String, ParamArray lines As String())
        Dim full = Path.Combine(Folder, name)
        Directory.CreateDirectory(Path.GetDirectoryName(full))
        File.WriteAllLines(full, lines)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(Previous)
        Directory.Delete(Folder, True)
    End Sub
End Class
