' Shared state and helpers for the journal part of the program: module-level arrays and flags that
' forms read and write directly, plus routines that load an employer's ledger tables, read and
' write journal booking files, reset state, load scripts and format dates. Journal amounts live in
' Aa, addressed as slot 1..100, block 1..100 and period number, so one period holds 10,000
' amounts. LeesJournaalBoeking fills or adjusts those slots from a comma-separated file that
' starts with a header line, and SchrijfJournaalBoeking writes the same slots back in the same
' layout, ten values per line. HaalWgStamAfd loads employer data before the ledger tables;
' AllesNulstellen clears nearly everything before a new run, and StartDezeModule and SluitJournaal
' copy per-user settings in and out. Most routines catch their own exceptions, set ErModule and
' call ErPres instead of rethrowing, updating Fase and ErBnaam along the way.
Imports System.IO
Imports SelnoDor

Module ModJournaal
    ''' <summary>
    ''' Indexed as (slot, block, period): the reader and the writer step the slot through 1..100 and
    ''' move to the next block after each 100 values, so index 0 of the first two dimensions is only
    ''' touched by AllesNulstellen.
    ''' </summary>
    Public Aa(100, 100, 100) As Double
    Public Specs(3, 3000) As String
    Public VBLdoen As Boolean
    Public VBLperiode As String
    Public VBLwg As String

    ''' <summary>
    ''' Period text per period number: LeesJournaalBoeking stores the header's second field at the
    ''' header's period number, and SchrijfJournaalBoeking writes it back when Keuze is 0.
    ''' </summary>
    Public PerList(100) As String
    Public index(1000) As String
    Public SubS(2000, 7) As String   ' voor subsidiesgegevens
    Public LHplusEH(99) As Double
    ''' <summary>
    ''' StartDezeModule and AllesNulstellen fill rows 1..5 with a space and then rows 0..1 with "0",
    ''' so row 1 ends as "0"; column 0 is never filled by them.
    ''' </summary>
    Public Analy(5, 100000) As String   'array waarin de analyselijn wordt opgebouwd en doorgegeven. Element 0 = alles
    Public AnalG(1, 100000) As Double '0 = debet 1 = credit 2 = aantal rijen
    Public BackKlaar As Integer
    Public VanForm As String
    Public SchermOorspr As String
    Public DoelPad As String
    Public SamVoeg As Boolean
    ''' <summary>
    ''' Written as the fourth header field by SchrijfJournaalBoeking, where 0 selects the PerList
    ''' text for the second field and any other value the DDtm date.
    ''' </summary>
    Public Keuze As Integer
    Public myHelpProvider As New HelpProvider
    Public MailBnaam(2) As String
    Public Localhelp As String = "journaalpost-logisal"

    Public Aanv As Boolean
    Public Tel As Integer 'variabele om doorlopend tijdvak te bepalen
    Public Koppeling As Integer ' 0 = Toon (Journaal) 1 = Boeken 2 = Bestand 
    Public Pvan As Integer 'vape-y-van periode deze keuze is pervanaf of DDvan
    Public Ptm As Integer
    Public DDvan As DateTime
    Public DDtm As DateTime
    Public strDDvan As String
    Public strDDtm As String
    Public Tek As Integer   'teller van de array specs
    Public SpT As Integer ' Specs tekenteller
    Public Spec As Boolean 'spec regel
    Public Kpos As Integer
    Public Lpos As Integer
    '  -- Journaal ------------------------------------------------
    Public Boeken As Boolean 'geeft een bestand als output
    Public Bestand As Boolean
    Public TVperiode As Integer
    Public Per As Integer
    Public JRNlaatste As Integer
    Public HoogsteVolgnr As Integer
    Public Klok As String
    Public VanOude As Boolean
    Public JRNbegin As Integer
    Public PaginaPerPeriode As Boolean
    Public EMto As String
    Public EMonderwerp As String
    Public EMstatus As String
    Public JPPop As Boolean
    Public GekozenEmp As String
    Public KomtVanOude As Boolean
    Public SubsT As Integer
    ''' <summary>
    ''' Ledger lines from LeesGrootboek, stored from index 1 in file order with quotes removed; a
    ''' file longer than 100 lines ends in the Catch with the first 100 kept.
    ''' </summary>
    Public grt(100) As String
    Public Vutheffing As Double
    Public HistNr As String
    Public KomtVan As String
    Public OudListIndexNr As Integer
    Public PrintOpmAfdrV As Boolean
    Public ExOnBkstNr As String
    Public PerNrAanvTijdvak As Boolean
    Public PrintIsGeboekt As Boolean
    Public SubsidiesGeprint As Boolean
    Public DoeOokSubsLkv As Boolean
    Public NaamExportBestand As String
    Public TijdVakPerNr As Integer
    Public DEZE As Integer
    Public WgNaam As String
    Public KomtVanHist As Boolean
    Public Analyse As Boolean
    Public AnaPop As Boolean
    Public AnalyLaatste As Integer
    Public MessKop As String
    Public MessBody As String
    Public Antw As DialogResult
    Public InpBoxDefault As String
    Public InpBoxAntw As String
    ''' <summary>
    ''' Numeric ledger values from LeesGrootboekTwee, stored from index 1; AllesNulstellen clears
    ''' entries 1..25.
    ''' </summary>
    Public Grt2(25) As Integer
    Public PrintFormIsAlGestart As Boolean
    Public VanPag As Integer
    Public NaarPag As Integer
    Public GT As Integer
    ''' <summary>
    ''' Replaced by LeesJournaalKort with the fields of a booking file's first line only.
    ''' </summary>
    Public JournaalHistRij1() As String     'Deze array komt vanuit ExportImport
    '----- bulk printen
    Public Serie As Boolean = False
    Public ScriLa As Integer
    Public SerieBnaam As String
    Public OptBulkKeuze As Integer
    Public SeriePvan As Integer
    Public seriePtm As Integer
    Public SerieDDvan As Date
    Public SerieDDtm As Date
    Public SerieTVperiode As Integer
    ''' <summary>
    ''' LeesScript first copies the four header lines into 1..4, then overwrites from index 1 with
    ''' the matching code lines, so only entries 1..ScriLa hold the kept codes.
    ''' </summary>
    Public Scri(500) As String 'held het Script
    ''' <summary>
    ''' Indexed by script number; LeesScript stores each script's first line here, so script numbers
    ''' must lie in 0..5.
    ''' </summary>
    Public ScriptKop(5) As String 'held Kop van 5 mogelijke scripts
    Public ExtraMap As String

