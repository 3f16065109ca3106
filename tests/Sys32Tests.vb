Imports System.Dynamic
Imports System.IO
Imports Sys32Alrelix
Imports Xunit

Public Class Sys32Tests
    Inherits TempFolder

    Private ReadOnly Sys As New SystemAlrelix

    <Fact>
    Public Sub Paths_resolve_under_the_current_folder()
        Dim p As String = "", t As String = ""
        Sys.Gdzie_Baza("Okresy", p, t)
        ' Paths join CurDir() and a backslash directly; Baza, Listy and the root use .bfz,
        ' registration uses .txt, and each is paired with a .tmp of the same name.
        Assert.Equal({CurDir() & "\Baza\Okresy.bfz", CurDir() & "\Baza\Okresy.tmp"}, {p, t})
        Sys.Gdzie_Listy("2026010", p, t)
        Assert.Equal({CurDir() & "\Listy\2026010.bfz", CurDir() & "\Listy\2026010.tmp"}, {p, t})
        Sys.Gdzie_Root("Alrelix", p, t)
        Assert.Equal({CurDir() & "\Alrelix.bfz", CurDir() & "\Alrelix.tmp"}, {p, t})
        Sys.Gdzie_Rejestracja("Rejestracja", p, t)
        Assert.Equal({CurDir() & "\Rejestracja.txt", CurDir() & "\Rejestracja.tmp"}, {p, t})
    End Sub

    <Fact>
    Public Sub New_file_is_checked_and_counted_as_last_line_index()
        Dim p As String = "", t As String = "", jest As String = "", ile As Integer = 99
        Directory.CreateDirectory("Baza")
        Sys.Gdzie_Baza("Dane", p, t)
        ' Sprawdz_Plik answers "Tak" or "Nie" in its third argument; Nowy_Plik makes the file so
        ' the answer flips, and it also leaves a .tmp beside it.
        Sys.Sprawdz_Plik(p, t, jest)
        Assert.Equal("Nie", jest)
        Sys.Nowy_Plik(p, t)
        Sys.Sprawdz_Plik(p, t, jest)
        Assert.Equal("Tak", jest)
        Assert.True(File.Exists("Baza/Dane.tmp"))
        ' Ile_Rekordów gives the last line index, not the count: an empty file gives -1 and three
        ' lines give 2; ile starts at 99 to show that it is overwritten.
        Sys.Ile_Rekordów(ile, p)
        Assert.Equal(-1, ile)
        Plik("Baza/Dane.bfz", "a", "b", "c")
        Sys.Ile_Rekordów(ile, p)
        Assert.Equal(2, ile)
    End Sub

    ''' <summary>
    ''' The 25 company member names that the round trip compares.
    ''' </summary>
    Private Shared ReadOnly Pola As String() = {"Nazwa", "Skrót", "Kod_pocztowy", "Miejscowość", "Adres",
        "Województwo", "Powiat", "Gmina", "Poczta", "NIP", "Regon", "US_Nazwa", "US_Adres", "ZUS_Nazwa",
        "ZUS_Adres", "Bank_Nazwa", "Bank_Konto", "Telefon", "Email", "Osoba_Fizyczna", "Właściciel_Nazwiskio",
        "Właściciel_Imię_Pierwsze", "Właściciel_Data_Urodzenia", "Płatnik", "Pesel"}

    <Fact>
    Public Sub Company_record_round_trips_and_keeps_the_old_file()
        Dim p As String = "", t As String = ""
        Sys.Gdzie_Baza("Firma", p, t)
        Plik("Baza/Firma.bfz", "stara")
        Dim firma As IDictionary(Of String, Object) = New ExpandoObject()
        For i = 0 To Pola.Length - 1
            firma(Pola(i)) = "wartość " & i
        Next
        Sys.Zapisz_Firma_do_Pliku(firma, p, t)
        ' Saving moves the previous .bfz content into .tmp, so the old file is kept.
        Assert.Equal({"stara"}, File.ReadAllLines("Baza/Firma.tmp"))

        Dim wczytana As IDictionary(Of String, Object) = New ExpandoObject()
        Sys.Wczytaj_Firma_z_Pliku(wczytana, p, t)
        For Each pole In Pola
            Assert.Equal(firma(pole), wczytana(pole))
        Next

        ' The first line is a header and is skipped; values are trimmed, and fields beyond the
        ' last line come back as "".
        Plik("Baza/Firma.bfz", "Sollelix(c)", " Krótka ", "SK")
        Sys.Wczytaj_Firma_z_Pliku(wczytana, p, t)
        Assert.Equal({"Krótka", "SK", "", ""}, {wczytana("Nazwa"), wczytana("Skrót"), wczytana("Kod_pocztowy"), wczytana("Pesel")})
    End Sub

    <Fact>
    Public Sub Current_company_is_the_last_line_flagged_in_character_10()
        Plik("Alrelix.bfz", "001 Alfa 1", "002 Beta 0", "003 Gamma1 Kraków", "004 Delta0")
        Dim firma As String = ""
        Sys.Aktualna_Firma(firma)
        Assert.Equal("003 Gamma1 Kraków", firma)
    End Sub

    <Fact>
    Public Sub Registration_record_round_trips()
        Dim pola = {"Firma", "Kod", "Miasto", "Adres", "Nip", "eMail", "Id", "infA", "infB", "infC", "infD",
                    "klucz_CD", "kontakt_osoba", "kontakt_telefon", "infE", "infF", "infG"}
        Dim p As String = "", t As String = ""
        Sys.Gdzie_Rejestracja("Rejestracja", p, t)
        Dim zapis As IDictionary(Of String, Object) = New ExpandoObject()
        For Each pole In pola
            ' Each value contains a space, which must survive the round trip.
            zapis(pole) = pole & " 1"
        Next
        Sys.Rejestracja_Zapisz(zapis, p, t)
        Dim odczyt As IDictionary(Of String, Object) = New ExpandoObject()
        Sys.Rejestracja_Odczyt(odczyt, p, t)
        For Each pole In pola
            Assert.Equal(zapis(pole), odczyt(pole))
        Next
    End Sub

    <Fact>
    Public Sub Tables_are_written_read_sorted_and_added()
        Dim p As String = "", t As String = ""
        Sys.Gdzie_Listy("2026010", p, t)
        Plik("Listy/2026010.bfz", "stara")
        ' 2 is the last index to write; as with the company record, the old file goes to .tmp.
        Sys.myTablica_zapisz_do_Pliku({"c", "a", "b"}, 2, p, t)
        Assert.Equal({"stara"}, File.ReadAllLines("Listy/2026010.tmp"))

        Dim tablica(2) As String
        ' The last argument chooses sorting: False keeps file order and True sorts ascending.
        Sys.myTablica_wczytaj_z_Pliku(tablica, 2, p, t, False)
        Assert.Equal({"c", "a", "b"}, tablica)
        Sys.myTablica_wczytaj_z_Pliku(tablica, 2, p, t, True)
        Assert.Equal({"a", "b", "c"}, tablica)

        ' Nowy_Plik empties the file, so the append leaves only elements 0 to 1.
        Sys.Nowy_Plik(p, t)
        Sys.myTablica_dodaj_do_Pliku({"x", "y"}, 1, p, t)
        Assert.Equal({"x", "y"}, File.ReadAllLines("Listy/2026010.bfz"))
    End Sub

    <Fact>
    Public Sub Codes_convert_both_ways_and_others_stay()
        ' Conversions replace the argument in place; "13" is out of range and "Grudzień" differs
        ' in case, so both stay unchanged.
        Dim miesiące = {"03", "13"}, liczby = {"grudzień", "Grudzień"}
        ' Kind codes are not symmetric: 6 gives "podstawowa", which converts back to 0, and 2
        ' gives "umowy", which converts back to 1.
        Dim rodzaje = {"6", "2", "9"}, kody = {"podstawowa", "umowy", "x"}
        For i = 0 To 1
            Sys.Zamień_Liczba_Miesiąc(miesiące(i))
            Sys.Zamień_Miesiąc_liczba(liczby(i))
        Next
        For i = 0 To 2
            Sys.Zamień_Liczba_Rodzaj(rodzaje(i))
            Sys.Zamień_Rodzaj_liczba(kody(i))
        Next
        Assert.Equal({"marzec", "13"}, miesiące)
        Assert.Equal({"12", "Grudzień"}, liczby)
        Assert.Equal({"podstawowa", "umowy", "9"}, rodzaje)
        Assert.Equal({"0", "1", "x"}, kody)
    End Sub

    <Fact>
    Public Sub Current_period_is_the_last_flagged_line()
        ' The eighth character is 1 in the first two lines and 0 in the third, and the second line
        ' is picked; its first seven characters name the list file, and month 02 and kind 6 give
        ' "luty" and "podstawowa".
        Plik("Baza/Okresy.bfz", "202601011", "202602610", "202603000")
        Dim lista As String = "", status As String = "", sciezka As String = "", tmp As String = ""
        Sys.Aktualny_Okres(lista, status, sciezka, tmp)
        Assert.Equal({"2026 luty - podstawowa / 2", "zamknięta", CurDir() & "\Listy\2026026.bfz", CurDir() & "\Listy\2026026.tmp"},
                     {lista, status, sciezka, tmp})
        Dim rok As String = "", miesiac As String = ""
        ' Year and month come from the same chosen line.
        Sys.Aktualny_Rok_Miesiac(rok, miesiac)
        Assert.Equal({"2026", "02"}, {rok, miesiac})
    End Sub
End Class
