Imports System.Dynamic
Imports ParamAlrelix
Imports SkladAlrelix
Imports Sys32Alrelix

''' <summary>
''' Does what the main program does at its start: the current period and company, then the parameter
''' and pay-component tables handed into the records. Run it from this folder, which holds the data.
''' </summary>
Module Program
    Sub Main()
        Dim sys32 As New SystemAlrelix
        Dim lista As String = "", status As String = "", lista_plik As String = "", lista_tmp As String = "", firma As String = ""
        ' Aktualny_Okres fills all four strings by reference: the period's description and status,
        ' plus the .bfz and .tmp paths of its list file under Listy.
        sys32.Aktualny_Okres(lista, status, lista_plik, lista_tmp)
        sys32.Aktualna_Firma(firma)
        Console.WriteLine("Okres: " & lista & " (" & status & "), lista w " & lista_plik)
        Console.WriteLine("Firma: " & firma)

        ' Each array is declared to index 53, so it has 54 slots, and 53 is passed below as that
        ' last index; Par_N starts as Nothing and the call fills it with labels.
        Dim Par_N As Object = Nothing, Par_L(53) As Integer, Par_T(53) As String, Par_W(53) As String
        Dim param As New LoadParamClass
        param.Parametry_Load_Tablica(Par_N, Par_L, Par_T, Par_W, 53, "0.00", "0")
        Dim myZUS As Object = New ExpandoObject(), mySkala As Object = New ExpandoObject()
        Dim myUmowy As Object = New ExpandoObject(), myPozostałe As Object = New ExpandoObject()
        ' Fields are added to the ExpandoObjects, so they are read below by late binding; each is
        ' filled from a fixed index of Par_W, such as FEP from 51.
        param.Parametry_Load_Zmienne(myZUS, mySkala, myUmowy, myPozostałe, Par_W)
        Console.WriteLine(Par_N(6) & ": " & myZUS.Emerytalne)
        Console.WriteLine(Par_N(27) & ": " & myZUS.MinimalneWynagrodzenieZaPracę)
        Console.WriteLine(Par_N(31) & ": " & mySkala.I_Stawka)
        Console.WriteLine(Par_N(45) & ": " & myUmowy.Koszty_Um_Zlec)
        Console.WriteLine(Par_N(51) & ": " & myZUS.FEP)

        ' There are 155 slots, one per pay component; names keep their 35-character padding, which
        ' is why they are trimmed when printed.
        Dim Sklad_L(154) As Integer, Sklad_N(154) As String, Sklad_U(154) As String
        Dim sklad As New LoadClass
        sklad.Tablica(Sklad_L, Sklad_N, Sklad_U, 154)
        Dim myWynagrodzenieUstaw As Object = New ExpandoObject()
        sklad.Zmienna(myWynagrodzenieUstaw, Sklad_U)
        For i = 0 To 3
            Console.WriteLine(Sklad_L(i).ToString("0000") & " " & Trim(Sklad_N(i)) & ": " & Sklad_U(i))
        Next
        Console.WriteLine("A000_Zasadnicze: " & myWynagrodzenieUstaw.A000_Zasadnicze)
    End Sub
End Module
