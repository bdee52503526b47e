' Keeps the employer maintenance form's tabs, navigation and reserve settings in step with what
' the user selects. Clicking a main tab or an export sub-tab puts a Dutch help text in lblPicKop,
' with Oude used as a scratch buffer and cleared afterwards. The previous and next buttons save
' the current employer, refill the CAO list if it is shortened, and walk the WGdex index, which
' wraps around at both ends and skips blocked administrations in multi-user mode, before reloading
' the form through LadenFormLoadDeel2. The reserve check boxes and combo boxes write J/N-style
' flags or 1-based indexes into ResStam for the reserve in ResNr.
Imports SelnoDor.GeneralFunctions

Partial Public Class frmWgMut
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the help text by the selected tab's Name and sets cmdCaoEmps visibility in each
    ''' branch, so the button shows only on TabDiversen. A tab whose name matches no branch leaves
    ''' Oude empty, which blanks lblPicKop, and leaves the button as it was.
    ''' </summary>
    Private Sub sstab1_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SStab1.Click

        Try
            ' Fase is reset here and moved to other values before later steps in the navigation
            ' routines, marking the step reached.
            Fase = 0 : ErBnaam = ""
            Oude = ""
            If SStab1.SelectedTab.Name = "TabAlgemeen" Then
                Oude = "Hier vult u o.a. het standaard aantal uren in de week in."
                Oude += vbCr
                Oude += "De sociale lasten vindt u op tab INHOUDINGEN. Het vakantiegeld op de tab RESERVERINGEN."
                Oude += vbCr
                Oude += "Op de tab DIVERSEN staan belangrijke zaken c.q. instellingen. Kijk hier svp naar. "
                Oude += vbCr
                Oude += "Rechts vindt u navigatieknoppen met pijlen waarmee u naar de vorige/volgende werkgever kunt."
                Oude += vbCr
                Oude += "Druk F2 als u help wenst."
                cmdCaoEmps.Visible = False
            ElseIf SStab1.SelectedTab.Name = "TabInhoudingen" Then

                Oude = "De inhoudingen zijn verdeeld naar soort: Werknemersverzekeringen - Pensioen - Sociale fondsen ed."
                Oude += vbCr
                Oude += "Alle inhoudingen op de subtab Werknemersverzekeringen gaan mee in de loonaangifte."
                Oude += vbCr
                Oude += "De percentages die worden weergegeven gelden op de datum onderin het scherm en kunnen afhankelijk zijn van de berekeningsmethode."
                Oude += vbCr
                Oude += "Dubbelklik op een inhouding als u gegevens wilt wijzigen."
                Oude += vbCr
                Oude += "AWf 2020: U ziet alleen het % 'Vast' maar deze inhouding is ook voor 'Flex'."
                cmdCaoEmps.Visible = False

            ElseIf SStab1.SelectedTab.Name = "TabIndelingSlip" Then
                Oude = "Hier kiest u om te beginnen de lay-out voor de salarisspecificaties. "
                Oude += vbCr
                Oude += "U kunt de vele lay-outs testen via de knop Lay-out rechtsonder. Ook kunt u uw logo toevoegen."
                Oude += vbCr
                Oude += "Verder kunt u van vele aspecten instellen of u ze wel of juist niet op de salarisspecificatie wenst."
                Oude += vbCr
                Oude += "Deze instellingen werken dynamisch dwz dat u ze ook achteraf kunt wijzigen."
                cmdCaoEmps.Visible = False
            ElseIf SStab1.SelectedTab.Name = "TabExport" Then
                Oude = "Als u uw journaalposten in bestandsvorm wilt exporteren naar uw boekhoudpakket dan selecteert u links uw pakket."
                Oude += vbCr
                Oude += "Klik daarna op de knop Instellingen om e.e.a. te voltooien."
                Oude += vbCr
                Oude += "Bepaal o.a. de lengte van het grootboekrekeningnummer, of u afdelingen wenst en welke omschrijving u wenst."
                Oude += vbCr
                Oude += "Het daadwerkelijke exporteren gebeurt bij Journaal."
                cmdCaoEmps.Visible = False
            ElseIf SStab1.SelectedTab.Name = "TabReservering" Then
                Oude = "U kunt maximaal 9 reserveringen gebruiken. Een aantal zijn al standaard voor u aangemaakt."
                Oude += vbCr
                Oude += "Reservering nummer 1 = vakantiegeld en die mag u niet qua naam wijzigen. Hieraan zijn elders in het programma diverse zaken gekoppeld."
                Oude += vbCr
                Oude += "Druk op F2 voor een meer specifieke uitleg over de toepassing van reserveringen."
                cmdCaoEmps.Visible = False
            ElseIf SStab1.SelectedTab.Name = "TabLoonaangifte" Then
                Oude = "Bepaal hier het tijdvak waarover u aangifte doet. "
                Oude += vbCr
                Oude += "De tijdvakgrenzen zijn door de Belastingdienst voorgeschreven. "
                Oude += vbCr
                Oude += "U mag wel berekenen en boeken met week/maand/enz door elkaar. Dat komt vanzelf goed in de loonaangifte."
                cmdCaoEmps.Visible = False
            ElseIf SStab1.SelectedTab.Name = "TabDiversen" Then
                Oude = "U kunt hier meldingen beheren en diverse instellingen doen."
                Oude += vbCr
                Oude += "De CAO-code die u hier kiest wordt meegenomen naar nieuwe werknemers. "
                Oude += vbCr
                Oude += "Wij adviseren u de standaard instellingen mbt 'Systeem berekening loon per' niet zo maar te wijzigen."
                Oude += vbCr
                Oude += "De instelling WAS is experimenteel."
                cmdCaoEmps.Visible = True
            End If
            ' The text is built with vbCr separators into Oude first and only then copied to the
            ' label; Oude is emptied afterwards so it carries no text into other handlers.
            lblPicKop.Text = Oude
            Oude = ""
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - ssTab1.click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for the export sub-tabs. Any sub-tab other than the three named ones leaves
    ''' Oude empty, so the shared assignment below blanks the label.
    ''' </summary>
    Private Sub SStabExport_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SStabExport.Click

        Try
            Fase = 0 : ErBnaam = ""
            Oude = ""


            If SStabExport.SelectedTab.Name = "SubTabExpBH" Then

                Oude = "Als u uw journaalposten in bestandsvorm wilt exporteren naar uw boekhoudpakket dan selecteert u links uw pakket."
                Oude += vbCr
                Oude += "Klik daarna op de knop om e.e.a. te voltooien."
                Oude += vbCr
                Oude += "Bepaal o.a. onderin de lengte van het grootboekrekeningnummer, of u afdelingen wenst en welke omschrijving u wenst."
                Oude += vbCr
                Oude += "Het daadwerkelijke exporteren gebeurt bij Journaal (onderste optie)."
                ' This branch sets the label directly, and the shared assignment after End If sets
                ' the same text again.
                lblPicKop.Text = Oude

            ElseIf SStabExport.SelectedTab.Name = "SubTabExpUwv" Then

                Oude = "Als u werkt met UWV-Ned dan activeert u hier de automatische bestandsgeneratie."
                Oude += vbCr
                Oude += "U kunt UWV-Ned zodanig instellen dat u bij de start van het programma de gegevens uit LogiSal automatisch importeert."

            ElseIf SStabExport.SelectedTab.Name = "SubTabOpslagPDF" Then

                Oude = "U kunt hier bepalen waar u bestanden van deze administratie (werkgever) het liefst"
                Oude += vbCr
                Oude += "opgeslagen hebt. U kunt dat tijdens het opslaan nog wijzigen."
                Oude += vbCr
                Oude += vbCr
                Oude += "Daaronder kunt u bepalen wat de naam wordt van de salarisspecificaties als u "
                Oude += vbCr
                Oude += "kiest voor Printen Slips Meer Werknemers.  "


            End If
            ' The UWV and PDF branches depend on this line to show their text.
            lblPicKop.Text = Oude
            Oude = ""
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - ssTab1.click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Thin wrapper so that errors during navigation are reported under this button's module name.
    ''' </summary>
    Private Sub CmdVolgnr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdVolgnr.Click

        Try
            GaNaarVolgendeWerkgever()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - cmdVolgnr.click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Moves to the employer after the current one in WGdex, wrapping from the last entry to the
    ''' first.
    ''' </summary>
    Private Sub GaNaarVolgendeWerkgever()

        Try
            Fase = 0 : ErBnaam = ""
            Dim OkVolWno As String
            Dim WgNo As Integer
            Dim WgSis As String
            Dim CntTab As Boolean = True

            Fase = 3
            ' Saves everything for the current employer first; if the save signals cancel through
            ' SluitCancel, navigation stops and the current employer stays loaded. The flag is not
            ' reset here.
            OpslaanAllesWerkgever() : If SluitCancel Then Exit Sub

            Fase = 5
            ' Bnaam is set to the current employer's WG.dat path before SchrijfOpenBestandenFix is
            ' called.
            Bnaam = Pad & WgNr & "\" & WgNr & "WG.dat"
            SchrijfOpenBestandenFix(False, False)
            Fase = 6
            ' Refills LstCao with all CAO entries 1 to CaoLaatste when it holds noticeably fewer,
            ' e.g. after a search filter. With CaoLaatste = 40 and 5 filtered items, 6 < 40 clears
            ' the search and refills; with 39 items, 40 < 40 is false and the list stays.
            If LstCao.Items.Count + 1 < CaoLaatste Then
                TxtCaoZoek.Text = ""
                LstCao.Items.Clear()
                For i As Integer = 1 To CaoLaatste
                    LstCao.Items.Add(Cao(i))
                Next i
            End If

            WgSis = WgNr
            ' The outer loop repeats while the chosen employer is blocked, so each pass starts the
            ' search again from the employer just rejected.
            Do
                Fase = 7
                WgNo = 0
                ' Linear search for the current employer by the numeric value of the first three
                ' characters. Val makes "5" and "005" match. If nothing matches, WgNo ends at
                ' WGDexlaatste + 1.
                Do
                    WgNo += 1
                Loop While WgNo <= WGDexlaatste AndAlso Val(Strings.Left(WGdex(WgNo), 3)) <> Val(WgSis)

                Fase = 9
                ' With WGdex(1..3) starting "001", "005", "012" and current "005", WgNo = 2 gives
                ' WGdex(3). With current "012", WgNo = 3 meets the test and wraps to WGdex(1). A
                ' not-found employer also lands on WGdex(1).
                If WgNo >= WGDexlaatste Then 'einde lijst, dus eerste werkgever
                    OkVolWno = WGdex(1)
                Else
                    OkVolWno = WGdex(WgNo + 1) 'is de volgende wg
                End If

                Fase = 11
                ' Remembers the active main tab before the reload.
                TabNaam = SStab1.SelectedTab.Name
                ' The three-character prefix becomes the candidate employer number.
                WgSis = Strings.Left(OkVolWno, 3)

                Fase = 14
                CntTab = True
                ' The block check runs only when multiUser equals this fixed code. The candidate
                ' is rejected if it exactly equals any of the user's four blocked administration
                ' strings, and the comparison is string-based, unlike the Val comparison above.
                If instellingen.multiUser = "199959" Then
                    If WgSis = gebruiker.administratieBlocked1 Then CntTab = False
                    If WgSis = gebruiker.administratieBlocked2 Then CntTab = False
                    If WgSis = gebruiker.administratieBlocked3 Then CntTab = False
                    If WgSis = gebruiker.administratieBlocked4 Then CntTab = False
                End If
                Fase = 15
            Loop Until CntTab

            Fase = 17
            ' WgNr changes only after an unblocked employer is found; LadenFormLoadDeel2 then
            ' loads that employer into the form.
            WgNr = WgSis
            Fase = 19
            LadenFormLoadDeel2()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - GaNaarVolgendeWerkgever"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Thin wrapper that reports errors from backward navigation under this button's name.
    ''' </summary>
    Private Sub CmdVorige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdVorige.Click

        Try
            GaNaarVorigeWerkgever()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - cmdVorige.click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of GaNaarVolgendeWerkgever going backwards and wrapping from the first entry to the
    ''' last. The order differs: the open files are written before saving, and a cancelled save
    ''' resets SluitCancel before returning.
    ''' </summary>
    Private Sub GaNaarVorigeWerkgever()

        Try
            Fase = 0 : ErBnaam = ""
            Dim OkVorWno As String
            Dim WgNo As Integer
            Dim CntTab As Boolean = True

            Fase = 3
            Bnaam = Pad & WgNr & "\" & WgNr & "WG.dat"
            SchrijfOpenBestandenFix(False, False)

            Fase = 5
            OpslaanAllesWerkgever()
            ' The flag is cleared here so that a later action does not see the cancel.
            If SluitCancel Then
                SluitCancel = False
                Exit Sub
            End If
            Fase = 6
            Dim WgSis As String
            If LstCao.Items.Count + 1 < CaoLaatste Then
                TxtCaoZoek.Text = ""
                LstCao.Items.Clear()
                For i As Integer = 1 To CaoLaatste
                    LstCao.Items.Add(Cao(i))
                Next i
            End If

            WgSis = WgNr
            Do
                Fase = 7
                WgNo = 0
                Do
                    WgNo += 1
                Loop While WgNo <= WGDexlaatste AndAlso Val(Strings.Left(WGdex(WgNo), 3)) <> Val(WgSis)

                Fase = 9
                ' With WGdex(1..3) starting "001", "005", "012" and current "001", WgNo = 1 wraps
                ' to WGdex(3); current "012" gives WGdex(2). A not-found employer (WgNo =
                ' WGDexlaatste + 1) steps back to WGdex(WGDexlaatste).
                If WgNo <= 1 Then
                    OkVorWno = WGdex(WGDexlaatste)
                Else
                    OkVorWno = WGdex(WgNo - 1)
                End If

                Fase = 11
                TabNaam = SStab1.SelectedTab.Name
                WgSis = Strings.Left(OkVorWno, 3)

                Fase = 14
                CntTab = True
                If instellingen.multiUser = "199959" Then
                    If WgSis = gebruiker.administratieBlocked1 Then CntTab = False
                    If WgSis = gebruiker.administratieBlocked2 Then CntTab = False
                    If WgSis = gebruiker.administratieBlocked3 Then CntTab = False
                    If WgSis = gebruiker.administratieBlocked4 Then CntTab = False
                End If
                Fase = 15
            Loop Until CntTab

            Fase = 17
            WgNr = WgSis
            Fase = 19
            LadenFormLoadDeel2()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - GaNaarVorigeWerkgever"
            ErPres()
        End Try

    End Sub


    ''' <summary>
    ''' Column 1 of ResStam holds the active flag ("J"/"N") for the reserve selected by ResNr.
    ''' Unlike the other check boxes, this one also calls ReserveringDoen after storing the flag.
    ''' </summary>
    Private Sub ChkResAktief_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkResAktief.CheckedChanged

        Try
            Fase = 0 : ErBnaam = ""
            If ChkResAktief.Checked Then
                ResStam(ResNr, 1) = "J"
            Else
                ResStam(ResNr, 1) = "N"
            End If
            ReserveringDoen()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - ChkResActief.click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Stores the check box state as "J"/"N" in column 22 of the current reserve's ResStam row.
    ''' </summary>
    Private Sub ChkResByzL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkResByzL.CheckedChanged

        Try
            Fase = 0 : ErBnaam = ""
            If ChkResByzL.Checked Then
                ResStam(ResNr, 22) = "J"
            Else
                ResStam(ResNr, 22) = "N"
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - ChkResActief.click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' This flag uses "V" for checked and "N" for unchecked, stored in column 6.
    ''' </summary>
    Private Sub ChkUitkVrijv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkUitkVrijv.CheckedChanged

        Try
            Fase = 0 : ErBnaam = ""
            If ChkUitkVrijv.Checked Then
                ResStam(ResNr, 6) = "V"
            Else
                ResStam(ResNr, 6) = "N"
            End If

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - ChkUitkVrijv_checkedchanged.click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Stores "J"/"N" in column 5 for the current reserve.
    ''' </summary>
    Private Sub ChkResPrJN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkResPrJN.CheckedChanged

        Try
            Fase = 0 : ErBnaam = ""
            If ChkResPrJN.Checked Then
                ResStam(ResNr, 5) = "J"
            Else
                ResStam(ResNr, 5) = "N"
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - ChkResPrJN_CheckedChanged"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Opens the frmAfds dialog modally; this form waits until it is closed.
    ''' </summary>
    Private Sub CmdAfd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAfd.Click

        Try
            Fase = 0 : ErBnaam = ""
            frmAfds.ShowDialog()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - cmdAfd_Click"
            ErPres()
        End Try

    End Sub


    ''' <summary>
    ''' Writes the CAO code selected in LstCao into field 45 of every employee of the current
    ''' employer. The button is visible only on TabDiversen.
    ''' </summary>
    Private Sub cmdCaoEmps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCaoEmps.Click
        Dim LoopExp As Integer
        Try
            Fase = 0 : ErBnaam = ""

            Fase = 12
            ' Oude holds the current employer number before LeesEmpDex fills EmpDex and
            ' EmpLaatste.
            Oude = WgNr
            LeesEmpDex()
            lblEmpCao.Visible = True

            Fase = 18
            ' Each pass takes the first four characters of the index entry as EmpNr, reads that
            ' employee's record, overwrites Emp(45) and writes it back. lblEmpCao shows the
            ' employee being processed. With EmpLaatste = 0 nothing is written, but the message
            ' still appears.
            For LoopExp = 1 To EmpLaatste
                Fase = 20
                EmpNr = Strings.Left(EmpDex(LoopExp), 4)
                lblEmpCao.Text = EmpNr
                LeesEmpStam()
                ' LstCao.Text is the selected item's text; with nothing selected, every employee
                ' gets that same text.
                Emp(45) = LstCao.Text
                SchrijfEmpStam()
            Next
            lblEmpCao.Visible = False
            MessageBox.Show("Alle werknemers zijn bijgewerkt", "Code Cao")
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - cmdCaoEmps_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmGrondies modally.
    ''' </summary>
    Private Sub cmdGrondies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrondies.Click

        Try
            Fase = 0 : ErBnaam = ""
            frmGrondies.ShowDialog()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - cmdGrondies_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Explains where the ledger chart is maintained and asks whether to continue. Only Yes acts:
    ''' it records "Grootboek" in CloseKomtVan and closes this form. No and Cancel leave the form
    ''' open.
    ''' </summary>
    Private Sub cmdGrootboek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrootboek.Click

        Try
            Fase = 0 : ErBnaam = ""
            Oude = "U kunt het grootboekrekeningschema muteren."
            Oude += vbCr
            Oude += "U vindt dit vanuit het hoofdmenu onder Bestand > Openen > Grootboek."
            Oude += vbCr
            Oude += "Daar kunt u ook het Master aanpassen."
            Oude += vbCr
            Oude += "Als u nu door wilt naar Grootboek dan wordt Werkgever gesloten."
            Oude += vbCr
            Oude += "Wilt u nu doorgaan naar Grootboek?"
            Oude += vbCr
            MessKop = "Grootboek"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If Antw = Windows.Forms.DialogResult.Yes Then
                CloseKomtVan = "Grootboek"
                Close()
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - cmdGrondies_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Opens frmRTB modally.
    ''' </summary>
    Private Sub cmdRTB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRTB.Click

        Try
            Fase = 0 : ErBnaam = ""

            frmRTB.ShowDialog()

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - cmdRTB_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Stores the combo's position as a 1-based number in column 17 of the current reserve. For
    ''' example, index 0 is stored as "1", and a cleared selection (index -1) is stored as "0".
    ''' </summary>
    Private Sub ComResGrtCred_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComResGrtCred.SelectedIndexChanged

        Try
            Fase = 0 : ErBnaam = ""
            ResStam(ResNr, 17) = IntegerToString(ComResGrtCred.SelectedIndex + 1)
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - ComResGrtCred_SelectedIndexChanged"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Same 1-based mapping as the credit combo, but written to column 16.
    ''' </summary>
    Private Sub ComResGrtDeb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComResGrtDeb.SelectedIndexChanged

        Try
            Fase = 0 : ErBnaam = ""
            ResStam(ResNr, 16) = IntegerToString(ComResGrtDeb.SelectedIndex + 1)
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - ComResGrtDeb_SelectedIndexChanged"
            ErPres()
        End Try

    End Sub
End Class
