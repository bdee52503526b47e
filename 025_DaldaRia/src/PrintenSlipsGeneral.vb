Option Explicit On

Imports System.Windows.Forms
Imports C1.C1Report
Imports C1.Win.C1Report
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports SelnoDor.GeneralFunctions

Partial Module PrintenSlipsGeneral

    Public onderdeelKostPrijs As Boolean
    Public snipAtvTvt As Boolean
    Public FG As String
    Public VanMain As Boolean
    Public SeriePerStuk As Boolean
    Public WensSlip As String
    Public SamenVoegen As Boolean
    Public WgNaamEven As String
    Public DSteller As Integer
    Public KostprijsSpec As Boolean
    Public PrinterKeuze As String
    Public SnipBlok As Boolean
    Public ResMT As Integer
    Public tvtMT As Integer
    Public ConceptLineNumber As Integer
    Public ResNr As Integer
    Public MMteller As Double
    Public LogoDoen As String
    Public LogoLeft As String
    Public LogoTop As String
    Public LogoBreed As String
    Public LogoNaam As String
    Public EmpsOpNaam As Boolean
    Public EenPdfVoorEss As Boolean

    Dim reportFunctions As New SelnoDor.ReportFunctions

    Public SourceFormName As String
    Public VoorbeeldNr As String                                                    ' Nr te gebruiken voor voorbeeld-slip
    Public Engels As Boolean = False


    ' Extra variabelen inzake verschillende werkgevers in een Essentieel loonbedrag
    Public printVerschillendeWerkGevers As Boolean
    Public periodeKeuze As Integer
    Public isMultipleEmployees As Boolean


    '   BEWARING VAN DE CUMULATIEVEN EN RESERVES  DIE ZIJN BEEINVLOED DOOR EEN LOONVERLOOP NA HUN AANSLAG
    Public Cum(40) As Double                                                                                'cumulatieven sommeren / 200-300-400 Som van alle Cum met die bedragsoortcode
    Public SK(120) As String                                                                                'Bewaring van de specifieke kosten, op hun soort code, totalenregel en in tekst.
    Public ResC(9) As Double                                                                                'Totalisering van historiek reserveringen per reservegrond

    Public DS(3000, 2) As String
    Public ResM(5, 9) As String
    Public tvtM(5, 9) As String
    Public PR(50, 7) As String
    Public Concept(200, 4) As String

    Public Sub PrintenSlipsStart()
        ' Stelt alles in werking wat nodig is voor het printen van loonslips
        Try
            snipAtvTvt = True                                                                 ' Om aan te duiden dat het een af te prinnten blok is
            ' Set before LeesLayoutSlips so an error raised there still reports a location.
            Fase = 200                     ' Als foutlokalisatie-indicator laden we alvast dede voor de mogelijkheid van procedures voor die gebeuren vooraleer dede aangesproken wordt!
            LeesLayoutSlips()
            quitingApplication = False
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - PrintenSlipsStart"
            ErPres()
        End Try

    End Sub

    Public Sub CumulatievenBijwerken(Optional ByRef ErIsZvwLaag As Boolean = False)
        ' Sommeert indien nodig de cumulatieven op de slip
        Try
            Fase = 0 : ErBnaam = ""
            Dim BC As Integer                                                                               ' Bedragscode code van een verrichting
            Cum(33) += (Val(SL(9, 2)) + Val(SL(7, 2)))                                                      ' Entretienbijdragen op verlof- en feestdagen: niet-indienstituredagen
            Cum(34) += (Val(SL(8, 5)) + Val(SL(6, 5)))                                                      ' Entretienbijdragen op verlof- en feestdagen: indienstituredagen
            Cum(35) += Val(SL(3, 3))                                                                        ' Berekende provisies voor vakantiegeld vóór afhouding

            For i = 20 To SlLaatste                                                                         ' Cumulatieven bijwerken voor elke verrichtingslijn
                ' The line index is kept in Fase so ErPres can point at the failing slip line.
                Fase = i
                BC = ConvertToInt32(SL(i, 1))                                                                   ' Bedragscode is eerste numerische Item in de lijn
                If BC >= 100 And BC < 200 Then                                                              ' Bedragtype in te houden op het loon
                    Getal = Val(LK(7, BC - 100))                                                                ' Relaties en voormelding van de cumulatief/van heel het jaar: 900-999
                    ' Codes 901 to 940 map to Cum(1) to Cum(40), so 905 adds to Cum(5). A value
                    ' above 940 falls outside Cum, and the exception ends the whole update.
                    If Getal > 900 AndAlso Mid(LK(4, BC - 100), 24, 1) = "N" Then Cum(ConvertToInt32(Getal - 900)) += Val(SL(i, 3))    ' Indien loonkode niet-NTS is, dan verrichtingslijn rechtstreeks doorgeven
                ElseIf BC >= 200 And BC < 300 Then                                                          ' Category for the code in the range of 200 to 300 (charges)
                    ' Codes 200 to 240 map to Cum(0) to Cum(40). WNSZVWV* lines are kept out here
                    ' and subtracted from Cum(32) below.
                    If SL(i, 5).IndexOf("WNSZVWV*") = -1 Then Cum(BC - 200) += Val(SL(i, 3))                          ' Voor alles behalve verminderen ziekte-bes.bijdr. loon
                ElseIf BC >= 300 And BC < 400 Then                                                              ' Bedragtype bedrijfsvoorheffing
                    ' Same mapping for codes 300 to 340, with the same WNSZVWV* exclusion.
                    If SL(i, 5).IndexOf("WNSZVWV*") = -1 Then Cum(BC - 300) += Val(SL(i, 3))                          ' Voor alles behalve verminderen ziekte-bes.bijdr. loon
                ElseIf BC = 410 Or BC = 411 Then                                                            ' Invullingen voor 13de maand en/of Dubbel Vak.geld 2de dag
                    Cum(37) += Val(SL(i, 3)) * (-1)                                                         ' Invullingen bij 13de maand mogen niet meer tellen
                End If
            Next

            ' Reset before the loop so the ByRef flag reports only WNSZVWV* lines of this slip.
            ErIsZvwLaag = False                                                                     ' Om aan te duiden ob een inhouding RSZ (WNSZSL*) als Zvwl geldt dan wel Pers. bijdr. (WNSLGB*)
            For i = 20 To SlLaatste                                                                 ' Cumulatieven bijwerken voor elke verrichtingslijn
                Fase = i
                ' The markers do not overlap because "WNSZVW*" is not a substring of "WNSZVWV*".
                ' If a line carries both, the add branch wins.
                If SL(i, 5).IndexOf("WNSZVW*") <> -1 Then
                    Cum(32) += Val(SL(i, 3))
                ElseIf SL(i, 5).IndexOf("WNSZVWV*") <> -1 Then
                    Cum(32) -= Val(SL(i, 3))
                    ErIsZvwLaag = True
                End If
            Next

            Fase = 30                                                                          ' cumulatieve code 141: Z.A.T.V. de werkgever betwaalde premies
            Cum(40) += Val(SL(3, 4))                                                           ' Verborgen bewaring van het werkgeversgedeelte

            Fase = 40
            Cum(36) += Val(SL(5, 1))                                                            ' SOM VAN DE CUMULATEIVEN AFHANKELIJK VAN DE KOSTENPLAATSVERDELING

        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - CumulatievenBijwerken"
            ErPres()
        End Try
    End Sub


    Public Sub ReserveringenDoortellen()
        ' Invulling van gereserveerde bedragen
        Try
            Fase = 0 : ErBnaam = ""
            Dim Sv As Integer
            For B As Integer = 20 To SlLaatste
                Sv = ConvertToInt32(SL(B, 1))
                ' Codes 951 to 959 map to reserves 1 to 9, so 953 updates ResC(3). ResC(0) stays
                ' unused.
                If Sv >= 951 And Sv <= 959 Then
                    Fase = 1951
                    Sv = (Sv - 950)
                    ' Types 16 and up add columns 2 and 3 and subtract column 4. Lower types add
                    ' column 3 only.
                    If Val(ResStam(Sv, 9)) > 15 Then
                        ResC(Sv) = ResC(Sv) + Val(SL(B, 2)) + Val(SL(B, 3)) - Val(SL(B, 4))
                    Else
                        ResC(Sv) += Val(SL(B, 3))
                    End If
                End If
            Next
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - ReserveringenDoortellen"
            ErPres()
        End Try
    End Sub
    Public Sub VrijgevallenReserveringen()
        ' Eventuele verminderingen in te houden reserveringen, hier verminderen
        Try
            Fase = 0 : ErBnaam = ""
            Dim Sv As Integer
            For B As Integer = 20 To SlLaatste
                Fase = B
                Sv = 0
                Try
                    Sv = ConvertToInt32(Right(SL(B, 5), 3))
                Catch
                End Try
                ' Only 13-character descriptions ending in a reserve code 951 to 959 qualify. A
                ' non-numeric ending leaves Sv at 0, so that line is skipped instead of aborting
                ' the loop.
                If Sv >= 951 And Sv <= 959 And SL(B, 5).Length = 13 Then
                    Oude = Right(SL(B, 5), 1)
                    ' The last character is the reserve number, so "...953" selects reserve 3.
                    ' Type 11 adds the amount back, other types below 16 subtract it, and types 16
                    ' and up are left as they are.
                    If Val(ResStam(CInt(Oude), 9)) = 11 Then
                        Fase = 1956
                        Sv = (ConvertToInt32(Mid(SL(B, 5), SL(B, 5).Length - 2)) - 950)
                        ResC(Sv) += Val(SL(B, 3))
                    ElseIf ConvertToInt32(ResStam(ConvertToInt32(Mid(SL(B, 5), SL(B, 5).Length)), 9)) < 16 Then
                        Fase = 1952
                        Sv = (ConvertToInt32(Mid(SL(B, 5), SL(B, 5).Length - 2)) - 950)
                        ResC(Sv) -= Val(SL(B, 3))
                        ' A reserve marked "V" is set to zero after a release instead of keeping a
                        ' remainder.
                        If ResStam(Sv, 6) = "V" Then ResC(Sv) = 0
                    End If
                End If
            Next
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - VrijgevallenReserveringen"
            ErPres()
        End Try
    End Sub

    Public Sub ControleLoonCode143()
        ' Reserveringen, ten onrechte toegekend via een inhouding mbt loon Code 143, wegnemen bij vernummeringen reserves
        Try
            Fase = 0 : ErBnaam = ""
            Dim HG As Integer
            Fase = 1963
            For i As Integer = 1 To 9
                ' Voorlopig een restrictie in de uitvoering: niet wijzigen bij ingave van corrigerende slips op terugwerkende kracht (.Length<=15)
                If ResStam(i, 1) = "J" AndAlso (Val(ResStam(i, 9)) <= 15 Or Val(ResStam(i, 9)) >= 20) Then
                    HG = ConvertToInt32(ResStam(i, 15))                                          ' Historiek-grond waarvoor de reserve afgenomen werd
                    For Sv As Integer = 20 To SlLaatste
                        ' A description of three characters or fewer gives an empty Oude, so its
                        ' amount is always subtracted when the code matches HG.
                        If SL(Sv, 5).Length <= 3 Then
                            Oude = ""
                        Else
                            Oude = SL(Sv, 5).Substring(SL(Sv, 5).Length - 3)
                            ' Keeps the two characters before the last, so a description ending in
                            ' "953" yields "95". Those reserve-code lines are left to
                            ' VrijgevallenReserveringen.
                            Oude = Oude.Substring(0, 2)
                        End If
                        If Val(SL(Sv, 1)) = HG And Oude <> "95" Then
                            ResC(i) -= Val(SL(Sv, 3))
                            If ResStam(i, 6) = "V" Then ResC(i) = 0
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - ControleLoonCode143"
            ErPres()
        End Try
    End Sub

    Public Sub CumulatievenReserveringen()
        ' Invoegen van de te vinden reserveringen uit DDR en die geïntroduceerd werden vanuit LogiSal-Smartphone - staat dus in algebraisch formaat!!!
        Try
            Fase = 0 : ErBnaam = ""
            Dim Transfer As String
            For Aa As Integer = 1 To 9
                ' Entries shorter than 24 characters leave ResC(Aa) unchanged. Longer ones
                ' overwrite it rather than add to it, so calling this after other ResC updates
                ' would discard them.
                If Emp(110 + Aa).Length >= 24 Then
                    If Emp(110 + Aa).Substring(Emp(110 + Aa).Length - 1, 1) = "-" Then
                        ' Negatief formaat
                        Transfer = Emp(110 + Aa).Substring(17, 7)
                        ResC(Aa) = Math.Round(Val(Transfer) / 100 * -1, 2)
                    Else
                        ' Positief formaat
                        Transfer = Emp(110 + Aa).Substring(Emp(110 + Aa).Length - 7)
                        ResC(Aa) = Math.Round(Val(Transfer) / 100, 2)
                    End If
                End If
            Next
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - CumulatievenReserveringen"
            ErPres()
        End Try
    End Sub

    Public Sub PrintVeel(salarisSpecificaties As List(Of objSalarisSpecificatie))
        ' Afdruk van een reeks werknemers
        Try : Fase = 0 : ErBnaam = ""
            Fase = 8
            ' Rows 1 to DSteller are read, so DSteller may not exceed 3000, the upper bound of DS.
            For i = 1 To DSteller
                ' DS(i,1) must hold at least 13 characters. WgNr is the 3 characters starting 13
                ' from the end, and EmpNr is the 4 starting 8 from the end. A shorter key throws
                ' and stops all remaining employees.
                Fase = 10 : WgNr = DS(i, 1).Substring(DS(i, 1).Length - 13, 3)
                Fase = 20 : EmpNr = DS(i, 1).Substring(DS(i, 1).Length - 8, 4)
                Fase = 30 : LeesWgStam()
                Fase = 40 : LeesEmpStam()
                Fase = 50 : LeesReserveringen(WgNr)
                Fase = 60 : LeesWgAfd()
                Fase = 70 : LeesLoonKode(WgNr)
                Fase = 80 : WensSlip = DS(i, 2)
                ' Runs per employee after the master-data reads and before VoorElkeSlip, so the
                ' slip sees the reserve balances assigned here.
                Fase = 90 : CumulatievenReserveringen()
                Fase = 100 : VoorElkeSlip(salarisSpecificaties)
            Next
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - PrintVeel"
            ErPres()
        End Try
    End Sub

#Region "DestinationOut"

    Public opslagMap As String                                                       ' Gegevens voor de uitvoer bestemming van het af te prinnten slip 
    Public EBteller As Integer                                                                  ' Aantal aan te maken slips

    Public EmailTekst As String                                                                 ' Tekst af te lijnen/invullen beneden de slip

#End Region

    Public Regels As Integer
    Public SpecsVanAfd As Integer = 0
    Public AlleenZonderEmail As Boolean = False
    Public AlleenZonderESS As Boolean = False
End Module
