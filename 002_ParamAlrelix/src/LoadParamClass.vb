''' <summary>
''' Reads payroll and tax parameters from the text file Baza\Param.bfz under the current directory
''' into parallel arrays, then copies chosen entries into four settings objects.
''' Parametry_Load_Tablica sets a fixed list of 54 labels and, for each file line, stores a number,
''' a one-letter type code and a formatted value. Parametry_Load_Zmienne then reads the value array
''' by fixed index. The two methods share no state, so the caller keeps the arrays and must call the
''' table loader first. File line i and label i describe the same parameter, so the file order, the
''' label list and the indices in the second method must stay aligned.
''' </summary>
Public Class LoadParamClass

    Public Sub Parametry_Load_Tablica(ByRef Par_N, ByRef Par_L, ByRef Par_T, ByRef Par_W, ByVal ilePar, ByVal MyDuble, ByVal MyInteger)
        Dim i As Integer = 0 : Dim ii As Integer = 0 : Dim x As Char
        Dim s2 As String
        ' The path depends on the process's current directory at call time, so a changed working
        ' directory makes the file look missing.
        Dim oS_Link As String = CurDir() : Dim oBaza As String = "\Baza\" : Dim oFile As String = "Param.bfz" : Dim oS_B As String = oS_Link + oBaza + oFile
        ' Built before the Try, so the labels are set even when the file can't be read. Entries 0,
        ' 29, 40 and 48 are section headings; with ilePar = 53 each label pairs with one file
        ' line.
        Par_N = {"Parametry ZUS",
                 "składka na ubezpieczenie społeczne [%]",
                 "składka na FP za pracownika [%]",
                 "składka na FGŚP za pracownika [%]",
                 "składka ZUS za pracownika [%]",
                 "składka na ubezpieczenie chorobowe [%]",
                 "składka na ubezpieczenie emerytalne [%]",
                 "składka na ubezpieczenie rentowe [%]",
                 "składka na ubezpieczenie wypadkowe [%]",
                 "wymiar skł. na ub. chor. finans. przez PEFRON",
                 "wymiar skł. na ub. chor. finans. przez ubezpieczonego",
                 "wymiar skł. na ub. emer. finans. przez budżet państwa",
                 "wymiar skł. na ub. emer. finans. przez PEFRON",
                 "wymiar skł. na ub. emer. finans. przez płatnika",
                 "wymiar skł. na ub. emer. finans. przez ubezpieczonego",
                 "wymiar skł. na ub. rent. finans. przez budżet państwa",
                 "wymiar skł. na ub. rent. finans. przez płatnika",
                 "wymiar skł. na ub. rent. finans. przez ubezpieczonego",
                 "wymiar skł. na wypad. finans. przez PEFRON",
                 "wymiar skł. na wypad. finans. przez płatnika",
                 "wymiar skł. na wypad. finans. przez ubezpieczonego",
                 "wymiar skł. na ubez. zdrowotne art. 13 pkt 7",
                 "składka na u. zdrowotne [%]",
                 "składka na u. zdrowotne do odliczenia [%]",
                 "- liczba dni w miesiącu wg ZUS",
                 "- liczba dni roboczych w miesiącu",
                 "- liczba godziny roboczych w miesiącu",
                 "- minimalne wynagrodzenie za pracę [zł]",
                 "- max roczna podstawa wym. składki na ub. emer.i rent. [zł]",
                 "Progi podatkowe",
                 "I próg podatkowy [zł]",
                 "I stawka podatkowa [%]",
                 "II próg podatkowy [zł]",
                 "II stawka podatkowa [%]",
                 "III stawka podatkowa [%]",
                 "- roczna ulga podatkowa [zł]",
                 "- miesięczna ulga podatkowa [zł]",
                 "- miesięczne koszty uzyskania normalne [zł]",
                 "- miesięczne koszty uzyskania podwyższone [zł]",
                 "- zryczałtowany podatek dochodowy [zł]",
                 "Umowy cywilno-prawne",
                 "podatek od umowy-zlecenia [%]",
                 "podatek od umów z art. 13 [%]",
                 "podatek od umowy o dzieło [%]",
                 "podatek od praw autorskich [%]",
                 "- koszty uzyskania od umowy-zlecenia [%]",
                 "- koszty uzyskania od umowy o dzieło [%]",
                 "- koszty uzyskania od praw autorskich [%]",
                 "Pozostałe",
                 "wynagrodzenie za chorobę [%]",
                 "kwota zasiłku pielegnacyjnego [zł]",
                 "składka na FEP za pracownika [%]",
                 "procent do delegacji wirytualnej kier. zagr. [%]",
                 "podstawa kryterium do ZUS kier. zagr. [zł] "}
        ' Declared outside the Try so the Catch can close it.
        Dim s1R As IO.StreamReader = Nothing
        Try
            s1R = IO.File.OpenText(oS_B)
            ' The bound is inclusive, so ilePar = 53 reads 54 lines. With too few lines, Trim
            ' yields an empty string and GetChar below throws, ending in the Catch.
            For i = 0 To ilePar
                s2 = Trim(s1R.ReadLine)
                ' Example: the trimmed line "005D19.52" gives Par_L = 5 from "005", type "D" from
                ' character 4, and value "19.52" from the 5 characters after it. Trim removes
                ' leading spaces first, so padding shifts this layout.
                Par_L(i) = CInt(Val(Left$(s2, 3)))
                Par_T(i) = GetChar(s2, 4)
                x = Par_T(i)
                ii = Len(s2)
                ii = ii - 4
                s2 = Right$(s2, ii)
                ' Val always reads a period as the decimal point, while Format writes using the
                ' current culture, so the stored value is text in local number format.
                If x = "D" Then Par_W(i) = Format(Val(s2), MyDuble)
                If x = "I" Then Par_W(i) = Format(CInt(Val(s2)), MyInteger)
                ' U text is kept as read; for any other letter Par_W(i) keeps its previous value.
                If x = "U" Then Par_W(i) = s2
            Next i
            s1R.Close()

        Catch ex As Exception
            ' Every exception ends here. Entries read before the failing line keep their new
            ' values, and the file is closed.
            If s1R IsNot Nothing Then s1R.Close()
            ' No exception or return flag reaches the caller, so it goes on with whatever the
            ' arrays hold after this message.
            MsgBox("Wystapił nieoczekiwany błąd programu.     " + vbCrLf + vbCrLf + "Uszkodzony lub brak pliku: param.bfz " + vbCrLf + vbCrLf + "Odtwórz bazę z kopi bezpieczeństwa" + vbCrLf + vbCrLf + " Procedura: ParamAlrelix/Parametry_Load_Tablica() " + vbCrLf + vbCrLf)
        End Try
    End Sub
    ''' <summary>
    ''' Assigns through late binding on untyped parameters, so a wrong member name fails only at run
    ''' time. Par_W must hold entries up to index 53; the heading slots 0, 29, 40 and 48 are never
    ''' read.
    ''' </summary>
    Public Sub Parametry_Load_Zmienne(ByRef myZUS, ByRef mySkala, ByRef myUmowy, ByRef myPozostałe, ByVal Par_W)
        myZUS.UbezpieczenieSpołeczne = CDbl(Par_W(1))
        myZUS.FP = CDbl(Par_W(2))
        myZUS.FGSP = CDbl(Par_W(3))
        myZUS.ZUSzaPracownika = CDbl(Par_W(4))
        myZUS.Chorobowe = CDbl(Par_W(5))
        myZUS.Emerytalne = CDbl(Par_W(6))
        myZUS.Rentowe = CDbl(Par_W(7))
        myZUS.Wypadkowe = CDbl(Par_W(8))
        ' Entries 9 to 17 are kept as text with CStr, unlike the numeric conversions around them.
        myZUS.Chorobowe_PEFRON = CStr(Par_W(9))
        myZUS.Chorobowe_Ubezpieczony = CStr(Par_W(10))
        myZUS.Emerytalne_Budżet = CStr(Par_W(11))
        myZUS.Emerytalne_Pefron = CStr(Par_W(12))
        myZUS.Emerytalne_Płatnik = CStr(Par_W(13))
        myZUS.Emerytalne_Ubezpieczony = CStr(Par_W(14))
        myZUS.Rentowe_Budżet = CStr(Par_W(15))
        myZUS.Rentowe_Płatnik = CStr(Par_W(16))
        myZUS.Rentowe_Ubezpieczony = CStr(Par_W(17))
        myZUS.Wypadkowe_Pefron = CDbl(Par_W(18))
        myZUS.Wypadkowe_Płatnik = CDbl(Par_W(19))
        myZUS.Wypadkowe_Ubezpieczony = CDbl(Par_W(20))
        myZUS.UbZdrowotneArt13pkt7 = CDbl(Par_W(21))
        myZUS.UbZdrowotne = CDbl(Par_W(22))
        myZUS.UbZdrowotneDoOdliczenia = CDbl(Par_W(23))
        ' CInt rounds rather than truncates, half to even: a stored 30.5 would become 30.
        myZUS.DniMiesiącZUS = CInt(Par_W(24))
        myZUS.DniMiesiącRobocze = CInt(Par_W(25))
        myZUS.GodzinyMiesiącRobocze = CInt(Par_W(26))
        myZUS.MinimalneWynagrodzenieZaPracę = CDbl(Par_W(27))
        myZUS.MaxRocznaPodstawaWymSkładkiNaUbezpEmeriRent = CDbl(Par_W(28))
        ' FEP comes from index 51, which sits in the Pozostałe section of the label list, yet is
        ' stored on myZUS.
        myZUS.FEP = CDbl(Par_W(51))
        '=========================
        mySkala.I_Poziom = CDbl(Par_W(30))
        mySkala.I_Stawka = CInt(Par_W(31))
        mySkala.II_Poziom = CDbl(Par_W(32))
        mySkala.II_Stawka = CInt(Par_W(33))
        mySkala.III_Stawka = CInt(Par_W(34))
        mySkala.Ulga_Roczna = CDbl(Par_W(35))
        mySkala.Ulga_Miesięczna = CDbl(Par_W(36))
        mySkala.Koszty_Normalne_Miesięczne = CDbl(Par_W(37))
        mySkala.Koszty_Podwyższone_Miesięczne = CDbl(Par_W(38))
        mySkala.Podatek_Ryczałt = CInt(Par_W(39))
        '=========================
        myUmowy.Podatek_Um_Zlec = CInt(Par_W(41))
        myUmowy.Podatek_Um_Zlec_art13 = CInt(Par_W(42))
        myUmowy.Podatek_Um_Dzieło = CInt(Par_W(43))
        myUmowy.Podatek_Prawo_Autorskie = CInt(Par_W(44))
        myUmowy.Koszty_Um_Zlec = CInt(Par_W(45))
        myUmowy.Koszty_Um_Dzieło = CInt(Par_W(46))
        myUmowy.Koszty_Prawo_Autorskie = CInt(Par_W(47))
        '=========================
        myPozostałe.Wynagr_Chor = CInt(Par_W(49))
        myPozostałe.Zas_Pielegnacyjny = CDbl(Par_W(50))
        myPozostałe.Kierowca_Zagraniczny_Ulga_Procent = CInt(Par_W(52))
        myPozostałe.Kierowca_Zagraniczny_Kryterium_do_podstawy_ZUS = CDbl(Par_W(53))

    End Sub

End Class
