' Lets the user pick one or more employers for a periodic wage return and passes the choice on to
' the next wizard form. On load, the employer strings in WGdex are filtered by the flags LBakk and
' UVIakk and, for most menu codes, by a three-character prefix of UVInr. The survivors are copied
' into WGOKDex (1-based) and shown in List1 (0-based) in the same order. On Next, the selected
' rows are mapped back through that offset into WgSelectDex, checked against the user's own
' numbers, and written into TV before the form hides itself. Each handler shares global state and
' records its step in Fase for ErPres.
Imports SelnoDor.GeneralFunctions
Public Class Frm4SelectWg
    Private searchFor As String
    Private useSearch As Boolean = False

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        ' The help address is built from a fixed base plus the current PloBas.Helpadres topic, so
        ' the topic shown follows whatever screen set it last.
        Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/" + PloBas.Helpadres)
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        QuitApplication()
    End Sub

    Private Sub CmdVorige_Click(sender As Object, e As EventArgs) Handles CmdVorige.Click
        Try
            ' Menu codes 65 and 66 skip the own-numbers form and go back to Frm2PrSofiCheck; every
            ' other code goes back to Frm3EigenNrs.
            If instellingen.keuzeMenu = "65" Or instellingen.keuzeMenu = "66" Then
                Frm2PrSofiCheck.Show()
            Else
                Frm3EigenNrs.Show()
            End If

            ' The form is hidden rather than closed, so it can be shown again and its Load handler
            ' can rebuild the list.
            Me.Hide()


        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm4SelectWg - CmdVorigeClick"
            ErPres()
        End Try
    End Sub

    Private Sub Frm4SelectWg_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter is turned into Tab so that pressing Enter moves focus to the next control
            ' instead of triggering a default button.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True   'The KeyDown event will not be raised after this event.

            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/" + PloBas.Helpadres)
                e.SuppressKeyPress = True   'The KeyDown event will not be raised after this event.

            End If

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm4SelectWg - Frm_KeyDown"
            ErPres()
        End Try

    End Sub

    Private Sub Frm4SelectWg_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            Me.BringToFront()

            ' The menu code chooses the window title and, for codes 65 to 67, a logo copied from a
            ' hidden picture box. Any code not listed here, including 64, shows the code in a
            ' message and quits the application.
            If instellingen.keuzeMenu = "61" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Agrarisch"
            ElseIf instellingen.keuzeMenu = "62" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Vlees"
            ElseIf instellingen.keuzeMenu = "63" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Tabak"
            ElseIf instellingen.keuzeMenu = "65" Then
                Me.Text = "Periodieke loonopgaaf Recreatie"
                PictureBox1.Image = PicRecreatie.Image
            ElseIf instellingen.keuzeMenu = "66" Then
                Me.Text = "Periodieke loonopgaaf Stipp Uitzendpensioen"
                PictureBox1.Image = PicStipp.Image
            ElseIf instellingen.keuzeMenu = "67" Then
                Me.Text = "Periodieke loonopgaaf Schilders"
                PictureBox1.Image = PicAO.Image
            Else
                MsgBox("Geen juiste aanstuurcode " + instellingen.keuzeMenu)
                QuitApplication()
            End If

            ' The frame FrmWelke is hidden for codes 64, 65 and 66; the instructions built below
            ' likewise drop the multi-select hint for those codes.
            If instellingen.keuzeMenu = "64" Or instellingen.keuzeMenu = "65" Or instellingen.keuzeMenu = "66" Then
                FrmWelke.Visible = False
            Else
                FrmWelke.Visible = True
            End If

            Fase = 2
            Oude = "Hieronder staan de werkgevers met een correct nummer. Als de door u gewenste werkgever er niet tussen staat controleer dan de lijst die u hiervoor heeft gezien/geprint."
            Oude += vbCr
            Oude += "U selecteert een werkgever door er op te klikken."
            If instellingen.keuzeMenu <> "64" And instellingen.keuzeMenu <> "65" And instellingen.keuzeMenu <> "66" Then
                Oude += " Een tweede werkgever met Ctrl-Klik en en groep met Shift-Klik."
            End If
            Oude += vbCr
            If instellingen.keuzeMenu = "64" Or instellingen.keuzeMenu = "65" Or instellingen.keuzeMenu = "66" Then
                Oude += "U kunt 1 werkgever selecteren."
            Else
                ' When more than one employer may be chosen in principle, the text still warns
                ' that only one is allowed if the user has no own LB number, or has no own UVI
                ' number under code 62.
                If EigenLBnr = False Then
                    Oude += "U kunt slechts 1 werkgever selecteren, omdat u geen LB nummer heeft."
                ElseIf instellingen.keuzeMenu = "62" And EigenUVInr = False Then
                    '62 is #Colland_Vlees
                    Oude += "U kunt slechts 1 werkgever selecteren, omdat u geen GAK nummer heeft."
                End If
            End If

            lbl_FormTitle.Text = Oude

            Fase = 4
            ' WgSelectDex is emptied on every load so that employers chosen on an earlier visit to
            ' this form do not carry over.
            WgSelectDexLaatste = 0
            For dex As Integer = 1 To 1000          'iedere start van een sub werkgevers
                WgSelectDex(dex) = ""
            Next

            List1.Items.Clear()
            Fase = 6
            ' WGDx walks the full employer table from 1 to WGDexlaatste, while WGOKDx counts only
            ' the accepted entries. The result is a packed 1-based array WGOKDex with no gaps.
            Dim WGOKDx As Integer = 0
            Dim WGDx As Integer = 0
            If instellingen.keuzeMenu = "61" Then
                '#Colland_Agrarisch
                Fase = 10
                While WGDx < WGDexlaatste
                    WGDx += 1

                    ' Under code 61 an employer is accepted only when both flags are True and the
                    ' first three characters of its UVInr equal "001".
                    If LBakk(WGDx) = True And UVIakk(WGDx) = True Then
                        If UVInr(WGDx).Substring(0, 3) = "001" Then
                            '001 betekent een agrarische uitvoering-GUO-Colland 0819
                            WGOKDx += 1
                            WGOKDex(WGOKDx) = WGdex(WGDx)
                        End If
                    End If
                End While
            ElseIf instellingen.keuzeMenu = "62" Then
                '#Colland_Vlees PS2
                Fase = 20
                While WGDx < WGDexlaatste
                    WGDx += 1

                    ' Codes 62, 63 and 65 use the same rule as code 61, each with its own required
                    ' three-character UVInr prefix.
                    If LBakk(WGDx) = True And UVIakk(WGDx) = True And UVInr(WGDx).Substring(0, 3) = "016" Then
                        '016 1SHV 2PS2	Slachterij-Nevenprodukten-Dierenvoeder
                        WGOKDx += 1
                        WGOKDex(WGOKDx) = WGdex(WGDx)
                    End If
                End While
            ElseIf instellingen.keuzeMenu = "63" Then
                '#Colland_Tabak PS3
                Fase = 30
                While WGDx < WGDexlaatste
                    WGDx += 1

                    If LBakk(WGDx) = True And UVIakk(WGDx) = True And UVInr(WGDx).Substring(0, 3) = "014" Then
                        '014 1SHV 3PS3	Vervaardigen van tabaksprodukten
                        WGOKDx += 1
                        WGOKDex(WGOKDx) = WGdex(WGDx)
                    End If
                End While
            ElseIf instellingen.keuzeMenu = "65" Then
                '#Loonrecreatie
                Fase = 50
                While WGDx < WGDexlaatste
                    WGDx += 1

                    If LBakk(WGDx) = True And UVIakk(WGDx) = True And UVInr(WGDx).Substring(0, 3) = "022" Then
                        '022	Cultuur sport en recreatie (was)
                        '2023	090	Loonrecreatie
                        WGOKDx += 1
                        WGOKDex(WGOKDx) = WGdex(WGDx)
                    End If
                End While

            ElseIf instellingen.keuzeMenu = "66" Then
                'Stipp Uitzendpensioen
                Fase = 60
                While WGDx < WGDexlaatste
                    WGDx += 1

                    ' Code 66 applies no prefix test, so every employer with both flags set is
                    ' listed.
                    If LBakk(WGDx) = True And UVIakk(WGDx) = True Then
                        WGOKDx += 1
                        WGOKDex(WGOKDx) = WGdex(WGDx)
                    End If
                End While
            ElseIf instellingen.keuzeMenu = "67" Then
                'Schilders
                Fase = 60
                While WGDx < WGDexlaatste
                    WGDx += 1

                    ' Code 67 again needs both flags plus the "056" prefix.
                    If LBakk(WGDx) = True And UVIakk(WGDx) = True Then
                        '056 = Uitvendig schildersbedrijf
                        If UVInr(WGDx).Substring(0, 3) = "056" Then
                            WGOKDx += 1
                            WGOKDex(WGOKDx) = WGdex(WGDx)
                        End If
                    End If
                End While


            End If

            ' WGOKDexLaatste is the number of accepted employers. For example, if 3 of 10
            ' employers pass, it is 3 and WGOKDex(1..3) are filled.
            WGOKDexLaatste = WGOKDx

            Fase = 50
            WGDx = 0
            ' Items are added in WGOKDex order, so list index i always corresponds to WGOKDex(i +
            ' 1); cmd_Volgende relies on this offset.
            For WGOKDx = 1 To WGOKDexLaatste
                List1.Items.Add(WGOKDex(WGOKDx))
            Next

            Fase = 52
            Try
                ' Selecting index 0 throws when the list is empty; the error is swallowed here
                ' because the empty case is handled just below.
                List1.SetSelected(0, True)  ' selecteert de eerste
            Catch ex As Exception
                Err.Clear()
            End Try
            Fase = 60
            ' With no accepted employers there is nothing to choose, so the user is told and the
            ' application quits.
            If WGOKDexLaatste = 0 Then
                MessKop = "Geen PLO"
                MessBody = "Er zijn geen werkgevers met goede nummers binnen uw selectie."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                QuitApplication()
            End If

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm4SelectWg - FrmLoad"
            ErPres()
        End Try

    End Sub

    Private Sub CmdOmdraai_Click(sender As Object, e As EventArgs) Handles CmdOmdraai.Click
        Try
            ' Flips the selection state of each row, turning the current selection into its
            ' complement.
            For Telling As Integer = 0 To (List1.Items.Count - 1)
                If List1.GetSelected(Telling) = True Then
                    List1.SetSelected(Telling, False)
                Else
                    List1.SetSelected(Telling, True)
                End If
            Next
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm4SelectWg - CmdOmdraai"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 0
            ErBnaam = ""

            Dim Selcnt As Integer = 0                       'aantal selecteerde
            Dim SelDx As Integer = 0                        'door deze gemaakte array

            Fase = 4
            ' Each selected list row i is copied from WGOKDex(i + 1) into the next free slot of
            ' WgSelectDex, starting at 1. For example, if rows 0 and 2 are selected,
            ' WgSelectDex(1) gets WGOKDex(1), WgSelectDex(2) gets WGOKDex(3), and the count is 2.
            For SelDx = 0 To (List1.Items.Count - 1)
                If List1.GetSelected(SelDx) = True Then
                    Selcnt += 1
                    WgSelectDex(Selcnt) = WGOKDex(SelDx + 1)
                End If

            Next

            WgSelectDexLaatste = Selcnt

            Oude = WgSelectDex(0)
            Oude = WgSelectDex(1)
            Oude = WgSelectDex(2)


            Fase = 6
            ' With nothing selected the user is asked to select first, focus goes back to the
            ' list, and no state beyond WgSelectDex is changed.
            If WgSelectDexLaatste = 0 Then                  'geen werkgever geselecteerd
                Resp = MsgBox("Wilt u eerst werkgevers selecteren?", , "Invoercontrole")
                Try
                    List1.Focus()
                Catch ex As Exception
                    Err.Clear()
                End Try
                Exit Sub
            End If

            Fase = 8
            ' LevSrt becomes 1 for the first delivery option and 2 for the second; the second also
            ' shows a notice about its limited scope. If neither option is checked, the handler
            ' stops before anything else is set.
            If OptLevering0.Checked Then                    'Werkgevers selecteren
                LevSrt = 1
            ElseIf OptLevering1.Checked Then                'Mutaties aangeven
                LevSrt = 2                                  'Alleen melding dienstverband
                Oude = "U kunt met LogiSal alleen een AAD melding doen voor indiensttreding van werknemers"
                Oude += vbCr
                Oude += "Alle andere wijzigingen/correcties/uitdienst/overlijden enz doet u zelf rechtstreeks via Werkgeversportaal"
                Resp = MsgBox(Oude, , "Melding")
            Else
                Oude = "Maak aan de linkerkant uw keuze of u een PLO of een Melding Dienstverband"
                Oude += vbCr
                Oude += "wilt indienen."
                Resp = MsgBox(Oude, , "Controle")
                Exit Sub
            End If
            Fase = 10
            ' Choosing several employers requires the user's own LB number. This check runs after
            ' LevSrt has been set, so LevSrt keeps its new value even when the handler exits here.
            If WgSelectDexLaatste > 1 And EigenLBnr = False Then
                Oude = "U heeft een correct LB nummer nodig om meer dan 1 werkgever te selecteren."
                Oude += vbCr
                Oude += "Selecteer maximaal 1 werkgever die onder zijn eigen nummer ingediend wordt."
                Oude += vbCr
                Oude += "Of klik op VORIGE en vul een correct LB-nummer in."
                Resp = MsgBox(Oude, , "Controle")
                Exit Sub
            End If

            Fase = 12
            ' Several employers also require the user's own GUO sender number, and the check comes
            ' after the LB test.
            If EigenGuoInzNr = False And WgSelectDexLaatste > 1 Then
                Oude = "U heeft een correct GUO-inzendernummer nodig om meer dan 1 werkgever te kunnen opgeven."
                Oude += vbCr
                Oude += "Selecteer maximaal 1 werkgever die onder zijn eigen nummer ingediend wordt."
                Oude += vbCr
                Oude += "Of klik op VORIGE en vul een correct GUO inzendernummer in."
                Resp = MsgBox(Oude, , "Controle")
                Exit Sub
            End If

            Fase = 16

            Fase = 18

            ' For each selected employer a row of TV is filled: column 1 holds the first three
            ' characters of the employer string, and columns 2 and 3 hold "00/00/" followed by
            ' ditJaar.
            For SelDx = 1 To WgSelectDexLaatste
                TV(SelDx, 1) = WgSelectDex(SelDx).Substring(0, 3)
                TV(SelDx, 2) = "00/00/" + ditJaar.ToString
                TV(SelDx, 3) = "00/00/" + ditJaar.ToString

            Next

            Fase = 19
            ' Only with exactly one employer are WgNr and LeesWgStam used to load that employer's
            ' master data here.
            If WgSelectDexLaatste = 1 Then
                WgNr = WgSelectDex(1).Substring(0, 3)
                LeesWgStam()


            End If

            Fase = 20
            ' Code 66 fixes Inzender at 1 and skips the sender form, going straight to Frm6Bestem;
            ' every other code continues to Frm50Inzender.
            If instellingen.keuzeMenu = "66" Then
                'bij stipp machtigen we iedere werkgever apart
                Inzender = 1               'WG is verplicht
                Frm6Bestem.Show()
            Else
                Frm50Inzender.Show()
            End If

            Me.Hide()


            Fase = 99
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm4SelectWg - CmdVolgende"
            ErPres()
        End Try
    End Sub

    Private Sub List1_DoubleClick(sender As Object, e As EventArgs) Handles List1.DoubleClick
        Try
            ' A double-click acts like the Next button, using the selection as it stands after the
            ' click.
            cmd_Volgende_Click(sender, e)
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm4SelectWg - list1_doubleclick"
            ErPres()
        End Try

    End Sub


    Private Sub List1_GotFocus(sender As Object, e As EventArgs) Handles List1.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            ' Clearing the digit buffer on focus starts a fresh type-ahead search each time the
            ' list is entered. The buffer is not cleared anywhere else, so further digits keep
            ' being appended.
            searchFor = ""
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm4SelectWg - list1_Gotfocus"
            ErPres()
        End Try

    End Sub

    Private Sub List1_KeyDown(sender As Object, e As KeyEventArgs) Handles List1.KeyDown

        Try
            Fase = 0
            ErBnaam = ""
            ' Navigation keys turn the type-ahead off for the following KeyUp, so moving through
            ' the list does not re-run the search; any other key turns it back on.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm4SelectWg - list1_KeyDown"
            ErPres()
        End Try

    End Sub

    Private Sub List1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles List1.KeyPress

        Try
            ' Only digits are collected into searchFor. Marking them handled stops the ListBox
            ' from running its own first-character jump on them.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor &= e.KeyChar
                e.Handled = True
            End If

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm4SelectWg - list1_KeyPress"
            ErPres()
        End Try

    End Sub

    Private Sub List1_KeyUp(sender As Object, e As KeyEventArgs) Handles List1.KeyUp

        Try
            ' The search starts only once at least three digits have been typed and the last key
            ' was not a navigation key; it hands the buffer and the length 3 to SelectItem.
            If searchFor.Length >= 3 And useSearch Then
                SelectItem(List1, searchFor, 3)
            End If

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm4SelectWg - list1_KeyUp"
            ErPres()
        End Try


    End Sub

    Private Sub List1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles List1.SelectedIndexChanged
        Try
            ' The first three characters of the selected row's text become WgNr and are remembered
            ' as the last opened employer. Shorter or empty text clears WgNr and leaves the
            ' remembered value unchanged.
            If List1.Text.Length >= 3 Then
                WgNr = List1.Text.Substring(0, 3)
                instellingen.werkGeverLaatstGeopend = WgNr
            Else
                WgNr = ""
            End If

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm4SelectWg - list1_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

End Class
