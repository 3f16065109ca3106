''' <summary>
''' Copies update files listed in Aktualizacja\akcja.txt into the current directory, then closes
''' itself. On load, the form reads the list into nazwy_plikow. If the list file is missing, it
''' shows a failure message, keeps the timer off and shows only the close button. Otherwise, a timer
''' tick or the Aktualizuj button runs CopyUpdateFiles, which copies each listed file over the
''' current directory's copy.
''' </summary>
Public Class Go

    Private Pliki As New SystemAlrelix

    Dim Ile_plików_do_pobrania As Integer = 0
    Dim nazwy_plikow(5) As String
    ''' <summary>
    ''' Cleared only when akcja.txt is missing; Start_Activated copies it into Timer.Enabled.
    ''' </summary>
    Private Timer_On As Boolean = True
    Private Sub Go_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Label_Informacja.Text = "Trwa aktualizacja programu ... czekaj"
        Button_Aktualizuj.Visible = False
        Button_Zamknij.Visible = False

        Dim Plik_pobierany As String = "akcja.txt"
        Dim podkatalog_aktualizacja As String = CurDir() & "\Aktualizacja\"
        Dim Plik_Path As String = podkatalog_aktualizacja & Plik_pobierany

        If My.Computer.FileSystem.FileExists(Plik_Path) Then
            Ile_plików_do_pobrania = 0
            Pliki.Ile_Rekordów(Ile_plików_do_pobrania, Plik_Path)
            ' ReDim gives indices 0 through the count, so a count of 3 gives four slots, 0 to 3.
            ReDim nazwy_plikow(Ile_plików_do_pobrania)
            Pliki.myTablica_wczytaj_z_Pliku(nazwy_plikow, Ile_plików_do_pobrania, Plik_Path, "", False)
        Else
            Label_Informacja.Text = "Nie zaktualizowano !"
            Timer_On = False
            Button_Zamknij.Visible = True
            Button_Aktualizuj.Visible = False
        End If
    End Sub

    Private Sub Start_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' The copy runs on the first tick, 4000 ms after the form is activated. CopyUpdateFiles
        ' then closes the form. Without akcja.txt the timer stays off.
        Timer.Interval = 4000
        Timer.Enabled = Timer_On
    End Sub
    Private Sub Timer_Tick(ByVal Sender As System.Object, _
ByVal e As System.EventArgs) Handles Timer.Tick
        Button_Aktualizuj.Visible = True
        Button_Zamknij.Visible = True
        CopyUpdateFiles()
    End Sub

    Private Sub Button_Zamknij_Click(sender As Object, e As System.EventArgs) Handles Button_Zamknij.Click
        Me.Close()
    End Sub

    Private Sub Button_Aktualizuj_Click(sender As Object, e As System.EventArgs) Handles Button_Aktualizuj.Click
        CopyUpdateFiles()
    End Sub

    Public Sub CopyUpdateFiles()

        ' Starts at 1, so slot 0 is never copied; with UBound 3, slots 1, 2 and 3 are copied.
        For i As Integer = 1 To UBound(nazwy_plikow)
            Label_Informacja.Text &= nazwy_plikow(i) & vbLf
            ' The True argument overwrites a file of the same name already in the current
            ' directory.
            My.Computer.FileSystem.CopyFile(CurDir() & "\Aktualizacja\" & nazwy_plikow(i), CurDir() & "\" & nazwy_plikow(i), True)
        Next

        Label_Informacja.Text = "Uruchom program ponownie."
        Button_Zamknij.Visible = True
        Button_Aktualizuj.Visible = False
        Me.Close()
    End Sub

End Class
