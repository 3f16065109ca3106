' Loads salary-component parameters from a fixed-width text file into three arrays the caller
' supplies, and copies a flat array of salary values onto the named fields of a salary record.
' Tablica skips one header line and then reads one line per parameter index. It splits each line
' by character position into a number, a name and a code. Zmienna does no lookup: the meaning of
' each Sklad_U slot is set only by the index written in its assignment. Both methods take untyped
' parameters, so indexing and member access are resolved at run time.
Imports System.IO 'Wymagane do obsługi plików txt 
Public Class LoadClass

    ''' <summary>
    ''' Par_L, Par_N and Par_U must each hold at least ilePar + 1 elements, because the loop fills
    ''' indices 0 through ilePar inclusive. ilePar is converted with CInt, so a value that cannot be
    ''' converted raises an error inside the Try block.
    ''' </summary>
    Public Sub Tablica(ByRef Par_L, ByRef Par_N, ByRef Par_U, ilePar)
        Dim s As String
        Dim Sr As StreamReader
        Dim mypath As String
        Dim myplik As String
        Dim nazwapliku As String
        Dim odczyt As String
        Dim licznik As Integer
        Dim nrkodu As Integer
        Dim nazwakodu As String

        ' CurDir returns the process's current working directory, so the file is looked up
        ' relative to wherever the program is running from at the moment of the call.
        mypath = CurDir()
        myplik = "\Baza\"
        nazwapliku = "SkladUstaw.bfz"
        ' The resulting path is the current directory followed by Baza\SkladUstaw.bfz.
        s = mypath & myplik & nazwapliku

        'Sprawdzenie czy instalacja posiada plik parametryczny
        Try
            Sr = File.OpenText(s)
            'odczyt pliku pomijając nagłówki pliku
            odczyt = Trim(Sr.ReadLine())

            ' The upper bound is inclusive: ilePar = 154 reads 155 data lines into indices 0 to
            ' 154. If the file has fewer lines, ReadLine returns Nothing and Trim turns that into
            ' an empty string, so the remaining entries get 0 and empty strings instead of raising
            ' an error.
            For licznik = 0 To CInt(ilePar)
                'Wskaźnik rekordów w pliku
                odczyt = Trim(Sr.ReadLine)
                'Parametr Nr opisu
                nrkodu = Val(Microsoft.VisualBasic.Left(Trim(odczyt), 4))
                Par_L(licznik) = nrkodu
                'Parametr Nazwa kodu
                nazwakodu = Microsoft.VisualBasic.Mid(Trim(odczyt), 5, 35)
                Par_N(licznik) = nazwakodu
                'Parametr Nr kodu pasko ZUS
                Par_U(licznik) = Microsoft.VisualBasic.Mid(Trim(odczyt), 40, 20)
            Next
            ' Reached only when every line has been read without an exception.
            Sr.Close()
        Catch ex As Exception
            ' Any exception lands here, such as a missing folder or file, an index past the end of
            ' an array, or a failed CInt. Entries written before the failure keep their new
            ' values. The caller gets no indication of the error other than this message box.
            MsgBox("Wystapił nieoczekiwany błąd programu.     " & vbCrLf & vbCrLf &
                   "Uszkodzony lub brak pliku: ParaZUS.txt " & vbCrLf & vbCrLf &
                   "Odtwórz bazę z kopi bezpieczeństwa" & vbCrLf & vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the salary values into the record purely by position. Sklad_U must reach index 154,
    ''' and inserting a value in the middle shifts every later index. Members of
    ''' myWynagrodzenieUstaw are bound at run time, so a misspelt name fails only when this line
    ''' executes.
    ''' </summary>
    Public Sub Zmienna(ByRef myWynagrodzenieUstaw, Sklad_U)
        ' Indices 0 to 3 hold the base and hourly pay group: amounts, then hourly rate and hours
        ' worked.
        myWynagrodzenieUstaw.A000_Zasadnicze = Sklad_U(0)
        myWynagrodzenieUstaw.A001_Godzinowe = Sklad_U(1)
        myWynagrodzenieUstaw.A505_Stawka_za_godzinę = Sklad_U(2)
        myWynagrodzenieUstaw.A506_Ilość_przepracowanych_godzin = Sklad_U(3)

        ' Indices 4 to 6 hold the day-rate group: the amount, then the rate per day and the number
        ' of days.
        myWynagrodzenieUstaw.A002_Dniówka = Sklad_U(4)
        myWynagrodzenieUstaw.A507_Stawka_za_dniówkę = Sklad_U(5)
        myWynagrodzenieUstaw.A508_Ilość_przepracowanych_dni = Sklad_U(6)
        myWynagrodzenieUstaw.D001_Stażowy = Sklad_U(7)
        myWynagrodzenieUstaw.A501_Procent_Stażowego = Sklad_U(8)
        myWynagrodzenieUstaw.D001_Stażowy_Potrącenie = Sklad_U(9)
        myWynagrodzenieUstaw.D002_Funkcyjny = Sklad_U(10)
        myWynagrodzenieUstaw.A502_Procent_Funkcyjnego = Sklad_U(11)
        myWynagrodzenieUstaw.D002_Funkcyjny_Potrącenie = Sklad_U(12)
        myWynagrodzenieUstaw.D003_Deputat = Sklad_U(13)
        myWynagrodzenieUstaw.D004_Dodatek_BHP = Sklad_U(14)
        myWynagrodzenieUstaw.D005_Ekwiwalent = Sklad_U(15)
        myWynagrodzenieUstaw.D006_Ryczałt = Sklad_U(16)
        myWynagrodzenieUstaw.D007_Świadczenie_socjalne_opodatkowane = Sklad_U(17)
        myWynagrodzenieUstaw.D008_Świadczenie_socjalne_nieopodatkowane = Sklad_U(18)
        myWynagrodzenieUstaw.D009_Świadczenie_w_naturze = Sklad_U(19)
        myWynagrodzenieUstaw.D010_Wypadek_przy_pracy = Sklad_U(20)
        myWynagrodzenieUstaw.N001_Premia_Procentowa = Sklad_U(21)
        myWynagrodzenieUstaw.A503_Procent_Premii = Sklad_U(22)
        myWynagrodzenieUstaw.N002_Premia_Procentowa_Potrącenie = Sklad_U(23)
        myWynagrodzenieUstaw.N003_Premia_Kwotowa = Sklad_U(24)
        myWynagrodzenieUstaw.N004_Premia_Kwotowa_Potrącenie = Sklad_U(25)
        myWynagrodzenieUstaw.N005_Premia_Uznaniowa = Sklad_U(26)
        myWynagrodzenieUstaw.N006_Premia_Kwartalna = Sklad_U(27)
        myWynagrodzenieUstaw.N007_Premia_Roczna = Sklad_U(28)
        myWynagrodzenieUstaw.N008_Trzynastka = Sklad_U(29)
        myWynagrodzenieUstaw.N009_Nagroda = Sklad_U(30)
        myWynagrodzenieUstaw.N010_Nagroda_Jubileuszowa = Sklad_U(31)
        myWynagrodzenieUstaw.N011_Odprawa_Emerytalna = Sklad_U(32)
        myWynagrodzenieUstaw.N012_Odprawa_Pośmiertna = Sklad_U(33)
        myWynagrodzenieUstaw.A003_Nadgodziny = Sklad_U(34)
        myWynagrodzenieUstaw.A510_Ilość_godzin_nadliczbowych = Sklad_U(35)
        myWynagrodzenieUstaw.A004_Godziny_Nocne = Sklad_U(36)
        myWynagrodzenieUstaw.A511_Ilość_godzin_nocnych = Sklad_U(37)
        ' Piece-work entries come in triples of amount, unit and rate starting at 38, so set n
        ' starts at 38 + 3 × (n − 1). For example, set 05 starts at 38 + 12 = 50.
        myWynagrodzenieUstaw.F001_Akordowa_01 = Sklad_U(38)
        myWynagrodzenieUstaw.P521_Akord_01_JM = Sklad_U(39)
        myWynagrodzenieUstaw.P521_Akord_01_Stawka = Sklad_U(40)
        myWynagrodzenieUstaw.F002_Akordowa_02 = Sklad_U(41)
        myWynagrodzenieUstaw.P522_Akord_02_JM = Sklad_U(42)
        myWynagrodzenieUstaw.P522_Akord_02_Stawka = Sklad_U(43)
        myWynagrodzenieUstaw.F003_Akordowa_03 = Sklad_U(44)
        myWynagrodzenieUstaw.P523_Akord_03_JM = Sklad_U(45)
        myWynagrodzenieUstaw.P523_Akord_03_Stawka = Sklad_U(46)
        myWynagrodzenieUstaw.F004_Akordowa_04 = Sklad_U(47)
        myWynagrodzenieUstaw.P524_Akord_04_JM = Sklad_U(48)
        myWynagrodzenieUstaw.P524_Akord_04_Stawka = Sklad_U(49)
        myWynagrodzenieUstaw.F005_Akordowa_05 = Sklad_U(50)
        myWynagrodzenieUstaw.P525_Akord_05_JM = Sklad_U(51)
        myWynagrodzenieUstaw.P525_Akord_05_Stawka = Sklad_U(52)
        myWynagrodzenieUstaw.F006_Akordowa_06 = Sklad_U(53)
        myWynagrodzenieUstaw.P526_Akord_06_JM = Sklad_U(54)
        myWynagrodzenieUstaw.P526_Akord_06_Stawka = Sklad_U(55)
        myWynagrodzenieUstaw.F007_Akordowa_07 = Sklad_U(56)
        myWynagrodzenieUstaw.P527_Akord_07_JM = Sklad_U(57)
        myWynagrodzenieUstaw.P527_Akord_07_Stawka = Sklad_U(58)
        myWynagrodzenieUstaw.F008_Akordowa_08 = Sklad_U(59)
        myWynagrodzenieUstaw.P528_Akord_08_JM = Sklad_U(60)
        myWynagrodzenieUstaw.P528_Akord_08_Stawka = Sklad_U(61)
        myWynagrodzenieUstaw.F009_Akordowa_09 = Sklad_U(62)
        myWynagrodzenieUstaw.P529_Akord_09_JM = Sklad_U(63)
        myWynagrodzenieUstaw.P529_Akord_09_Stawka = Sklad_U(64)
        ' Commission entries come in triples of amount, base and percent starting at 65. For
        ' example, the third set starts at 65 + 3 × 2 = 71.
        myWynagrodzenieUstaw.F001_Prowizja_21 = Sklad_U(65)
        myWynagrodzenieUstaw.P031_Prowizja_01_Podstawa = Sklad_U(66)
        myWynagrodzenieUstaw.P031_Prowizja_01_Procent = Sklad_U(67)
        myWynagrodzenieUstaw.F002_Prowizja_22 = Sklad_U(68)
        myWynagrodzenieUstaw.P032_Prowizja_02_Podstawa = Sklad_U(69)
        myWynagrodzenieUstaw.P032_Prowizja_02_Procent = Sklad_U(70)
        myWynagrodzenieUstaw.F003_Prowizja_23 = Sklad_U(71)
        myWynagrodzenieUstaw.P033_Prowizja_03_Podstawa = Sklad_U(72)
        myWynagrodzenieUstaw.P033_Prowizja_03_Procent = Sklad_U(73)
        ' Indices 74 to 77 hold leave pay: the equivalent, the wage, then hours and days.
        myWynagrodzenieUstaw.U001_Urlop_Ekwiwalent = Sklad_U(74)
        myWynagrodzenieUstaw.U002_Urlop_Wynagrodzenie = Sklad_U(75)
        myWynagrodzenieUstaw.U101_Urlop_ilość_godzin_urlopu = Sklad_U(76)
        myWynagrodzenieUstaw.U102_Urlop_ilość_dni_urlopu = Sklad_U(77)
        ' Indices 78 to 80 hold sickness values, and indices 81 to 87 hold benefit amounts.
        myWynagrodzenieUstaw.Z006_Ch_Wynagrodzenie_za_okres_choroby = Sklad_U(78)
        myWynagrodzenieUstaw.Z011_Ch_Zasiłek_chorobowy_ZUS = Sklad_U(79)
        myWynagrodzenieUstaw.Z001_Ch_liczba_dni_choroby_L4 = Sklad_U(80)
        myWynagrodzenieUstaw.Z109_ZR_Zasiłek_rodzinny_kwota = Sklad_U(81)
        myWynagrodzenieUstaw.Z110_ZW_Zasiłek_wyrównawczy_kwota = Sklad_U(82)
        myWynagrodzenieUstaw.Z120_ZŚR_Świadczenie_rehabilitacyjne_kwota = Sklad_U(83)
        myWynagrodzenieUstaw.Z130_ZP_Zasiłek_pogrzebowy_kwota = Sklad_U(84)
        myWynagrodzenieUstaw.Z140_ZP_Zasiłek_pielęgnacyjny_kwota = Sklad_U(85)
        myWynagrodzenieUstaw.Z152_ZO_Zasiłek_opiekuńczy_kwota = Sklad_U(86)
        myWynagrodzenieUstaw.Z161_ZM_Zasiłek_macierzyński_kwota = Sklad_U(87)
        ' Indices 88 to 93 hold the deduction amounts, and the rounding values follow at 94 to 96.
        myWynagrodzenieUstaw.R001_Potracenie_Alimenty = Sklad_U(88)
        myWynagrodzenieUstaw.R002_Potrącenie_Inne = Sklad_U(89)
        myWynagrodzenieUstaw.R003_Potrącenie_Kasa_Pracownicza = Sklad_U(90)
        myWynagrodzenieUstaw.R004_Potrącenie_Odpowiedzialność_Materialna = Sklad_U(91)
        myWynagrodzenieUstaw.R005_Potrącenie_Ubezpieczenie = Sklad_U(92)
        myWynagrodzenieUstaw.R006_Potrącenie_Zaliczka = Sklad_U(93)
        myWynagrodzenieUstaw.Z900_Zaokrąglenie_do_celów_ZUS = Sklad_U(94)
        myWynagrodzenieUstaw.Z901_Zaokrąglenie_podstawy_opodatkowania = Sklad_U(95)
        myWynagrodzenieUstaw.Z902_Zaokraglenie_zaliczli_na_podatek = Sklad_U(96)
        myWynagrodzenieUstaw.D011_Dodatek_Motywacyjny = Sklad_U(97)
        myWynagrodzenieUstaw.D012_Dodatek_Wychowawczy = Sklad_U(98)
        myWynagrodzenieUstaw.D011_Dodatek_Inne = Sklad_U(99)
        myWynagrodzenieUstaw.R007_Dopłata_do_wynagrodzenia_Kwota = Sklad_U(100)
        ' Here the index order breaks. Hours and days of unpaid leave come from 151 and 152, while
        ' its deduction on the next line comes from 101. Unjustified absence follows the same
        ' pattern, with 153 and 154 for hours and days and 102 for the deduction. Slots 151 to 154
        ' therefore belong to fields assigned in the middle of this list.
        myWynagrodzenieUstaw.U201_Urlop_bezpłatny_ilość_godzin = Sklad_U(151)
        myWynagrodzenieUstaw.U202_Urlop_bezpłatny_ilość_dni = Sklad_U(152)
        myWynagrodzenieUstaw.U205_Urlop_bezpłatny_Potrącenie = Sklad_U(101)
        myWynagrodzenieUstaw.U301_Nieobecnosc_nieusprawiedliwiona_ilość_godzin = Sklad_U(153)
        myWynagrodzenieUstaw.U302_Nieobecnosc_nieusprawiedliwiona_ilość_dni = Sklad_U(154)
        myWynagrodzenieUstaw.U305_Nieobecnosc_nieusprawiedliwiona_potracenie = Sklad_U(102)
        ' From 103 to 129, each leave type takes three consecutive slots. The first three types
        ' are stored as wage, hours, days, and the later types as deduction, hours, days. For
        ' example, the last triple starts at 112 + 3 × 5 = 127.
        myWynagrodzenieUstaw.U409_Urlop_okolicznosciowy_wynagrodzenie = Sklad_U(103)
        myWynagrodzenieUstaw.U401_Urlop_okolicznosciowy_ilość_godzin_urlopu = Sklad_U(104)
        myWynagrodzenieUstaw.U402_Urlop_okolicznosciowy_ilość_dni_urlopu = Sklad_U(105)
        myWynagrodzenieUstaw.U509_Urlop_zadanie_wynagrodzenie = Sklad_U(106)
        myWynagrodzenieUstaw.U501_Urlop_zadanie_ilość_godzin_urlopu = Sklad_U(107)
        myWynagrodzenieUstaw.U502_Urlop_zadanie_ilość_dni_urlopu = Sklad_U(108)
        myWynagrodzenieUstaw.U519_Urlop_op_dziecko_wynagrodzenie = Sklad_U(109)
        myWynagrodzenieUstaw.U511_Urlop_op_dziecko_ilość_godzin_urlopu = Sklad_U(110)
        myWynagrodzenieUstaw.U512_Urlop_op_dziecko_ilość_dni_urlopu = Sklad_U(111)
        myWynagrodzenieUstaw.U520_Urlop_macierzyński_Potrącenie = Sklad_U(112)
        myWynagrodzenieUstaw.U520_Urlop_macierzyński_godziny = Sklad_U(113)
        myWynagrodzenieUstaw.U520_Urlop_macierzyński_dni = Sklad_U(114)
        myWynagrodzenieUstaw.U521_Urlop_macierzyński_dodatkowy_Potrącenie = Sklad_U(115)
        myWynagrodzenieUstaw.U521_Urlop_macierzyński_dodatkowy_godziny = Sklad_U(116)
        myWynagrodzenieUstaw.U521_Urlop_macierzyński_dodatkowy_dni = Sklad_U(117)
        myWynagrodzenieUstaw.U522_Urlop_rodzicielski_Potrącenie = Sklad_U(118)
        myWynagrodzenieUstaw.U522_Urlop_rodzicielski_godziny = Sklad_U(119)
        myWynagrodzenieUstaw.U522_Urlop_rodzicielski_dni = Sklad_U(120)
        myWynagrodzenieUstaw.U523_Urlop_wychowawczy_Potrącenie = Sklad_U(121)
        myWynagrodzenieUstaw.U523_Urlop_wychowawczy_godziny = Sklad_U(122)
        myWynagrodzenieUstaw.U523_Urlop_wychowawczy_dni = Sklad_U(123)
        myWynagrodzenieUstaw.U524_Urlop_tacierzynski_Potrącenie = Sklad_U(124)
        myWynagrodzenieUstaw.U524_Urlop_tacierzynski_godziny = Sklad_U(125)
        myWynagrodzenieUstaw.U524_Urlop_tacierzynski_dni = Sklad_U(126)
        myWynagrodzenieUstaw.U525_Urlop_ojcowski_Potrącenie = Sklad_U(127)
        myWynagrodzenieUstaw.U525_Urlop_ojcowski_godziny = Sklad_U(128)
        myWynagrodzenieUstaw.U525_Urlop_ojcowski_dni = Sklad_U(129)
        ' Indices 130 to 140 hold allowances, the two later deductions and the trip amounts, in
        ' the order written.
        myWynagrodzenieUstaw.D014_Dodatek_szkodliwy = Sklad_U(130)
        myWynagrodzenieUstaw.D015_Dodatek_za_pranie = Sklad_U(131)
        myWynagrodzenieUstaw.D016_Dodatek_za_odziez = Sklad_U(132)
        myWynagrodzenieUstaw.D017_Dodatek_za_dojazd_do_pracy = Sklad_U(133)
        myWynagrodzenieUstaw.D018_Dodatek_ryczalt_samochodowy = Sklad_U(134)
        myWynagrodzenieUstaw.R009_Potrącenie_Komornik = Sklad_U(135)
        myWynagrodzenieUstaw.R010_Potrącenie_ZFSS = Sklad_U(136)
        myWynagrodzenieUstaw.D050_Delegacja_A_kwota = Sklad_U(137)
        myWynagrodzenieUstaw.D051_Delegacja_B_kwota = Sklad_U(138)
        myWynagrodzenieUstaw.D008_Dodatek_Swiadczenie_nieodplatne_samochod = Sklad_U(139)
        myWynagrodzenieUstaw.D008_Dodatek_Swiadczenie_nieodplatne_inne = Sklad_U(140)
        ' Indices 141 to 144 hold the employee and employer amounts, basic first and then
        ' additional.
        myWynagrodzenieUstaw.PPK_pracownik_podstawowe_kwota = Sklad_U(141)
        myWynagrodzenieUstaw.PPK_pracownik_dodatkowe_kwota = Sklad_U(142)
        myWynagrodzenieUstaw.PPK_firma_podstawowe_kwota = Sklad_U(143)
        myWynagrodzenieUstaw.PPK_firma_dodatkowe_kwota = Sklad_U(144)
        ' Indices 145 and 146 hold hours and the rate per hour, separate from the hourly pair at
        ' indices 2 and 3. Indices 147 and 148 hold the two compensation values.
        myWynagrodzenieUstaw.ile_godzin = Sklad_U(145)
        myWynagrodzenieUstaw.stawka_za_godzine = Sklad_U(146)
        myWynagrodzenieUstaw.U999_Urlop_Rekompesata = Sklad_U(147)
        myWynagrodzenieUstaw.Z099_Ch_Rekompesata = Sklad_U(148)
        ' With 151 to 154 for unpaid leave and absence above, Sklad_U needs at least 155 elements.
        myWynagrodzenieUstaw.Kierowca_Zagraniczny_Dodatek_zagraniczny = Sklad_U(149)
        ' Index 150 is the last slot before the 151 to 154 block used above, so a new field added
        ' after this line would collide with that block unless it is given an index past 154.
        myWynagrodzenieUstaw.Kierowca_Zagraniczny_Delegacja_wirytualna = Sklad_U(150)
    End Sub

End Class
