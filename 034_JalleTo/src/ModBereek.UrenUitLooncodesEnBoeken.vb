' Totals the hours on the Wlk rows into UUvast, UUvari and UUover, computes the rostered hours
' over a date range, books the current slip rows from SL into the lsf array and computes the cost
' price from SL lines. Each hour row is classified by single characters in the string LK(4, code -
' 100), where the code comes from Wlk(1, X). BepaalUrenAdhvWLK writes its totals into SL cells,
' and Boekschijf later reads SL(5, 4) from there to check for negative hours. Boekschijf then
' merges SL into lsf, stamps a serial on the start slip and hands over to SchrijfSlipFile. All
' methods share module-level state such as Fase, ErBnaam, Oude, Bulken and SL, and report errors
' through ErModule and ErPres instead of throwing.
Imports SelnoDor
Imports SelnoDor.GeneralFunctions
Partial Module ModBereek


    ''' <summary>
    ''' Makes several independent passes over rows 1..WlkLaatste, each testing different flag
    ''' positions of the LK string for the row's code. For example, Wlk code 105 reads LK(4, 5). The
    ''' passes accumulate with +=, so the totals must be zeroed first.
    ''' </summary>
    Public Sub BepaalUrenAdhvWLK()
        Try
            Fase = 0
            ErBnaam = ""
            If EmpNr = "0011" Then Oude = ""
            Dim AetVast As Boolean
            Fase = 3
            ' The later passes add to these totals, so without this reset a second call would pile
            ' onto the previous employee's values.
            UUvast = 0
            UUvari = 0
            UUover = 0
            Fase = 5
            'Het zoeken naar uren in de WLK-array die Vast zijn
            AetVast = False
            Dim X As Integer
            ' AetVast becomes True when any row has "J" at position 11 or 13, has neither "2" nor
            ' "3" at position 30, and does not have "1" at position 31. For example, a string with
            ' "J" at 11, "1" at 30 and "0" at 31 sets it.
            For X = 1 To WlkLaatste
                Fase = 51
                If (Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 11, 1) = "J" _
                   Or Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 13, 1) = "J") _
                  AndAlso Not (Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 30, 1) = "3" _
                    Or Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 30, 1) = "2") Then
                    Fase = 57
                    If Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 31, 1) <> "1" Then AetVast = True
                End If
            Next X
            Fase = 65
            ' With no qualifying row UUvast stays 0. In bulk mode UUvast also stays at the 0 set
            ' above, and only Oude is cleared.
            If AetVast = False Then
                UUvast = 0
            Else
                If Bulken = False Then
                    Fase = 67
                    UUvast = Val(UrenVanGuren)
                Else 'We gaan bulken en dus geen vaste uren meetellen
                    Oude = ""
                End If
            End If
            Fase = 108
            ' Only rows with "J" at position 15 or 16 and non-zero hours in Wlk(3, X) count here.
            ' Position 30 "1" adds to UUvari and sets UrenChanged, "3" adds nothing, and "2" or
            ' any other character adds to UUover.
            For X = 1 To WlkLaatste
                Fase = 12
                If Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 15, 1) = "J" _
                   Or Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 16, 1) = "J" Then
                    Fase = 14
                    Oude = LK(4, ConvertToInt32(Wlk(1, X)) - 100)
                    If Val(Wlk(3, X)) <> 0 Then
                        If Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 30, 1) = "1" Then
                            Fase = 16
                            UUvari += Val(Wlk(3, X))
                            UrenChanged = True
                        ElseIf Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 30, 1) = "2" Then
                            Fase = 18
                            UUover += Val(Wlk(3, X))
                        ElseIf Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 30, 1) <> "3" Then
                            Fase = 22
                            UUover += Val(Wlk(3, X))
                        End If
                    End If
                End If
            Next X
            ' ****************************************************************************************************************************
            Fase = 209
            ' Same dispatch on position 30, but for rows with "J" at 12 or 14. Here zero hours are
            ' not skipped, and an unknown character goes to UUvari instead of UUover. Each pass
            ' tests its own flags, so a row flagged for both passes adds its hours in each.
            For X = 1 To WlkLaatste
                Fase = 12
                If Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 12, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 14, 1) = "J" Then
                    Fase = 14
                    If Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 30, 1) = "1" Then
                        Fase = 16
                        UUvari += Val(Wlk(3, X))
                        UrenChanged = True
                    ElseIf Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 30, 1) = "2" Then
                        Fase = 18
                        UUover += Val(Wlk(3, X))
                    ElseIf Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 30, 1) = "3" Then ' Geen uren tellen
                        Oude = ""
                    Else
                        Fase = 22
                        UUvari += Val(Wlk(3, X))
                    End If
                End If
            Next X
            Fase = 303
            AetVast = False
            ' Recomputes AetVast with the same test as the first pass, after the totals above have
            ' been gathered.
            For X = 1 To WlkLaatste
                Fase = 3
                If Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 11, 1) = "J" _
                   Or Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 13, 1) = "J" Then
                    If Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 30, 1) = "3" _
                       Or Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 30, 1) = "2" Then
                    Else
                        Fase = 5
                        If Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 31, 1) <> "1" Then AetVast = True
                    End If
                End If
            Next X
            Fase = 404
            ' When the rows need UUvast but it is still 0 while loonDagen is non-zero,
            ' BepaalUrenInTijdvak is called to estimate. UUvari is saved and restored around the
            ' call, so anything the call does to UUvari is undone.
            If AetVast = False Then
                UUvast = 0
            ElseIf UUvast = 0 And loonDagen <> 0 Then 'Uren staan NIET op de WLK, Je moet hier alleen schatten
                Dim SaveUUv As Double = UUvari
                BepaalUrenInTijdvak(True, False, False)
                UUvari = SaveUUv
                Dim UUt As Double = UUvast
            End If 'Uren staan niet op WLK maar wel op Urenverantwoording
            Fase = 601
            'bepaal de uren over de huidige tabel   --- LET OP WLK TABEL - STAAT EEN LOON OP VAST ?
            Fase = 611
            ' The tolerance is one hour either way and applies only when UUvast exceeds 1. For
            ' example, UUvast 160 with UUvari 159.5 lies inside 159..161, so UUvast is dropped in
            ' bulk mode, or the user is asked otherwise.
            If Bulken Then 'Staat de loonformule(indicatie) op VAST en is het aantal uren even groot als dat wat de gebruiker wil bulken, dan mag het Tijdvakloon niet bepaald worden omdat het uurloon al bepaald wordt
                Fase = 611
                If UUvast > 1.0 And (UUvari >= UUvast - 1 And UUvari <= UUvast + 1) Then
                    'dan staat bij het uurloon ook nog het aantal werkuren van het tijdvakloon
                    UUvast = 0
                End If
            Else 'Vaste uren = Wlk Vast en Uren gevonden = aan Vaste uren
                If UUvast > 1.0 And (UUvari >= UUvast - 1 And UUvari <= UUvast + 1) Then
                    ' The user is asked only while OntdubbelVraag is False. The answer is kept in
                    ' OntdubbelVast and reused without prompting once OntdubbelVraag is set below.
                    If OntdubbelVraag = False Then
                        MessBody = "LogiSal constateert dat het aantal uren van het tijdvakloon bijna gelijk is aan het aantal uren bij het uurloon." & vbCr
                        MessBody &= "Wilt u dat alleen de uren van het uurloon geteld worden = " & UUvari & " ?. Kies Ja." & vbCr
                        MessBody &= "Wilt u dat de uren opgeteld worden = " & UUvari + UUvast & " ? Kies Nee."
                        MessKop = "Gewerkte normale uren"
                        Antw = System.Windows.Forms.MessageBox.Show(MessBody, MessKop, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question)
                        If Antw = System.Windows.Forms.DialogResult.Yes Then
                            UUvast = 0
                            OntdubbelVast = True
                        Else
                            OntdubbelVast = False
                        End If
                    Else
                        If OntdubbelVast Then UUvast = 0
                    End If
                    OntdubbelVraag = True
                End If
            End If
            Fase = 623
            ' Scans UI rows 1..UIlaatste and compares them numerically on employee (column 2) and
            ' WgNr (column 1). The loop has no early exit, so the last matching row with a
            ' non-zero column 8 decides UUvast. A UIlaatste of 0 skips the scan.
            If ((Bulken = True)) Then
                If UrenImport = True Then 'Heeft de gebruiker de uren uit eigen beweging op de WLK overgezet, dan de vaste uren uit de urenimport nemen
                    Dim YY As Integer = 0
                    While (YY < UIlaatste And UIlaatste <> 0)
                        YY += 1
                        If Val(UI(YY, 2)) = Val(EmpNr) Then
                            If Val(WgNr) = Val(UI(YY, 1)) Then
                                If Val(UI(YY, 8)) <> 0 Then
                                    UUvast = Val(UI(YY, 8))
                                End If
                            End If
                        End If
                    End While
                End If
            End If
            Fase = 630
            ' The fallback applies only when the sum is exactly 0. Parts that cancel, such as 4
            ' and -4, also trigger it, and then UUvari is replaced by a positive UrenVanGuren.
            If UUvari + UUvast + UUover = 0 Then
                If Val(UrenVanGuren) > 0 Then UUvari = Val(UrenVanGuren)
            End If
            Fase = 675
            ' Only the grand total is rounded to 2 decimals. Boekschijf reads SL(5, 4) for its
            ' negative-hours warning, so this method must run before booking.
            SL(5, 4) = DoubleToString(AfrondXDec((UUvari + UUvast + UUover), 2))
            SL(15, 2) = DoubleToString(UUvari + UUvast)
            SL(15, 4) = DoubleToString(UUover)
            SL(18, 3) = DoubleToString(UUvast)
            SL(10, 5) = DoubleToString(UUvari)
        Catch ex As Exception
            ' Errors are not rethrown. If the failure comes before the SL writes, SL keeps its
            ' earlier values.
            ErModule = "JalleToN - ModBereek - BepaalUrenAdhvWlk"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Adds the hours given for each weekday, for every date from DatumBegin through DatumEind
    ''' inclusive, using the default Weekday numbering with Sunday as 1. Because the test is at the
    ''' loop's end, DatumBegin is always counted, even when it lies after DatumEind. For example,
    ''' Monday through Wednesday with Uma 8, Udi 8 and Uwo 4 gives 20. Any exception returns 0.
    ''' </summary>
    Public Function BepaalRoosterUren(ByVal DatumBegin As Date, ByVal DatumEind As Date, ByVal Uma As Double, ByVal Udi As Double, ByVal Uwo As Double, _
                                   ByVal Udo As Double, ByVal Uvr As Double, ByVal Uza As Double, ByVal Uzo As Double) As Double
        'Berekent de uren vanaf de datum tot de einddatum vanuit de opgegeven uren per weekdag
        Try
            Fase = 0
            ErBnaam = ""
            Dim XDat As Date = DatumBegin
            Dim Som As Double
            Dim AantalDagen As Integer
            Do
                Select Case Weekday(XDat)
                    Case 1 'zon
                        Som = Som + Uzo
                    Case 2 'ma
                        Som = Som + Uma
                    Case 3 'di
                        Som = Som + Udi
                    Case 4 'wo
                        Som = Som + Uwo
                    Case 5  'do 
                        Som = Som + Udo
                    Case 6  'vr
                        Som = Som + Uvr
                    Case 7  'za
                        Som = Som + Uza
                End Select
                XDat = DateAdd("d", 1, XDat)
                ' The loop stops once XDat is a whole day past DatumEind, so DatumEind itself is
                ' still added.
                AantalDagen = ConvertToInt32(DateDiff("d", DatumEind, XDat))
            Loop Until AantalDagen > 0
            BepaalRoosterUren = Som
            Return BepaalRoosterUren
        Catch ex As Exception
            BepaalRoosterUren = 0
        End Try
    End Function
    ''' <summary>
    ''' Books the current slip in SL into lsf after up to two Yes/No warnings. If the user answers
    ''' No, DagenTeVeel is set and the method returns before anything changes in lsf. Otherwise SL
    ''' is inserted before the first later start slip, or appended at the end. A serial is then
    ''' stamped, the result is copied back into lsf and SchrijfSlipFile is called.
    ''' </summary>
    Public Sub Boekschijf()

        Try
            Fase = 0
            ErBnaam = ""
            ErBnaam = ""
            'relateert aan de slipfiles (SLjjjjmm.LSF)
            Dim Pt, Ct As Integer
            ' Kill raises an error for a missing file, which lands in the Catch. In that case the
            ' flag is not cleared and nothing is booked.
            If BoekWyzSlipfile = True Then
                Fase = 807
                Kill(BWkopi)
                Fase = 815
                Kill(BWkopi2)
                Fase = 700
            End If
            BoekWyzSlipfile = False
            Fase = 2
            If Bulken = False Then
                Fase = 4 'staat de WLK op SP dan MAG je dagen tellen
                ' The sum is rounded half up. For example, 215.4 + 4.2 = 219.6 becomes 220, and
                ' this prompts when AP(7) is 219.
                Dim Tot As Double = Cum(33, 2) + Val(SL(3, 3)) '11 dagen     
                Dim dec1 As Double = Tot - Int(Tot)
                Tot = Int(Tot)
                If dec1 >= 0.5 Then Tot += 1
                If Tot > AP(7) Then
                    Oude = "Het maximaal aantal loondagen in " & ditJaar.ToString & " = " & DoubleToString(AP(7))
                    Oude &= Environment.NewLine
                    Oude &= "Na deze boeking heeft u er cumulatief en afgerond " & DoubleToString(Tot)
                    Oude &= Environment.NewLine
                    Oude = Oude & "Wilt u toch boeken? "
                    MessKop = "Overschrijding DAGEN"
                    MessBody = Oude
                    Antw = System.Windows.Forms.MessageBox.Show(MessBody, MessKop, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question)
                    If Antw = System.Windows.Forms.DialogResult.No Then
                        DagenTeVeel = True
                        Exit Sub
                    End If
                End If
                Fase = 741
            End If
            ' SL(5, 4) is the rounded hour total written by BepaalUrenAdhvWLK.
            If Bulken = False And SectorPFZW Then
                If Val(SL(5, 4)) < 0 Then ' Bij ZW-PF negatieve uren niet afkeuren, in een boeking kan een negatief uurtje iets compenseren.
                    Oude = "U verloont negatieve uren " & SL(5, 4)
                    Oude &= Environment.NewLine
                    Oude &= "Dat kan in LogiSal in 1 boeking wel maar in de UPA wordt vervolgens wel afgekeurd als het saldo op periodeniveau nog steeds negatief is."
                    Oude &= Environment.NewLine
                    Oude = Oude & "Wilt u toch boeken? "
                    MessKop = "Negatieve uren "
                    MessBody = Oude
                    Antw = System.Windows.Forms.MessageBox.Show(MessBody, MessKop, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question)
                    If Antw = System.Windows.Forms.DialogResult.No Then
                        DagenTeVeel = True
                        Exit Sub
                    End If
                End If
            End If
            
            ' This runs before SL is copied, so any SL rows it adds are booked as well.
            ToevoegenCodeGrondslagen()

            Fase = 301
            'Array leegmaken met voorkant van de lsf-file van voor de startslip
            Dim Slip As Integer = ConvertToInt32(SL(1, 2)) 'de slipnummer gegeven 
            Dim SlipString As String = SL(1, 2)
            ' The array is local and sized 0..10000 by 0..15. Rows are filled from index 1 and
            ' only columns 1 to 15.
            Dim Lsfa(10000, 15) As String
            Dim Regelteller, Kolomteller As Integer
            Regelteller = 0
            Kolomteller = 0
            Dim Newteller As Integer = 0
            Dim Opnieuw As Boolean = False
            Fase = 302
            ToevoegenLaatsteRegelSlipfile()
            Fase = 303
            ' The comparison is case-insensitive. With "LEEG" the merge is skipped, Opnieuw stays
            ' False and SL is simply appended below.
            If UCase(lsf(1, 1)) <> "LEEG" Then
                'haal alles boven de slipfile uit de lsf om weg te kunnen lezen 
                Fase = 305
                While Regelteller < lsfLaatste
                    Regelteller = Regelteller + 1
                    ' Rows are copied in order. At the first STARTSLIP whose number is higher than
                    ' Slip, all SL rows are inserted before it, and Opnieuw prevents a second
                    ' insert. For example, with slips 3 and 7 present, booking slip 5 places it
                    ' between them.
                    If lsf(Regelteller, 1) = "STARTSLIP" And Val(lsf(Regelteller, 2)) > Slip And Opnieuw = False Then
                        Fase = 307
                        For Ct = 1 To SlLaatste
                            Newteller = Newteller + 1
                            For Pt = 1 To 15
                                Lsfa(Newteller, Pt) = SL(Ct, Pt)
                            Next Pt
                        Next Ct
                        Opnieuw = True
                    End If
                    Fase = 309
                    Newteller = Newteller + 1
                    For Kolomteller = 1 To 15
                        Lsfa(Newteller, Kolomteller) = lsf(Regelteller, Kolomteller)
                    Next Kolomteller
                End While
            End If
            Fase = 311
            Dim lsfstring As String = ""
            Dim foundstart As Boolean = False
            ' No later slip was found, so SL goes at the end. Empty cells become "" instead of
            ' Nothing.
            If Not Opnieuw = True Then
                Fase = 313
                For Ct = 1 To SlLaatste
                    Newteller += 1
                    For Pt = 1 To 15
                        lsfstring = SL(Ct, Pt)
                        If lsfstring Is Nothing Then lsfstring = ""
                        Lsfa(Newteller, Pt) = lsfstring
                        If foundstart = False AndAlso Pt = 1 Then foundstart = True
                    Next Pt
                Next Ct
            End If
            Fase = 315
            ' From here on, lsfLaatste counts the merged rows.
            lsfLaatste = Newteller
            Fase = 315

            ' Bepaal het volgnummer van de slipserie via de startslip

            Dim Ft As Integer
            ' Finds the first STARTSLIP row, matched case-insensitively, whose slip number equals
            ' SlipString as a string, so "05" does not match "5". A serial from GetNextSlipSerial
            ' is written into column 9 only when that column is not already numeric. The "0"
            ' prefix turns an empty slip number into 0.
            For Ft = 1 To (UBound(Lsfa) - 1)
                If UBound(Lsfa, 2) >= 14 Then
                    Dim SlipCommand As String = If(Lsfa(Ft, 1) Is Nothing, "", Lsfa(Ft, 1).ToLower())
                    If SlipCommand = "startslip" Then
                        Dim lsfSlipNumber As String = Lsfa(Ft, 2)
                        If lsfSlipNumber Is Nothing Then lsfSlipNumber = ""
                        If lsfSlipNumber = SlipString Then
                            Dim increment As String = Lsfa(Ft, 9)
                            If increment Is Nothing Then increment = ""
                            If Not IsNumeric(increment) Then
                                Dim nextPeriodSlipCount = System.Convert.ToInt32("0" + SlipString)
                                Dim nextSlipNumber = GetNextSlipSerial(Lsfa, nextPeriodSlipCount)
                                Lsfa(Ft, 9) = nextSlipNumber
                                Exit For
                            End If
                        End If
                    End If
                End If
            Next
            'overzetten 
            Fase = 327
            ' Copies every cell of Lsfa back, rows 0 to 10000 and columns 0 to 15. lsf must
            ' therefore be at least that large. Rows past Newteller receive the empty cells of the
            ' fresh array, so old rows beyond the new count do not survive.
            Dim t As Integer = 0
            Do
                Dim R As Integer = 0
                Do
                    'in de array slipfile vullen
                    lsf(R, t) = Lsfa(R, t)
                    R += 1
                Loop Until R > 10000
                t += 1
            Loop Until t > 15
            'alles schoonmaken 
            Fase = 329
            Dim u As Integer = 0
            Do
                Dim b As Integer = 0
                Do
                    Lsfa(b, u) = ""
                    b += 1
                Loop Until b > 10000
                u += 1
            Loop Until u > 15
            ' This is called only after lsf holds the merged rows and the serial.
            SchrijfSlipFile(WgNr, EmpNr)

        Catch ex As Exception
            ' Developers get the exception rethrown. Everyone else gets ErPres.
            If IsDeveloper() Then Throw ex
            ErModule = "JalleToN - ModBereek - BoekSchijf"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sums column 3 of SL rows 20..SlLaatste, chosen by the code in column 1; rows with any other
    ''' code are ignored. For example, code 120 with 100 and "J" at position 18 adds 100, code 405
    ''' with 25 adds 25, and SL(12, 6) = 10 then leaves 115 in SL(4, 1).
    ''' </summary>
    Public Sub BerekenenKostprijs()
        Try
            ErBnaam = ""
            Dim I As Integer
            Fase = 0
            Dim Kostprijs As Double
            Kostprijs = 0
            For I = 20 To SlLaatste
                Dim CodeI As Integer = ConvertToInt32(SL(I, 1))
                Dim CodeD As Double = Val(SL(I, 3))
                If ((CodeI >= 100 And CodeI < 200)) Then
                    Fase = 4
                    ' Position 28 is tested first, so a "T" subtracts the amount even if position
                    ' 18 holds "J".
                    If Mid(LK(4, CodeI - 100), 28, 1) = "T" Then 'pos 28, tussenGWG- Inhouden
                        Kostprijs = Kostprijs - CodeD
                    ElseIf Mid(LK(4, CodeI - 100), 18, 1) = "J" Then 'pos 18, TELLEN
                        Kostprijs = Kostprijs + CodeD
                    End If
                ElseIf ((CodeI >= 400 And CodeI < 410)) Then
                    'Is de code een vergoeding dan tellen
                    Fase = 6
                    Kostprijs = Kostprijs + CodeD
                ElseIf ((CodeI >= 700 And CodeI < 900)) Then
                    'Is de code een afzonderlijk te vergoeden toeslag dan tellen
                    Fase = 8
                    Kostprijs = Kostprijs + CodeD
                ElseIf CodeI >= 951 And CodeI <= 959 Then
                    'RESERVERINGEN 
                    Fase = 9
                    ' Codes 951 to 959 map to ResStam rows 1 to 9, and they count only when column
                    ' 13 is "W".
                    Dim X As Integer = CodeI - 950 '1 t/m 9
                    If ResStam(X, 13) = "W" Then
                        Kostprijs = Kostprijs + CodeD
                    End If
                End If
            Next I
            ' The amounts in SL(12, 6) through SL(12, 9) are subtracted after the line loop and
            ' before rounding.
            Kostprijs = Kostprijs - Val(SL(12, 6))
            Kostprijs = Kostprijs - Val(SL(12, 7))
            Kostprijs = Kostprijs - Val(SL(12, 8))
            Kostprijs = Kostprijs - Val(SL(12, 9))
            Fase = 20
            Kostprijs = AfrondXDec(Kostprijs, 2)
            SL(4, 1) = DoubleToString(Kostprijs)

        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BerekenenKostprijs"
            ErPres()
        End Try
    End Sub

End Module
