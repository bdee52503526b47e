''' <summary>
''' Wizard step that lists the employees of one administration and records which of them the user
''' wants to import. Load takes the first administration marked userSelected and picks one of three
''' modes from its nieuw and nieuwNummer fields: nieuw (multi-select, all preselected), nieuwNummer
''' empty (one employee only), or nieuwNummer filled (multi-select, none preselected). Next copies
''' the list selection back into each employee's userSelected, reads each chosen employee's master
''' record to set ontslagen and geenGeboorteDatum, sets import flags and opens the next form.
''' Previous and Next pass the same listAdministraties on, so its objects carry the choices from
''' step to step.
''' </summary>
Public Class frm_041EenWerkGever

    ''' <summary>
    ''' Position in listAdministraties of the administration being edited; stays 0 when no entry has
    ''' userSelected set.
    ''' </summary>
    Dim indexAdministrie As Integer
    ''' <summary>
    ''' Shared with the other wizard forms; this form changes the userSelected, ontslagen and
    ''' geenGeboorteDatum fields of its employees.
    ''' </summary>
    Dim listAdministraties As List(Of objAdministratie)

    ''' <summary>
    ''' Must be set before the form is shown, because Load indexes the list at once; if it is
    ''' Nothing, Load fails and only the ErPres report is shown.
    ''' </summary>
    WriteOnly Property SetData() As List(Of objAdministratie)
        Set(value As List(Of objAdministratie))
            listAdministraties = value
        End Set
    End Property

    Private Sub frm_041EenWerkGever_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            ' Every handler first sets its own Fase and clears ErBnaam, so that ErPres in the
            ' Catch can report which step failed.
            SelnoDor.GeneralFunctions.Fase = 877
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' Sending TAB makes Enter move focus to the next control like Tab does.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")

            ElseIf (e.KeyCode = Keys.F1) Or (e.KeyCode = Keys.F2) Then

                ' F1 and F2 open the help page for this screen, built from localHelp, in the
                ' default browser.
                System.Diagnostics.Process.Start("https://support.helpdesk.example/kennisbank/" & ImpAdmGeneral.localHelp)

            End If


        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "LS_ImpAdm - frm_041EenWerkGever - frm_041EenWerkGever_Load"
            SelnoDor.GeneralFunctions.ErPres()

        End Try

    End Sub

Private Sub frm_041EenWerkGever_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim aanwijzingText As String

        Try
            SelnoDor.GeneralFunctions.Fase = 878
            SelnoDor.GeneralFunctions.ErBnaam = ""

            Me.Text = "Importeren administraties uit " & ImpAdmGeneral.importSettings.importJaar & "."

            'index administratie
            For i = 0 To listAdministraties.Count - 1
                ' Only the first flagged administration counts; later ones with userSelected set
                ' are ignored.
                If listAdministraties(i).userSelected Then
                    indexAdministrie = i
                    Exit For
                End If
            Next

            ' The mode chosen here decides the selection rules, whether Toggle is usable, and
            ' which form Next opens.
            If listAdministraties(indexAdministrie).nieuw Then
                aanwijzingText = "U kunt de werknemers selecteren." & Environment.NewLine _
             & "Gebruik Ctrl-Klik voor meervoudigde selectie." & Environment.NewLine _
             & "Standaard zijn alle werknemers al geselecteerd." & Environment.NewLine _
             & "Ontslagen werknemers hoeft u niet zelf te deselecteren."

                lst_Werknemers.SelectionMode = SelectionMode.MultiExtended

                cmd_Toggle.Enabled = True

                ' The click runs while the list has no items yet; the preselection for this mode
                ' is done by the loop at the end of Load.
                cmd_Toggle.PerformClick()

                ' importEenWerknemerBij is True only in the single-employee mode below.
                ImpAdmGeneral.importSettings.importEenWerknemerBij = False

            ElseIf (listAdministraties(indexAdministrie).nieuwNummer = "") Then
                aanwijzingText = "U kunt 1 werknemer selecteren en deze toevoegen"

                ' One row at a time, because CheckIfWerkNemerBestaat reads SelectedItem, which
                ' holds only one row.
                lst_Werknemers.SelectionMode = SelectionMode.One

                cmd_Toggle.Enabled = False

                ImpAdmGeneral.importSettings.importEenWerknemerBij = True

            Else
                aanwijzingText = "U kunt de werknemers selecteren." & Environment.NewLine _
                 & "Gebruik Ctrl-Klik voor meervoudigde selectie." & Environment.NewLine _
                 & "Als u alle werknemers wenst dan klikt u hieronder op SELECTIE OMDRAAIEN." & Environment.NewLine _
                 & "Ontslagen werknemers hoeft u niet zelf te deselecteren."

                lst_Werknemers.SelectionMode = SelectionMode.MultiExtended

                cmd_Toggle.Enabled = True

                ImpAdmGeneral.importSettings.importEenWerknemerBij = False

            End If

            'toon aanwijzingen aan gebruiker 
            lbl_FormTitle.Text = aanwijzingText


            ' Row text is the number, a space and the name; Next and CheckIfWerkNemerBestaat take
            ' the first four characters of this text as the number.
            For Each werknemer In listAdministraties(indexAdministrie).listWerknemers

                lst_Werknemers.Items.Add(werknemer.nummer + " " + werknemer.naam)

            Next


            'default alle werknemers selecteren
            SelnoDor.GeneralFunctions.Fase = 237

            ' All items are selected, except for a renumbered employer, whose text asks to invert the
            ' selection for all; in SelectionMode.One only the last employee ends up selected.
            For x = 0 To lst_Werknemers.Items.Count - 1

                lst_Werknemers.SetSelected(x, listAdministraties(indexAdministrie).nieuw Or listAdministraties(indexAdministrie).nieuwNummer = "")


            Next


        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "LS_ImpAdm - frm_041EenWerkGever - frm_041EenWerkGever_Load"
            SelnoDor.GeneralFunctions.ErPres()

        End Try

    End Sub

