' Handles the button bar of the slip preview form: booking the slip, booking and printing it, a
' proforma print, going back, switching employee, ending, overriding the payroll-tax amount by
' hand, and toggling a panel of check values. Most booking buttons call Boekschijf first. They
' then stop early when DemoStop or JalleToBas.DagenTeVeel is set, resetting that flag so the next
' click starts clean. Printing is handed to a separate executable started with a "BoekenEnPrinten"
' argument line. Fase is set before risky steps, so its value when an exception reaches the Catch
' shows how far the handler got; ws.ErModule names the handler before ErPres runs.
Imports SelnoDor.GeneralFunctions
Imports ws = SelnoDor.GeneralFunctions

Partial Public Class FrmSlipZien
    Inherits System.Windows.Forms.Form

#Region " Buttonbars"
    Private Sub cmdBoekEnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBoekEnPrint.Click
        Try
            Fase = 0
            ErBnaam = ""
            Boekschijf()
            ' The flag is cleared before leaving, so a stopped booking does not also block the
            ' next button click.
            If DemoStop Then
                DemoStop = False
                Exit Sub
            End If
            If JalleToBas.DagenTeVeel Then
                JalleToBas.DagenTeVeel = False
                Exit Sub
            End If
            ' The last opened employer and employee are stored in the settings and written out
            ' before the forms close.
            instellingen.werkGeverLaatstGeopend = ws.WgNr
            instellingen.werkNemerLaatstGeopend = ws.EmpNr
            lcSchrijfGebruikerEnInstellingen()
            ' When multiUser holds this fixed code, the slip id and layout go into the per-user
            ' record gebruiker; otherwise they go into the shared instellingen.
            If instellingen.multiUser = "199959" Then
                gebruiker.slipIdPrinten = ws.sL(1, 4)
                ' The layout code is the first three characters of wG(17), read as an integer;
                ' fewer than three characters throws and ends in the Catch.
                gebruiker.layOutCode = ConvertToInt32(ws.wG(17).Substring(0, 3))
            Else
                instellingen.SlipIDPrinten = ws.sL(1, 4)
                instellingen.layOutCode = ConvertToInt32(ws.wG(17).Substring(0, 3))
            End If
            Fase = 8
            ' Builds the employee data file path, for example Pad & "12\12EM5.dat" for employer 12
            ' and employee 5, before SchrijfOpenBestandenFix is called.
            ws.Bnaam = ws.Pad & ws.WgNr & "\" & ws.WgNr & "EM" & ws.EmpNr & _
                ".dat"
            SchrijfOpenBestandenFix(False, False)

            ' quitingApplication is set before the related forms are closed, ahead of starting the
            ' print program.
            ws.quitingApplication = True
            ws.CloseForm("frmEmolu")
            ws.CloseForm("frmKies")
            ws.CloseForm("frmSlipZien")
            'BoekenEnPrinten dient om te kunnen Boeken en printen in gebruikmaking van alleen een pf-file
            Dim arguments As String
            ' The argument line is space separated, for example "BoekenEnPrinten 12 5 <slip id>
            ' 101", with the login name added in the per-user case; a value containing spaces
            ' would split into extra arguments.
            If instellingen.multiUser = "199959" Then
                arguments = "BoekenEnPrinten " & ws.WgNr & " " & ws.EmpNr & " " & _
                    gebruiker.slipIdPrinten & " " & gebruiker.layOutCode & " " & _
                    gebruiker.loginNaam
            Else
                arguments = "BoekenEnPrinten " & ws.WgNr & " " & ws.EmpNr & " " & _
                    instellingen.SlipIDPrinten & " " & instellingen.layOutCode
            End If
            ' The executable name includes the current year, so it is Pad & "selnodor" & ditJaar &
            ' ".exe".
            ws.ErBnaam = ws.Pad & "selnodor" & ws.ditJaar.ToString & ".exe"
            ' Process.Start does not wait for the other program, so this form closes while
            ' printing may still be running.
            Process.Start(ws.ErBnaam, arguments)
            Me.Close()
        Catch ex As Exception
            ws.ErModule = "JalleToN - FrmSlipZien - CmdBoekEnPrint"
            ErPres()
        End Try
    End Sub
    Private Sub CmdBenA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdBenA.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Books the slip, then moves on to another employee; VorigeEmp keeps the employee just
            ' booked.
            Boekschijf()
            If DemoStop Then
                DemoStop = False
                Exit Sub
            End If
            If JalleToBas.DagenTeVeel Then
                JalleToBas.DagenTeVeel = False
                Exit Sub
            End If
            VorigeEmp = ws.EmpNr
            KnopAndereKlik()
        Catch ex As Exception
            ws.ErModule = "JalleToN - FrmSlipZien - CmdBenA"
            ErPres()
        End Try
    End Sub
    Private Sub CmdBoekEinde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdBoekEinde.Click
        Try
            Fase = 0
            ErBnaam = ""
            Boekschijf()
            ' Here DagenTeVeel is checked before DemoStop, so when both are set only DagenTeVeel
            ' is cleared by this click.
            If JalleToBas.DagenTeVeel Then
                JalleToBas.DagenTeVeel = False
                Exit Sub
            End If
            If DemoStop Then
                DemoStop = False
                Exit Sub
            End If
            ' Books and ends without printing; frmHistorie is closed here instead of starting the
            ' print program.
            ws.Bnaam = ws.Pad & ws.WgNr & "\" & ws.WgNr & "EM" & ws.EmpNr & _
                ".dat"
            SchrijfOpenBestandenFix(False, False)
            ws.quitingApplication = True
            ws.CloseForm("frmEmolu")
            ws.CloseForm("frmKies")
            ws.CloseForm("frmHistorie")
            Me.Close()
        Catch ex As Exception
            ws.ErModule = "JalleToN - FrmSlipZien - CmdBoekEinde"
            ErPres()
        End Try
    End Sub

    Private Sub CmdTerug_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        CmdTerug.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Clears NaProforma, which CmdProforma sets after a proforma print, before going back.
            NaProforma = False
            KnopTerugKlik()
        Catch ex As Exception
            ws.ErModule = "JalleToN - FrmSlipZien - CmdTerug_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmdAndere_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAndere.Click
        Try
            Fase = 0
            ErBnaam = ""
            KnopAndereKlik()
        Catch ex As Exception
            ws.ErModule = "JalleToN - FrmSlipZien - CmdAndere"
            ErPres()
        End Try
    End Sub
    Private Sub cmdEinde_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        cmdEinde.Click
        Try
            ErBnaam = ""
            Fase = 690
            ' When a slip file was set aside with BoekWyzSlipfile, the original is overwritten
            ' from the copy BWkopi, and then both copies are deleted before ending.
            If BoekWyzSlipfile Then
                Fase = 695
                FileIO.FileSystem.CopyFile(BWkopi, BWOrig, True)
                ' The flag is cleared right after the restore copy, before the deletes, so a
                ' failing Kill does not trigger a second restore.
                BoekWyzSlipfile = False
                Fase = 801
                Kill(BWkopi)
                Fase = 806
                Kill(BWkopi2)
                Fase = 700
            End If

            Fase = 705
            Oude = "doemaareinde"
            ws.Bnaam = ws.Pad & ws.WgNr & "\" & ws.WgNr & "EM" & ws.EmpNr & _
                ".dat"
            SchrijfOpenBestandenFix(False, False)
            ws.quitingApplication = True
            ws.CloseForm("frmEmolu")
            ws.CloseForm("frmKies")
            Me.Close()
        Catch ex As Exception
            ws.ErModule = "JalleToN - FrmSlipZien - CmdEinde_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmdLHhand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLHhand.Click
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 2
            Dim i As Integer
            Dim BedLH, ingevuldBedLH As Double
            Dim Ok As Boolean
            Fase = 2
            ' Searches the slip rows for code "410"; on a hit Exit For keeps i at that row, and
            ' with no hit i ends at sLlaatste + 1, which the next check detects.
            For i = 1 To ws.sLlaatste
                If ws.sL(i, 1) = "410" Then
                    BedLH = Val(ws.sL(i, 3))
                    Exit For
                End If
            Next
            Fase = 4
            If i > ws.sLlaatste Then
                System.Windows.Forms.MessageBox.Show("Geen loonheffing gevonden. Kan niet worden " & _
                    "gewijzigd.")
                Exit Sub
            End If
            Fase = 6
            Oude = "Het is toegestaan een hoger bedrag aan loonheffing in te houden."
            Oude = Oude & Environment.NewLine
            Oude = Oude & "Voer het hogere bedrag aan loonheffing in of kies voor Annuleren/Cancel."
            Oude = Oude & Environment.NewLine
            Oude = Oude & "U hoeft geen minteken te gebruiken."
            ' An empty or non-numeric entry gives Val = 0.
            Dim Uitvoer As String = Interaction.InputBox(Oude, "Loonheffing ")
            Fase = 8
            ' Deductions are stored as negative amounts, so the positive entry is negated.
            ' Example: stored -300, entry 350 gives -350, which is less than -300, a higher
            ' deduction, and is accepted directly. An entry of 250, or an equal 300, falls to the
            ' code prompt.
            ingevuldBedLH = Val(Uitvoer) * -1
            If ingevuldBedLH < BedLH Then
                Fase = 10
                Ok = True
            Else
                Fase = 12
                Oude = "U voert een lagere inhouding in. U wilt de inhouding loonheffing verlagen. " & _
                    "Dat mag slechts in bijzondere situaties."
                Oude = Oude & Environment.NewLine
                Oude = Oude & "Vraag de helpdesk om toestemming en voer hieronder de code in."
                Oude = Oude & Environment.NewLine
                Dim Uitvoer2 As String = Interaction.InputBox(Oude, "Loonheffing ")
                Fase = 14
                ' An empty answer, which includes Cancel, ends without changes.
                If Uitvoer2 = "" Then
                    Exit Sub
                Else
                    Fase = 16
                    Dim j As Integer = DateTime.Now.Day
                    ' The first two characters of the code must equal twice today's day of the
                    ' month; an answer shorter than two characters throws and ends in the Catch.
                    If ConvertToInt32(Uitvoer2.Substring(0, 2)) = j * 2 Then
                        Ok = True
                    Else
                        Ok = False
                        Exit Sub
                    End If
                End If
            End If
            Fase = 20
            If Ok Then
                Fase = 22
                ' The row is marked "LH hand" to show the amount was set by hand.
                ws.sL(i, 3) = DoubleToString(ingevuldBedLH)
                ws.sL(i, 5) = "LH hand"
                Fase = 24
                ' Totals in sL(3,5) and sL(3,8) are shifted by the difference. Example: old -300,
                ' new -350 adds -50, rounded to two decimals.
                ws.sL(3, 5) = DoubleToString(AfrondXDec(Val(ws.sL(3, 5)) - BedLH + ingevuldBedLH, 2))
                Fase = 26
                ws.sL(3, 8) = DoubleToString(AfrondXDec(Val(ws.sL(3, 8)) - BedLH + ingevuldBedLH, 2))
                LatenZien()
                ' A failing focus call is ignored, so the updated slip stays shown.
                Try
                    FgNB.Focus()
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception
            ws.ErModule = "JalleToN - FrmSlipZien - CmdLhHand_click"
            ErPres()
        End Try
    End Sub
    Private Sub CmdControleWaarden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdControleWaarden.Click
        Try
            ErBnaam = ""
            Fase = 0
            Dim I As Integer
            ' The button toggles both labels: lblTest1 holds captions and lblTest2 the values, one
            ' per line, so both texts must add lines in the same order and under the same
            ' conditions.
            If lblTest1.Visible Then
                lblTest1.Visible = False
                lblTest2.Visible = False
            Else
                lblTest1.Visible = True
                lblTest2.Visible = True
                Oude = ""
                Oude = "Geboren = "
                Oude = Oude & Environment.NewLine
                Oude = Oude & "Lft0101 = "
                Oude = Oude & Environment.NewLine
                Oude = Oude & "LftEindMnd = "
                Oude = Oude & Environment.NewLine
                Oude = Oude & "Aow wet = "
                Oude = Oude & Environment.NewLine
                Oude = Oude & "LH/svH/Zvw/svR = "
                Oude = Oude & Environment.NewLine
                Oude = Oude & "AowRechtVJ = "
                Oude = Oude & Environment.NewLine
                Oude = Oude & "AowRechtEindMnd = "
                Oude = Oude & Environment.NewLine
                Oude = Oude & "LHkort = "
                Oude = Oude & Environment.NewLine
                Oude = Oude & "ARK = "
                Oude = Oude & Environment.NewLine
                Oude = Oude & "AHK = "
                Oude = Oude & Environment.NewLine
                Oude = Oude & "OUK = "
                Oude = Oude & Environment.NewLine
                Oude = Oude & "TVfactDP = "
                Oude = Oude & Environment.NewLine
                Oude = Oude & "AWf = "
                ' The VOL line is added to both labels under the same test on Emp(57) to keep the
                ' lines aligned.
                If Val(ws.Emp(57)) <> 0 Then
                    Oude = Oude & Environment.NewLine
                    Oude = Oude & "VOL ="
                End If
                ' The three extra lines appear only for the two office names tested here; the
                ' second comparison is upper-cased, the first is not.
                If instellingen.naamKantoor = "RENVOFEN" Or instellingen.naamKantoor.ToUpper = _
                    "TESTBEDRIJF" Then
                    Oude = Oude & Environment.NewLine
                    Oude = Oude & "*Uren fran inh 1 ="
                    Oude = Oude & Environment.NewLine
                    Oude = Oude & "*Franchise"
                    Oude = Oude & Environment.NewLine
                    Oude = Oude & "*RegLn"
                End If
                lblTest1.Text = Oude
                Oude = ""
                Oude = ws.sL(18, 2)
                Oude = Oude & Environment.NewLine
                Oude = Oude & IntegerToString(Lft0101)
                Oude = Oude & Environment.NewLine
                Oude = Oude & IntegerToString(LftEindMnd)
                Oude = Oude & Environment.NewLine
                Oude = Oude & DoubleToString(AP(3)) & " + " & DoubleToString(AP(4))
                Oude = Oude & Environment.NewLine
                Oude = Oude & ws.sL(19, 2)
                Oude = Oude & Environment.NewLine
                If RechtAowVorigJaar Then
                    Oude = Oude & "Ja"
                Else
                    Oude = Oude & "Nee"
                End If
                Oude = Oude & Environment.NewLine
                If RechtAowEindMnd Then
                    Oude = Oude & "Ja"
                Else
                    Oude = Oude & "Nee"
                End If
                Oude = Oude & Environment.NewLine
                If LHkorting = 0 Then
                    Oude = Oude & "Nee"
                Else
                    Oude = Oude & "Ja"
                End If
                Oude = Oude & Environment.NewLine
                Oude = Oude & ws.sL(5, 1)
                Oude = Oude & Environment.NewLine
                Oude = Oude & ws.sL(12, 3)
                Oude = Oude & Environment.NewLine
                Oude = Oude & ws.sL(12, 10)
                Oude = Oude & Environment.NewLine
                Oude = Oude & ws.sL(19, 1)
                Oude = Oude & Environment.NewLine
                ' The AWf value is cut to 17 characters so it fits the label.
                If ws.sL(4, 14).Length > 17 Then
                    Oude = Oude & ws.sL(4, 14).Substring(0, 17)
                Else
                    Oude = Oude & ws.sL(4, 14)
                End If
                If Val(ws.Emp(57)) <> 0 Then
                    Oude = Oude & Environment.NewLine
                    Oude = Oude & ws.Emp(57)
                End If
                If instellingen.naamKantoor = "RENVOFEN" Or instellingen.naamKantoor.ToUpper = "TESTBEDRIJF" _
                    Then
                    Oude = Oude & Environment.NewLine
                    Oude = Oude & ws.sL(19, 15)
                    Oude = Oude & Environment.NewLine
                    If ws.sL(16, 7).Length > 4 Then
                        ' For an "FR" entry longer than 4 characters, up to 10 characters from
                        ' position 5 are read as a number and divided by 100; for example "1250"
                        ' there shows 12.5. Any other entry leaves the line empty, so alignment
                        ' holds.
                        If ws.sL(16, 7).Substring(0, 2) = "FR" Then
                            Getal = Val(Mid(ws.sL(16, 7), 5, 10)) / 100
                            Oude = Oude & DoubleToString(Getal)
                        End If
                    End If
                    Oude = Oude & Environment.NewLine

                    ' Takes column 10 of the first row from 20 onward with code "201"; with no
                    ' match the last line stays empty.
                    For I = 20 To ws.sLlaatste
                        If ws.sL(I, 1) = "201" Then
                            Oude = Oude & ws.sL(I, 10)
                            Exit For
                        End If
                    Next
                End If
                lblTest2.Text = Oude
            End If
        Catch ex As Exception
            ws.ErModule = "JalleToN - FrmSlipZien - CmdControleWaarden_Click"
            ErPres()
        End Try
    End Sub
    Private Sub CmdProforma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdProforma.Click
        Try
            Fase = 0
            ErBnaam = ""
            ws.sL(3, 8) = ""       ' schoon de waarde nettoOverMaand leeg
            Dim sLaatsteProf As Integer
            ' Buffer for the 10001 by 16 lsf table, copied before Boekschijf and copied back after
            ' the print program starts, so the proforma booking does not leave lsf changed.
            Dim BufferLsf(10000, 15) As String
            Dim I, J As Integer
            ' bewaar de gegevens van de laatste lsf-record, omdat die voor
            'de laatste slip gebruikt moet worden als BoekenEnPrinten een
            'andere laatste slip vindt
            sLaatsteProf = ws.lsfLaatste
            For J = 0 To 15
                For I = 0 To 10000
                    BufferLsf(I, J) = ws.lsf(I, J)
                Next I
            Next J
            Fase = 3
            Boekschijf()
            Fase = 5
            If DemoStop Then
                DemoStop = False
                Exit Sub
            End If
            Fase = 7
            If JalleToBas.DagenTeVeel Then
                JalleToBas.DagenTeVeel = False
                Exit Sub
            End If
            Fase = 9
            ' The slip id gets the prefix "PROFORMA" so the print program can tell a proforma
            ' print from a real one.
            If instellingen.multiUser = "199959" Then
                gebruiker.slipIdPrinten = "PROFORMA" & ws.sL(1, 4)
                gebruiker.layOutCode = ConvertToInt32(ws.wG(17).Substring(0, 3))
            Else
                instellingen.SlipIDPrinten = "PROFORMA" & ws.sL(1, 4)
                instellingen.layOutCode = ConvertToInt32(ws.wG(17).Substring(0, 3))
            End If
            If VanForm = "Historie" Then
                If instellingen.multiUser = "199959" Then
                    gebruiker.slipIdPrinten = "PROFORMA" & ws.sL(1, 4)
                    gebruiker.layOutCode = ConvertToInt32(ws.wG(17).Substring(0, 3))
                Else
                    instellingen.SlipIDPrinten = "PROFORMA" & ws.sL(1, 4)
                    instellingen.layOutCode = ConvertToInt32(ws.wG(17).Substring(0, 3))
                End If
            End If
            instellingen.werkGeverLaatstGeopend = ws.WgNr
            instellingen.werkNemerLaatstGeopend = ws.EmpNr
            lcSchrijfGebruikerEnInstellingen()
            ' Registers "PrintenSlips" in listOpenModules before the print program is started.
            instellingen.listOpenModules.Add("PrintenSlips")
            'BoekenEnPrinten dient om te kunnen Boeken en printen in gebruikmaking van alleen een pf-file
            Dim arguments As String
            If instellingen.multiUser = "199959" Then
                arguments = "BoekenEnPrinten " & ws.WgNr & " " & ws.EmpNr & " " & _
                    gebruiker.slipIdPrinten & " " & gebruiker.layOutCode & " " & _
                    gebruiker.loginNaam
            Else
                ' In the shared case the argument line ends with " sup", which the per-user case
                ' does not pass.
                arguments = "BoekenEnPrinten " & ws.WgNr & " " & ws.EmpNr & " " & _
                    instellingen.SlipIDPrinten & " " & instellingen.layOutCode & " sup"
            End If
            ws.ErBnaam = ws.Pad & "selnodor" & ws.ditJaar.ToString & ".exe"
            Process.Start(ws.ErBnaam, arguments)
            ' NaProforma stays true until CmdTerug clears it.
            NaProforma = True
            'zet de gegevens van de laatste lsf-record terug
            For J = 0 To 15
                For I = 0 To 10000
                    ws.lsf(I, J) = BufferLsf(I, J)
                Next I
            Next J
            ' The restored count must match the restored table, so both come from the copy taken
            ' before booking.
            ws.lsfLaatste = sLaatsteProf
            ' wis de laatste slip
            ws.sL(ws.sLlaatste, 1) = ""
            ws.sL(ws.sLlaatste, 2) = ""
            ws.sL(ws.sLlaatste, 3) = ""
            ws.sL(ws.sLlaatste, 4) = ""
            ws.sL(ws.sLlaatste, 5) = ""
            'vermindert de index van de laatste slip
            ws.sLlaatste -= 1
            ' Only the shared SlipIDPrinten is cleared; in the per-user case
            ' gebruiker.slipIdPrinten keeps its proforma value.
            instellingen.SlipIDPrinten = ""
        Catch ex As Exception
            ws.ErModule = "JalleToN - FrmSlipZien - CmdProforma"
            ErPres()
        End Try
    End Sub
#End Region

End Class