#Region ""
    Public Sub RobReportPosition(ByVal frm As Form)
        Try
            Fase = 0
            ErBnaam = ""
            'Aug2019
            Dim T As String = ""
            Dim Tloc As Integer = 0
            Dim MyLocation As Integer = 0
            Dim MyTop As Integer = 0
            Dim MyLeft As Integer = 0
            Dim MyHeight As Integer = 0
            Dim MyWidth As Integer = 0
            Fase = 3
            ' The shared setting is the default; when multiUser holds this value, a non-empty
            ' per-user setting from gebruiker replaces it.
            T = instellingen.schermInstelling
            If instellingen.multiUser = "199959" Then
                If String.IsNullOrEmpty(gebruiker.schermInstelling) Then
                    T = instellingen.schermInstelling
                Else
                    T = gebruiker.schermInstelling
                End If
            End If
            Fase = 5
            ' Strings shorter than 10 characters are ignored, leaving the form's own size,
            ' position and window state.
            If T.Length < 10 Then Exit Sub
            Fase = 7
            'Aug2019    we beginnen altijd met een waarde better dan niets
            Tloc = T.IndexOf("@W")

            If Tloc <> -1 Then
                ' Only the single character after @W is read: 2 maximizes and skips the rest, any
                ' other digit restores Normal before the sizes are applied, and a non-digit ends
                ' in the Catch.
                If Convert.ToInt16(T.Substring(Tloc + 2, 1)) = 2 Then
                    frm.WindowState = FormWindowState.Maximized
                    'alleen als maximized gekozen is dan niet meer met de volgende
                    '  instructies doorgaan
                    Exit Sub
                Else
                    frm.WindowState = FormWindowState.Normal
                End If
            End If
            Fase = 9
            ' Each search starts one past the last found marker, so markers must appear in this
            ' order; when the previous marker was missing Tloc is -1 and the search starts again
            ' at 0.
            Tloc = T.IndexOf("@T", Tloc + 1)
            If Tloc <> -1 Then
                MyLocation = T.IndexOf("@", Tloc + 1)
                ' The value runs from after the two marker characters to the next "@", so "@T50@L"
                ' yields 50; a value with no "@" after it gives a negative length and ends in the
                ' Catch.
                MyTop = Convert.ToInt16(T.Substring(Tloc + 2, MyLocation - Tloc - 2))
                If MyTop < 0 Then MyTop = 0
                frm.Top = MyTop      'hier moeten we oppassen want als het form verkleind is erna heeft dit geen zin meer tenzij er nog iets mee gedaan wordt
            End If
            Fase = 11
            Tloc = T.IndexOf("@L", Tloc + 1)
            If Tloc <> -1 Then
                MyLocation = T.IndexOf("@", Tloc + 1)
                MyLeft = Convert.ToInt16(T.Substring(Tloc + 2, MyLocation - Tloc - 2))
                ' With exactly two screens any non-negative left is kept, so positions beyond the
                ' primary screen's width survive; otherwise a left within 100 pixels of the
                ' primary width, or past it, is reset to 10.
                If Screen.AllScreens.Length <> 2 Then
                    If MyLeft > (Screen.PrimaryScreen.Bounds.Width - 100) Then MyLeft = 10
                End If
                If MyLeft < 0 Then MyLeft = 10
                frm.Left = MyLeft
            End If
            Fase = 13
            Tloc = T.IndexOf("@H", Tloc + 1)
            If Tloc <> -1 Then
                MyLocation = T.IndexOf("@", Tloc + 1)
                MyHeight = Convert.ToInt16(T.Substring(Tloc + 2, MyLocation - Tloc - 2))
                ' Height and width are applied as stored, without any clamping.
                frm.Height = MyHeight
            End If
            Fase = 15
            Tloc = T.IndexOf("@B", Tloc + 1)
            If Tloc <> -1 Then
                MyLocation = T.IndexOf("@", Tloc + 1)
                MyWidth = Convert.ToInt16(T.Substring(Tloc + 2, MyLocation - Tloc - 2))
                frm.Width = MyWidth
            End If
        Catch ex As Exception
            ErModule = "GeneralFunctions - GetReportPosition"
            ErPres()
        End Try
    End Sub
