' Handles the main menu form's commands and its per-user setup. Menu handlers start external
' programs from the folder in Pad, passing the login name, or open web pages with the system's
' default handler. SetControls turns menu items and buttons on or off from the login name and the
' rights string of the gebruiker object, and SetFormCaptionAndPicture fills the title bar and
' status bar from the instellingen object. Most handlers first set the shared Fase and ErBnaam
' fields and, on an exception, set ErModule before calling ErPres. No exception leaves any of
' these methods.
Imports SelnoDor

Partial Public Class frm_HoofdMenu
    Inherits System.Windows.Forms.Form

    Private Sub ImporterenAdministratiesAnderPakettViaLoonaangifteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImporterenAdministratiesAnderPakettViaLoonaangifteToolStripMenuItem.Click
        Try
            ' The external program gets the login name as its only command-line argument; if the
            ' file in Pad is missing or cannot be started, Process.Start throws and the Catch
            ' handles it.
            Fase = 782
            ErBnaam = Pad & "impderden.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - ImporterenAdministratiesAnderPakettViaLoonaangifteToolStripMenuItem_Click"
            Call ErPres()
        End Try
    End Sub

    Private Sub ImporterenUrenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImporterenUrenToolStripMenuItem.Click
        Try
            Fase = 783
            ErBnaam = ""
            ' Nothing is imported here; the handler only shows where the help explains importing
            ' hours.
            MessageBox.Show("U kunt met LogiSal uren importeren voor een snelle verwerking." & Environment.NewLine & "Druk op F1 en ga naar het boek Importeren en het blad Importeren Uren" & Environment.NewLine & "Daar vindt u uitleg over dit onderwerp.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - ImporterenUrenToolStripMenuItem_Click"
            Call ErPres()
        End Try
    End Sub

    Private Sub LeesMijToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LeesMijToolStripMenuItem.Click
        Try
            ' The page address ends in the current year from ditJaar, so each year opens its own
            ' page. ErBnaam is set before the call so the failure message below can show the
            ' address that was tried.
            ErBnaam = "https://support.renvofen.nl/leesmij/leesmij-" & ditJaar.ToString
            System.Diagnostics.Process.Start(ErBnaam)
        Catch ex As Exception
            MessageBox.Show("Lezen leesmij van internet niet gelukt " & ErBnaam & " Vertel het ons svp.")
        End Try
    End Sub

    Private Sub LogiSalOpHetWebToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LogiSalOpHetWebToolStripMenuItem.Click
        Try
            Fase = 785
            ErBnaam = "https://www.salarissoftware.example"
            System.Diagnostics.Process.Start(ErBnaam)
        Catch ex As Exception
            MessageBox.Show("Deze link werkt niet (meer). Vertel het ons svp. " & ErBnaam)
            ' Resets the legacy Err object as well, so later code that checks Err does not see
            ' this failed link.
            Err.Clear()
        End Try
    End Sub

    Private Sub LaatsteNieuwsOpLogisalnlToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LaatsteNieuwsOpLogisalnlToolStripMenuItem.Click
        Try
            Fase = 787
            ErBnaam = ""
            ErBnaam = "https://www.salarissoftware.example/salarisnieuws/"
            System.Diagnostics.Process.Start(ErBnaam)
        Catch ex As Exception
            MessageBox.Show("Deze link werkt niet (meer). Vertel het ons svp. " & ErBnaam)
            Err.Clear()
        End Try
    End Sub

    Private Sub LaatsteVersieHelpOpHetInternetToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LaatsteVersieHelpOpHetInternetToolStripMenuItem.Click
        Try
            Fase = 788
            ErBnaam = "https://support.renvofen.nl/"
            System.Diagnostics.Process.Start(ErBnaam)
        Catch ex As Exception
            MessageBox.Show("Deze link werkt niet (meer). Vertel het ons svp. " & ErBnaam)
            Err.Clear()
        End Try
    End Sub

    Private Sub SetControls()
        Try
            Fase = 798
            ErBnaam = ""
            ' Both names are lowered, so the checks below ignore case: "SUP" and "sup" match the
            ' same way.
            Dim ingelogdeNaam As String = gebruiker.loginNaam.ToLower
            Dim volledigeNaam As String = gebruiker.volledigeNaam.ToLower
            ' Supervisor access is granted either by the login "sup" or by the login "rzo" whose
            ' full name is "sup". And and Or here evaluate both sides, which is harmless because
            ' both sides are plain comparisons.
            Dim isSup As Boolean = (ingelogdeNaam = "sup")
            Dim isRZOSup As Boolean = ((ingelogdeNaam = "rzo") And (volledigeNaam = "sup"))
            Dim isSupOfRzoSup As Boolean = (isSup Or isRZOSup)
            ' These assignments can only turn the items on for a supervisor. The rights checks
            ' below only ever turn items off, so a rights character of "0" wins. For example,
            ' GegevensLicentiehouderToolStripMenuItem is enabled for "sup" but disabled again when
            ' position 6 is "0".
            GebruikersToolStripMenuItem.Enabled = isSupOfRzoSup
            SleutelLicentieLogiSalToolStripMenuItem.Enabled = isSupOfRzoSup
            GegevensLicentiehouderToolStripMenuItem.Enabled = isSupOfRzoSup
            GegevensLicentiehouderToolStripMenuItem1.Enabled = isSupOfRzoSup
            ' Specifiek per gebruiker:
            If gebruiker.rechten.Substring(1, 1) = "0" Then
                BerekenenWijzigenBoekenToolStripMenuItem.Enabled = False
                SerieverwerkingToolStripMenuItem.Enabled = False
                ' Buttons are hidden with Visible or greyed out with Enabled depending on the
                ' right, so some forbidden actions disappear from the form while others stay
                ' visible but inactive.
                btnBereken.Visible = False
            End If
            If gebruiker.rechten.Substring(2, 1) = "0" Then
                PrintenSlipsToolStripMenuItem.Enabled = False
                BtnPrintenSlips.Visible = False
            End If
            If gebruiker.rechten.Substring(3, 1) = "0" Then
                BetalenToolStripMenuItem.Enabled = False
                btnBetalen.Visible = False
            End If
            If gebruiker.rechten.Substring(4, 1) = "0" Then
                LoonaangifteToolStripMenuItem.Enabled = False
                btnLA.Enabled = False
            End If
            If gebruiker.rechten.Substring(5, 1) = "0" Then
                JounaalToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(6, 1) = "0" Then
                WerkgeverToolStripMenuItem.Enabled = False
                WerkgeverToolStripMenuItem1.Enabled = False
                GegevensLicentiehouderToolStripMenuItem.Enabled = False
                ExporterenJournaalNaarBoekhoudingToolStripMenuItem.Enabled = False
                NieuweAdministratieInEenSectorMakenToolStripMenuItem.Enabled = False
                btnWg.Visible = False
                btnJournaal.Enabled = False
            End If
            If gebruiker.rechten.Substring(7, 1) = "0" Then
                WerknemerToolStripMenuItem.Enabled = False
                WerknemerToolStripMenuItem1.Enabled = False
                btnEmp.Enabled = False
            End If
            If gebruiker.rechten.Substring(8, 1) = "0" Then
                LooncodesToolStripMenuItem.Enabled = False
                btnLooncode.Enabled = False
            End If
            If gebruiker.rechten.Substring(9, 1) = "0" Then
                GrootboekToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(10, 1) = "0" Then
                CorrigerenWerkgeverspremiesEnToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(11, 1) = "0" Then
                EindheffingToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(12, 1) = "0" Then
                AfdrachtverminderingNietLoongerelateerdToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(13, 1) = "0" Then
                ' One right controls the whole group of sector-specific items below.
                PLOHorecaToolStripMenuItem.Enabled = False
                tsmUpaVoorAGH.Enabled = False
                RenlavioArchitecten.Enabled = False
                LpgRenlavioSchoonmaak.Enabled = False
                LPGAPGToolStripMenuItem.Enabled = False
                tsmUpaVoorAZL.Enabled = False
                tsmUPAvoorPGB.Enabled = False
                tsmUpaVoorZorg.Enabled = False
                AOOLPToolStripMenuItem.Enabled = False
                PLOUitzendStiPPToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(14, 1) = "0" Then
                SpaWW_toolstripmenuitem.Enabled = False
            End If
            If gebruiker.rechten.Substring(18, 1) = "0" Then
                LoonstaatTipToolStripMenuItem.Enabled = False
                ChecklistBoekingenToolStripMenuItem.Enabled = False
                ChecklistLoonaangiftenToolStripMenuItem.Enabled = False
                MutatielijstBoekingenToolStripMenuItem.Enabled = False
                DiverseGegevensPerBoekingToolStripMenuItem.Enabled = False
                MutatielijstReserveringenToolStripMenuItem.Enabled = False
                BoekingenPerLooncodeToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(19, 1) = "0" Then
                OverzichtGrondslagenEnPremiesToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(20, 1) = "0" Then
                VerzamelloonstaatToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(23, 1) = "0" Then
                Werkkostenregeling.Enabled = False
                btnWkr.Visible = False
            End If
            If gebruiker.rechten.Substring(24, 1) = "0" Then
                JaaropgavenWerknemersToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(28, 1) = "0" Then
                FondsenlijstToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(29, 1) = "0" Then
                FondsenDoorkoppelenNaarAlleInhoudingenToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(31, 1) = "0" Then
                LayoutSalarisspecificatieToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(34, 1) = "0" Then
                CopiërenenTerugToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(37, 1) = "0" Then
                ReorganiserenToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(38, 1) = "0" Then
                PrinterstandaardToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(39, 1) = "0" Then
                VerwijderenSlipsToolStripMenuItem.Enabled = False
                WijzigenPeriodedatumInBoekingenToolStripMenuItem.Enabled = False
                btnVerwijder.Visible = False
            End If
            If gebruiker.rechten.Substring(40, 1) = "0" Then
                VerwijderenWerkgeversEnofWerknemersToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(42, 1) = "0" Then
                ExporterenWerknemersNaarWordExcelAsciiToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(43, 1) = "0" Then
                ImporterenAdministratiesAnderPakettViaLoonaangifteToolStripMenuItem.Enabled = False
                ImporterenAdministratiesAnderPakettViaLoonaangifteToolStripMenuItem.Enabled = False
                ImporterenAdmnistratiesWgWnLogiSalVorigJaarToolStripMenuItem.Enabled = False
                ImporterenAdministratiesWgWnVorigToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(44, 1) = "0" Then
                LijstWerknemersDiverseSorteringenToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(45, 1) = "0" Then
                ChecklistAlgemeenToolStripMenuItem.Enabled = False
            End If
            If gebruiker.rechten.Substring(46, 1) = "0" Then
                AutomatischeLoonsverhogingToolStripMenuItem.Enabled = False
            End If
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - SetControls"
            Call ErPres()
        End Try
    End Sub

    Private Sub PrinterstandaardToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PrinterstandaardToolStripMenuItem.Click
        Dim dfPrinter As New frm_PrinterInstellingen
        Try
            ' Finally disposes the modal printer settings dialog whether ShowDialog returns
            ' normally or throws.
            dfPrinter.ShowDialog()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - PrinterstandaardToolStripMenuItem_Click"
            Call ErPres()
        Finally
            dfPrinter.Dispose()
        End Try
    End Sub

    Private Sub PLOUitzendStiPPToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PLOUitzendStiPPToolStripMenuItem.Click
        Try
            Fase = 804
            ErBnaam = ""
            ' With this multi-user value, the settings are read through the user's own file under
            ' the login name; otherwise the general settings file is read. Either way instellingen
            ' is current before keuzeMenu is changed.
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If
            instellingen.keuzeMenu = "66"
            ' The choice is saved before the download and before the external program starts, so
            ' the settings file already holds the new value when that program runs.
            instellingen.WriteFile(gebruiker)

            Fase = 809
            DownloadNieuwsteVersieBerichtenverkeer("DIV")
            Fase = 810
            ErBnaam = Pad & "PloDiv.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - PLOUitzsendStiPPToolStripMenuItem_Click"
            Call ErPres()
        End Try
    End Sub

    Private Function LeesUpdateFile() As String
        Try
            Fase = 806
            ErBnaam = Pad & "checkUpdate.txt"
            ' Using closes the reader even though Return leaves from inside the block. Only the
            ' first line is returned. An empty file gives Nothing from ReadLine, and a missing or
            ' unreadable file gives an empty string after ErPres.
            Using file As System.IO.StreamReader = New System.IO.StreamReader(ErBnaam)
                Return file.ReadLine
            End Using
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - LeesUpdateFile"
            Call ErPres()
            Return ""
        End Try
    End Function

    Public Sub SetFormCaptionAndPicture()
        Try
            Fase = 808
            ErBnaam = ""
            ' Properties toekennen voor title bar
            Fase = 333
            ' The book year from the settings is appended to the title, and the same text is
            ' assigned to Me.Text after the menu state below is set.
            Dim sTitle As String = "LogiSal® Salarisadministratie " & instellingen.boekJaar
            ' In multi-user mode, user management is enabled and the single-user password item is
            ' hidden. Otherwise user management is disabled, which overrides what SetControls set
            ' for a supervisor if this runs afterwards.
            If instellingen.multiUser = "199959" Then
                Me.GebruikersToolStripMenuItem.Enabled = True
                Me.WachtwoordToolStripMenuItem.Visible = False
            Else
                Me.GebruikersToolStripMenuItem.Enabled = False
            End If
            Me.Text = sTitle

            '444 StatusBarPanel Toekennen
            Fase = 444
            Dim panel1 As String
            panel1 = "Versie: " & instellingen.versieNummer & "    Licentiehouder: " & instellingen.naamKantoor.Trim & "    "
            ' The user name is shown only in multi-user mode. Comparing a string with Nothing in
            ' Visual Basic treats Nothing and "" as equal, so an empty login name is also skipped.
            ' The And evaluates both sides.
            If instellingen.multiUser = "199959" And gebruiker.loginNaam <> Nothing Then
                panel1 = panel1 & "Gebruiker: " & gebruiker.loginNaam.ToUpper & "    "
            End If
            ' On tool strip items, "&" marks a mnemonic and "&&" shows a single ampersand, so the
            ' first "&" in the text is doubled. InStr is 1-based. For "A&B", eind is 2,
            ' Substring(0, 1) gives "A" and Substring(2, 1) gives "B", which yields "A&&B". Only
            ' the first ampersand is doubled, and Oude is updated only when one is found.
            Dim eind As Integer = InStr(panel1, "&")
            If eind > 0 Then
                panel1 = panel1.Substring(0, eind - 1) & "&&" & panel1.Substring(eind, panel1.Length - eind)
                Oude = panel1
            End If
            Me.ToolStripStatusLabel1.Text = panel1
            Fase = 555
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - SetFormCaptionAndPicture"
            Call ErPres()
        End Try
    End Sub

    Private Sub tmi_InstellenMatenKnoppen_Click(sender As System.Object, e As System.EventArgs) Handles tmi_InstellenMatenKnoppen.Click
        Try
            Dim fKnoppen As New frm_Knoppen
            ' The main form's size is saved here and written back after the buttons are rebuilt,
            ' so the form keeps its width and height across that call.
            Dim breedte As Integer = Me.Width
            Dim hoogte As Integer = Me.Height
            Dim boven As Integer = Me.Top + 40
            ' The dialog is placed 40 pixels below and 20 pixels right of the main form unless it
            ' would extend past the bottom of the screen. For example, with Top 900, a dialog
            ' height of 300 and a screen height of 1080, 940 + 300 > 1080, so boven becomes 0. In
            ' that case no position is set and the dialog keeps its own StartPosition.
            If boven + fKnoppen.Height > My.Computer.Screen.Bounds.Height Then
                boven = 0
            End If
            Dim links As Integer = Me.Left + 20
            If boven <> 0 Then
                fKnoppen.StartPosition = FormStartPosition.Manual
                fKnoppen.Top = boven
                fKnoppen.Left = links
            End If
            fKnoppen.ShowDialog()
            fKnoppen.Dispose()
            ' The buttons are rebuilt only after the dialog closes, so they reflect whatever was
            ' chosen in it. RichtHetFormulierIn runs last, after the saved size has been restored.
            InstellenKnoppenHoofdmenu()
            Me.Width = breedte
            Me.Height = hoogte
            RichtHetFormulierIn()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - tmi_InstellenMatenKnoppen_Click"
            Call ErPres()
        End Try
    End Sub

End Class
