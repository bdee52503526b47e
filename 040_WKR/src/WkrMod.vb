' Holds the shared state of the WKR part of the program, and loads and saves an employer's
' bookings and EINDH.DAT records as comma-separated files named after the employer number under
' Pad. LeesWkr and LeesEindheffing fill the Boekingen and EHB tables from row 1 onward and store
' the row counts in BoeT and EHBLaatste. SchrijfWkr uses BoeT to write the bookings back. Each
' routine sets Fase and ErBnaam as it goes, so that ErPres can report where a failure happened.
' Nulstellen clears the tables and totals so that earlier values do not remain before new data is
' loaded.
Imports System.IO
Imports System.Windows.Forms
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Module WkrMod
    '------------------------------- Declaraties --------------------------------------------------
    ' public
    Public MessKop As String
    Public MessBody As String
    Public Antw As DialogResult
    Public InpBoxDefault As String
    Public InpBoxAntw As String

    Public myHelpProvider As New HelpProvider
    '------------------------------- Bedrijfsprogramma --------------------------------------------


    Public Emp(211), Boekingen(10000, 3), LaTV(13, 1), EHB(1000, 15), SchermOorspr As String
    Public Wk(10000, 13, 100), WkT(13), WkLk(100), WkB(13) As Double
    Public Boldie As Boolean
    Public LNuWit(13), LNuGr(13), AanTeGeven(13), EHReeds(13) As Double
    Public WGnaam As String
    ''' <summary>
    ''' BoeT is the number of booking rows in use, and SchrijfWkr writes exactly that many.
    ''' </summary>
    Public VanPag, NaarPag, BoeT As Integer

    Public VrijeRuimteJaar, VrijeRuimteNu As Double
    Public ErIsGewijzigd, ErIsGeteld As Boolean

    Public Tot1, Tot2, Tot3, OverSchr, Totboekn, TotLoonn, LhlNuWit, LhlNuGr As Double
    Public EHBLaatste As Integer
    Public StatusJaar As Boolean

    Public Sub StartDezeModule()
        Try
            ' The user's employer, employee, main menu and start screen preferences are copied
            ' into the settings only when the multi-user setting has exactly this value; otherwise
            ' the settings stay as they are.
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If
            Fase = 5
            LeesLicentieGegevens()
        Catch ex As Exception
            ErModule = "WKR - WkrMod - StartDezeModule"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the employer's WKR.DAT line by line into Boekingen rows 1, 2, 3 and so on. For
    ''' example, the line "a","b","c" loses its quotes, becomes a,b,c and is split into three fields
    ''' stored in columns 1 to 3. BoeT follows each row read, and LvpLaatste is set only after the
    ''' whole file has been read.
    ''' </summary>
    Public Sub LeesWkr(strLocWgNr As String)
        Try
            Fase = 0  ' initialiseer fase
            ErBnaam = ""
            Dim wkrRegelA() As String
            Dim lvpt As Integer = 0
            Fase = 3
            ErBnaam = Pad & strLocWgNr & "\" & strLocWgNr & "WKR.DAT"

            Fase = 5
            Using objLezen = New StreamReader(ErBnaam)
                While Not objLezen.EndOfStream
                    Fase = 7
                    ' A line with fewer than three fields makes the indexing below fail and jumps
                    ' to the handler, while any extra fields are ignored.
                    wkrRegelA = objLezen.ReadLine().Replace("""", "").Split(",")
                    Fase = 9
                    lvpt += 1
                    Boekingen(lvpt, 1) = wkrRegelA(0)
                    Boekingen(lvpt, 2) = wkrRegelA(1)
                    Boekingen(lvpt, 3) = wkrRegelA(2)
                    BoeT = lvpt
                End While
            End Using
            LvpLaatste = lvpt
        Catch ex As Exception
            ' After any read failure the count is 0. A new empty file is written only when none
            ' exists yet.
            BoeT = 0
            MessKop = "LogiSal WKR"
            MessBody = "Fout bij lezen WKR bestand van deze werkgever. Of bestand niet gevonden. Nieuw bestand wordt gemaakt en u kunt wel verder. Wg=" & WgNr

            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' An existing file is never overwritten here, so a file that could not be parsed keeps
            ' its contents.
            If Not File.Exists(Pad & WgNr & "\" & WgNr & "WKR.DAT") Then
                SchrijfWkr(WgNr)
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Rewrites WKR.DAT from scratch with rows 1 to BoeT, each field wrapped in quotes and
    ''' separated by commas, which is the format LeesWkr reads back. When BoeT is 0 the result is an
    ''' empty file.
    ''' </summary>
    Public Sub SchrijfWkr(strLocWgnr As String)
        Try
            Fase = 0
            ErBnaam = ""
            Dim lvpt As Integer
            Dim strRegel = ""
            Fase = 683
            ErBnaam = Pad & strLocWgnr & "\" & strLocWgnr & "WKR.DAT"
            Using objSchrijven As New StreamWriter(ErBnaam)
                For lvpt = 1 To BoeT
                    strRegel = ControlChars.Quote & Boekingen(lvpt, 1) & ControlChars.Quote & "," &
                               ControlChars.Quote & Boekingen(lvpt, 2) & ControlChars.Quote & "," & ControlChars.Quote & Boekingen(lvpt, 3) & ControlChars.Quote
                    objSchrijven.WriteLine(strRegel)
                    strRegel = ""
                Next
            End Using
        Catch ex As Exception
            ErModule = "WKR - WkrMod - SchrijfWkr"
            ErPres()
        End Try
    End Sub

    Public Sub LeesEindheffing(strLocWgNr As String)
        Try
            Fase = 0  ' initialiseer fase
            ErBnaam = ""
            Dim wkrRegelA() As String
            Dim lvpt As Integer = 0
            Fase = 3
            ErBnaam = Pad & strLocWgNr & "\" & strLocWgNr & "EINDH.DAT"
            ' A missing file is not treated as an error, and the record count is simply set to 0.
            If File.Exists(ErBnaam) Then

                Fase = 5
                Using objLezen = New StreamReader(ErBnaam)
                    While Not objLezen.EndOfStream
                        Fase = 7
                        ' Each line needs at least fifteen fields. A shorter line throws, which
                        ' leaves the rows read so far in EHB and EHBLaatste at its previous value.
                        wkrRegelA = objLezen.ReadLine().Replace("""", "").Split(",")
                        Fase = 9
                        lvpt += 1
                        EHB(lvpt, 1) = wkrRegelA(0)
                        EHB(lvpt, 2) = wkrRegelA(1)
                        EHB(lvpt, 3) = wkrRegelA(2)
                        EHB(lvpt, 4) = wkrRegelA(3)
                        EHB(lvpt, 5) = wkrRegelA(4)
                        EHB(lvpt, 6) = wkrRegelA(5)
                        EHB(lvpt, 7) = wkrRegelA(6)
                        EHB(lvpt, 8) = wkrRegelA(7)
                        EHB(lvpt, 9) = wkrRegelA(8)
                        EHB(lvpt, 10) = wkrRegelA(9)
                        EHB(lvpt, 11) = wkrRegelA(10)
                        EHB(lvpt, 12) = wkrRegelA(11)
                        EHB(lvpt, 13) = wkrRegelA(12)
                        EHB(lvpt, 14) = wkrRegelA(13)
                        EHB(lvpt, 15) = wkrRegelA(14)
                    End While
                End Using
                EHBLaatste = lvpt
            Else
                EHBLaatste = 0
            End If
        Catch ex As Exception
            ErModule = "WKR - WkrMod - leesEindheffing"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the text tables, including index 0, and zeroes the numeric arrays and totals. BoeT is
    ''' reset, but EHBLaatste, Emp and LaTV are left untouched.
    ''' </summary>
    Public Sub Nulstellen()
        Try
            For t = 1 To 10000
                For regel = 0 To 3
                    Boekingen(t, regel) = ""
                Next
            Next
            BoeT = 0
            For t = 1 To 1000
                For regel = 0 To 15
                    EHB(t, regel) = ""
                Next
            Next
            For m = 1 To 10000
                For jaar = 0 To 13
                    For maand = 0 To 100
                        Wk(m, jaar, maand) = 0
                    Next
                Next
            Next
            For m = 1 To 100
                WkLk(m) = 0
            Next
            For m = 1 To 13
                WkB(m) = 0
                WkT(m) = 0
                LNuWit(m) = 0
                LNuGr(m) = 0
                AanTeGeven(m) = 0
                EHReeds(m) = 0
            Next
            Tot1 = 0
            Tot2 = 0
            Tot3 = 0
            OverSchr = 0
            Totboekn = 0
            TotLoonn = 0
            LhlNuWit = 0
            LhlNuGr = 0
        Catch ex As Exception
            ErModule = "WKR - WkrMod - Nulstellen"
            ErPres()
        End Try
    End Sub

End Module