#End Region

#Region ""
    ''' <summary>
    ''' Prepares module state at start: when multiUser holds this value, the user's employer and
    ''' employee lists, main-menu buttons and start-screen setting are copied from gebruiker into
    ''' instellingen, and SluitJournaal later copies most of them back. It then fills Analy and
    ''' clears quitingApplication.
    ''' </summary>
    Public Sub StartDezeModule()
        Try
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If
            ' Rows 1..5 get a space first and the next loop overwrites rows 0 and 1 with "0", so
            ' this order leaves row 1 as "0" and rows 2..5 as a space.
            For I As Integer = 1 To 5
                For J As Integer = 1 To 100000
                    Analy(I, J) = " "
                Next
            Next
            For I As Integer = 0 To 1
                For J As Integer = 1 To 100000
                    Analy(I, J) = "0"
                Next
            Next
            quitingApplication = False
        Catch ex As Exception
            ErModule = "Journaal(DN) - ModJournaal - StartDezeModule"
            ErPres()
        End Try
    End Sub
#End Region

#Region ""
    ''' <summary>
    ''' Reads an employer's ledger table into grt. "MAS" maps to MASGRT.FIX directly under Pad; any
    ''' other number n maps to Pad &amp; n\nGRT.DAT, so "123" gives Pad &amp; "123\123GRT.DAT".
    ''' Entries past the file's last line keep their earlier contents, which AllesNulstellen clears,
    ''' and a file that cannot be opened ends in the Catch.
    ''' </summary>
    Public Sub LeesGrootboek(ByVal strLocWgNr As String)
        Try
            Fase = 0
            ErBnaam = ""
            If strLocWgNr = "MAS" Then
                ErBnaam = Pad & "MASGRT.FIX"
            Else
                ErBnaam = Pad & strLocWgNr & "\" & strLocWgNr & "GRT.DAT"
            End If
            Using GrtGelezen As StreamReader = New StreamReader(ErBnaam)
                Dim local As Integer
                Dim LH As String
                Do While Not GrtGelezen.EndOfStream
                    ' local starts at 0, so the first line lands in grt(1).
                    local = local + 1
                    LH = GrtGelezen.ReadLine
                    grt(local) = AanhalingstekensWeg(LH)
                Loop
            End Using
        Catch ex As Exception
            ErModule = "Journaal(DN) - ModJournaal - LeesGrootboek"
            ErPres()
        End Try
    End Sub
#End Region

