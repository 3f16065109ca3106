' Keeps the program's data in plain text files under the current working directory and reads and
' writes them line by line. The Gdzie_ methods turn a bare name into a main path and a matching
' .tmp path, and the other methods take both paths, so a caller resolves paths first and then
' passes them on. The firm and array writers copy the main file to its .tmp path before rewriting
' it. Ile_Rekordów returns a last index that the scanning readers use as a loop bound.
' Aktualna_Firma, Aktualny_Okres and Aktualny_Rok_Miesiac read a whole file and keep the last line
' whose flag column holds "1". Failures inside the Try blocks are shown in a message box and are
' not raised to the caller.
Imports System.IO

Public Class SystemAlrelix

    ''' <summary>
    ''' Shared writer used by Nowy_Plik and by the firm, registration and array writers. Each method
    ''' sets it and closes it before returning, so these calls must not overlap.
    ''' </summary>
    Private myStreamWriter As StreamWriter
    ''' <summary>
    ''' Shared reader used by the firm reader and the three scans. The scans open it only after
    ''' Ile_Rekordów has closed its own numbered handle on the same file.
    ''' </summary>
    Private myStreamReader As StreamReader

    ''' <summary>
    ''' Builds paths in the working directory itself. For example, a current directory of C:\App and
    ''' the name "Alrelix" give C:\App\Alrelix.bfz and C:\App\Alrelix.tmp. CurDir is read on each
    ''' call, so the paths follow any later change of the working directory.
    ''' </summary>
    Public Sub Gdzie_Root(ByVal myFile, ByRef myFullPath, ByRef myFullPathTmp)
        Dim myPath As String = ""
        Dim myShortPath As String = ""

        myPath = CurDir()
        myShortPath = "\"

        myFullPath = myPath + myShortPath + myFile + ".bfz"
        myFullPathTmp = myPath + myShortPath + myFile + ".tmp"

    End Sub

    ''' <summary>
    ''' Same scheme under the Baza subfolder. The folder is not created here, so the file calls that
    ''' follow fail unless it already exists.
    ''' </summary>
    Public Sub Gdzie_Baza(ByVal myFile, ByRef myFullPath, ByRef myFullPathTmp)
        Dim myPath As String = ""
        Dim myShortPath As String = ""

        myPath = CurDir()
        myShortPath = "\Baza\"

        myFullPath = myPath + myShortPath + myFile + ".bfz"
        myFullPathTmp = myPath + myShortPath + myFile + ".tmp"

    End Sub

    ''' <summary>
    ''' Same scheme under the Listy subfolder. Aktualny_Okres passes the seven-character period code
    ''' taken from Okresy as the name.
    ''' </summary>
    Public Sub Gdzie_Listy(ByVal myFileLista, ByRef myFullPath, ByRef myFullPathTmp)
        Dim myPath As String = ""
        Dim myShortPath As String = ""

        myPath = CurDir()
        myShortPath = "\Listy\"

        myFullPath = myPath + myShortPath + myFileLista + ".bfz"
        myFullPathTmp = myPath + myShortPath + myFileLista + ".tmp"

    End Sub

    ''' <summary>
    ''' Same .bfz/.tmp pairing under the Raporty subfolder.
    ''' </summary>
    Public Sub Gdzie_Raporty(ByVal myFile, ByRef myFullPath, ByRef myFullPathTmp)
        Dim myPath As String = ""
        Dim myShortPath As String = ""

        myPath = CurDir()
        myShortPath = "\Raporty\"

        myFullPath = myPath + myShortPath + myFile + ".bfz"
        myFullPathTmp = myPath + myShortPath + myFile + ".tmp"

    End Sub

    ''' <summary>
    ''' The result is the text "Tak" when the main file exists and "Nie" otherwise, not a Boolean,
    ''' so callers compare strings.
    ''' </summary>
    Public Sub Sprawdz_Plik(ByVal myFullPath, ByVal myFullPathTmp, ByRef myYesNo)
        If File.Exists(myFullPath) Then
            myYesNo = "Tak"
        Else
            myYesNo = "Nie"
        End If
    End Sub

    ''' <summary>
    ''' File.CreateText truncates an existing file, so this empties both files if they are already
    ''' there. Each writer is closed at once so the files are not left open.
    ''' </summary>
    Public Sub Nowy_Plik(ByVal myFullPath, ByVal myFullPathTmp)

        myStreamWriter = File.CreateText(myFullPath)
        myStreamWriter.Close()
        myStreamWriter = File.CreateText(myFullPathTmp)
        myStreamWriter.Close()

    End Sub

    ''' <summary>
    ''' Returns the index of the last line, not the line count. For example, a file of 5 lines gives
    ''' 4, and callers loop For 0 To that value. An empty file also gives -1, the same value that is
    ''' set when the file cannot be read.
    ''' </summary>
    Public Sub Ile_Rekordów(ByRef ile_jest_Rekordów As Integer, ByVal myFullPath As String)
        '----------------------------------------------------------------------------------------------
        '--- ODCZYT
        '-------------------------------------------------------------------------------------------------       

        Try

            Dim newFileNumber As Integer

            Dim myTemp As String = ""
            ' FreeFile picks an unused legacy file number, so this open does not clash with other
            ' numbered files that are open.
            newFileNumber = FreeFile()

            ile_jest_Rekordów = 0

            FileOpen(newFileNumber, myFullPath, OpenMode.Input)

            Do Until EOF(newFileNumber)
                myTemp = LineInput(newFileNumber)
                ile_jest_Rekordów = ile_jest_Rekordów + 1
            Loop

            FileClose(newFileNumber)


            ile_jest_Rekordów = ile_jest_Rekordów - 1

        Catch ex As Exception
            ' With -1, the callers' For 0 To -1 loops run zero times.
            ile_jest_Rekordów = -1
            MsgBox("Wystapił nieoczekiwany błąd programu - Sollelix 2022(C)     " & vbCrLf & vbCrLf &
                   "Uszkodzony lub brak pliku : " & vbCrLf & vbCrLf &
                    myFullPath & vbCrLf & vbCrLf &
                   "Odtwórz bazę z kopi bezpieczeństwa." & vbCrLf & vbCrLf &
                   "Procedura: Ile_Rekordów() - Klasa : System32Alrelix " & vbCrLf & vbCrLf &
                   "Nr : 001")
        End Try

    End Sub

    ''' <summary>
    ''' Writes 26 lines: a marker line, then 25 firm fields in a fixed order. Wczytaj_Firma_z_Pliku
    ''' reads them back by the same indexes, so both lists must change together. myFirma is
    ''' late-bound, so a misspelled property fails only at run time.
    ''' </summary>
    Public Sub Zapisz_Firma_do_Pliku(ByRef myFirma, ByVal myFullPath, ByVal myFullPathTmp)
        Dim intI As Integer
        Dim myTab(0 To 25)

        intI = 0

        ' Makes the backup copy before the main file is rewritten. This call sits outside the Try,
        ' so a missing main file raises to the caller instead of showing a message.
        FileCopy(myFullPath, myFullPathTmp)
        ' Wczytaj_Firma_z_Pliku checks for this marker before it accepts the file.
        myTab(0) = "Sollelix(c)"
        myTab(1) = myFirma.Nazwa
        myTab(2) = myFirma.Skrót
        myTab(3) = myFirma.Kod_pocztowy
        myTab(4) = myFirma.Miejscowość
        myTab(5) = myFirma.Adres
        myTab(6) = myFirma.Województwo
        myTab(7) = myFirma.Powiat
        myTab(8) = myFirma.Gmina
        myTab(9) = myFirma.Poczta
        myTab(10) = myFirma.NIP
        myTab(11) = myFirma.Regon
        myTab(12) = myFirma.US_Nazwa
        myTab(13) = myFirma.US_Adres
        myTab(14) = myFirma.ZUS_Nazwa
        myTab(15) = myFirma.ZUS_Adres
        myTab(16) = myFirma.Bank_Nazwa
        myTab(17) = myFirma.Bank_Konto
        myTab(18) = myFirma.Telefon
        myTab(19) = myFirma.Email
        myTab(20) = myFirma.Osoba_Fizyczna
        myTab(21) = myFirma.Właściciel_Nazwiskio
        myTab(22) = myFirma.Właściciel_Imię_Pierwsze
        myTab(23) = myFirma.Właściciel_Data_Urodzenia
        myTab(24) = myFirma.Płatnik
        myTab(25) = myFirma.Pesel

        Try
            ' CreateText truncates the main file. If writing fails partway, the .tmp copy still
            ' holds the earlier contents.
            myStreamWriter = File.CreateText(myFullPath)
            For intI = 0 To 25
                myStreamWriter.WriteLine(myTab(intI))
            Next
            myStreamWriter.Close()

        Catch ex As Exception
            MsgBox("Wystapił nieoczekiwany błąd programu: Sollelix 2022(C)      " & vbCrLf & vbCrLf &
              "Uszkodzony lub brak pliku: Firma.bfz " & vbCrLf & vbCrLf &
              "Odtwórz bazę z kopi bezpieczeństwa" & vbCrLf & vbCrLf &
              "Procedura: Wczytaj_Firma_z_Pliku()" & vbCrLf & vbCrLf &
              "Nr : 002")
        End Try


    End Sub

    ''' <summary>
    ''' Reads the 26 lines written by Zapisz_Firma_do_Pliku and copies them into myFirma by index,
    ''' but only when the first line is the expected marker.
    ''' </summary>
    Public Sub Wczytaj_Firma_z_Pliku(ByRef myFirma, ByVal myFullPath, ByVal myFullPathTmp)
        '----------------------------------------------------------------------------------------------
        '--- ODCZYT
        '-------------------------------------------------------------------------------------------------       
        Dim intI As Integer
        Dim myText As String = ""
        Dim myTab(0 To 25)


        intI = 0

        Try
            myStreamReader = File.OpenText(myFullPath)

            ' Always reads 26 lines. Past the end ReadLine returns Nothing and Trim turns it into
            ' an empty string, so a short file leaves blank trailing fields and raises no error.
            For intI = 0 To 25
                myText = Trim(myStreamReader.ReadLine())
                myTab(intI) = myText
            Next
            myStreamReader.Close()

            ' A wrong first line leaves myFirma unchanged and shows message 003.
            If myTab(0) = "Sollelix(c)" Then
                myFirma.Nazwa = myTab(1)
                myFirma.Skrót = myTab(2)
                myFirma.Kod_pocztowy = myTab(3)
                myFirma.Miejscowość = myTab(4)
                myFirma.Adres = myTab(5)
                myFirma.Województwo = myTab(6)
                myFirma.Powiat = myTab(7)
                myFirma.Gmina = myTab(8)
                myFirma.Poczta = myTab(9)
                myFirma.NIP = myTab(10)
                myFirma.Regon = myTab(11)
                myFirma.US_Nazwa = myTab(12)
                myFirma.US_Adres = myTab(13)
                myFirma.ZUS_Nazwa = myTab(14)
                myFirma.ZUS_Adres = myTab(15)
                myFirma.Bank_Nazwa = myTab(16)
                myFirma.Bank_Konto = myTab(17)
                myFirma.Telefon = myTab(18)
                myFirma.Email = myTab(19)
                myFirma.Osoba_Fizyczna = myTab(20)
                myFirma.Właściciel_Nazwiskio = myTab(21)
                myFirma.Właściciel_Imię_Pierwsze = myTab(22)
                myFirma.Właściciel_Data_Urodzenia = myTab(23)
                myFirma.Płatnik = myTab(24)
                myFirma.Pesel = myTab(25)
            Else
                MsgBox("Wystapił nieoczekiwany błąd programu: Sollelix 2022(C)      " & vbCrLf & vbCrLf &
                       "Uszkodzony lub brak pliku: Firma.bfz " & vbCrLf & vbCrLf &
                       "Odtwórz bazę z kopi bezpieczeństwa" & vbCrLf & vbCrLf &
                       "Procedura: Wczytaj_Firma_z_Pliku()" & vbCrLf & vbCrLf &
                       "Nr : 003")
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox("Wystapił nieoczekiwany błąd programu: Sollelix 2022(C)      " & vbCrLf & vbCrLf &
                "Uszkodzony lub brak pliku: Firma.bfz " & vbCrLf & vbCrLf &
                "Odtwórz bazę z kopi bezpieczeństwa" & vbCrLf & vbCrLf &
                "Procedura: Wczytaj_Firma_z_Pliku()" & vbCrLf & vbCrLf &
                "Nr : 004")
        End Try

    End Sub

    ''' <summary>
    ''' Scans Alrelix.bfz in the working directory and returns the whole line of the last record
    ''' whose tenth character is "1". If no line matches, the output keeps the value passed in.
    ''' </summary>
    Public Sub Aktualna_Firma(ByRef Aktualna_Firma)
        Dim myFile As String = ""
        Dim myFullPath As String = ""
        Dim myFullPathTmp As String = ""
        Dim myYesNo As String = ""
        Dim ile_jest_Rekordów As Integer = 0
        Dim intX As Integer

        Dim myText As String = ""

        Try
            myFile = "Alrelix"

            Gdzie_Root(myFile, myFullPath, myFullPathTmp)

            ' Provides the last index, so the loop below reads every line exactly once.
            Ile_Rekordów(ile_jest_Rekordów, myFullPath)

            myStreamReader = File.OpenText(myFullPath)

            For intX = 0 To ile_jest_Rekordów
                myText = Trim(myStreamReader.ReadLine())
                ' Mid is 1-based, so position 10 is the tenth character. A line shorter than ten
                ' characters gives an empty string and never matches.
                If Mid(myText, 10, 1) = "1" Then
                    Aktualna_Firma = myText
                End If
            Next
            myStreamReader.Close()
        Catch ex As Exception
            MsgBox("Wystapił nieoczekiwany błąd programu - Sollelix 2022(C)     " & vbCrLf & vbCrLf &
                   "Uszkodzony lub brak pliku: " & vbCrLf & vbCrLf &
                   myFullPath & vbCrLf & vbCrLf &
                   "Odtwórz bazę z kopi bezpieczeństwa" & vbCrLf & vbCrLf &
                   "Procedura: Aktualny_Okres()" & vbCrLf & vbCrLf &
                   "Nr : 005")
        End Try

    End Sub

    ''' <summary>
    ''' Like Gdzie_Root, but the main file gets a .txt extension.
    ''' </summary>
    Public Sub Gdzie_Rejestracja(ByVal myFile, ByRef myFullPath, ByRef myFullPathTmp)
        Dim myPath As String = ""
        Dim myShortPath As String = ""

        myPath = CurDir()
        myShortPath = "\"

        myFullPath = myPath + myShortPath + myFile + ".txt"
        myFullPathTmp = myPath + myShortPath + myFile + ".tmp"

    End Sub

    ''' <summary>
    ''' Writes 18 lines, a marker line and then 17 registration fields, with no .tmp backup first.
    ''' Rejestracja_Odczyt fills the fields back by the same indexes.
    ''' </summary>
    Public Sub Rejestracja_Zapisz(ByRef myRejestracja, ByVal myFullPath, ByVal myFullPathTmp)
        Try
            Dim intI As Integer
            Dim myTab(0 To 17)

            intI = 0

            myTab(0) = "Sollelix(c)-2017 R"
            myTab(1) = myRejestracja.Firma
            myTab(2) = myRejestracja.Kod
            myTab(3) = myRejestracja.Miasto
            myTab(4) = myRejestracja.Adres
            myTab(5) = myRejestracja.Nip
            myTab(6) = myRejestracja.eMail
            myTab(7) = myRejestracja.Id
            myTab(8) = myRejestracja.infA
            myTab(9) = myRejestracja.infB
            myTab(10) = myRejestracja.infC
            myTab(11) = myRejestracja.infD
            myTab(12) = myRejestracja.klucz_CD
            myTab(13) = myRejestracja.kontakt_osoba
            myTab(14) = myRejestracja.kontakt_telefon
            myTab(15) = myRejestracja.infE
            myTab(16) = myRejestracja.infF
            myTab(17) = myRejestracja.infG


            myStreamWriter = File.CreateText(myFullPath)

            For intI = 0 To 17
                myStreamWriter.WriteLine(myTab(intI))
            Next

            myStreamWriter.Close()

        Catch ex As Exception
            MsgBox("Wystapił nieoczekiwany błąd programu - Sollelix 2022(C)      " & vbCrLf & vbCrLf &
                   "Uszkodzony lub brak pliku: Rejestracja.txt " & vbCrLf & vbCrLf &
                   "Odtwórz bazę z kopi bezpieczeństwa" & vbCrLf & vbCrLf &
                   "Numer błędu : 050" & vbCrLf & vbCrLf &
                   "Nr : 006")
        End Try
    End Sub

    Public Sub Rejestracja_Odczyt(ByRef myRejestracja, ByVal myFullPath, ByVal myFullPathTmp)
        '----------------------------------------------------------------------------------------------
        '--- ODCZYT Zmiennej Rejestracja
        '-------------------------------------------------------------------------------------------------       
        Try
            Dim myText As String = ""
            Dim intI As Integer = 0

            Dim myTab(0 To 17)

            ' Uses a local reader, not the shared field, so the shared myStreamReader is left as
            ' it was.
            Dim myStream As StreamReader = File.OpenText(myFullPath)

            For intI = 0 To 17
                myText = myStream.ReadLine()
                myTab(intI) = myText
            Next
            myStream.Close()

            myTab(0) = "Sollelix(c)-2011 R"
            myRejestracja.Firma = myTab(1)
            myRejestracja.Kod = myTab(2)
            myRejestracja.Miasto = myTab(3)
            myRejestracja.Adres = myTab(4)
            myRejestracja.Nip = myTab(5)
            myRejestracja.eMail = myTab(6)
            myRejestracja.Id = myTab(7)
            myRejestracja.infA = myTab(8)
            myRejestracja.infB = myTab(9)
            myRejestracja.infC = myTab(10)
            myRejestracja.infD = myTab(11)
            myRejestracja.klucz_CD = myTab(12)
            myRejestracja.kontakt_osoba = myTab(13)
            myRejestracja.kontakt_telefon = myTab(14)
            myRejestracja.infE = myTab(15)
            myRejestracja.infF = myTab(16)
            myRejestracja.infG = myTab(17)


        Catch ex As Exception
            MsgBox("Wystapił nieoczekiwany błąd programu: Sollelix 2022(C)      " & vbCrLf & vbCrLf &
                   "Uszkodzony lub brak pliku: Rejestracja.txt " & vbCrLf & vbCrLf &
                   "Odtwórz bazę z kopi bezpieczeństwa" & vbCrLf & vbCrLf &
                   "Clasa : SystemAlrelix; Procedura: Rejestracja_Odczyt()" & vbCrLf & vbCrLf &
                   "Nr : 007")

        End Try

    End Sub

    ''' <summary>
    ''' Fills the caller's array with ile_Rekordów + 1 trimmed lines, so pass the last index from
    ''' Ile_Rekordów. Arrays are reference types, so the caller sees the filled elements even though
    ''' the array is passed ByVal. An array too small for the count raises an index error, which is
    ''' caught and shown as message 008.
    ''' </summary>
    Public Sub myTablica_wczytaj_z_Pliku(ByVal myTablica, ByVal ile_Rekordów, ByVal myFullPath, ByVal myFullPathTmp, ByVal mySort)
        '----------------------------------------------------------------------------------------------
        '--- ODCZYT
        '-------------------------------------------------------------------------------------------------       
        Dim indeksTablica As Integer = 0
        Dim myTextZmienna As String = ""

        Try
            Dim myStreamReader As StreamReader = File.OpenText(myFullPath)

            For indeksTablica = 0 To ile_Rekordów
                myTextZmienna = Trim(myStreamReader.ReadLine())
                myTablica(indeksTablica) = myTextZmienna
            Next

            myStreamReader.Close()
        Catch ex As Exception
            MsgBox("Wystapił nieoczekiwany błąd programu - Sollelix 2022(C)     " & vbCrLf & vbCrLf &
                  "Uszkodzony lub brak pliku: " & vbCrLf & vbCrLf +
                  myFullPath + vbCrLf + vbCrLf +
                  "Odtwórz bazę z kopi bezpieczeństwa." + vbCrLf + vbCrLf +
                  "Procedura: Wczytaj_myTablica_z_Pliku()" + " - Class System32Alrelix " + vbCrLf + vbCrLf +
                  " Nr : 008")

        End Try

        ' Sorting runs after the Try block, so it happens whether or not every line was read.
        ' Array.Sort orders the whole array in place, including any slots past ile_Rekordów.
        If mySort = True Then
            Array.Sort(myTablica)
        Else

        End If

    End Sub

    ''' <summary>
    ''' Backs up the file, then writes elements 0 to ile_Rekordów one per line. The bound is a last
    ''' index, like the value from Ile_Rekordów.
    ''' </summary>
    Public Sub myTablica_zapisz_do_Pliku(ByRef myTablica, ByVal ile_Rekordów, ByVal myFullPath, ByVal myFullPathTmp)
        Dim indeksTablica As Integer = 0

        FileCopy(myFullPath, myFullPathTmp)

        Try
            myStreamWriter = File.CreateText(myFullPath)

            For indeksTablica = 0 To ile_Rekordów
                myStreamWriter.WriteLine(myTablica(indeksTablica))
            Next
            myStreamWriter.Close()

        Catch ex As Exception
            MsgBox("Wystapił nieoczekiwany błąd programu - Sollelix 2022(C)     " & vbCrLf & vbCrLf &
                  "Uszkodzony lub brak pliku: " & vbCrLf & vbCrLf +
                  myFullPath + vbCrLf + vbCrLf +
                  "Odtwórz bazę z kopi bezpieczeństwa" + vbCrLf + vbCrLf +
                  "Procedura: Zapisz_myTablica_z_Pliku()" + vbCrLf + vbCrLf +
                  "Nr : 009")
        End Try

    End Sub

    ''' <summary>
    ''' Produces the same output as myTablica_zapisz_do_Pliku, but through legacy file number 1.
    ''' OpenMode.Output replaces the file's contents and does not append.
    ''' </summary>
    Public Sub myTablica_dodaj_do_Pliku(ByRef myTablica, ByVal ile_Rekordów, ByVal myFullPath, ByVal myFullPathTmp)
        Dim indeksTablica As Integer = 0

        FileCopy(myFullPath, myFullPathTmp)

        Try
            FileOpen(1, myFullPath, OpenMode.Output)

            For indeksTablica = 0 To ile_Rekordów
                ' PrintLine writes the element followed by a line break.
                PrintLine(1, myTablica(indeksTablica))
            Next
            FileClose(1)

        Catch ex As Exception
            MsgBox("Wystapił nieoczekiwany błąd programu - Sollelix 2022(C)    " & vbCrLf & vbCrLf &
                  "Uszkodzony lub brak pliku: " & vbCrLf & vbCrLf +
                  myFullPath + vbCrLf + vbCrLf +
                  "Odtwórz bazę z kopi bezpieczeństwa" + vbCrLf + vbCrLf +
                  "Procedura: Zapisz_myTablica_z_Pliku()" + vbCrLf + vbCrLf +
                  "Nr : 010")
        End Try

    End Sub

    ''' <summary>
    ''' Maps two-digit month text to the Polish month name. Any value outside "01" to "12", such as
    ''' "1", stays unchanged. The separate Ifs cannot chain, because no month name equals a later
    ''' digit string.
    ''' </summary>
    Public Sub Zamień_Liczba_Miesiąc(ByRef myText As String)

        If myText = "01" Then
            myText = "styczeń"
        End If

        If myText = "02" Then
            myText = "luty"
        End If

        If myText = "03" Then
            myText = "marzec"
        End If

        If myText = "04" Then
            myText = "kwiecień"
        End If

        If myText = "05" Then
            myText = "maj"
        End If

        If myText = "06" Then
            myText = "czerwiec"
        End If

        If myText = "07" Then
            myText = "lipiec"
        End If

        If myText = "08" Then
            myText = "sierpień"
        End If

        If myText = "09" Then
            myText = "wrzesień"
        End If

        If myText = "10" Then
            myText = "październik"
        End If

        If myText = "11" Then
            myText = "listopad"
        End If

        If myText = "12" Then
            myText = "grudzień"
        End If

    End Sub

    ''' <summary>
    ''' Reverse of Zamień_Liczba_Miesiąc. Names must match exactly, including case and Polish
    ''' letters, so "Marzec" stays as it is.
    ''' </summary>
    Public Sub Zamień_Miesiąc_liczba(ByRef myText As String)

        If myText = "styczeń" Then
            myText = "01"
        End If

        If myText = "luty" Then
            myText = "02"
        End If

        If myText = "marzec" Then
            myText = "03"
        End If

        If myText = "kwiecień" Then
            myText = "04"
        End If

        If myText = "maj" Then
            myText = "05"
        End If

        If myText = "czerwiec" Then
            myText = "06"
        End If

        If myText = "lipiec" Then
            myText = "07"
        End If

        If myText = "sierpień" Then
            myText = "08"
        End If

        If myText = "wrzesień" Then
            myText = "09"
        End If

        If myText = "październik" Then
            myText = "10"
        End If

        If myText = "listopad" Then
            myText = "11"
        End If

        If myText = "grudzień" Then
            myText = "12"
        End If


    End Sub

    ''' <summary>
    ''' Scans Okresy.bfz for the last record flagged as current and returns a display label, an open
    ''' or closed status, and the paths of its list file. Record layout by position: 1-4 year, 5-6
    ''' month, 7 kind digit, 8 current flag, 9 status.
    ''' </summary>
    Public Sub Aktualny_Okres(ByRef Aktualna_Lista, ByRef Aktualna_Lista_Status, ByRef Aktualna_Lista_Path, ByRef Aktualna_Lista_Path_Temp)
        Dim myFile As String = ""
        Dim myFullPath As String = ""
        Dim myFullPathTmp As String = ""
        Dim myFileLista As String = ""
        Dim ile_jest_Rekordów As Integer = 0
        Dim intX As Integer

        Dim myText As String = ""
        Dim PomocniczyRok As String = ""
        Dim PomocniczyMiesiac As String = ""
        Dim PomocniczyRodzaj As String = ""
        Dim PomocniczyGrupa As String = ""
        Dim PomocniczyAktualny As String = ""
        Dim PomocniczyStatus As String = ""


        Try
            myFile = "Okresy"

            Gdzie_Baza(myFile, myFullPath, myFullPathTmp)

            Ile_Rekordów(ile_jest_Rekordów, myFullPath)

            myStreamReader = File.OpenText(myFullPath)

            For intX = 0 To ile_jest_Rekordów

                myText = Trim(myStreamReader.ReadLine())
                ' Reads the flag at position 8. When several lines are flagged, each later one
                ' overwrites the outputs.
                If Mid(myText, 8, 1) = "1" Then
                    PomocniczyRok = Left(myText, 4)
                    PomocniczyMiesiac = Mid(myText, 5, 2)
                    Zamień_Liczba_Miesiąc(PomocniczyMiesiac)

                    ' Kind and group both come from position 7. The kind depends on which set the
                    ' digit belongs to, and the group renumbers the digit within that kind.
                    PomocniczyRodzaj = Mid(myText, 7, 1)
                    Zamień_Liczba_Rodzaj(PomocniczyRodzaj)

                    PomocniczyGrupa = Mid(myText, 7, 1)
                    ' Example: the line "202203610" gives year 2022 and month 03, which becomes
                    ' "marzec". Digit 6 gives kind "podstawowa" and group "2", and status 0 gives
                    ' "zamknięta". The label is "2022 marzec - podstawowa / 2" and the list file
                    ' is Listy\2022036.bfz.
                    If PomocniczyRodzaj = "podstawowa" Then
                        If PomocniczyGrupa = "0" Then
                            PomocniczyGrupa = "1"
                        End If
                        If PomocniczyGrupa = "6" Then
                            PomocniczyGrupa = "2"
                        End If
                        If PomocniczyGrupa = "7" Then
                            PomocniczyGrupa = "3"
                        End If
                    End If

                    ' Under umowy, the digit 1, 2 or 3 is kept as the group number.
                    If PomocniczyRodzaj = "umowy" Then
                        If PomocniczyGrupa = "1" Then
                            PomocniczyGrupa = "1"
                        End If
                        If PomocniczyGrupa = "2" Then
                            PomocniczyGrupa = "2"
                        End If
                        If PomocniczyGrupa = "3" Then
                            PomocniczyGrupa = "3"
                        End If

                    End If

                    PomocniczyAktualny = Mid(myText, 8, 1)
                    If PomocniczyAktualny = "1" Then
                        PomocniczyAktualny = "Aktualny"
                    End If

                    PomocniczyStatus = Mid(myText, 9, 1)
                    ' Only "0" means closed. Any other character, or a missing ninth character,
                    ' gives "otwarta".
                    If PomocniczyStatus = "0" Then
                        Aktualna_Lista_Status = "zamknięta"
                    Else
                        Aktualna_Lista_Status = "otwarta"
                    End If

                    Aktualna_Lista = " " + PomocniczyRok + " " + PomocniczyMiesiac + " - " + PomocniczyRodzaj + " / " + PomocniczyGrupa
                    Aktualna_Lista = Trim(Aktualna_Lista)

                    ' The first seven characters (year, month and kind) name the list file that
                    ' Gdzie_Listy resolves after the loop.
                    myFileLista = Left(myText, 7)
                End If
            Next
            myStreamReader.Close()

            ' The path is resolved once, after the scan, from the last flagged record.
            myFile = myFileLista
            Gdzie_Listy(myFile, myFullPath, myFullPathTmp)
            Aktualna_Lista_Path = myFullPath
            Aktualna_Lista_Path_Temp = myFullPathTmp

        Catch ex As Exception
            MsgBox("Wystapił nieoczekiwany błąd programu - Sollelix 2022(C)     " & vbCrLf & vbCrLf &
                   "Uszkodzony lub brak pliku: " & vbCrLf & vbCrLf +
                   Aktualna_Lista_Path + vbCrLf + vbCrLf +
                   "Odtwórz bazę z kopi bezpieczeństwa" + vbCrLf + vbCrLf +
                   "Klasa : SystemAlrelix; Procedura : Aktualny_Okres()" + vbCrLf + vbCrLf +
                   "Nr : 011")
        End Try

    End Sub

    ''' <summary>
    ''' Digits 0, 6 and 7 become podstawowa, and 1, 2 and 3 become umowy. Any other text is
    ''' unchanged. The second If cannot match again after the first one has converted the value.
    ''' </summary>
    Public Sub Zamień_Liczba_Rodzaj(ByRef myText As String)
        If myText = "0" Or myText = "6" Or myText = "7" Then
            myText = "podstawowa"
        End If
        If myText = "1" Or myText = "2" Or myText = "3" Then
            myText = "umowy"
        End If
    End Sub

    ''' <summary>
    ''' Maps back only to "0" and "1", so a round trip of "6" or "7" returns "0", and a round trip
    ''' of "2" returns "1".
    ''' </summary>
    Public Sub Zamień_Rodzaj_liczba(ByRef myText As String)
        If myText = "podstawowa" Then
            myText = "0"
        End If
        If myText = "umowy" Then
            myText = "1"
        End If
    End Sub

    ''' <summary>
    ''' Does the same scan as Aktualny_Okres but returns the year and month as digits, for example
    ''' "2022" and "03", from the last flagged line. If no line is flagged, both outputs keep the
    ''' values passed in.
    ''' </summary>
    Public Sub Aktualny_Rok_Miesiac(ByRef Aktualny_Rok, ByRef Aktualny_Miesiac)
        Dim myFile As String = ""
        Dim myFullPath As String = ""
        Dim myFullPathTmp As String = ""
        Dim myFileLista As String = ""
        Dim ile_jest_Rekordów As Integer = 0
        Dim intX As Integer

        Dim myText As String = ""
        Dim PomocniczyRok As String = ""
        Dim PomocniczyMiesiac As String = ""


        Try
            myFile = "Okresy"

            Gdzie_Baza(myFile, myFullPath, myFullPathTmp)

            Ile_Rekordów(ile_jest_Rekordów, myFullPath)

            myStreamReader = File.OpenText(myFullPath)

            For intX = 0 To ile_jest_Rekordów

                myText = Trim(myStreamReader.ReadLine())
                If Mid(myText, 8, 1) = "1" Then
                    PomocniczyRok = Left(myText, 4)
                    Aktualny_Rok = PomocniczyRok
                    PomocniczyMiesiac = Mid(myText, 5, 2)
                    Aktualny_Miesiac = PomocniczyMiesiac
                    myFileLista = Left(myText, 7)
                End If
            Next

            myStreamReader.Close()

        Catch ex As Exception
            MsgBox("Wystapił nieoczekiwany błąd programu - Sollelix 2022(C)     " & vbCrLf & vbCrLf &
                   "Uszkodzony lub brak pliku: " & vbCrLf & vbCrLf &
                   "Odtwórz bazę z kopi bezpieczeństwa" & vbCrLf & vbCrLf &
                   "Klasa : SystemAlrelix; Procedura : Aktualny_Okres()" & vbCrLf & vbCrLf &
                   "Nr : 012")
        End Try

    End Sub

End Class
