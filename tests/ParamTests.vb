Imports System.Dynamic
Imports ParamAlrelix
Imports Xunit

Public Class ParamTests
    Inherits TempFolder

    Private ReadOnly Param As New LoadParamClass

    <Fact>
    Public Sub Table_reads_labels_numbers_types_and_formatted_values()
        Plik("Baza/Param.bfz", "000U", "001D9.76", "002I2.5", "003UAla ma kota", "004I3.5")
        Dim n As Object = Nothing, l(4) As Integer, t(4) As String, w(4) As String
        Param.Parametry_Load_Tablica(n, l, t, w, 4, "0.000", "0")
        ' Labels do not come from the file: n holds fixed texts up to at least index 51, even
        ' though only indices 0 to 4 are read.
        Assert.Equal("Parametry ZUS", n(0))
        Assert.Equal("składka na FEP za pracownika [%]", n(51))
        Assert.Equal({0, 1, 2, 3, 4}, l)
        Assert.Equal({"U", "D", "I", "U", "I"}, t)
        Assert.Equal({"", 9.76.ToString("0.000"), "2", "Ala ma kota", "4"}, w)
    End Sub

    <Fact>
    Public Sub Values_land_in_the_fields_their_indices_name()
        ' Every value is its own index, so each assertion shows which slot feeds a field, and the
        ' expected type shows whether it becomes a Double or an Integer or stays a String, as with
        ' "9".
        Dim w = Enumerable.Range(0, 54).Select(Function(i) CStr(i)).ToArray()
        Dim zus As IDictionary(Of String, Object) = New ExpandoObject(), skala As IDictionary(Of String, Object) = New ExpandoObject()
        Dim umowy As IDictionary(Of String, Object) = New ExpandoObject(), inne As IDictionary(Of String, Object) = New ExpandoObject()
        Param.Parametry_Load_Zmienne(zus, skala, umowy, inne, w)
        Assert.Equal(Of Object)({1.0, "9", "17", 18.0, 24, 28.0, 51.0},
                     {zus("UbezpieczenieSpołeczne"), zus("Chorobowe_PEFRON"), zus("Rentowe_Ubezpieczony"),
                      zus("Wypadkowe_Pefron"), zus("DniMiesiącZUS"), zus("MaxRocznaPodstawaWymSkładkiNaUbezpEmeriRent"), zus("FEP")})
        Assert.Equal(Of Object)({30.0, 31, 38.0, 39}, {skala("I_Poziom"), skala("I_Stawka"), skala("Koszty_Podwyższone_Miesięczne"), skala("Podatek_Ryczałt")})
        Assert.Equal(Of Object)({41, 47}, {umowy("Podatek_Um_Zlec"), umowy("Koszty_Prawo_Autorskie")})
        Assert.Equal(Of Object)({49, 50.0, 52, 53.0}, {inne("Wynagr_Chor"), inne("Zas_Pielegnacyjny"),
                     inne("Kierowca_Zagraniczny_Ulga_Procent"), inne("Kierowca_Zagraniczny_Kryterium_do_podstawy_ZUS")})
    End Sub
End Class