#Region ""
    ''' <summary>
    ''' Uses the same path rule as LeesGrootboek with GRT2 names. Each line, with quotes removed,
    ''' must parse as Int32; the first line that does not, or a 26th line, stops the read in the
    ''' Catch with the earlier values kept.
    ''' </summary>
    Public Sub LeesGrootboekTwee(ByVal strLocWgNr As String) '20170912
        Try
            Fase = 0
            ErBnaam = ""
            If strLocWgNr = "MAS" Then
                ErBnaam = Pad & "MASGRT2.FIX"
            Else
                ErBnaam = Pad & strLocWgNr & "\" & strLocWgNr & "GRT2.DAT"
            End If
            Using GrtTwee As StreamReader = New StreamReader(ErBnaam)
                Dim local As Integer
                Dim LH As String
                Do While Not GrtTwee.EndOfStream
                    local = local + 1
                    LH = GrtTwee.ReadLine
                    LH = AanhalingstekensWeg(LH)
                    Grt2(local) = Convert.ToInt32(LH)
                Loop
            End Using
        Catch ex As Exception
            ErModule = "Journaal(DN) - ModJournaal - LeesGrootboek"
            ErPres()
        End Try
    End Sub

#End Region

#Region",,"
    'In deze header is de opbouw van de report op alle boekingen beschreven.
    Public Sub LeesJournaalKort(ByVal BoekingNaam As String)  'Deze aanroep moet na LeesLoonkode(WgNr) komen
        ' Reads only the first line of a booking file into JournaalHistRij1; TextFieldParser
        ' splits on commas and, with its default quote handling, strips enclosing double quotes.
        ' An empty file leaves JournaalHistRij1 as Nothing, and a file that cannot be opened
        ' leaves the previous array in place.
        Try
            Fase = 191
            ErBnaam = BoekingNaam
            Using ReadCsvFile As Microsoft.VisualBasic.FileIO.TextFieldParser = New Microsoft.VisualBasic.FileIO.TextFieldParser(BoekingNaam)
                ReadCsvFile.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                ReadCsvFile.SetDelimiters(",")
                JournaalHistRij1 = ReadCsvFile.ReadFields()
            End Using
        Catch ex As Exception
            ErModule = "Journaal(DN) - ModJournaal - LeesJournaalKort"
            ErPres()
        End Try
    End Sub
#End Region

#Region "leest 1 boeking van social of"
    ''' <summary>
    ''' Loads one booking file into Aa for the period named in its header. The header matches what
    ''' SchrijfJournaalBoeking writes: period number, period text, time stamp, Keuze and six zeros,
    ''' ten fields that land in LbArray(1..10). The next 1000 lines hold ten amounts each, taken in
    ''' order into slots 1..100 of blocks 1..100 of that period; jActie 1 adds them to Aa, 2
    ''' subtracts them and any other value replaces the stored amount.
    ''' </summary>
    Public Sub LeesJournaalBoeking(ByVal BoekingNaam As String, ByVal jActie As Integer)  'Deze aanroep moet na LeesLoonkode(WgNr) komen
        'jActie = 1 Journaal toevoegen
        'jActie = 2 Journaal verwijderen
        'jActie = 3 Journaal Tonen
        'jActie = 4 Journaal Tonen Mini SIM 1014
        'jActie = 5 Journaal Tonen 1015
        Try
            Fase = 5
            ErBnaam = BoekingNaam
            Using ReadCsvFile As Microsoft.VisualBasic.FileIO.TextFieldParser = New Microsoft.VisualBasic.FileIO.TextFieldParser(ErBnaam)
                Fase = 6
                Dim PlusMinLoop As Integer
                Dim Ltel As Integer
                Dim local As Integer = 0 'Tijdelijke tellers
                Dim LbArray(10) As String 'Array die tot 10 condities bevat en journaalinformatie.
                Dim LY As Integer 'Lijn teller
                Dim laatsteHistregel() As String 'Deze opzet is nu ook key value en is een kopie van laatsteoomperi
                Dim Teller As Integer = 1 'Deze mag niet aangepast worden in model
                Dim LP As Integer
                Fase = 8
                With ReadCsvFile
                    .TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                    .Delimiters = New String() {","}
                    laatsteHistregel = .ReadFields()
                    ' Removes any double quotes still left in the period text and time stamp
                    ' fields.
                    laatsteHistregel(1) = AanhalingstekensWeg(laatsteHistregel(1))
                    laatsteHistregel(2) = AanhalingstekensWeg(laatsteHistregel(2))

                    Fase = 11
                    ' Header fields are copied one position up, so field 0 becomes LbArray(1); a
                    ' header of more than ten fields runs past LbArray and ends in the Catch.
                    For LY = 0 To laatsteHistregel.Length - 1
                        local = local + 1
                        ErBnaam = local.ToString
                        LbArray(local) = laatsteHistregel(LY)
                    Next
                    Fase = 15
                    ' The period number selects the third dimension of Aa and the PerList entry,
                    ' so it must lie in 0..100.
                    LP = Convert.ToInt32(LbArray(1))
                    PerList(LP) = LbArray(2)
                    Klok = LbArray(3)
                    Fase = 19
                    local = 0
                    Teller = 1
                    ' Fase carries the current line number while amounts are read, so an error
                    ' report shows how far the read got.
                    For PlusMinLoop = 1 To 1000
                        Fase = 191
                        laatsteHistregel = .ReadFields()
                        Fase = 192
                        For Ltel = 0 To laatsteHistregel.Length - 1
                            Fase = PlusMinLoop
                            If Fase = 1000 Then Oude = ""
                            local = local + 1
                            If local = 101 Then
                                Teller = Teller + 1
                                If Teller > 100 Then
                                    Oude = "aaa"   'ingevoerd op 15/02/2007
                                    Exit For       'ingevoerd op 15/02/2007
                                End If
                                local = 1
                            End If
                            ' With 10.5 already stored and a field "2.25", jActie 1 gives 12.75,
                            ' jActie 2 gives 8.25 and any other value gives 2.25.
                            If jActie = 1 Then
                                ' The file holds "." as decimal point and it is turned into ",",
                                ' so CDbl depends on a culture that uses a decimal comma.
                                Aa(local, Teller, LP) = Aa(local, Teller, LP) + CDbl(Replace(laatsteHistregel(Ltel), ".", ","))
                            ElseIf jActie = 2 Then
                                Aa(local, Teller, LP) = Aa(local, Teller, LP) - CDbl(Replace(laatsteHistregel(Ltel), ".", ","))
                            Else
                                Aa(local, Teller, LP) = CDbl(Replace(laatsteHistregel(Ltel), ".", ","))
                            End If
                            ' Rounding after every step keeps accumulated sums at two decimals.
                            Aa(local, Teller, LP) = Math.Round(Aa(local, Teller, LP), 2)
                            ErBnaam = "LeesJournaalBoeking Midden  LY " & Teller.ToString & " LT " & local.ToString & " P " & LP.ToString
                        Next
                        If Oude = "aaa" Then Exit For
                    Next
                    Oude = Klok
                End With
            End Using
            Oude = ""
        Catch ex As Exception
            ErModule = "Journaal(DN) - ModJournaal - LeesJournaalBoeking"
            ErPres()
        End Try
    End Sub
