' Loads the fixed reference files and the payroll XML into shared module arrays, searches the
' loaded lines, and writes an employee's wage codes back to disk. StartDezeModule runs first: it
' reads DAGEN.FIX and landen.fix and sets the start-up flags. LeesXML then fills Ber and
' BerLaatste. ZoekInX scans Ber and leaves the value bounds of the matching line in P1 and P2 for
' the caller. Every routine records its progress in Fase and ErBnaam so that its catch block can
' report the failing step through ErPres.
Imports SelnoDor.GeneralFunctions
Imports System.IO
Imports System.Text
Imports System.Windows.Forms.DialogResult

Module ImpDerdenBas
    Public Ijaar As Integer
    Public Getal As Double
    Public EmpT As Integer                          'empteller
    Public Bron As String                           'bronprogr. voor systeemnr vb IMPDEW
    Public EmpNweNr As String
    Public LASelectDex(1000) As String
    Public LASelectDexLaatste As Integer
    Public Emps(5000, 3) As String                  '0=aeen#, 1=bijeen# (in lk geladen), 2=sort
    Public SubsLwMx As Integer, SubsOnMx As Integer
    Public AlgBra(951) As String                    'Array met algemene branchecodes
    Public KCum As Boolean
    Public Klk As Boolean
    Public AutoZaak As Boolean
    Public GrtCorr As Boolean                       '3e corr. (inh/gr.bed.=0) al geleerd
    Public LkAZ As String, LkEB As String
    Public CaoKode(1000) As String
    Public CaoLaatste As Integer                    'nodig voor 2e pass resp. eind CaoLus
    Public Cao(2000) As String                      'array met Caotabel, niveau 1 en 2
    Public Fout As Integer
    ''' <summary>
    ''' LeesXML fills this from index 1 up to BerLaatste, so index 0 stays unused. Lines past
    ''' BerLaatste can still hold text from an earlier, longer file, so scans must stop at
    ''' BerLaatste. A file of more than 100000 lines fails with an index error.
    ''' </summary>
    Public Ber(100000) As String                    'dim voor XML-berichten
    Public BerLaatste As Integer
    ''' <summary>
    ''' These are 1-based InStr positions set by ZoekInX. For the line &lt;L2
    ''' Code=p1&gt;123&lt;/L2&gt;, P1 is 13 and P2 is 16, so the value is the P2-P1 = 3 characters
    ''' that start at P1.
    ''' </summary>
    Public P1 As Integer, P2 As Integer             'posities t.b.v. lezen bericht
    Public Z1 As Integer, Z2 As Integer             'zoek/eindpositie bericht
    Public Z3 As Integer, Z4 As Integer             'zoek posities
    Public Z5 As Integer, Co1 As Integer            'code t.b.v. zoeksleutel
    Public Co2 As Integer                           'code t.b.v. terugverwijzing
    Public AangifteTijdvak As Integer               'nodig t.b.v. periode sleuteling
    Public BrNr As Integer
    Public LALHnummer As String
    Public TA1 As Integer, TA2 As Integer           'Teller afgesl. periode
    Public LaTv(13, 1) As String                    'restant tijdvakken.txt
    Public LV(7, 1000) As String                    'Leesarray voor p00,p02,p05,px2,px5,p19,p20,p42,p44
    Public Verloontijdvak As Integer
    Public User As String
    Public ImpLK As String
    Public Unit4 As Boolean                         'Towers: cao's niet in jaarloon
    ''' <summary>
    ''' Both arrays use indexes 0 to 9999, the same range as the second index of the arrays below.
    ''' </summary>
    Public SofiDex(9999) As String
    Public EmpsDone(9999) As Boolean
    Public NummerOvernemen As Boolean
    Public MessKop As String                        'koptekst messagebox
    Public MessBody As String                       'hoofdtekst messagebox
    ''' <summary>
    ''' Each of these arrays runs 0 to 1, 0 to 9999 and 0 to 12. PrWgf and GrWgf add a fourth index
    ''' of 0 to 3, which gives four slots like sectRisCode.
    ''' </summary>
    Public LnLbPh(1, 9999, 12) As Double
    Public LnSV(1, 9999, 12) As Double
    Public LnTabBB(1, 9999, 12) As Double
    Public VakBsl(1, 9999, 12) As Double
    Public OpgRchtVakbsl(1, 9999, 12) As Double
    Public ExtrSal(1, 9999, 12) As Double
    Public OpgRchtExtrSal(1, 9999, 12) As Double    'P19-df30 (idf2,3)
    Public LnInGld(1, 9999, 12) As Double
    Public WrdLn(1, 9999, 12) As Double
    Public LnOwrk(1, 9999, 12) As Double            'P42-df140, df85/88/95/97
    Public IngLbPh(1, 9999, 12) As Double
    Public PrWAOAof(1, 9999, 12) As Double          'P42-df160-162 - WAO/SGO
    Public GrWAOAof(1, 9999, 12) As Double          '   "
    Public PrWAOAoK(1, 9999, 12) As Double          '   "
    Public GrWAOAoK(1, 9999, 12) As Double          '   "
    Public PrAwf(1, 9999, 12) As Double             '   "
    Public PrAwfWgd(1, 9999, 12) As Double          '   "
    Public GrAwf(1, 9999, 12) As Double             '   "
    Public PrUFO(1, 9999, 12) As Double             '   "
    Public BijdrZvw(1, 9999, 12) As Double          'P20-df11
    Public GrBijdrZvw(1, 9999, 12) As Double        'P20-df12
    Public PrGebrAut(1, 9999, 12) As Double         'P20-KostOnderNem
    Public WrknBijdrAut(1, 9999, 12) As Double      'P42-df117 model instl
    Public WgBijdrKO(1, 9999, 12) As Double         'Ingeh.bijdr. aut.
    Public sectRisCode(3) As String
    Public PrWgf(1, 9999, 12, 3) As Double          'P42-df160/162/169 Pr + Gr voor 4 risicocat.
    Public GrWgf(1, 9999, 12, 3) As Double          ' "      "      "      "
    Public VergZvw(1, 9999, 12) As Double
    Public LvLpReg(1, 9999, 12) As Double           '3 regs op DecLn
    Public Reisk(1, 9999, 12) As Double             '3 regs op DecLn
    Public VerrArbKrt(1, 9999, 12) As Double        'p20-r-verrarbkort Abu vanaf 2025
    Public AantSV(1, 9999, 12) As Double
    Public AantVerlU(1, 9999, 12) As Double         'beide p42/p44
    Public AGHKortWao(1, 9999, 12) As Double
    Public AGHKortWe(1, 9999, 12) As Double
    Public AGHKortHist(1, 9999, 12) As Double
    Public EHlnBestKar(1, 12) As Double
    Public EHLnNat(1, 12) As Double
    Public EHFeest(1, 12) As Double
    Public EHBmVerg(1, 12) As Double
    Public EHVUT(1, 12) As Double
    Public EHPublUitk(1, 12) As Double              'alleen ter info
    Public Ainglbph(12) As Double
    Public Aprwaoaof(12) As Double
    Public Aprwaoaok(12) As Double
    Public Aprawf(12) As Double
    Public Aprwgf(12) As Double
    Public ATotVergZvw(12) As Double
    Public AIngBijdrZvw(12) As Double
    Public ATotLnLbPh(12) As Double
    Public ATotLnSv(12) As Double
    Public ATotTeBet(12) As Double
    Public ATotGen(12) As Double
    Public Acorr(12) As Double
    Public AaghKort(12) As Double
    Public AVBetOV(1, 12) As Double
    Public AVLgdWerkl(1, 12) As Double
    Public AVArboNP(1, 12) As Double
    Public AVZeev(1, 12) As Double
    Public AVOnd(1, 12) As Double
    Public VrlAVSO(1, 12) As Double
    Public Einglbph As Double
    Public Eprwaoaof As Double
    Public Eprwaoaok As Double
    Public Eprawf As Double
    Public Eprwgf As Double
    Public Ebijdrzvw As Double
    Public Elnlbph As Double
    Public Elnsv As Double
    Public Tinglbph As Double
    Public Tprwaoaof As Double
    Public Tprwaoaok As Double
    Public Tprawf As Double
    Public Tprwgf As Double
    Public Tbijdrzvw As Double
    Public TAinglbph As Double                      'uit epl-ing.lbph-pd
    Public TAprwaoaof As Double
    Public TAprwaoaok As Double
    Public TAprawf As Double
    Public TAprwgf As Double
    Public TATotVergZvw As Double
    Public TAIngBijdrZvw As Double
    Public TATotLnLbPh As Double
    Public TATotLnSv As Double
    Public taEHlnBestKar As Double
    Public taEHLnNat As Double
    Public taEHFeest As Double
    Public taEHBmVerg As Double
    Public taEHVUT As Double
    Public taEHPublUitk As Double                   'alleen ter info
    Public TaAlleEH As Double                       'TotaalEindh.ber.
    Public taAVBetOV As Double
    Public taAVLgdWerkl As Double
    Public taAVArboNP As Double
    Public taAVZeev As Double
    Public taAVOnd As Double
    Public taVrlAVSO As Double
    Public TaAlleAV As Double                       'TotaalAfdrachtVerplichtingen
    Public TATotTeBet As Double
    Public TATotGen As Double                       'TotaalGenrBet
    Public TAcorr As Double
    Public TAaghKort As Double
    Public DagenFix(300) As String
    ''' <summary>
    ''' The list is created once when the module loads and is never cleared here, so each call to
    ''' LeesLandenFix adds the file's lines again.
    ''' </summary>
    Public Landen As New List(Of String)
    Public InpBoxDefault As String                  'invoervenster met default
    Public InpBoxAntw As String                     'Antw= Yes or No
    Public Antw As DialogResult                     'vragen via messageboxen
    Public DoelPad As String                        'suggestie voor verzamelmap
    Public Localhelp As String = "https://support.helpdesk.example/kennisbank/importeren-uit-een-ander-salarispakket"
    ''' <summary>
    ''' ZoekInX overwrites this on every miss, so only the most recent not-found message is kept.
    ''' </summary>
    Public Lte As String                            'interne log wbt tegenvallers
    ''' <summary>
    ''' The order matters: Oude comes from DagenFix(40), so it can only be read after
    ''' TempLeesDagenFix has filled DagenFix. If any step throws, the steps after it are skipped.
    ''' This includes CInt on a non-numeric AP(33).
    ''' </summary>
    Public Sub StartDezeModule()
        Try
            StartAltijd()
            TempLeesDagenFix()
            LeesNatioosFix()
            LeesLandenFix()
            Oude = DagenFix(40)
            Unit4 = False
            Ijaar = 2008
            KCum = False
            Klk = True
            ditJaar = CInt(AP(33))
        Catch ex As Exception
            ErModule = "LS_Imp3en - Imp3Bas - StartDezeAppl"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Param is incremented before each store, so the file's first line lands in DagenFix(1) and
    ''' DagenFix(40) is the file's 40th line. A file of more than 300 lines causes an index error,
    ''' which the catch block reports.
    ''' </summary>
    Public Sub TempLeesDagenFix()
        Try
            Fase = 0
            Dim Param As Integer = 0
            ErBnaam = Pad & "DAGEN.FIX"
            Fase = 21
            Using sr As StreamReader = New StreamReader(ErBnaam)
                Do While Not sr.EndOfStream
                    Param += 1
                    DagenFix(Param) = sr.ReadLine.Replace(Chr(34), "")
                Loop
            End Using
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesDagenFix"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Each line has its double quotes removed first and then its leading tabs and spaces. When
    ''' Klein is set, reading stops after the fifth line, so BerLaatste becomes 5. If reading fails,
    ''' BerLaatste keeps its earlier value.
    ''' </summary>
    Public Sub LeesXML(ByVal XmlBnaam As String, Optional Klein As Boolean = False)
        Try
            Fase = 301
            ErBnaam = XmlBnaam
            Dim XRegel As Integer
            Fase = 302
            Using sr As StreamReader = New StreamReader(ErBnaam)
                Do While Not sr.EndOfStream
                    XRegel += 1                                 'ivm niet te verwachten regeleindes
                    Fase = XRegel
                    Dim XTekst As String = TabsWeg(AanhalingstekensWeg(sr.ReadLine))
                    ' TabsWeg and AanhalingstekensWeg overwrite ErBnaam with the line text and
                    ' reset Fase to 0. These two assignments restore the file name and the line
                    ' number so that an error report points at the right place.
                    ErBnaam = XmlBnaam
                    Fase = XRegel
                    Ber(XRegel) = XTekst
                    If Klein And XRegel = 5 Then Fase = 307 : Exit Do           'alleen EmpTest
                Loop
            End Using
            Fase = 411
            BerLaatste = XRegel
        Catch ex As Exception
            ErModule = "Imp3en(dn) - Bas - LeesXML"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Only leading tabs and spaces are removed; trailing ones stay. For example, a tab followed by
    ''' two spaces and &lt;L2&gt; becomes &lt;L2&gt;. A line of only whitespace becomes an empty
    ''' string, and the loop ends at once on empty input.
    ''' </summary>
    Public Function TabsWeg(xmlInvoer As String) As String
        Try
            Fase = 0
            ErBnaam = xmlInvoer
            Dim xmlUitvoer = xmlInvoer
            Do While Microsoft.VisualBasic.Left(xmlUitvoer, 1) = Chr(9) Or Microsoft.VisualBasic.Left(xmlUitvoer, 1) = " "
                xmlUitvoer = Right(xmlUitvoer, xmlUitvoer.Length - 1)     ' tab en spatie weg
            Loop
            Return xmlUitvoer
        Catch ex As Exception
            ErModule = "Imp3den(dn) - Bas - Function TabsWeg"
            ErPres()
            Return xmlInvoer
        End Try
    End Function
    ''' <summary>
    ''' Builds a new string character by character, skipping code 34 (the double quote). Nothing
    ''' input makes Ruw.Length throw, and the catch then returns the input unchanged.
    ''' </summary>
    Public Function AanhalingstekensWeg(ByVal Ruw As String) As String
        Try
            Fase = 0
            ErBnaam = Ruw
            Dim BewerkteString As String = ""
            Fase = 41
            For I As Integer = 0 To Ruw.Length - 1
                If Asc(Ruw(I)) <> 34 Then BewerkteString &= CStr(Ruw(I))        'verwijder aanhalingstekens
            Next
            Return BewerkteString
        Catch
            Return Ruw
        End Try
    End Function
    ''' <summary>
    ''' Returns the index of the first line from Vanaf to Tot (inclusive) that contains Veld, or 0
    ''' if none does. Because 0 means not found, a caller cannot match Ber(0). If Vanaf is greater
    ''' than Tot, nothing is scanned and the not-found message is set.
    ''' </summary>
    Public Function ZoekInX(ByVal Veld As String, ByVal Vanaf As Integer, ByVal Tot As Integer) As Integer
        Try
            Dim teller As Integer, wrk = 0
            ZoekInX = 0
            For teller = Vanaf To Tot
                If InStr(Ber(teller), Veld) > 0 Then
                    wrk = teller
                    Exit For
                End If
            Next teller
            ' On a miss, P1 and P2 keep their values from the previous successful search, so
            ' callers must check the returned index before using them.
            If wrk = 0 Then
                Lte = "L2 Niet gevonden: " & Veld & " Vanaf " & Vanaf & " Tot " & Tot       'info na importen
            Else
                ' If the line has no ">", InStr returns 0 and P1 becomes 1. If there is no "<"
                ' after P1, P2 becomes 0.
                P1 = InStr(Ber(wrk), ">") + 1                       'positie op het teken na <L2 Code="p?"
                P2 = InStr(P1, Ber(wrk), "<")                       'positie op het teken voor </L2>
            End If
            Return wrk
        Catch
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Writes to Pad &amp; WgNr &amp; "\" &amp; WgNr &amp; "LK" &amp; EmpNr &amp; ".dat". With WgNr
    ''' 12 and EmpNr 7 that is 12\12LK7.dat under Pad. Any existing file is overwritten.
    ''' </summary>
    Public Sub SchrijfLooncodesWn()
        Try
            ErBnaam = ""
            Fase = 0
            ErBnaam = Pad & WgNr & "\" & WgNr & "LK" & EmpNr & ".dat"
            Using sw As New StreamWriter(ErBnaam)
                For I = 1 To 30
                    sw.Write(Chr(34) + Wlk(1, I) + Chr(34) + Environment.NewLine)
                    sw.Write(Chr(34) + Wlk(2, I) + Chr(34) + Environment.NewLine)
                Next
                sw.Flush()
            End Using
        Catch ex As Exception
            ErModule = "ImpDerden - Bas -SchrijfLooncodesWn"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' The file is decoded as UTF-7, and each line is added to Landen with its double quotes
    ''' removed, in file order.
    ''' </summary>
    Public Sub LeesLandenFix()
        Try
            Fase = 0
            ErBnaam = Pad & "landen.fix"
            Fase = 6
            Using sr As StreamReader = New StreamReader(ErBnaam, Encoding.UTF7)
                Do While Not sr.EndOfStream
                    Landen.Add(sr.ReadLine().Replace(Chr(34), ""))
                Loop
            End Using
        Catch ex As Exception
            ErModule = "ImpDerden - Bas - LeesLandenFix"
            ErPres()
        End Try
    End Sub
End Module
