' Builds the output file for the selected employers: one header record, then for each employer a
' begin record, records per employee and a closing record, and finally a closing record for the
' file. The value of instellingen.keuzeMenu ("65", "67" or anything else) picks which family of
' record writers is called at every level. PloBas.LevSrt picks between records built from an
' employee's bookings (1, "PLO") and entry/exit notices (2, "Melding dienstverband"). WgNr, EmpNr,
' EmpT, the totals and the control flags are set here before each helper call. If an employer pass
' ends with HelemaalOver set, that employer is dropped from the selection, the partial file is
' deleted and the whole file is built again.
Imports C1.C1Pdf
Imports C1.C1Report
Imports System.IO
Imports Microsoft.VisualBasic
Imports SelnoDor


Partial Public Class Frm9Maak
    Inherits System.Windows.Forms.Form

    'Het bestand wordt compleet gemaakt... KEUZE = 9
    Public Sub DoeMaak()
        ' BT is reused three times: as the progress maximum, as the index when clearing EmpDex,
        ' and as the index when shifting the employer selection.
        Dim BT As Integer, n As Integer
        Try
            Fase = 0 ' KEUZE = 9
            ErBnaam = ""

            'Opbouw Diskettebestand: Openen en lezen voor Instelrecord

            Fase = 2   ' Bovenin opbouwen   **************************** Werkgever *************
            ' Each pass of this loop writes the complete file from scratch, and a pass repeats
            ' only after an employer has been removed below.
            Do
                Fase = 4
                ' STOP verwerking als er geen werkgevers (meer) over zijn.
                If PloBas.WgSelectDexLaatste = 0 Then
                    LL.Items.Add("Er zijn geen werknemers (meer) om aan te geven.")
                    CordiFout = True
                    Exit Sub
                End If

                ' Totals are zeroed once per pass here and again for each employer inside the
                ' loop.
                AantalWGs = 0
                TotLoonLH = 0
                TotLoonSvw = 0
                TotLH = 0

                ' Gaat de werkgever-as langs
                PloBas.VolgNr = 0 'Voorbereiding voor Werkgever-as 2

                PB1.Minimum = 0
                ' The maximum is the employer count plus one, never below 1, because the value
                ' starts at 1 and rises by one per employer. With 3 employers the maximum is 4 and
                ' the value ends at 4.
                BT = PloBas.WgSelectDexLaatste + 1
                If BT <= 0 Then BT = 1
                PB1.Maximum = BT

                PB1.Value = 1

                PB2.Minimum = 0
                PB2.Value = 0

                ' On a rebuild HelemaalOver is still true from the previous pass, so it is reset
                ' here and the earlier messages are kept instead of cleared.
                If HelemaalOver = True Then
                    HelemaalOver = False
                Else
                    LL.Items.Clear()
                End If

                Fase = 9
                LL.Items.Add("Doel = " & PloBas.DoelPadNaam)
                LL.Items.Add("LBnummer = " & PloBas.EigenLB)
                LL.Items.Add("LBnr akk = " & PloBas.EigenLBnr)
                LL.Items.Add("UVInummer = " & PloBas.EigenUVI)
                LL.Items.Add("UVInr akk = " & PloBas.EigenUVInr)
                LL.Items.Add("Inzender = " & PloBas.Inzender)
                If PloBas.LevSrt = 1 Then
                    LL.Items.Add("Bestand - PLO")
                ElseIf PloBas.LevSrt = 2 Then
                    LL.Items.Add("Bestand - Melding dienstverband")
                End If

                LL.Items.Add("Aantal wgs = " & PloBas.WgSelectDexLaatste)

                Fase = 11
                ErBnaam = PloBas.DoelPadNaam
                ' De aanmaak van het bestand start hier!! *****
                myStreamWriter = File.CreateText(ErBnaam)

                Fase = 13
                ' The header record is written with WgNr taken from the first selected employer,
                ' using the first three characters of its entry.
                WgNr = PloBas.WgSelectDex(1).Substring(0, 3)
                LL.Items.Add("Openen en lezen voor instelrecord " & WgNr)

                Fase = 15
                LeesWgStam()

                ' The same three-way test on keuzeMenu recurs at every record level below and must
                ' stay consistent: "67", "65", then the rest.
                If instellingen.keuzeMenu = "67" Then
                    AOinstelrecord()
                ElseIf instellingen.keuzeMenu = "65" Then
                    RecreInstelRecord()

                Else
                    GUOInstelRecord()

                End If

                Fase = 17

                '|| loopt alle werkgevers langs
                For n = 1 To PloBas.WgSelectDexLaatste

                    Fase = 19
                    TotLoonLH = 0
                    TotLoonSvw = 0
                    TotLH = 0

                    PloBas.VolgNr = PloBas.VolgNr + 1


                    DDvan = CDatum(TV(PloBas.VolgNr, 2), "00/00/0000")
                    DDtm = CDatum(TV(PloBas.VolgNr, 3), "00/00/0000")

                    ' Only when Inzender is 0 is each employer's data read again; otherwise WgNr
                    ' keeps the value set before this loop. Example: WgNr "012" gives the path Pad
                    ' & "012\012wg.dat".
                    If PloBas.Inzender = 0 Then '(* geniet ploaangifte *)

                        Fase = 21
                        WgNr = PloBas.WgSelectDex(n).Substring(0, 3) ' is werkgever nr.

                        Bnaam = Pad & WgNr & "\" & WgNr & "wg.dat"
                        LL.Items.Add("Openen en lezen " & Bnaam)

                        LeesWgStam()
                    End If ' not inzender = 1

                    Fase = 23
                    ' Clears all 5000 slots so that entries from the previous employer cannot
                    ' remain before LeesEmpDex runs.
                    For BT = 1 To 5000
                        EmpDex(BT) = ""
                    Next

                    Fase = 25
                    LeesLoonKode(WgNr)

                    LL.Items.Add("Schrijven inhoudingsplichtige record")

                    If instellingen.keuzeMenu = "65" Then
                        RecreWgBeginRecord()
                        RecreWgPloRecord()
                    ElseIf instellingen.keuzeMenu = "67" Then
                        AoCWgBeginRecord()
                    Else
                        GuoWgBeginRecord()
                        GuoWgPloRecord()
                    End If

                    Fase = 27

                    LeesEmpDex()

                    '|| loopt alle werknemers langs per werkgever
                    For EmpTel As Integer = 1 To EmpLaatste
                        ' Een werknemersstam wordt bewerkt
                        EmpT = EmpTel
                        ' The maximum of EmpLaatste + 2 leaves room for the extra increment after
                        ' a record is written.
                        PB2.Maximum = EmpLaatste + 2
                        PB2.Value = EmpTel

                        Fase = 101
                        ' EmpNr is the first four characters of the entry. WgNr "012" and EmpNr
                        ' "0045" give WgEMWn "012E0045".
                        EmpNr = EmpDex(EmpT).Substring(0, 4)
                        WgEMWn = WgNr & "E" & EmpNr

                        Fase = 103
                        LeesEmpStam()

                        LL.Items.Add("Werknemer " & WgEMWn & " " & Emp(1))

                        ZoekInhZfw()
                        ' Both flags are preset for each employee before the control routines run,
                        ' so no value carries over from the previous employee.
                        EmpWelDoen = True
                        EmpNietInDienstGeenLoon = False

                        EmpControles()

                        Fase = 117
                        ' ** EmpControles zorgt ervoor dat EmpWelDoen is ingevuld
                        If EmpWelDoen Then
                            If PloBas.LevSrt = 1 Then ' PLO
                                EmpDdPerTm = TV(PloBas.VolgNr, 3)

                                TellersNaarNul()
                                LeesSlipFile(WgNr, EmpNr)

                                Fase = 121
                                ' "LEEG" in LSF(1, 1) after LeesSlipFile marks an employee without
                                ' slip data; otherwise bookings are read from number 1 onward
                                ' until SL(1, 1) is "LEEG".
                                If LSF(1, 1) <> "LEEG" Then
                                    Dim SLnr As Integer = 0
                                    BoeknEind = False
                                    Do Until BoeknEind
                                        SLnr += 1
                                        Fase = 127

                                        BoekingWelDoen = True
                                        LeesBoeking(SLnr)
                                        Oude = SL(1, 3)

                                        If SL(1, 1) = "LEEG" Then
                                            BoeknEind = True
                                        Else
                                            BoekingWelDoen = True
                                            BoekingControles()

                                            Fase = 249
                                            ' ** BoekingControles zorgt ervoor dat BoekingWelDoen is ingevuld **
                                            If BoekingWelDoen Then
                                                BoekingTellen(SLnr)

                                                ' Exit For leaves the employee loop, not only the
                                                ' booking loop, and the check after that loop then
                                                ' ends the employer loop.
                                                If HelemaalOver Then Exit For
                                            End If
                                        End If
                                    Loop

                                    EmpDienstControle()
                                Else
                                    EmpDienstControle()
                                    ' Clearing the "LEEG" marker means the test below no longer
                                    ' sees "LEEG" for this employee, so whether a record is
                                    ' written depends on EmpNietInDienstGeenLoon (or menu "65").
                                    LSF(1, 1) = ""
                                End If

                                If (LSF(1, 1) <> "LEEG" Or instellingen.keuzeMenu = "65") And EmpNietInDienstGeenLoon = False Then
                                    If instellingen.keuzeMenu = "65" Then
                                        RecreWnRecord()
                                        RecrePloEmp()
                                    ElseIf instellingen.keuzeMenu = "67" Then
                                        AoEWerknemer()
                                        AoKLoon()
                                    Else
                                        ' When ZevenZestig returns True no records are written,
                                        ' and the decrement cancels the increment below, so
                                        ' AantalEmps is left unchanged.
                                        If ZevenZestig() = False Then
                                            GuoWnPersoon()
                                            GuoWnPlo()
                                        Else
                                            AantalEmps -= 1
                                        End If
                                    End If
                                    AantalEmps += 1
                                    PB2.Value += 1

                                End If

                            ElseIf PloBas.LevSrt = 2 Then ' Melding dienstverband
                                ' Notices are written only for menus other than "65"; for those
                                ' employees nothing is written in this mode.
                                If instellingen.keuzeMenu <> "65" Then

                                    ' In dienst melden

                                    Oude = "AAP"
                                    Fase = 300


                                    MeldingInDienst = False
                                    MeldingUitDienst = False


                                    Fout = 0
                                    ' Reports an entry only when the start date Emp(14) falls in
                                    ' the period from TV(...,2) up to and including TV(...,3).
                                    ' For a period of 01/01 to 31/01, a start on 31/01 is reported.
                                    If DateDiff("d", CDatum(TV(PloBas.VolgNr, 2), "00/00/0000"), CDatum(Emp(14), "00/00/0000")) >= 0 AndAlso
                                       DateDiff("d", CDatum(TV(PloBas.VolgNr, 3), "00/00/0000"), CDatum(Emp(14), "00/00/0000")) <= 0 Then
                                        Fout = 1
                                    End If


                                    Fase = 309
                                    ' Menu "67" writes the entry notice with its own routines;
                                    ' every other menu writes it with the same routines that are
                                    ' also used for exits.
                                    If Fout = 1 Then
                                        MeldingInDienst = True
                                        If instellingen.keuzeMenu = "67" Then
                                            AoEWerknemer()
                                            AoIMelding()
                                            AoJVerzekering()
                                        Else
                                            GuoWnPersoon()
                                            GPIMelding()
                                            GPJVerzekering()
                                        End If
                                    End If

                                    ' Exit notices are skipped for menu "67". Because "65" is
                                    ' already excluded above, exits always use the routines for
                                    ' the remaining menus.
                                    If instellingen.keuzeMenu <> "67" Then
                                        ' UitDiend melden
                                        Fase = 327
                                        Fout = 0
                                        ' Uses the same inclusive period test as the entry check,
                                        ' applied to the exit date Emp(19). It runs only when
                                        ' Emp(18) is 1 and Emp(19) parses as a date.
                                        If Val(Emp(18)) = 1 And IsDate(Emp(19)) = True Then
                                            If DateDiff("d", CDatum(TV(PloBas.VolgNr, 2), "00/00/0000"), CDatum(Emp(19), "00/00/0000")) >= 0 AndAlso
                                               DateDiff("d", CDatum(TV(PloBas.VolgNr, 3), "00/00/0000"), CDatum(Emp(19), "00/00/0000")) <= 0 Then
                                                Fout = 1
                                            End If

                                            If Fout = 1 Then
                                                Fase = 334
                                                MeldingUitDienst = True
                                                GuoWnPersoon()
                                                GPIMelding()
                                                GPJVerzekering()
                                            End If
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    Next

                    Fase = 400

                    ' A set HelemaalOver stops the employer loop before its closing record,
                    ' leaving n at the employer in progress.
                    If HelemaalOver = True Then Exit For

                    LL.Items.Add("Sluitrecord Inhoudingsplichtige")
                    If instellingen.keuzeMenu = "65" Then
                        RecreSluitRecWg()
                    ElseIf instellingen.keuzeMenu = "67" Then
                        AoYSluitRecord()
                    Else
                        GuoWgSluitRec()
                    End If

                    ' Raised only after an employer is fully written, including its closing
                    ' record.
                    PB1.Value += 1

                Next

                Fase = 500
                ' A pass that finishes without HelemaalOver set leaves the loop and goes on to the
                ' file closing record.
                If HelemaalOver = False Then Exit Do

                Fase = 600
                LL.Items.Add("**")
                LL.Items.Add("WERKGEVER " & PloBas.WgSelectDex(n) & " HEEFT GEEN WERKNEMERS DIE OPGEGEVEN MOETEN WORDEN.")
                LL.Items.Add("BESTAND WORDT OVERNIEUW GEMAAKT.")
                LL.Items.Add("**")

                ' Removes entry n by moving later entries down one place. With 4 employers and n =
                ' 2, entries 3 and 4 move to 2 and 3 and the count becomes 3. The old last slot
                ' keeps its value but lies past the count.
                For BT = n To PloBas.WgSelectDexLaatste - 1
                    PloBas.WgSelectDex(BT) = PloBas.WgSelectDex(BT + 1)
                Next
                PloBas.WgSelectDexLaatste = PloBas.WgSelectDexLaatste - 1

                ' The partially written file is closed and deleted before the next pass creates it
                ' again with one employer fewer.
                myStreamWriter.Close()
                Kill(PloBas.DoelPadNaam)

            Loop

            ' Reached only after a full pass over all remaining employers, so the closing record
            ' follows the last employer's closing record.
            LL.Items.Add("Afsluiten")
            If instellingen.keuzeMenu = "65" Then
                RecreSluitRecord()
            ElseIf instellingen.keuzeMenu = "67" Then
                AoZsluitrecord()
            Else
                GUOSluitRecord()
            End If
            'SLUITEN VAN HET DISKBESTAND

            myStreamWriter.Flush()
            myStreamWriter.Close()

        Catch myException As Exception
            ' The module name is set before ErPres is called; the writer is not closed on this
            ' path.
            ErModule = "PloDiv(dn) - Frm9Maak - DoeMaak"
            ErPres()


        End Try

    End Sub
End Class
