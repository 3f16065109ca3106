Imports System.Dynamic
Imports SkladAlrelix
Imports Xunit

Public Class SkladTests
    Inherits TempFolder

    Private ReadOnly Sklad As New LoadClass

    <Fact>
    Public Sub Table_reads_number_padded_name_and_value_and_a_short_file_leaves_0_and_empty()
        ' The header line is skipped; each row is a four-digit number, a 35-character name and the
        ' value, whose trailing space is trimmed, as "28.61 " shows.
        Plik("Baza/SkladUstaw.bfz", "Nr  Nazwa", "0000" & "Zasadnicze".PadRight(35) & "4806.00", "0001" & "Godzinowe".PadRight(35) & "28.61 ")
        Dim l = {9, 9, 9, 9}, n = {"x", "x", "x", "x"}, u = {"x", "x", "x", "x"}
        ' Index 3 asks for four rows but the file has two, so slots 2 and 3 are reset to 0 and ""
        ' rather than left as 9 and "x".
        Sklad.Tablica(l, n, u, 3)
        Assert.Equal({0, 1, 0, 0}, l)
        Assert.Equal({"Zasadnicze".PadRight(35), "Godzinowe".PadRight(35), "", ""}, n)
        Assert.Equal({"4806.00", "28.61", "", ""}, u)
    End Sub

    <Fact>
    Public Sub Values_land_in_the_salary_record_by_position()
        ' Each of the 155 values is its own index, so positions are not in code order: U205 comes
        ' from 101 while U201 comes from 151.
        Dim u = Enumerable.Range(0, 155).Select(Function(i) CStr(i)).ToArray()
        Dim wynagrodzenie As IDictionary(Of String, Object) = New ExpandoObject()
        Sklad.Zmienna(wynagrodzenie, u)
        Assert.Equal(Of Object)({"0", "62", "74", "150", "76", "151", "153", "101"},
                     {wynagrodzenie("A000_Zasadnicze"), wynagrodzenie("F009_Akordowa_09"), wynagrodzenie("U001_Urlop_Ekwiwalent"),
                      wynagrodzenie("Kierowca_Zagraniczny_Delegacja_wirytualna"), wynagrodzenie("U101_Urlop_ilość_godzin_urlopu"),
                      wynagrodzenie("U201_Urlop_bezpłatny_ilość_godzin"), wynagrodzenie("U301_Nieobecnosc_nieusprawiedliwiona_ilość_godzin"),
                      wynagrodzenie("U205_Urlop_bezpłatny_Potrącenie")})
    End Sub
End Class