#End Region

#Region ""
    ''' <summary>
    ''' Writes period SJperiode of Aa to jbNaam in the layout LeesJournaalBoeking reads, replacing
    ''' any existing file. The header holds the period number, the PerList text or DDtm, the current
    ''' date and time, Keuze and six zeros; then come 1000 lines of ten amounts each, so all 10,000
    ''' slots of the period are written, zeros included.
    ''' </summary>
    Public Sub SchrijfJournaalBoeking(ByVal jbNaam As String, ByVal SJperiode As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim local As Integer = 0
            Dim PlusMinTekst As String
            Dim Ltel As Integer
            Dim JournaalTeller As Integer = 1
            Dim JournaalBericht As String = ""
            Fase = 216

            ErBnaam = jbNaam
            Using JournaalBestand As StreamWriter = New StreamWriter(ErBnaam)
                JournaalBericht = SJperiode.ToString & ","
                If Keuze = 0 Then
                    JournaalBericht = JournaalBericht & """" & PerList(SJperiode) & ""","
                Else
                    ' DDtm is turned into text by string concatenation, so its format follows the
                    ' current culture.
                    JournaalBericht = JournaalBericht & """" & DDtm & ""","
                End If
                JournaalBericht = JournaalBericht & """" & FormatDateTime(Now, DateFormat.GeneralDate) & ""","
                JournaalBericht = JournaalBericht & Keuze.ToString & ","
                JournaalBericht = JournaalBericht & "0,"
                JournaalBericht = JournaalBericht & "0,"
                JournaalBericht = JournaalBericht & "0,"
                JournaalBericht = JournaalBericht & "0,"
                JournaalBericht = JournaalBericht & "0,"
                JournaalBericht = JournaalBericht & "0"
                JournaalBestand.WriteLine(JournaalBericht)
                Fase = 238
                For LX As Integer = 1 To 1000
                    JournaalBericht = ""
                    For Ltel = 1 To 9
                        local = local + 1
                        If local = 101 Then
                            JournaalTeller = JournaalTeller + 1
                            local = 1
                        End If
                        ' Decimal commas become points, so the file always uses "." and the reader
                        ' turns them back into commas.
                        JournaalBericht = JournaalBericht & Replace(Math.Round(Aa(local, JournaalTeller, SJperiode), 2).ToString, ",", ".") & ","
                    Next
                    ' The tenth value of a line is always slot 10, 20, ... or 100, so it never
                    ' reaches 101 and needs no wrap check.
                    local = local + 1
                    JournaalBericht = JournaalBericht + Math.Round(Aa(local, JournaalTeller, SJperiode), 2).ToString.Replace(",", ".")
                    JournaalBestand.WriteLine(JournaalBericht)
                    JournaalBericht = ""
                Next
            End Using
        Catch ex As Exception
            ErModule = "Journaal - ModJournaal - SchrijfJournaalBoeking"
            ErPres()
        End Try
    End Sub

#End Region

#Region ""
    Public Sub DoeKopVoet() 'Voor Gewone uitdraai
        Try
            MsgBox("Doe Kop Voet zou niet meer gebruikt worden. Verander code. Meldt dit bij programmeurs.")
            For I As Integer = 1 To 6
                Kop(I) = " "
            Next
            If DemoVersie = True Then
                For I As Integer = 1 To 6
                    Kop(I) = "DEMONSTRATIE"
                Next
            End If
            Kop(4) = "LogiSal® Salaris"
            Lpos = 4
            Kop(2) = instellingen.naamKantoor
            Kpos = 2
            Kop(6) = DateTime.Now.ToString
        Catch ex As Exception
            ErModule = "ModJournaal - DoeKopVoet"
            ErPres()
        End Try
    End Sub
#End Region

#Region ""
    ''' <summary>
    ''' Parses DatumIn with CDatum and the mask "00/00/0000", then rebuilds it. Formaat 1 gives
    ''' ddmmyyyy, 2 ddmmyy, 3 dd-mm-yyyy, 4 dd-mm-yy, 5 dd/mm/yyyy, 6 dd/mm/yy and 7 dd-mm-yyyy; any
    ''' other value keeps the ddmmyyyy default set just before the choice. On any error the result
    ''' is an empty string.
    ''' </summary>
    Public Function DatumConversie(ByVal DatumIn As String, ByVal Formaat As Integer) As String
        Try
            Fase = 901
            Dim DatumStr As DateTime = CDatum(DatumIn, "00/00/0000")
            Fase = 2
            Dim datumD As String = DatumStr.Day.ToString
            ' Day 5 becomes "05" and month 3 becomes "03", so every format has a fixed-width day
            ' and month.
            If Len(datumD) = 1 Then
                datumD = "0" & datumD
            End If
            Dim datumm As String = DatumStr.Month.ToString
            If Len(datumm) = 1 Then
                datumm = "0" & datumm
            End If
            Dim datumY As String = DatumStr.Year.ToString
            ' A two-digit year gets "20" in front, and Right(datumY, 2) gives the last two digits
            ' for the short forms.
            If Len(datumY) = 2 Then
                datumY = "20" & datumY
            End If
            DatumConversie = datumD & datumm & datumY
            If Formaat = 1 Then
                DatumConversie = datumD & datumm & datumY
            Else
                If Formaat = 2 Then
                    DatumConversie = datumD & datumm & Right(datumY, 2)
                Else
                    If Formaat = 3 Then
                        DatumConversie = datumD & "-" & datumm & "-" & datumY
                    Else
                        If Formaat = 4 Then
                            DatumConversie = datumD & "-" & datumm & "-" & Right(datumY, 2)
                        Else
                            If Formaat = 5 Then
                                DatumConversie = datumD & "/" & datumm & "/" & datumY
                            Else
                                If Formaat = 6 Then
                                    DatumConversie = datumD & "/" & datumm & "/" & Right(datumY, 2)
                                Else
                                    If Formaat = 7 Then
                                        DatumConversie = datumD & "-" & datumm & "-" & Right(datumY, 4)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            DatumConversie = DatumConversie
        Catch ex As Exception
            DatumConversie = ""
            ErModule = "Journaal - ModJournaal - Function DatumConversie"
            ErPres()
        End Try
    End Function

#End Region

#Region ""
    ''' <summary>
    ''' Returns Ruw with every double-quote character (code 34) removed while the other characters
    ''' keep their order, so a quoted ABC comes back as ABC. If Ruw is Nothing, the Length access
    ''' throws and Ruw itself is returned with no error report.
    ''' </summary>
    Public Function AanhalingstekensWeg(ByVal Ruw As String) As String
        Try
            Fase = 0
            ErBnaam = ""
            Dim Schoon As String = ""
            Fase = 41
            For I As Integer = 0 To Ruw.Length - 1
                If Asc(Ruw.Chars(I)) <> 34 Then
                    Schoon = Schoon & Ruw.Chars(I)
                End If
            Next
            AanhalingstekensWeg = Schoon
        Catch ex As Exception
            AanhalingstekensWeg = Ruw
        End Try
    End Function
#End Region

#Region ""
    ''' <summary>
    ''' Puts the module back in its starting state before a new run: counters to 0, flags to False,
    ''' strings and most arrays emptied from index 1 up, and Aa zeroed across all 101 by 101 by 101
    ''' entries, index 0 included. The period choice then depends on Serie: in bulk mode the saved
    ''' series period range, dates and tijdvak are copied in with PerNrAanvTijdvak set True, and
    ''' otherwise they are reset together with Keuze and Aanv.
    ''' </summary>
    Public Sub AllesNulstellen()
        Try
            SubsidiesGeprint = False
            TC = ""
            Oude = ""
            '   Dit sub wordt aangeroepen (TC5)
            ' aan het begin zodat opnieuw aan te vangen valt
            DEZE = 0
            For I As Integer = 1 To 100
                grt(I) = ""
            Next
            For I As Integer = 1 To 10000
                EmpDex(I) = ""
            Next
            Koppeling = 0
            Bnaam = ""
            WgNaam = ""
            For I As Integer = 0 To 100
                For J As Integer = 0 To 100
                    For K As Integer = 0 To 100
                        Aa(I, J, K) = 0
                    Next
                Next
            Next
            Fase = 661

            Fase = 663
            EmpLaatste = 0
            For I As Integer = 1 To 150
                For J As Integer = 1 To 5
                    SL(I, J) = ""
                Next
            Next
            Fase = 664
            Tel = 0
            For I As Integer = 1 To 25
                Grt2(I) = 0
            Next
            Fase = 667
            Getal = 0
            GT = 0
            Tek = 0
            For I As Integer = 1 To 3
                For J As Integer = 1 To 3000
                    Specs(I, J) = ""
                Next
            Next
            SpT = 0
            Spec = False
            Kpos = 0
            Lpos = 0
            For I As Integer = 1 To 6
                Kop(I) = ""
            Next
            Boeken = False
            Bestand = False
            Per = 0
            For I As Integer = 1 To 100
                PerList(I) = ""
            Next
            SamVoeg = False
            JRNlaatste = 0
            Fase = 669
            For I As Integer = 1 To 1000
                index(I) = ""
            Next
            Klok = ""
            VanOude = False
            JRNbegin = 0
            For I As Integer = 1 To 100
                Afd(I) = ""
            Next
            PaginaPerPeriode = False
            CBO = 0
            Fase = 811
            EMto = ""
            EMonderwerp = ""
            For I As Integer = 1 To 2
                MailBnaam(I) = ""
            Next
            VanPag = 0
            NaarPag = 0
            EMstatus = "" 'nodig omdat het True wordt als je de pauze knop indrukt
            JPPop = False 'TC4 updat
            Analyse = False 'TC4
            AnaPop = False
            GekozenEmp = ""
            EmpNaam = "" 'TC4 updat
            Fase = 523
            Fout = 0 'TC4 updat
            emailGemaakt = False
            KomtVanOude = False
            For I As Integer = 1 To 1000
                For J As Integer = 1 To 7
                    SubS(I, J) = ""
                Next
            Next
            SubsT = 0
            Vutheffing = 0
            HistNr = ""
            KomtVan = ""
            OudListIndexNr = 0
            PrintOpmAfdrV = False
            Fase = 525 '20230718
            For I As Integer = 1 To 99
                LHplusEH(I) = 0
            Next
            Fase = 527
            ExOnBkstNr = ""
            For I As Integer = 1 To 30
                SV(I) = ""
            Next
            ' Same fill order as StartDezeModule, leaving row 1 as "0" and rows 2..5 as a space.
            For I As Integer = 1 To 5
                For J As Integer = 1 To 100000
                    Analy(I, J) = " "
                Next
            Next
            For I As Integer = 0 To 1
                For J As Integer = 1 To 100000
                    Analy(I, J) = "0"
                Next
            Next
            AnalyLaatste = 0
            ' In bulk mode Keuze and Aanv are not touched here, so they keep the values set for
            ' the series.
            If Serie = True Then
                PerNrAanvTijdvak = True
                Pvan = SeriePvan
                Ptm = seriePtm

                DDtm = SerieDDtm
                DDvan = SerieDDvan
                TVperiode = SerieTVperiode ' Journaal
                TijdVakPerNr = TVperiode
            Else
                Aanv = False
                Keuze = 0
                Pvan = 0
                Ptm = 0
                PerNrAanvTijdvak = False
                TVperiode = 0
                TijdVakPerNr = 0
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - ModJournaal - AllesNulstellen"
            ErPres()
        End Try
    End Sub
#End Region

#Region ""
    ''' <summary>
    ''' Calls ModuleUitLijst("Journaal") and, when multiUser holds this value, copies the employer
    ''' and employee lists and the start-screen setting from instellingen back to gebruiker, the
    ''' reverse of StartDezeModule without the main-menu buttons; it then passes gebruiker to
    ''' instellingen.WriteFile.
    ''' </summary>
    Public Sub SluitJournaal()
        Try
            Fase = 0
            ErBnaam = ""
            ModuleUitLijst("Journaal")
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "Journaal(DN) - ModJournaal - SluitJournaal"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Lees een script"
    Public Sub LeesScript(ByVal ScrNr As Integer)
        Fase = 0
        ErBnaam = ""
        Try
            Fase = 2
            Dim Scrla As Integer = 0 'Hoogste lijnnummer van het nieuwe Script
            Dim LY As Integer
            Dim WgTeller As Integer
            Dim Schoon(500) As String '501 array
            Fase = 4
            ErBnaam = Pad & "SCRIPT" & ScrNr.ToString & ".KOP"
            Using KopBestand As StreamReader = New StreamReader(ErBnaam)
                Do While Not KopBestand.EndOfStream
                    Scrla = Scrla + 1
                    ' Oude serves as the line buffer here, so its earlier value is lost.
                    Oude = KopBestand.ReadLine
                    Schoon(Scrla) = AanhalingstekensWeg(Oude)
                Loop
            End Using

            Fase = 8
            For LY = 1 To 4
                Scri(LY) = Schoon(LY)
                Schoon(LY) = ""
            Next
            ScriptKop(ScrNr) = Scri(1)
            Fase = 12
            ' ScriLa restarts at 0, so kept lines overwrite Scri from index 1, including the
            ' header copies just made.
            ScriLa = 0
            For LY = 5 To Scrla
                ' A line such as "A01" is kept once if any of WGdex(1..WGDexlaatste) begins with
                ' "A01"; Exit For stops it being added again for further matching entries.
                For WgTeller = 1 To WGDexlaatste
                    If Left(WGdex(WgTeller), 3) = Schoon(LY) Then
                        ScriLa = ScriLa + 1
                        Scri(ScriLa) = Schoon(LY)
                        Exit For
                    End If
                Next
                Schoon(LY) = ""
            Next
            Fase = 16
            For LY = Scrla To 500
                Schoon(LY) = ""
            Next
        Catch ex As Exception
            ErModule = "Journaal - ModJournaal - LeesScript" & ScrNr.ToString
            ErPres()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Loads what the journal needs for the current employer in a fixed order: LeesWgStam and
    ''' LeesWgAfd, then LeesLoonKode, which must run before bookings are read, and finally both
    ''' ledger tables for WgNr.
    ''' </summary>
    Public Sub HaalWgStamAfd()
        Try
            LeesWgStam()
            LeesWgAfd()
            ' Pads WG(43) on the right with zeros to at least nine characters, so "1234" becomes
            ' "123400000".
            While Len(WG(43)) < 9
                WG(43) = WG(43) & "0"
            End While
            ' Makes sure WG(36) ends in a backslash.
            If Right(WG(36), 1) <> "\" Then WG(36) &= "\"
            LeesLoonKode(WgNr)
            LeesGrootboek(WgNr)
            LeesGrootboekTwee(WgNr)
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmWgKies - HaalWgStamAfd"
            ErPres()
        End Try
    End Sub

#Region "converteert datum naar string resultaat afhankelijk van Inpos, 1 is default"
    ''' <summary>
    ''' Builds a date string from a two-digit day and month and the year text: InPos 2 gives
    ''' ddmmyyyy, 3 dd-mm-yy, 4 yyyy-mm-dd, 5 ddmmyy, 6 yyyymmdd, and 1 or any other value
    ''' dd-mm-yyyy. For InPos 3 and 5, Substring(2, 2) needs a four-digit year; a year below 1000
    ''' throws, and the function then returns "FoutConvertDateToString".
    ''' </summary>
    Public Function ConvertDateToString(ByVal Indate As System.DateTime, Optional ByVal InPos As Integer = 1) As String
        Try
            ErBnaam = "Datum = " & Indate.ToString
            Dim iDay As String = Indate.Day.ToString
            If iDay.Length = 1 Then iDay = "0" & iDay
            Dim iMonth As String = Indate.Month.ToString
            If iMonth.Length = 1 Then iMonth = "0" & iMonth
            Dim iYear As String = Indate.Year.ToString
            If InPos = 2 Then : Return (iDay & iMonth & iYear) 'ddmmyyyy
            ElseIf InPos = 3 Then : Return (iDay & "-" & iMonth & "-" & iYear.Substring(2, 2)) 'dd-mm-yy
            ElseIf InPos = 4 Then : Return (iYear & "-" & iMonth & "-" & iDay)
            ElseIf InPos = 5 Then : Return (iDay & iMonth & iYear.Substring(2, 2)) 'ddmmyy
            ElseIf InPos = 6 Then : Return (iYear & iMonth & iDay)
            Else : Return ((iDay & "-" & iMonth & "-" & iYear))
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - ModJournaal - ConvertDateTostring"
            ErPres()
            Return "FoutConvertDateToString"
        End Try
    End Function
#End Region

End Module