Private Sub frm_041EenWerkGever_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        Try
            SelnoDor.GeneralFunctions.Fase = 879
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' The separator sits 85 pixels above the form's outer bottom edge and runs from x 10
            ' to width minus 20; with Height 500 and Width 600 it goes from (10,415) to (580,415).
            e.Graphics.DrawLine(Pens.Black, 10, Me.Height - 85, Me.Width - 20, Me.Height - 85)

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "LS_ImpAdm - frm_041EenWerkGever - frm_041EenWerkGever_Paint"
            SelnoDor.GeneralFunctions.ErPres()

        End Try

    End Sub

    Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click

        Try
            SelnoDor.GeneralFunctions.Fase = 880
            SelnoDor.GeneralFunctions.ErBnaam = ""

            Me.Close()


        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "LS_ImpAdm - frm_041EenWerkGever - cmd_Einde_Click"
            SelnoDor.GeneralFunctions.ErPres()

        End Try

    End Sub

    ''' <summary>
    ''' Goes back to the form where an administration is chosen, handing over the same list so its
    ''' selections are kept.
    ''' </summary>
    Private Sub cmd_Vorige_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Vorige.Click

        Try
            SelnoDor.GeneralFunctions.Fase = 881
            SelnoDor.GeneralFunctions.ErBnaam = ""

            frm_03KiesWerkGever.SetData = listAdministraties
            frm_03KiesWerkGever.Show()

            Me.Close()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "LS_ImpAdm - frm_041EenWerkGever - cmd_Vorige_Click"
            SelnoDor.GeneralFunctions.ErPres()

        End Try

    End Sub

    Private Sub cmd_Volgende_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Volgende.Click
        Try

            'default alle werknemers niet selecteren
            SelnoDor.GeneralFunctions.Fase = 882
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' Every flag is cleared first, so employees the user deselected end up False rather
            ' than keeping an earlier value.
            For Each werknemer In listAdministraties(indexAdministrie).listWerknemers
                werknemer.userSelected = False
            Next

            For x = 0 To lst_Werknemers.SelectedItems.Count - 1

                For Each werknemer In listAdministraties(indexAdministrie).listWerknemers

                    ' Rows are matched to employees by their first four characters: row "0012
                    ' Jansen" gives "0012" and matches the employee whose nummer is "0012".
                    If werknemer.nummer = lst_Werknemers.SelectedItems(x).ToString().Substring(0, 4) Then
                        werknemer.userSelected = True


                        SelnoDor.GeneralFunctions.Fase = 883
                        ' WgNr, EmpNr and ErBnaam name the employer and employee so that an error
                        ' inside LeesEmpStam is reported with them.
                        SelnoDor.GeneralFunctions.WgNr = listAdministraties(indexAdministrie).nummer
                        SelnoDor.GeneralFunctions.EmpNr = werknemer.nummer
                        SelnoDor.GeneralFunctions.ErBnaam = "Wgnr " + SelnoDor.GeneralFunctions.WgNr + "  empnr " + SelnoDor.GeneralFunctions.EmpNr

                        ' Pad points to the import source only during LeesEmpStam; it must be
                        ' restored afterwards, because CheckIfWerkNemerBestaat builds its target
                        ' path from Pad.
                        SelnoDor.GeneralFunctions.Oude = SelnoDor.GeneralFunctions.Pad
                        SelnoDor.GeneralFunctions.Pad = ImpAdmGeneral.importSettings.bron

                        SelnoDor.GeneralFunctions.LeesEmpStam()

                        SelnoDor.GeneralFunctions.Pad = SelnoDor.GeneralFunctions.Oude

                        'check of iemand uit dienst is
                        werknemer.ontslagen = ImpAdmGeneral.CheckIfWerknemerUitDienst()
                        'check of iemand geen geb.datum is
                        werknemer.geenGeboorteDatum = Not ImpAdmGeneral.CheckGeboorteDatum()

                    End If

                Next

            Next

            ' Dismissal, removed-employer and VpDoen data are imported for nieuw administrations
            ' and for ones with a nieuwNummer, not when one employee is added.
            If listAdministraties(indexAdministrie).nieuw Or Not listAdministraties(indexAdministrie).nieuwNummer = vbNullString Then

                ImpAdmGeneral.importSettings.importOntslag = True
                ImpAdmGeneral.importSettings.importWerkgeverVerwijderd = True
                ImpAdmGeneral.importSettings.importVpDoen = True
            Else

                ImpAdmGeneral.importSettings.importOntslag = False
                ImpAdmGeneral.importSettings.importWerkgeverVerwijderd = False
                ImpAdmGeneral.importSettings.importVpDoen = False
            End If
            'org uitkomst is de uitkomst bij gelijk jaar en .net 8 nieuwe admin

            If ImpAdmGeneral.importSettings.importJaar = ImpAdmGeneral.importSettings.huidigJaar And Not listAdministraties(0).dotNetVersie Then 'Gelijk jaar
                'tech.ref: 2024 \wg0024\MODULES\FORMS\FRM_041EENWERKGEVER ANDERE UITKOMST ontslag jaarloon komen niet meer over, ook met .net 6 niet klopte de jaarloon
                'tech.ref: 2024 \wg0024\MODULES\FORMS\FRM_041EENWERKGEVER ANDERE UITKOMST wanneer importeendatum = bronjaar: De uitkomst is verschillend van de uitkomst in de oude versie bij een reeks
                ImpAdmGeneral.importSettings.importOntslag = False
                ' In the same-year case these clear, along with importOntslag and importVpDoen,
                ' the values just set above, and the options form is skipped.
                ImpAdmGeneral.importSettings.importJaarloon = False
                ImpAdmGeneral.importSettings.importCumulatieven = False
                ImpAdmGeneral.importSettings.importVakantieGeld = False
                ImpAdmGeneral.importSettings.importVpDoen = False
                ImpAdmGeneral.importSettings.importMasterBestanden = False
                ImpAdmGeneral.importSettings.importLayOut = False


                'bestaat iemand al?
                If listAdministraties(indexAdministrie).nieuw Then
                    ' Order below: nieuw goes to confirmation; single-employee mode checks for an
                    ' existing employee file first; a filled nieuwNummer also goes to
                    ' confirmation.
                    frm_06Confirm.SetData = listAdministraties
                    frm_06Confirm.Show()
                    Me.Close()

                ElseIf listAdministraties(indexAdministrie).nieuwNummer = vbNullString Then 'er is 1 werknemer geselecteerd

                    ' An employee file already in the target means frm_042ControleWerkNemers runs
                    ' before confirmation.
                    If CheckIfWerkNemerBestaat() Then
                        frm_042ControleWerkNemers.SetData = listAdministraties
                        frm_042ControleWerkNemers.Show()
                        Me.Close()
                    Else
                        frm_06Confirm.SetData = listAdministraties
                        frm_06Confirm.Show()
                        Me.Close()
                    End If

                Else
                    frm_06Confirm.SetData = listAdministraties
                    frm_06Confirm.Show()
                    Me.Close()

                End If


            Else 'ander jaar of .net versie
                ' In a different year, or when listAdministraties(0).dotNetVersie is set, nieuw
                ' administrations and those with a nieuwNummer go through the import options form;
                ' this flag is read from element 0, not from indexAdministrie.
                If listAdministraties(indexAdministrie).nieuw Then
                    frm_05ImportOptions.SetData = listAdministraties
                    frm_05ImportOptions.Show()
                    Me.Close()

                ElseIf listAdministraties(indexAdministrie).nieuwNummer = vbNullString Then 'er is 1 werknemer geselecteerd

                    If CheckIfWerkNemerBestaat() Then
                        frm_042ControleWerkNemers.SetData = listAdministraties
                        frm_042ControleWerkNemers.Show()
                        Me.Close()
                    Else
                        frm_06Confirm.SetData = listAdministraties
                        frm_06Confirm.Show()
                        Me.Close()
                    End If

                Else
                    frm_05ImportOptions.SetData = listAdministraties
                    frm_05ImportOptions.Show()
                    Me.Close()

                End If

            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "LS_ImpAdm - frm_041EenWerkGever - cmd_Volgende_Click"
            SelnoDor.GeneralFunctions.ErPres()

        End Try


    End Sub

    ''' <summary>
    ''' Inverts the selection row by row: a row found among SelectedItems is deselected, any other
    ''' row is selected.
    ''' </summary>
    Private Sub cmd_Toggle_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Toggle.Click
        Dim boolDone = False

        Try
            SelnoDor.GeneralFunctions.Fase = 883
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' Changing row x alters only row x's own membership in SelectedItems, so later rows
            ' are still compared against their state before the click.
            For x = 0 To lst_Werknemers.Items.Count - 1

                For y = 0 To lst_Werknemers.SelectedItems.Count - 1

                    ' Rows are compared by their text, so the check looks at what the list shows,
                    ' not at object identity.
                    If lst_Werknemers.SelectedItems(y).ToString() = lst_Werknemers.Items(x).ToString() Then
                        lst_Werknemers.SetSelected(x, False)
                        boolDone = True
                        Exit For
                    End If

                Next

                If Not boolDone Then
                    lst_Werknemers.SetSelected(x, True)
                End If

                ' Reset for each row, so a match on one row does not stop the next from being
                ' selected.
                boolDone = False

            Next


        Catch ex As Exception

            SelnoDor.GeneralFunctions.ErModule = "LS_ImpAdm - frm_041EenWerkGever - cmd_Toggle_Click"
            SelnoDor.GeneralFunctions.ErPres()

        End Try


    End Sub

    Private Sub lst_Werknemers_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_Werknemers.SelectedIndexChanged
        Try

            SelnoDor.GeneralFunctions.Fase = 884
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' After each selection change focus goes to Next, so pressing Enter there confirms the
            ' choice.
            cmd_Volgende.Focus()

        Catch ex As Exception

            SelnoDor.GeneralFunctions.ErModule = "LS_ImpAdm - frm_041EenWerkGever - lst_Werknemers_SelectedIndexChanged"
            SelnoDor.GeneralFunctions.ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Tells whether the chosen employee already has a file in the target administration folder;
    ''' used only in single-employee mode.
    ''' </summary>
    Private Function CheckIfWerkNemerBestaat() As Boolean

        Try
            SelnoDor.GeneralFunctions.Fase = 885
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' Path is Pad, then nummer as folder, then nummer, "EM", the first four characters of
            ' the row and ".dat"; with Pad "C:\data\", nummer "0100" and row "0012 Jansen" it is
            ' "C:\data\0100\0100EM0012.dat". Kept in ErBnaam so that an error report shows it.
            SelnoDor.GeneralFunctions.ErBnaam = SelnoDor.GeneralFunctions.Pad & listAdministraties(indexAdministrie).nummer & "\" & listAdministraties(indexAdministrie).nummer & "EM" & lst_Werknemers.SelectedItem.ToString().Substring(0, 4) & ".dat"
            If IO.File.Exists(SelnoDor.GeneralFunctions.ErBnaam) Then

                Return True

            Else

                Return False

            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "LS_ImpAdm - frm_041EenWerkGever - CheckIfWerkNemerBestaat"
            SelnoDor.GeneralFunctions.ErPres()
            ' When no row is selected SelectedItem is Nothing and the call throws; after the
            ' report this returns False, so Next goes to confirmation.
            Return False

        End Try

    End Function

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click

        Try
            SelnoDor.GeneralFunctions.Fase = 886
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' Same help page as F1 and F2, shown through the Help class with this form as its
            ' parent.
            Help.ShowHelp(Me, "https://support.helpdesk.example/kennisbank/" & ImpAdmGeneral.localHelp)

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "LS_ImpAdm - frm_041EenWerkGever - cmd_Help_Click"
            SelnoDor.GeneralFunctions.ErPres()

        End Try

    End Sub

End Class
