Imports System.IO
Imports System.Windows.Forms
Imports Alrelix_Aktualizacja
Imports Xunit

''' <summary>Runs the updater's form as the program does; needs an X display with a window manager.</summary>
Public Class UpdaterTests
    Inherits TempFolder

    ''' <summary>Runs the form until it closes, or closes it after 15 s so that no test hangs.</summary>
    Private Shared Sub Uruchom(form As Go)
        ' A Windows Forms timer ticks on the thread running the message loop, so Close runs on the
        ' form's own thread after 15000 ms.
        Using limit As New Timer With {.Interval = 15000}
            AddHandler limit.Tick, Sub() form.Close()
            limit.Start()
            ' Application.Run blocks until the form closes, either by itself or through the timer.
            Application.Run(form)
        End Using
    End Sub

    <Fact>
    Public Sub Listed_files_are_copied_over_and_the_form_closes()
        ' akcja.txt lists the files after its first line; each is copied from Aktualizacja into
        ' the current folder, replacing A.txt and creating B.txt.
        Plik("Aktualizacja/akcja.txt", "Aktualizacja", "A.txt", "B.txt")
        Plik("Aktualizacja/A.txt", "nowy A")
        Plik("Aktualizacja/B.txt", "nowy B")
        Plik("A.txt", "stary A")
        Dim form As New Go
        Uruchom(form)
        Assert.Equal("Uruchom program ponownie.", form.Label_Informacja.Text)
        Assert.Equal({"nowy A"}, File.ReadAllLines("A.txt"))
        Assert.Equal({"nowy B"}, File.ReadAllLines("B.txt"))
    End Sub

    <Fact>
    Public Sub Without_akcja_it_says_so_schedules_no_copy_and_Zamknij_closes()
        Dim form As New Go
        Dim zaplanowana As Boolean? = Nothing, tekst As String = "", zamknij As Boolean = False
        ' The handler reads the form's state once the form is shown, then clicks Zamknij, which
        ' must close the form before the timer does.
        AddHandler form.Activated, Sub()
                                       zaplanowana = form.Timer.Enabled
                                       tekst = form.Label_Informacja.Text
                                       zamknij = form.Button_Zamknij.Visible
                                       form.Button_Zamknij.PerformClick()
                                   End Sub
        Uruchom(form)
        ' No akcja.txt is written, so the form's timer stays disabled and no copy is scheduled.
        Assert.Equal(False, zaplanowana)
        Assert.Equal("Nie zaktualizowano !", tekst)
        Assert.True(zamknij)
        ' Closing a form run by Application.Run disposes it.
        Assert.True(form.IsDisposed)
    End Sub
End Class
