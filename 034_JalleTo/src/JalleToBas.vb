' Holds the shared state of the wage calculation and the routines that fill it. StartDezeModule
' sets number and date formats and loads the fixed tables; LeesWerknemerBestand and
' PelsalixLeesEmpLK load one employee's master data and wage-code lines into Wlk; ByzPercBepalen
' then turns those lines into an annual wage JLvByzP and a percentage ByzP looked up in TabelBB.
' The routines pass data mainly through public module fields rather than parameters, so call order
' matters: ByzPercBepalen reads Wlk and WlkLaatste exactly as PelsalixLeesEmpLK left them.
' Routines record progress in Fase and ErBnaam and report failures through ErModule and ErPres
' instead of rethrowing. Small helpers convert dd/MM/yyyy strings and dates, count working days,
' strip quote characters and multiply decimal strings.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.Globalization
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

#End Region ' Imports

''' <summary>
''' Fields declared here live for the whole process, so a value set for one employee stays in place
''' for the next until some routine overwrites it.
''' </summary>
Module JalleToBas
    ' +=============================================+ 
    ' !                                             ! 
    ' !   Module-wide declarations                  ! 
    ' !                                             ! 
    ' +=============================================+ 
    Public Const SW_HIDE As Integer = 0
    Public Const SW_NORMAL As Integer = 1
    Public Const SW_MAXIMIZE As Integer = 3
    Public Const SW_MINIMIZE As Integer = 6
    Public Const Slipvelden As Integer = 15
    Public VBLdoen As Boolean
    Public VBLperiode As String
    Public VBLwg As String
    Public UrenVanGuren As Double
    Public AW As Integer
    Public mAW As Integer 'nodig om alles zonder aanpassing uren te laten gelden
    Public SalAanpasWyzDag As Boolean


    Public PTfactDP As Double
    Public TVfactDP As Double
    Public echteTVfactDP As Double
    Public Ptimer As Boolean
    Public PTfactor, PTfactNauwkeurig, PTfactorOU, PTFactor8dec As Double
    Public VeldUren As Double
    Public SoortOptie As Integer
    Public KopWlk(4, 30) As String
    Public KopWlkLaatste As Integer
    Public PerCum As Integer
    ''' <summary>
    ''' Filled by LeesCaoFix from index 1 upward, one cleaned line per element; index 0 is never
    ''' written there.
    ''' </summary>
    Public CaoFix(10000) As String
    Public QL(10000, 15) As String
    Public NW(30) As Double
    Public UW(30) As Double
    Public loonDagen As Double
    Public loonDagenVoorVerandering As Double
    Public VoltijdDagen As Double
    Public VoltijdSVDagen, CumVoltijdSVDagen As Double
    Public ZD As Double
    Public Qy As Integer
    Public Qlaatste As Integer
    Public Fact As Double
    Public WGwijz As Integer
    Public VcrCumTtD, VcrCumTtW, VcrCumTt4, VcrCumTtM, VcrCumTtK As Integer
    Public GT As Integer
    Public SlipPlek As Integer
    Public LHkorting As Integer ' 0 = geen korting; 1 = WN ouder dan 25 jaar; 2 = WN 21 of 22 jaar; 3 = WN 20 jaar; 4 = WN jonger dan 19 jaar
    Public TabelChange As Boolean
    Public Rek As String = ""
    Public Elf As String = ""
    Public PerTel As Integer
    Public RegelPr As Integer ' 0=eindeblad; 1=voorblad
    Public KPplek As Integer ' Plek voor autom. berekende korting in periode
    Public SUplek As Integer ' Plek voor sociale uitkering
    Public DezePerGeenByzLoon As Boolean
    Public OPAG As Boolean
    Public OprIGU As Boolean
    Public DezePer2e As Boolean
    Public VakgDezePer As Boolean
    Public FpT As Integer ' Aangepast op 22-05-2001 6 - vaste tabel 6 is vervallen naar Fpt. Indien FpT = 0 dan wordt tabel uit Fond-bestand gehaald; andere waarde: tabel wordt uit tabbaar-bestand gehaald.
    Public DitIsEenUurloner As Boolean
    Public TabTV As Integer ' = nr. van tabel met onderlinge verhouding van bedrijfstak-eigen percentages
    ''' <summary>
    ''' Result of ByzPercBepalen: taken directly from Emp(66), entered by the user, or read from a
    ''' TabelBB column, with 52 as the fallback when no annual wage can be derived.
    ''' </summary>
    Public ByzP As Double
    Public Fp(1000) As Double
    ''' <summary>
    ''' Used by ByzPercBepalen as the annual wage in place of the wage-code sum, but only while
    ''' BoekWyz1 is set and this value is nonzero.
    ''' </summary>
    Public EersteJlVByzP As Double 'tabbaar = 1 = /ByzP 1e jaar
    Public VanPag As Integer
    Public NaarPag As Integer
    Public DagenTeVeel As Boolean
    Public ZonderOntslagenEmps As Boolean
    Public HistLL As Boolean
    Public VertraagdUitbetaaldLoon As Boolean
    Public OorsprUren As Double
    Public PtOorsprUren As Double
    Public VolAanpas As Boolean

    Public EmpUurL As Double

    Public WaInh1 As Integer
    Public WaInh2 As Integer
    Public WaInh3 As Integer
    Public VanBereken As Boolean
    Public Dmid As Boolean
    Public Dmud As Boolean
    Public Dmud2 As Boolean
    Public Effe As Integer
    Public ResC(9) As Double
    Public ResCRes(9) As Double
    Public ResPay(9) As String
    Public VrijValAlles(9) As Boolean
    Public VVAlleEmps(9) As Boolean
    Public Co(200, 4) As String
    Public UitzendUrenPinh(10) As Double

    Public SectorAgra As Boolean
    Public isSectorSchilder As Boolean = False
    Public SectorZorg As Boolean
    Public SectorUitzend As Boolean
    Public SectorVervoer As Boolean
    Public SectorSchoonmaak As Boolean
    Public isSectorMetaalTechniek As Boolean
    Public SectorReis As Boolean
    Public SectorTaxi As Boolean
    Public SectorSchoenDetail As Boolean
    Public SectorKappers As Boolean
    Public SectorWonen As Boolean
    Public SectorGrBlPl As Boolean
    Public SectorPFZW As Boolean
    Public SectorTandtechniek As Boolean
    Public isSectorGrafisch As Boolean
    Public SectorMeubel As Boolean
    Public SectorHouthandel As Boolean
    Public Snim(5000, 8) As String
    Public SnimL As Integer
    Public UI(5000, 8) As String
    Public LdWasNul As Boolean
    Public UrenImport As Boolean
    Public UIlaatste As Integer
    Public AvdZmNU As Boolean
    Public NetNul As Boolean
    Public RoosterDMUID As Boolean
    Public MsgIsGekop As Boolean
    Public BouwUL As String = ""
    Public VorigeEmp As String = ""
    Public BW(100, 15) As String
    Public BWOrig As String = ""
    Public BWkopi As String = ""
    Public BWkopi2 As String = ""
    Public TORSAVIO As Boolean ' uren uit BW overnemen (BepaalUrenAdhvSL); niets zet deze modus aan
    Public Ddif As Long
    Public UrenChanged As Boolean
    Public BoekWyz1 As Boolean
    Public BoekWyz2 As Boolean
    Public BoekWyzSlipfile As Boolean
    Public LLVKgroen As Boolean
    Public BNNB As Double
    Public VolGeenPremie As Boolean
    Public EmpTel As Integer
    Public UIeven As Boolean
    Public DGAboek As Integer
    Public StatusEmolu As Boolean
    Public UUvast As Double
    Public UUvari As Double
    Public UUover As Double
    Public OorsprUrenTwee As Double
    Public RechtAowPerDatum As Boolean
    Public RechtAowEindMnd As Boolean
    Public RechtAowVorigJaar As Boolean
    Public RechtAowWelVerzekerd As Boolean
    Public RechtAowPerdatumMin2Jaar As Boolean
    Public RechtAowPerdatumMin5Jaar As Boolean
    Public IsInDezePeriodeAowerGeworden As Boolean
    Public RechtVerlaagWia As Boolean
    Public Bcf(40, 25) As String
    Public BcfN As Integer
    Public CodIncLL As Integer
    ''' <summary>
    ''' Annual wage that ByzPercBepalen builds and then compares against the thresholds in TabelBB
    ''' column 1; a value under 100 is treated as zero.
    ''' </summary>
    Public JLvByzP As Double
    Public HistZvwV, HistZvw As Boolean
    Public Scri(500) As String
    Public ScriptKop(5) As String
    Public ScriLa As Integer

    Public UurVerhogingVakDagenGedaan As Boolean
    Public UurVerhogingTsfGedaan As Boolean

    Public NotitieStatus As Boolean
    Public LftVJ3112 As Integer

    Public MessKop As String
    Public MessBody As String
    Public Antw As DialogResult
    Public EmoluStoppen As Boolean


    Public InpBoxDefault As String
    Public InpBoxAntw As String

    Public StatusKnoppenAan As Boolean
    Public StatusKnoppenUit As Boolean
    ''' <summary>
    ''' Module-wide format info that StartDezeModule sets to dd/MM/yyyy with "/" as separator;
    ''' ConvDatum builds its own local copy instead of using this one.
    ''' </summary>
    Public dtfi As DateTimeFormatInfo = New DateTimeFormatInfo()

    Public was88 As Boolean
    Public Oude2, WensSlip As String
    Public EmpPremNormLoon(30) As Double
    Public SamenVoegen As Boolean

    Public VanForm As String
    Public WasAwfHerzien As Boolean
    Public AwfHerzienGrondslag As Double
    Public AwfHoudtPmBoekng As Boolean
    Public sectorBouw As Boolean
    Public sectorHoreca As Boolean
    Public sectorDetailhandel As Boolean
    Public sectorRecreatie As Boolean
    Public ResNr As Integer

    Public LaatstGesorteerdeWgnr As String
    Public DezePeriodeAfwijkendeDagen As Boolean
    Public DezePeriodeAfwijkendeFactor As Double
    Public NaProforma As Boolean
    Public EerstePerdatum As String
    Public UurVerhogingUitzendGedaan As Boolean

    Public DezePerAlEenVcrTv As Boolean
    Public VcrReeds1DezePeriode As String = ""
    Public CumWordtPeriodeBereken As Boolean

    Public ZPantwoord As String
    Public LftEindVorigeMnd As Integer
    Public LftEindVolgendeMnd As Integer

    Public DezePeriodeJarig As Boolean
    Public PerJarig As Integer
    Public DoeWetAanpakSchijnconstructies As Boolean
    Public LaatBerekeningNettoMinLoonZien As Boolean
    Public NettoMinLoonNietBoeken As Boolean

    ''' <summary>
    ''' Both are set at the end of PelsalixLeesEmpLK: Fmaandloon holds the first Wlk amount as text,
    ''' and maandloonMN holds the numeric value derived from Emp(91) or from that amount.
    ''' </summary>
    Public Fmaandloon As String
    Public maandloonMN As Double

    Public TWK As Boolean
    Public PfzwZiekProc As Double
    Public BulkTerugKoppeling As String

    Public CumTvSpaww, CumLnInGldNorm, CumLnInGldSpaww As Double
    Public CumLkvO, CumLkvA, CumLkvD, CumLkvH As Double
    Public OntslagenVoorPeriode As Boolean
    Public Cum(40, 6) As Double
    Public CumSn(9) As Double
    Public FoutSit As String = ""
    Public Periode As String = ""
    Public PerDatum As String = ""
    Public PerBeginDd As String = ""
    Public PerBeginDdVoorCorrInDienst As String = ""
    Public BasisLoon As String = ""
    Public BasisUurL As String = ""
    Public GrCum(30, 4) As Double
    Public PsHistUren(30, 1) As Double
    Public GrWnsCum(7) As Double
    Public ByzVerm As String = ""
    Public BoodschapTekst As String

    Public ByzP13 As Boolean

    ''' <summary>
    ''' Initialises the module state and loads the fixed tables in a set order; ErBnaam is set to
    ''' each loader's name just before its call, so it names the loader that was running if an
    ''' exception reaches the Catch.
    ''' </summary>
    Public Sub StartDezeModule()
        Try
            Fase = 0
            ErBnaam = ""
            quitingApplication = False

            ' Only when the multi-user setting equals this fixed code are the per-user window,
            ' order and start-screen preferences copied from gebruiker into instellingen.
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If

            ' FM is the shared number format with two fixed decimals, such as 1234.5 shown as
            ' 1234.50.
            FM = "######0.00"
            dtfi.ShortDatePattern = "dd/MM/yyyy"
            dtfi.DateSeparator = "/"

            ErBnaam = "LeesByzPerc2019"
            LeesByzPerc2019()

            ErBnaam = "LeesDagenFix"
            LeesDagenFix()
            ErBnaam = "LeesMinLoonFix"
            LeesMinLoonFix()
            ErBnaam = "LeesLHpercFix"
            LeesLHpercFix()

            ErBnaam = "LeesFondsen2006"
            LeesFondsen2006(False, "")

            ErBnaam = ""

            DezePerGeenByzLoon = False

            ErBnaam = ""
            GekozenAfd = "0"
            ' mAW starts at 10000 on every module start.
            mAW = 10000
        Catch ex As Exception
            ErModule = "JalleToN - PelsalixBas - StartDezeModule"
            ErPres()
        End Try
    End Sub

    Public GekozenAfd As String = ""
    Public Emp93origi As String = ""
    Public Emp93orig2 As String = ""
    Public PtPp(99) As Double
    Public TvPp(99) As Double
    Public GrI(31) As String
    Public FrI(31) As Double
    Public GrIcum(31) As Double
    Public GrIcumAf8(31) As Double
    Public FrIcum(31) As Double
    Public GrVTcum(31) As Double
    Public GrPrcum(10) As Double

    ''' <summary>
    ''' Rebuilds the employee's wage-code list Wlk (row 1 = code, row 2 = amount) from Emp fields
    ''' and the per-employee LK file. It also sets Fout to 66 when the first two codes collide, and
    ''' it derives Fmaandloon and maandloonMN from the first entry.
    ''' </summary>
    Public Sub PelsalixLeesEmpLK()
        Dim hlp As Double

        Dim c As Integer
        Dim z As Integer
        Dim r As String

        Try
            Fase = 0
            ErBnaam = ""

            ' Array.Clear counts a two-dimensional array in its flattened order, so only the first
            ' 155 elements of Wlk are blanked here.
            Array.Clear(Wlk, 0, 155)
            WlkLaatste = 0
            c = 0

            If Val(Emp(91)) <> 0 Then
                ' Example: Emp(91) = 2000, Emp(93) = 38 and WG(18) = 40 give Round(2000 * 38 / 40,
                ' 2) = 1900.00 as the amount for code "100". A zero WG(18) makes this infinite or
                ' NaN, and such a result fails the > 0 test.
                hlp = Math.Round((Val(Emp(91)) * Val(Emp(93)) / Val(WG(18))), 2)

                If hlp > 0 Then

                    c += 1 : Wlk(1, c) = "100" : Wlk(2, c) = DoubleToDecs(hlp, 2) ' wordt gebruikt voor netto minimumloon berekening
                    ' Only the first column is cleared because c is 1 at this point, so the new
                    ' entry always sits in column 1.
                    Wlk(0, 1) = "" : Wlk(3, 1) = "" : Wlk(4, 1) = ""
                End If
            End If

            Fase = 6

            ' The file name is built from the data path, the employer number folder and the
            ' employee number, such as Pad\WgNr\WgNrLKEmpNr.DAT.
            ErBnaam = Pad & WgNr & "\" & WgNr & "LK" & EmpNr & ".DAT"

            If IO.File.Exists(ErBnaam) Then
                Using inFile As IO.StreamReader = New IO.StreamReader(ErBnaam)
                    ' The file holds pairs of lines, a code and then an amount, with at most 30
                    ' pairs. An empty code line also consumes its amount line.
                    For z = 1 To 30
                        r = inFile.ReadLine
                        If r IsNot Nothing Then
                            r = r.Replace(ControlChars.Quote, "")
                            If r.Length <> 0 Then
                                c += 1
                                Wlk(1, c) = r
                                Wlk(2, c) = inFile.ReadLine.Replace(ControlChars.Quote, "")
                            Else
                                inFile.ReadLine()
                            End If
                        End If
                    Next
                End Using
            End If

            ' c counts the derived "100" entry plus every nonempty code read from the file, so
            ' WlkLaatste can reach 31.
            WlkLaatste = c

            Fase = 13

            Fout = 0

            ' When the derived entry and the first file entry carry the same nonzero code, entries
            ' from column 2 onward are moved down one place, dropping the duplicate at column 2
            ' while column 1 keeps the derived amount.
            If Wlk(1, 1) = Wlk(1, 2) And Val(Wlk(1, 1)) <> 0 Then ' Dit mag niet: dan wordt ook maandloonPag. al in loondiverse weggeboekt.
                Fout = 66 ' dit kan terwijl Wlk(2, 1) dit eerste loonelem. al in de loonformule is verwerkt. !!! Betreft helemaal loondiverse WN-lijst - loonvolgordenr. 
                For c = 2 To WlkLaatste
                    Wlk(1, c) = Wlk(1, c + 1) : Wlk(2, c) = Wlk(2, c + 1)
                Next
                WlkLaatste -= 1
            End If

            Fmaandloon = Wlk(2, 1)

            ' The three branches work in opposite directions: Emp(91) is used as it stands, or
            ' else it is recovered from the first amount, such as 1900 / 38 * 40 = 2000. The
            ' result is 0 when both Emp fields are zero.
            If Val(Emp(91)) > 0 Then
                maandloonMN = Val(Emp(91))
            ElseIf Val(Emp(93)) <> 0 Then
                maandloonMN = Val(Wlk(2, 1)) / Val(Emp(93)) * Val(WG(18))
            Else
                maandloonMN = 0
            End If

        Catch ex As Exception
            ErModule = "JalleToN - Bas - PelsalixLeesEmpLk"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Deregisters this module for the current login in openmodu.fix and then ends the application,
    ''' so it must be the last call of a session.
    ''' </summary>
    Public Sub DoeEindePelsalix()
        Dim FbAuxi(1000) As String
        Dim FbAux As Integer

        Try
            ErBnaam = "Pelsalix" & gebruiker.loginNaam
            Dim regel As String

            ' The whole file is read and closed before the writer opens it, because the writer
            ' truncates it. Every line equal to "Pelsalix" plus the login name is dropped, and at
            ' most 1000 other lines are kept.
            Using inFile As New IO.StreamReader(Pad & "openmodu.fix")
                While inFile.Peek >= 0
                    regel = inFile.ReadLine
                    If regel <> "Pelsalix" & gebruiker.loginNaam Then
                        FbAux += 1
                        FbAuxi(FbAux) = regel
                    End If
                End While
            End Using

            ' Opening the writer without append truncates the file, then the kept lines are
            ' written back in their original order; when nothing was kept, the file ends up empty.
            Using outUntrannumsFile As New IO.StreamWriter(Pad & "openmodu.fix")
                If FbAux <> 0 Then For z As Integer = 1 To FbAux : outUntrannumsFile.WriteLine(FbAuxi(z)) : Next
                outUntrannumsFile.Flush()
            End Using

            ' QuitApplication runs only after the file has been rewritten; an exception before
            ' this point goes to ErPres and skips the quit.
            QuitApplication()

        Catch ex As Exception
            ErModule = "JalleToN - PelsalixBas - DoeEindePelsalix"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Loads CAO.FIX line by line into CaoFix with quote characters removed; the line count is not
    ''' kept, so readers must find the end by other means, and a file over 10000 lines raises an
    ''' index error that lands in the Catch.
    ''' </summary>
    Public Sub LeesCaoFix()
        Fase = 0
        ErBnaam = ""

        Try
            ErBnaam = Pad & "CAO.FIX"

            Dim C As Integer
            Using InFileStr As System.IO.StreamReader = New System.IO.StreamReader(ErBnaam)
                While Not InFileStr.EndOfStream

                    C += 1

                    Oude = InFileStr.ReadLine
                    CaoFix(C) = AanhalingstekensWeg(Oude)
                End While
            End Using

        Catch ex As Exception
            ErModule = "JalleToN - Bas - LeesCaoFix"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Determines ByzP. It first checks for a fixed percentage in Emp(66), then derives the annual
    ''' wage JLvByzP from Emp(108), from the wage codes or from an hourly route. If that fails it
    ''' falls back to 52 or a user-entered value. Otherwise the loonheffing discount state is
    ''' settled and the percentage is read from TabelBB by wage band, AOW state and discount. It
    ''' relies on Wlk, WlkLaatste and LK being loaded first.
    ''' </summary>
    Public Sub ByzPercBepalen()
        Dim DezeJaarEersteDag As String
        Dim a, f, p, hu, z As Integer

        Try
            Fase = 0
            ErBnaam = ""
            DezeJaarEersteDag = ""
            Fase = 5

            ' The direct percentage only applies when Emp(72), Emp(76) and Emp(75) are all zero;
            ' Emp(66) must then be "B" or "b" followed by a nonzero number, so "B36" gives ByzP =
            ' 36 and leaves the routine at once.
            If Val(Emp(72)) = 0 And Val(Emp(76)) = 0 And Val(Emp(75)) = 0 Then
                Oude = ""

                If Left(UCase(Emp(66)) + "  ", 1) = "B" AndAlso Len(Emp(66)) > 1 AndAlso Val(Right(Emp(66), Len(Emp(66)) - 1)) <> 0 Then Oude = "a"

                If Oude = "a" Then
                    ByzP = Val(Right(Emp(66), Len(Emp(66)) - 1))
                    Exit Sub
                End If

            End If

            BepaalTabelBB()
            JLvByzP = 0

            Fase = 7

            ' A positive Emp(108) is used as the annual wage, adjusted by the year in Emp(14):
            ' same year or two or more years back means no change, and exactly one year back means
            ' it may be scaled up.
            If Val(Emp(108)) > 0 Then
                JLvByzP = Val(Emp(108))

                If Val(Right(Emp(14), 4)) = ditJaar Then
                    JLvByzP = Val(Emp(108))
                ElseIf ditJaar - Val(Right(Emp(14), 4)) > 1 Then
                    JLvByzP = Val(Emp(108)) 'prorateren valt uit sinds definitieve beperking in wage 2006

                Else
                    ' z is the number of days from the Emp(14) date to 31 December of that same
                    ' year, with 0 raised to 1 to keep the division safe.
                    DezeJaarEersteDag = "31/12/" & Right(Emp(14), 4)

                    If IsDatum(Emp(14)) Then

                        z = ConvertToInt32(DateDiff("d", DezeJaarEersteDag, Emp(14)) * -1)
                        If z = 0 Then z = 1

                        ' A start within about the first nine days of the year keeps the amount;
                        ' otherwise it is grossed up to a full year. Example: z = 183 and Emp(108)
                        ' = 30000 give 365 / 183 * 30000 = 59836 after rounding to 0 decimals.
                        If 365 - z < 10 Then
                            JLvByzP = Val(Emp(108))
                        Else
                            JLvByzP = AfrondXDec(365 / z * JLvByzP, 0)
                        End If
                    End If
                End If
            Else

                Fase = 9

                If BoekWyz1 And EersteJlVByzP <> 0 Then
                    JLvByzP = EersteJlVByzP
                Else
                    ' Adds the amounts of wage codes whose LK(4) entry (row = code - 100) has "1"
                    ' at position 5 and "J" at position 11. The sum is then scaled by the pay
                    ' frequency in Emp(90): 0→12, 1→52, 2→13, 3→4, 4→260, and any other value
                    ' leaves it unscaled.
                    For hu = 1 To WlkLaatste
                        If Mid(LK(4, ConvertToInt32(Wlk(1, hu)) - 100), 5, 1) = "1" And Mid(LK(4, ConvertToInt32(Wlk(1, hu)) - 100), 11, 1) = "J" Then JLvByzP += Val(Wlk(2, hu))
                    Next

                    If Val(Emp(90)) = 0 Then JLvByzP = JLvByzP * 12
                    If Val(Emp(90)) = 1 Then JLvByzP = JLvByzP * 52
                    If Val(Emp(90)) = 2 Then JLvByzP = JLvByzP * 13
                    If Val(Emp(90)) = 3 Then JLvByzP = JLvByzP * 4
                    If Val(Emp(90)) = 4 Then JLvByzP = JLvByzP * 260
                    ' Annual sums below 100 are discarded so the hourly route or the fallback
                    ' below takes over.
                    If JLvByzP < 100 Then JLvByzP = 0

                    If JLvByzP > 0 Then
                        ' A positive annual sum is raised by 8 percent, such as 30000 becoming
                        ' 32400.
                        Dim teKorting As Double = 1.08

                        JLvByzP = JLvByzP * teKorting
                    Else

                        Fase = 11

                        ' Hourly route, tried only when the code sum gave nothing: it uses codes
                        ' flagged "1" at position 5 and "J" at position 12, and the larger of
                        ' Wlk(2) and a positive Wlk(4) for each.
                        If Val(Emp(93)) <> 0 Then

                            For hu = 1 To WlkLaatste
                                Oude = Wlk(1, hu)
                                Oude = Wlk(2, hu)
                                Oude = Wlk(3, hu)
                                Oude = Wlk(4, hu)
                                Dim Hulder As Double

                                Hulder = Val(Wlk(2, hu))
                                If Val(Wlk(4, hu)) > 0 And Val(Wlk(4, hu)) > Hulder Then Hulder = Val(Wlk(4, hu))
                                If Mid(LK(4, ConvertToInt32(Wlk(1, hu)) - 100), 5, 1) = "1" And Mid(LK(4, ConvertToInt32(Wlk(1, hu)) - 100), 12, 1) = "J" Then JLvByzP = JLvByzP + Hulder
                            Next
                            ' The hourly total is multiplied by Emp(93) and by 52 weeks, such as
                            ' 15 * 38 * 52 = 29640.
                            JLvByzP = JLvByzP * Val(Emp(93)) * 52
                            If JLvByzP < 100 Then JLvByzP = 0
                        End If
                    End If
                End If
            End If

            Fase = 13

            ' With no usable annual wage, ByzP defaults to 52. In interactive runs (neither Bulken
            ' nor TWK) the user is asked for a value, and the routine ends here without touching
            ' LHkorting or TabelBB.
            If JLvByzP = 0 Then
                ByzP = 52

                If Not Bulken And Not TWK Then 'dan niet doen

                    Oude = "SelnoDor kan geen percentage voor een eventuele bijzondere beloning berekenen."
                    Oude += Environment.NewLine
                    Oude += "Dat komt omdat het jaarloon niet berekend kan worden a.d.h.v. de loonkodes. "
                    Oude += Environment.NewLine
                    Oude += "U kunt een geschat jaarloon ingeven bij WERKNEMER > tab FISCAAL."
                    Oude += Environment.NewLine
                    Oude += "Wilt u voor nu een percentage ingeven? "
                    Oude = Interaction.InputBox(Oude, "Bijzondere beloning", "52")

                    ' Only entries strictly between 0 and 60 replace the default; a blank, a
                    ' cancel or anything out of range keeps 52.
                    If Val(Oude) > 0 And Val(Oude) < 60 Then ByzP = Val(Oude)

                    Exit Sub

                End If

            End If

            Fase = 15

            LHkorting = ConvertToInt32(Emp(60))

            'Dan de veranderdata: LH-wijziging en LH-korting:

            If Not IsDatum(Emp(63)) Then
            ElseIf DateDiff("d", Emp(63) & "/" & ditJaar, WG(28)) > 0 Then
                ' A date in Emp(63), completed with the current year, that lies before WG(28)
                ' switches the discount to Emp(62); a later valid date in Emp(65) can override
                ' that in turn with Emp(64).
                LHkorting = ConvertToInt32(Emp(62))
            End If

            Fase = 16

            If Not IsDatum(Emp(65)) Then
            ElseIf DateDiff("d", Emp(65) & "/" & ditJaar, WG(28)) > 0 Then
                LHkorting = ConvertToInt32(Emp(64))
            End If

            Fase = 17

            Fase = 119
            ' Searches down from row 20 for the highest TabelBB row with a nonzero threshold in
            ' column 1; this assumes at least one such row exists.
            p = 20

            Fase = 121
            While TabelBB(p, 1) = 0
                p -= 1
            End While

            hu = p

            Fase = 125

            f = hu + 1

            Fase = 127

            ' Walks down from that top row until it reaches the first row whose threshold is at or
            ' below JLvByzP, and a keeps that row. Example: thresholds 0, 20000, 40000 and JLvByzP
            ' = 30000 stop at row 2.
            Do
                f -= 1
                If f < 1 Then
                    ByzP = 0
                    Exit Do
                End If

                ByzP = TabelBB(f, 2)
                a = f
            Loop While JLvByzP < TabelBB(f, 1)

            Fase = 161
            ' The final percentage comes from row a: columns 2/3 when there is no AOW right at
            ' month end, 4/5 when the birth year in Emp(10) compares as text at or before "1945",
            ' otherwise 6/7. The even column applies when LHkorting is 0, the odd one for any
            ' discount.
            If Not RechtAowEindMnd Then
                If LHkorting = 0 Then
                    ByzP = TabelBB(a, 2)
                Else
                    ByzP = TabelBB(a, 3)
                End If
            ElseIf Right(Emp(10), 4) <= "1945" Then
                If LHkorting = 0 Then
                    ByzP = TabelBB(a, 4)
                Else
                    ByzP = TabelBB(a, 5)
                End If
            Else
                If LHkorting = 0 Then
                    ByzP = TabelBB(a, 6)
                Else
                    ByzP = TabelBB(a, 7)
                End If

            End If

        Catch ex As Exception
            ErModule = "JalleToN - PelsalixBas - ByzPercBepalen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Loads SCRIPT&lt;ScrNr&gt;.KOP: the first four lines are a header, and the remaining lines
    ''' are kept only when they equal the first three characters of an entry in WGdex. ScriLa holds
    ''' the number of lines kept.
    ''' </summary>
    Public Sub LeesScript(ScrNr As Integer)
        ' ------------------------------------------
        ' Onafhankelijk van de code!!! 6 vooral
        ' ------------------------------------------
        Dim Ci, Sloot As Integer
        Dim OudeScr(500) As String
        Dim c As Integer

        Fase = 0
        ErBnaam = ""

        Try
            Fase = 0
            ErBnaam = ""

            c = 0

            Fase = 2

            Fase = 4

            ErBnaam = Pad & "SCRIPT" & IntegerToString(ScrNr) & ".KOP"
            Using InFileStr As System.IO.StreamReader = New System.IO.StreamReader(ErBnaam)
                While Not InFileStr.EndOfStream

                    c += 1

                    Oude = InFileStr.ReadLine
                    OudeScr(c) = (AanhalingstekensWeg(Oude))
                End While
            End Using

            Fase = 8

            ' The header lines land in Scri(1..4) first, and ScriptKop must take Scri(1) before
            ' the filter loop below, because that loop writes into Scri again from index 1.
            For Ci = 1 To 4
                Scri(Ci) = OudeScr(Ci)
                OudeScr(Ci) = ""
            Next

            ' ScriptKop has indexes 0 to 5, so only script numbers in that range can be stored.
            ScriptKop(ScrNr) = Scri(1)

            Fase = 12
            ScriLa = 0
            For Ci = 5 To c
                For Sloot = 1 To WGDexlaatste
                    ' Each script line is compared with the employer number prefix of every WGdex
                    ' entry and kept at most once, in file order.
                    If WGdex(Sloot).Substring(0, 3) = OudeScr(Ci) Then
                        ScriLa += 1
                        Scri(ScriLa) = OudeScr(Ci)
                        Exit For
                    End If
                Next
                OudeScr(Ci) = ""
            Next

            Fase = 16
            For Ci = c To 500
                OudeScr(Ci) = ""
            Next
        Catch ex As Exception
            ErModule = "Pelsalix - ModBereek - LeesScript" & ScrNr.ToString
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Loads the employee master through LeesEmpStam and keeps two copies of Emp(93): Emp93orig2 as
    ''' read, and Emp93origi with zero or empty replaced by "1".
    ''' </summary>
    Public Sub LeesWerknemerBestand()
        Try
            LeesEmpStam()

            Emp93origi = Emp(93)
            Emp93orig2 = Emp(93)

            If Val(Emp93origi) = 0 Then Emp93origi = "1"

        Catch ex As Exception
            ErModule = "Pelsalix - ModBereek - LeesWerknemerBestand"
            ErPres()
        End Try
    End Sub

    Public BewaarPerDatum As String = ""
    ''' <summary>
    ''' Counts the days from DatumBegin to DatumEnd inclusive whose weekday has hours greater than
    ''' zero. Example: a Monday-to-Sunday week with hours only on Monday to Friday gives 5. Any
    ''' error returns 0.
    ''' </summary>
    Public Function DagTel(DatumBegin As Date, DatumEind As Date, Uma As Double, Udi As Double, Uwo As Double, Udo As Double, Uvr As Double, Uza As Double, Uzo As Double) As Double
        Dim D1 As Date
        Dim slx As Double

        Try
            Fase = 0
            ErBnaam = ""
            D1 = DatumBegin
            ' The loop tests before it compares, so the start day is always counted when its
            ' weekday has hours, even if DatumEind comes before it.
            Do
                ' Weekday numbers follow the default Sunday = 1 through Saturday = 7, which is why
                ' Uzo is checked first.
                Select Case Weekday(D1)
                    Case 1
                        If Uzo > 0 Then slx = slx + 1
                    Case 2
                        If Uma > 0 Then slx = slx + 1
                    Case 3
                        If Udi > 0 Then slx = slx + 1
                    Case 4
                        If Uwo > 0 Then slx = slx + 1
                    Case 5
                        If Udo > 0 Then slx = slx + 1
                    Case 6
                        If Uvr > 0 Then slx = slx + 1
                    Case 7
                        If Uza > 0 Then slx = slx + 1
                End Select

                D1 = DateAdd("d", 1, D1)

            Loop Until ConvertToInt32(DateDiff("d", DatumEind, D1)) > 0

            Return slx
        Catch

            DagTel = 0
        End Try
    End Function

    ''' <summary>
    ''' Looks up an employer by the first three characters of each WGdex entry and returns the text
    ''' from position 4 onward with a leading space; position 3 is skipped.
    ''' </summary>
    Public Function GetNameWerkgever(werkGeverNr As String) As String
        Dim j As Integer
        Try
            Fase = 0
            ErBnaam = ""
            For j = 1 To WGDexlaatste

                If WGdex(j).Substring(0, 3) = werkGeverNr Then
                    Return " " & WGdex(j).Substring(4)
                End If
            Next
            ' No matching entry gives an empty string, the same result as an error.
            Return ""
        Catch ex As Exception
            ErModule = "JalleToN - PelsalixBas - GetNameWerkgever"
            ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Removes every double quote character from the input; if the input cannot be scanned, such as
    ''' Nothing, the input itself is returned.
    ''' </summary>
    Public Function AanhalingstekensWeg(ByVal Ruw As String) As String
        ' ----------------------------------------------------------------------------------------------------------------
        ' Doel en doeinstructie: Dit stukje programma verwijdert de aanhalingstekens (Chr.(34)) uit RUWE string
        ' ----------------------------------------------------------------------------------------------------------------

        Try
            Fase = 0
            ErBnaam = ""

            Dim result As String = ""
            Fase = 41
            For z As Integer = 0 To Ruw.Length - 1
                If Asc(Ruw(z)) <> 34 Then result += Ruw(z)
            Next

            AanhalingstekensWeg = result

        Catch ex As Exception
            AanhalingstekensWeg = Ruw
        End Try
    End Function

    ''' <summary>
    ''' Takes "Bereken" out of the open-module list and then saves the user and settings; an error
    ''' in the first call skips the save.
    ''' </summary>
    Public Sub SluitBereken()

        Try
            Fase = 0
            ErBnaam = ""

            ModuleUitLijst("Bereken")

            lcSchrijfGebruikerEnInstellingen()

        Catch ex As Exception
            ErModule = "Bereken - SluitBereken"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Parses a dd/MM/yyyy string, or dd-MM-yyyy, or dd/MM completed with the book year. Nothing
    ''' and "00/00/0000" map to DateTime.MinValue, and a parse failure shows a message and also
    ''' returns MinValue.
    ''' </summary>
    Public Function ConvDatum(ByVal DatumIn As String) As Date
        Dim DatumTerug As DateTime = Nothing
        Try
            ErBnaam = DatumIn

            If DatumIn = Nothing Or DatumIn = "00/00/0000" Then
                Return DateTime.MinValue
            End If

            DatumIn = DatumIn.Replace("-", "/")
            If DatumIn.Length = 5 Then DatumIn += "/" & instellingen.boekJaar

            ' 29/02 in a year not divisible by 4 becomes 01/03 of that year, so "29/02/2023"
            ' parses as the first of March. Century years divisible by 4 still keep 29/02.
            If DatumIn.Length = 10 AndAlso DatumIn.Substring(0, 5) = "29/02" AndAlso Val(DatumIn.Substring(6, 4)) Mod 4 <> 0 Then
                DatumIn = "01/03/" & DatumIn.Substring(6, 4)
            End If

            Dim dtfi As DateTimeFormatInfo = New DateTimeFormatInfo()
            dtfi.ShortDatePattern = "dd/MM/yyyy"
            dtfi.DateSeparator = "/"

            DatumTerug = Convert.ToDateTime(DatumIn, dtfi)

        Catch ex As Exception
            ErModule = "Bereken - JalleToBas - ConvDatum"
            ErPres()
            MsgBox("Fase " & Fase.ToString & ".  Foutmelding ConvDatum  Datum in = " & ErBnaam & ". Programma probeert door te gaan.")
            ' Callers cannot tell a failed parse from an empty date, because both return MinValue.
            Return DateTime.MinValue
        End Try
        Return DatumTerug
    End Function

    ''' <summary>
    ''' Formats a date as dd/MM/yyyy. The pattern is written with "-" and then replaced, so the
    ''' separator is always "/" whatever the current culture uses.
    ''' </summary>
    Public Function DateNaarLsalString(DateIn As Date) As String
        Dim DatStr As String = ""
        Try
            ErBnaam = DateIn.ToString
            DatStr = (DateIn.ToString("dd-MM-yyyy"))
            DatStr = DatStr.Replace("-", "/")
        Catch ex As Exception
            ErModule = "Bereken - JalleToBas - DateNaarLsalString"
            ErPres()
        End Try
        Return DatStr
    End Function

    ''' <summary>
    ''' Multiplies two numeric strings as Decimal and rounds half away from zero to vDecs places,
    ''' such as 1.5 * 1.25 = 1.875 giving "1.88". Any comma in the result text becomes a dot, and a
    ''' failure returns an empty string.
    ''' </summary>
    Public Function Vermenigvuldig(vA As String, vB As String, Optional vDecs As Integer = 2) As String
        Dim r As String = ""
        Try
            ErBnaam = "Vermenigvuldig " & vA & " met " & vB

            r = Math.Round((ConvertToDecimal(vA) * ConvertToDecimal(vB)), vDecs, MidpointRounding.AwayFromZero) _
                        .ToString("G").Replace(",", ".")
        Catch ex As Exception
            ErModule = "Bereken - JalleToBas - Vermenigvuldig"
            ErPres()
        End Try
        Return r
    End Function

End Module
