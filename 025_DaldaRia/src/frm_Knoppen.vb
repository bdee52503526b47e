' Lets the user set the size and colours of the main-menu buttons, which are stored together as
' one tagged string in instellingen.KnoppenHoofdmenu, such as "H100/B100/BER255/.../KNO42495/".
' Load copies that string into strKnopGeg and keeps a snapshot for Cancel, and Vulscherm then
' parses it into the form fields and shows it on the controls. Colour buttons change single fields
' through KiesKleur. Template buttons replace strKnopGeg as a whole and parse it again with
' Vulscherm. Nothing is saved until cmd_Einde checks the size, rebuilds the string from the fields
' in the same tag order, writes it and closes the form. btn_Cancel writes the snapshot back
' instead.
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Public Class frm_Knoppen
    ''' <summary>
    ''' Hands the result from KiesKleur to the click handler that called it: a decimal OLE colour
    ''' string, or "" when no colour was taken.
    ''' </summary>
    Dim GekozenKleur As String
    ''' <summary>
    ''' Working copy of the tagged settings string. Load and every template button set it, and
    ''' Vulscherm reads it back into the fields below.
    ''' </summary>
    Dim strKnopGeg As String
    ''' <summary>
    ''' Height and width are kept as the text that was parsed or typed, not as numbers, and
    ''' cmd_Einde writes them back unchanged.
    ''' </summary>
    Dim knopHoogte As String
    Dim knopBreedte As String
    ''' <summary>
    ''' Each kleur field holds a decimal OLE colour for one tag (BER, PRI, EUR, and so on).
    ''' cmd_Einde joins them back in that order.
    ''' </summary>
    Dim kleurBereken As String
    Dim kleurPrintenSlips As String
    Dim kleurBetalen As String
    Dim kleurWkr As String
    Dim kleurJournaal As String
    Dim kleurLA As String
    Dim kleurWg As String
    Dim kleurEmp As String
    Dim kleurLooncode As String
    Dim kleurVerwijderen As String
    Dim kleurHelp As String
    Dim kleurEinde As String
    ''' <summary>
    ''' Colour for the KNO tag. The value "123456" means the colour button is hidden and rad_1 is
    ''' selected; see KiesAchtergrond.
    ''' </summary>
    Dim kleurKnoppen As String
    ''' <summary>
    ''' Value of instellingen.KnoppenHoofdmenu when the form loaded, kept so btn_Cancel can write it
    ''' back.
    ''' </summary>
    Dim Oorspronkelijk As String
    ''' <summary>
    ''' Load sets KeyPreview, so this handler sees F1 and F2 before the focused control does.
    ''' </summary>
    Private Sub frm_Knoppen_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            GeneralFunctions.Fase = 858
            GeneralFunctions.ErBnaam = ""
            ' F1 and F2 both open the same help page. Setting Handled keeps the key from being
            ' processed any further.
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/knoppen-hoofdmenu")
                e.Handled = True
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "LogiSalStart - FrmKnoppen - FormKeydown"
            GeneralFunctions.ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Fills the caption and the explanation label, then loads and shows the stored settings.
    ''' Oorspronkelijk must be captured before anything can change strKnopGeg.
    ''' </summary>
    Private Sub frm_01Knoppen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Me.Text = "Aanpassen knoppen hoofdmenu " & ditJaar.ToString
            Me.KeyPreview = True
            ' The size shown in the label is read from the live btnBereken on the main-menu form,
            ' not from the stored string.
            Dim strHooogte As String = frm_HoofdMenu.btnBereken.Height.ToString
            Dim strBreedte As String = frm_HoofdMenu.btnBereken.Width.ToString
            Dim strZin As String = "U kunt de maten en de kleuren van de knoppen in het hoofdmenu aanpassen. "
            strZin &= "Er zijn een aantal sjablonen waaruit u kunt kiezen." & System.Environment.NewLine
            strZin &= "Onderaan kunt u ook de printscherm-knoppen qua kleur instellen." & System.Environment.NewLine
            strZin &= "De huidige maat is " & strBreedte & "x" & strHooogte & System.Environment.NewLine
            strZin &= "Klik op een knop om de kleur aan te passen. " & System.Environment.NewLine & System.Environment.NewLine
            Me.lbl_FormTitle.Text = strZin
            SetToolTips()
            ' strKnopGeg must hold the stored string before Vulscherm runs, because Vulscherm only
            ' reads that field.
            strKnopGeg = instellingen.KnoppenHoofdmenu
            Oorspronkelijk = strKnopGeg
            Vulscherm()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - Load" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Parses strKnopGeg into the size and colour fields and shows them on the controls. Every tag
    ''' must be present and each value must end with "/". If a "/" is missing, the computed length
    ''' goes negative and Substring throws, and the exception goes to ErPres. Fase is stepped before
    ''' each field, so the step reached is what it holds when that happens.
    ''' </summary>
    Sub Vulscherm()
        Try
            Fase = 10
            Dim start As Integer = 1
            ' InStr is 1-based and Substring is 0-based. For "H100/..." the "/" is at InStr
            ' position 5, so Substring(1, 5-1-1) gives "100".
            Dim eind As Integer = InStr(start + 1, strKnopGeg, "/")
            knopHoogte = strKnopGeg.Substring(start, eind - start - 1)
            Me.lgs_Hoogte.Text = knopHoogte
            Fase = 20
            ' InStr finds the first "/B", which is the width tag only because it comes before
            ' "/BER" in the string. Any rebuilt string must keep that order. For "H100/B100/",
            ' start = 5+1 = 6 and the next "/" is at InStr position 10, so Substring(6, 3) gives
            ' "100".
            start = InStr(strKnopGeg, "/B") + 1
            eind = InStr(start + 1, strKnopGeg, "/")
            knopBreedte = strKnopGeg.Substring(start, eind - start - 1)
            Me.lgs_Breedte.Text = knopBreedte
            Fase = 30
            ' InStr gives the 1-based position p of the "/". As a 0-based index, the three tag
            ' letters are at p to p+2, so the value starts at p+3. For "/BER" at position 10, the
            ' value starts at index 13.
            start = InStr(strKnopGeg, "/BER") + 3
            eind = InStr(start + 1, strKnopGeg, "/")
            kleurBereken = strKnopGeg.Substring(start, eind - start - 1)
            ' FromOle reads the integer as an OLE colour, the same form that ColorTranslator.ToOle
            ' gives in KiesKleur. Colours picked in the dialog therefore round-trip through the
            ' string.
            btn_KleurBereken.BackColor = ColorTranslator.FromOle(ConvertToInt32(kleurBereken))
            Fase = 40
            start = InStr(strKnopGeg, "/PRI") + 3
            eind = InStr(start + 1, strKnopGeg, "/")
            kleurPrintenSlips = strKnopGeg.Substring(start, eind - start - 1)
            btn_KleurPrintenSlips.BackColor = ColorTranslator.FromOle(ConvertToInt32(kleurPrintenSlips))
            Fase = 50
            start = InStr(strKnopGeg, "/EUR") + 3
            eind = InStr(start + 1, strKnopGeg, "/")
            kleurBetalen = strKnopGeg.Substring(start, eind - start - 1)
            btn_KleurBetalen.BackColor = ColorTranslator.FromOle(ConvertToInt32(kleurBetalen))
            Fase = 60
            start = InStr(strKnopGeg, "/WKR") + 3
            eind = InStr(start + 1, strKnopGeg, "/")
            kleurWkr = strKnopGeg.Substring(start, eind - start - 1)
            btn_KleurWkr.BackColor = ColorTranslator.FromOle(ConvertToInt32(kleurWkr))
            Fase = 70
            start = InStr(strKnopGeg, "/LOA") + 3
            eind = InStr(start + 1, strKnopGeg, "/")
            kleurLA = strKnopGeg.Substring(start, eind - start - 1)
            btn_KleurLA.BackColor = ColorTranslator.FromOle(ConvertToInt32(kleurLA))
            Fase = 80
            start = InStr(strKnopGeg, "/JOU") + 3
            eind = InStr(start + 1, strKnopGeg, "/")
            kleurJournaal = strKnopGeg.Substring(start, eind - start - 1)
            btn_KleurJournaal.BackColor = ColorTranslator.FromOle(ConvertToInt32(kleurJournaal))
            Fase = 90
            start = InStr(strKnopGeg, "/WGE") + 3
            eind = InStr(start + 1, strKnopGeg, "/")
            kleurWg = strKnopGeg.Substring(start, eind - start - 1)
            btn_KleurWg.BackColor = ColorTranslator.FromOle(ConvertToInt32(kleurWg))
            Fase = 100
            start = InStr(strKnopGeg, "/EMP") + 3
            eind = InStr(start + 1, strKnopGeg, "/")
            kleurEmp = strKnopGeg.Substring(start, eind - start - 1)
            btn_KleurEmp.BackColor = ColorTranslator.FromOle(ConvertToInt32(kleurEmp))
            Fase = 110
            start = InStr(strKnopGeg, "/LCO") + 3
            eind = InStr(start + 1, strKnopGeg, "/")
            kleurLooncode = strKnopGeg.Substring(start, eind - start - 1)
            btn_KleurLooncode.BackColor = ColorTranslator.FromOle(ConvertToInt32(kleurLooncode))
            Fase = 120
            start = InStr(strKnopGeg, "/DEL") + 3
            eind = InStr(start + 1, strKnopGeg, "/")
            kleurVerwijderen = strKnopGeg.Substring(start, eind - start - 1)
            btn_KleurVerwijder.BackColor = ColorTranslator.FromOle(ConvertToInt32(kleurVerwijderen))
            Fase = 130
            start = InStr(strKnopGeg, "/HLP") + 3
            eind = InStr(start + 1, strKnopGeg, "/")
            kleurHelp = strKnopGeg.Substring(start, eind - start - 1)
            btn_KleurHelp.BackColor = ColorTranslator.FromOle(ConvertToInt32(kleurHelp))
            Fase = 140
            start = InStr(strKnopGeg, "/END") + 3
            eind = InStr(start + 1, strKnopGeg, "/")
            kleurEinde = strKnopGeg.Substring(start, eind - start - 1)
            btn_KleurEinde.BackColor = ColorTranslator.FromOle(ConvertToInt32(kleurEinde))
            Fase = 160
            start = InStr(strKnopGeg, "/KNO") + 3
            eind = InStr(start + 1, strKnopGeg, "/")
            kleurKnoppen = strKnopGeg.Substring(start, eind - start - 1)
            ' Setting rad_1 or rad_2 here raises CheckedChanged, so KiesAchtergrond also runs. For
            ' "123456" it sets kleurKnoppen to the same value again.
            If kleurKnoppen = "123456" Then
                rad_1.Checked = True
                btn_KleurKnoppen.Visible = False
                btn_KleurKnoppen.BackColor = ColorTranslator.FromOle(ConvertToInt32(kleurKnoppen))
            Else
                rad_2.Checked = True
                btn_KleurKnoppen.BackColor = ColorTranslator.FromOle(ConvertToInt32(kleurKnoppen))
                btn_KleurKnoppen.Visible = True
            End If

        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - VulScherm" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern in every colour handler: ask for a colour, and on "" keep the old field and
    ''' button colour; otherwise store the OLE string in the field that feeds its tag and recolour
    ''' the button as a preview.
    ''' </summary>
    Private Sub btn_KleurBereken_Click(sender As Object, e As EventArgs) Handles btn_KleurBereken.Click
        Try
            KiesKleur()
            If GekozenKleur = "" Then Exit Sub
            kleurBereken = GekozenKleur
            btn_KleurBereken.BackColor = ColorTranslator.FromOle(ConvertToInt32(GekozenKleur))
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_KleurBereken" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Shows the colour dialog and leaves the choice in GekozenKleur. If the dialog is cancelled or
    ''' white is picked, GekozenKleur is left empty, and the caller keeps its current colour.
    ''' </summary>
    Private Sub KiesKleur()
        Try
            ' Cleared first, so a colour from an earlier call can never be taken for this one.
            GekozenKleur = ""
            If clr_KiesKleur.ShowDialog() = DialogResult.OK Then
                If clr_KiesKleur.Color <> Color.White Then
                    ' Stored as a decimal string, the same form Vulscherm parses and cmd_Einde
                    ' writes out.
                    GekozenKleur = ColorTranslator.ToOle(clr_KiesKleur.Color).ToString()
                End If
            End If
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - KiesKleur" : ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Saves and closes only when both sizes pass the range checks. On failure a message is shown
    ''' and the form stays open.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            ' The fields take the box text before validation, so even after a rejected save,
            ' btn_AlsBereken and btn_blauw reuse the new text.
            knopHoogte = lgs_Hoogte.Text
            knopBreedte = lgs_Breedte.Text
            ' Val gives 0 for text that does not start with a number, so empty or non-numeric
            ' input fails the 50 minimum. The text itself is stored, not the Val result.
            If Val(knopHoogte) < 50 Or Val(knopHoogte) > 500 Then
                MsgBox("Hoogte valt niet binnen de normen.")
                Exit Sub
            End If
            If Val(knopBreedte) < 50 Or Val(knopBreedte) > 300 Then
                MsgBox("Breedte valt niet binnen de normen.")
                Exit Sub
            End If
            ' The tag order must match what Vulscherm searches for, and "/B" has to come before
            ' "/BER". The final "/" ends the KNO value.
            strKnopGeg = "H" & knopHoogte & "/B" & knopBreedte & "/BER" & kleurBereken & "/PRI" & kleurPrintenSlips
            strKnopGeg &= "/EUR" & kleurBetalen & "/WKR" & kleurWkr & "/LOA" & kleurLA & "/JOU" & kleurJournaal
            strKnopGeg &= "/WGE" & kleurWg & "/EMP" & kleurEmp & "/LCO" & kleurLooncode & "/DEL" & kleurVerwijderen
            strKnopGeg &= "/HLP" & kleurHelp & "/END" & kleurEinde & "/KNO" & kleurKnoppen & "/"
            instellingen.KnoppenHoofdmenu = strKnopGeg
            ' When multiUser equals "199959", the same string is also stored on gebruiker, which
            ' WriteFile receives in both the save path and the cancel path.
            If instellingen.multiUser = "199959" Then gebruiker.knoppenHoofdmenu = strKnopGeg
            instellingen.WriteFile(gebruiker)
            Me.Close()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - cmd_Einde Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Code in this form changes instellingen.KnoppenHoofdmenu only in cmd_Einde, so this writes
    ''' back the value read on Load and saves it again.
    ''' </summary>
    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        Try
            instellingen.KnoppenHoofdmenu = Oorspronkelijk
            If instellingen.multiUser = "199959" Then gebruiker.knoppenHoofdmenu = Oorspronkelijk
            instellingen.WriteFile(gebruiker)
            Me.Close()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_cancel Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' kleurPrintenSlips is written under the PRI tag.
    ''' </summary>
    Private Sub btn_KleurPrintenSlips_Click(sender As Object, e As EventArgs) Handles btn_KleurPrintenSlips.Click
        Try
            KiesKleur()
            If GekozenKleur = "" Then Exit Sub
            kleurPrintenSlips = GekozenKleur
            btn_KleurPrintenSlips.BackColor = ColorTranslator.FromOle(ConvertToInt32(GekozenKleur))
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_Kleurprintenslips" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' kleurBetalen is written under the EUR tag.
    ''' </summary>
    Private Sub btn_KleurBetalen_Click(sender As Object, e As EventArgs) Handles btn_KleurBetalen.Click
        Try
            KiesKleur()
            If GekozenKleur = "" Then Exit Sub
            kleurBetalen = GekozenKleur
            btn_KleurBetalen.BackColor = ColorTranslator.FromOle(ConvertToInt32(GekozenKleur))
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_KleurBetalen" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' kleurWkr is written under the WKR tag.
    ''' </summary>
    Private Sub btn_KleurWkr_Click(sender As Object, e As EventArgs) Handles btn_KleurWkr.Click
        Try
            KiesKleur()
            If GekozenKleur = "" Then Exit Sub
            kleurWkr = GekozenKleur
            btn_KleurWkr.BackColor = ColorTranslator.FromOle(ConvertToInt32(GekozenKleur))
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_KleurWkr" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' kleurLA is written under the LOA tag.
    ''' </summary>
    Private Sub btn_KleurLA_Click(sender As Object, e As EventArgs) Handles btn_KleurLA.Click
        Try
            KiesKleur()
            If GekozenKleur = "" Then Exit Sub
            kleurLA = GekozenKleur
            btn_KleurLA.BackColor = ColorTranslator.FromOle(ConvertToInt32(GekozenKleur))
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_KleurLA" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' kleurJournaal is written under the JOU tag.
    ''' </summary>
    Private Sub btn_KleurJournaal_Click(sender As Object, e As EventArgs) Handles btn_KleurJournaal.Click
        Try
            KiesKleur()
            If GekozenKleur = "" Then Exit Sub
            kleurJournaal = GekozenKleur
            btn_KleurJournaal.BackColor = ColorTranslator.FromOle(ConvertToInt32(GekozenKleur))
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_KleurJournaal" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' kleurWg is written under the WGE tag.
    ''' </summary>
    Private Sub btn_KleurWg_Click(sender As Object, e As EventArgs) Handles btn_KleurWg.Click
        Try
            KiesKleur()
            If GekozenKleur = "" Then Exit Sub
            kleurWg = GekozenKleur
            btn_KleurWg.BackColor = ColorTranslator.FromOle(ConvertToInt32(GekozenKleur))
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_KleurWg" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' kleurEmp is written under the EMP tag.
    ''' </summary>
    Private Sub btn_KleurEmp_Click(sender As Object, e As EventArgs) Handles btn_KleurEmp.Click
        Try
            KiesKleur()
            If GekozenKleur = "" Then Exit Sub
            kleurEmp = GekozenKleur
            btn_KleurEmp.BackColor = ColorTranslator.FromOle(ConvertToInt32(GekozenKleur))
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_KleurEmp" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' kleurLooncode is written under the LCO tag.
    ''' </summary>
    Private Sub btn_KleurLooncode_Click(sender As Object, e As EventArgs) Handles btn_KleurLooncode.Click
        Try
            KiesKleur()
            If GekozenKleur = "" Then Exit Sub
            kleurLooncode = GekozenKleur
            btn_KleurLooncode.BackColor = ColorTranslator.FromOle(ConvertToInt32(GekozenKleur))
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_KleurLooncode" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' kleurVerwijderen is written under the DEL tag.
    ''' </summary>
    Private Sub btn_KleurVerwijder_Click(sender As Object, e As EventArgs) Handles btn_KleurVerwijder.Click
        Try
            KiesKleur()
            If GekozenKleur = "" Then Exit Sub
            kleurVerwijderen = GekozenKleur
            btn_KleurVerwijder.BackColor = ColorTranslator.FromOle(ConvertToInt32(GekozenKleur))
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_KleurVerwijder" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' kleurHelp is written under the HLP tag.
    ''' </summary>
    Private Sub btn_KleurHelp_Click(sender As Object, e As EventArgs) Handles btn_KleurHelp.Click
        Try
            KiesKleur()
            If GekozenKleur = "" Then Exit Sub
            kleurHelp = GekozenKleur
            btn_KleurHelp.BackColor = ColorTranslator.FromOle(ConvertToInt32(GekozenKleur))
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_KleurHelp" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' kleurEinde is written under the END tag.
    ''' </summary>
    Private Sub btn_KleurEinde_Click(sender As Object, e As EventArgs) Handles btn_KleurEinde.Click
        Try
            KiesKleur()
            If GekozenKleur = "" Then Exit Sub
            kleurEinde = GekozenKleur
            btn_KleurEinde.BackColor = ColorTranslator.FromOle(ConvertToInt32(GekozenKleur))
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_KleurEinde" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Each template follows this pattern: replace strKnopGeg completely, then let Vulscherm
    ''' refresh the fields and controls. It saves nothing until cmd_Einde. This one also resets the
    ''' size to 100x100.
    ''' </summary>
    Private Sub btn_Default_Click(sender As Object, e As EventArgs) Handles btn_Default.Click
        Try
            strKnopGeg = "H100/B100/BER255/PRI42495/EUR8894686/WKR3329434/LOA15453831/JOU11829830/WGE13382297/EMP2330219/LCO2237106/DEL9470064/HLP9157775/END17919/KNO42495/"
            Vulscherm()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_Default" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Copies the current kleurBereken into every colour tag but KNO. kleurKnoppen passes through
    ''' unchanged, so the rad_1/rad_2 choice stays.
    ''' </summary>
    Private Sub btn_AlsBereken_Click(sender As Object, e As EventArgs) Handles btn_AlsBereken.Click
        Try
            ' The size comes from knopHoogte and knopBreedte, not from the text boxes. Vulscherm
            ' then writes those values back into the boxes, so a size typed in but not yet taken
            ' by cmd_Einde is replaced.
            strKnopGeg = "H" & knopHoogte & "/B" & knopBreedte & "/BER" & kleurBereken & "/PRI" & kleurBereken
            strKnopGeg &= "/EUR" & kleurBereken & "/WKR" & kleurBereken & "/LOA" & kleurBereken & "/JOU" & kleurBereken
            strKnopGeg &= "/WGE" & kleurBereken & "/EMP" & kleurBereken & "/LCO" & kleurBereken & "/DEL" & kleurBereken
            strKnopGeg &= "/HLP" & kleurBereken & "/END" & kleurBereken & "/KNO" & kleurKnoppen & "/"
            Vulscherm()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_AlsBereken" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Like btn_AlsBereken, this keeps the current size fields. It also sets KNO to the same
    ''' colour, which is not "123456", so Vulscherm selects rad_2.
    ''' </summary>
    Private Sub btn_blauw_Click(sender As Object, e As EventArgs) Handles btn_blauw.Click
        Const strKleurblauw As String = "7667712"
        Try
            strKnopGeg = "H" & knopHoogte & "/B" & knopBreedte & "/BER" & strKleurblauw & "/PRI" & strKleurblauw
            strKnopGeg &= "/EUR" & strKleurblauw & "/WKR" & strKleurblauw & "/LOA" & strKleurblauw & "/JOU" & strKleurblauw
            strKnopGeg &= "/WGE" & strKleurblauw & "/EMP" & strKleurblauw & "/LCO" & strKleurblauw & "/DEL" & strKleurblauw
            strKnopGeg &= "/HLP" & strKleurblauw & "/END" & strKleurblauw & "/KNO" & strKleurblauw & "/"
            Vulscherm()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_Blauw" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' The template strings must keep the full tag layout that Vulscherm expects. The tooltip text
    ''' set in SetToolTips describes each template, so the two should change together.
    ''' </summary>
    Private Sub btn_Sjabloon1_Click(sender As Object, e As EventArgs) Handles btn_Sjabloon1.Click
        Try
            strKnopGeg = "H100/B100/BER255/PRI16711680/EUR255/WKR16711680/LOA255/JOU16711680/WGE255/EMP16711680/LCO255/DEL16711680/HLP255/END16711680/KNO7667712/"
            Vulscherm()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_Sjabloon1" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' The only template with unequal sizes: height 180, width 90.
    ''' </summary>
    Private Sub btn_Sjabloon2_Click(sender As Object, e As EventArgs) Handles btn_Sjabloon2.Click
        Try
            strKnopGeg = "H180/B90/BER255/PRI42495/EUR8894686/WKR3329434/LOA15453831/JOU11829830/WGE13382297/EMP2330219/LCO2237106/DEL9470064/HLP9157775/END17919/KNO7667712/"
            Vulscherm()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_Sjabloon2" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Like the other templates, it fixes the size at 100x100.
    ''' </summary>
    Private Sub btn_sjabloon3_Click(sender As Object, e As EventArgs) Handles btn_sjabloon3.Click
        Try
            strKnopGeg = "H100/B100/BER11008/PRI20736/EUR32768/WKR58880/LOA458502/JOU7012202/WGE16744576/EMP16731983/LCO16711680/DEL11141120/HLP7929856/END3932160/KNO11008/"
            Vulscherm()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_Sjabloon3" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Same colours as the default, but with a 150x150 size.
    ''' </summary>
    Private Sub btn_Sjabloon4_Click(sender As Object, e As EventArgs) Handles btn_Sjabloon4.Click
        Try
            strKnopGeg = "H150/B150/BER255/PRI42495/EUR8894686/WKR3329434/LOA15453831/JOU11829830/WGE13382297/EMP2330219/LCO2237106/DEL9470064/HLP9157775/END17919/KNO7667712/"
            Vulscherm()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_Sjabloon4" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' A KNO value other than "123456" leaves rad_2 selected and the colour button visible.
    ''' </summary>
    Private Sub btn_Sjabloon5_Click(sender As Object, e As EventArgs) Handles btn_Sjabloon5.Click

        Try
            strKnopGeg = "H100/B100/BER32768/PRI32768/EUR32768/WKR8421440/LOA8421440/JOU8421440/WGE12615680/EMP12615680/LCO12615680/DEL64/HLP64/END64/KNO7667712/"
            Vulscherm()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_Sjabloon3" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Raises the value only to 50. The upper limits of 500 for height and 300 for width are
    ''' checked only in cmd_Einde. "abc" becomes "50", while "600" stays and is rejected on save.
    ''' </summary>
    Private Sub lgs_Hoogte_LostFocus(sender As Object, e As EventArgs) Handles lgs_Hoogte.LostFocus
        If Val(lgs_Hoogte.Text) < 50 Then lgs_Hoogte.Text = "50"
    End Sub

    Private Sub lgs_Hoogte_TextChanged(sender As Object, e As EventArgs) Handles lgs_Hoogte.TextChanged

    End Sub


    ''' <summary>
    ''' The width gets the same lower clamp as the height.
    ''' </summary>
    Private Sub lgs_Breedte_LostFocus(sender As Object, e As EventArgs) Handles lgs_Breedte.LostFocus
        If Val(lgs_Breedte.Text) < 50 Then lgs_Breedte.Text = "50"
    End Sub

    Private Sub lgs_Breedte_TextChanged(sender As Object, e As EventArgs) Handles lgs_Breedte.TextChanged

    End Sub

    ''' <summary>
    ''' Only reachable while rad_2 is selected, because otherwise KiesAchtergrond hides this button.
    ''' </summary>
    Private Sub btn_KleurKnoppen_Click(sender As Object, e As EventArgs) Handles btn_KleurKnoppen.Click
        Try
            KiesKleur()
            If GekozenKleur = "" Then Exit Sub
            kleurKnoppen = GekozenKleur
            btn_KleurKnoppen.BackColor = ColorTranslator.FromOle(ConvertToInt32(GekozenKleur))
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_KleurKnoppen" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Both radio handlers call KiesAchtergrond, which reads rad_1.Checked itself, so it does not
    ''' matter which of the two events runs.
    ''' </summary>
    Private Sub rad_1_CheckedChanged(sender As Object, e As EventArgs) Handles rad_1.CheckedChanged
        Try
            KiesAchtergrond()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub rad_2_CheckedChanged(sender As Object, e As EventArgs) Handles rad_2.CheckedChanged
        KiesAchtergrond()
    End Sub
    ''' <summary>
    ''' Selecting rad_1 overwrites kleurKnoppen with "123456", and the earlier colour is lost. Going
    ''' back to rad_2 only shows the button again. kleurKnoppen stays "123456" until a colour is
    ''' picked through btn_KleurKnoppen.
    ''' </summary>
    Private Sub KiesAchtergrond()
        Try
            If rad_1.Checked Then
                btn_KleurKnoppen.Visible = False
                kleurKnoppen = "123456"
            Else
                btn_KleurKnoppen.Visible = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets both BER and KNO to the first colour of the series.
    ''' </summary>
    Private Sub btn_sjabloon6_Click(sender As Object, e As EventArgs) Handles btn_sjabloon6.Click
        Try
            strKnopGeg = "H100/B100/BER1381653/PRI2565927/EUR3881787/WKR4868682/LOA5923417/JOU6976617/WGE8292989/EMP9805460/LCO10857636/DEL12238777/HLP13488332/END14474715/KNO1381653/"
            Vulscherm()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_Sjabloon6" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' END and KNO share the last value of the series.
    ''' </summary>
    Private Sub btn_Sjabloon7_Click(sender As Object, e As EventArgs) Handles btn_Sjabloon7.Click
        Try
            strKnopGeg = "H100/B100/BER16761281/PRI16755370/EUR16747146/WKR16739436/LOA16733011/JOU16725815/WGE15990784/EMP14614528/LCO12124160/DEL10420224/HLP8388608/END5832704/KNO5832704/"
            Vulscherm()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_Sjabloon7" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' KNO repeats the BER value.
    ''' </summary>
    Private Sub btn_Sjabloon8_Click(sender As Object, e As EventArgs) Handles btn_Sjabloon8.Click
        Try
            strKnopGeg = "H100/B100/BER79/PRI111/EUR138/WKR170/LOA202/JOU236/WGE1118719/EMP3487231/LCO5460991/DEL7303167/HLP10329599/END12566527/KNO79/"
            Vulscherm()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_Sjabloon8" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' KNO repeats the BER value, as in template 8.
    ''' </summary>
    Private Sub btn_Sjabloon9_Click(sender As Object, e As EventArgs) Handles btn_Sjabloon9.Click
        Try
            strKnopGeg = "H100/B100/BER10425121/PRI13787155/EUR14459658/WKR11909385/LOA14213635/JOU16121182/WGE10740344/EMP15922569/LCO14405920/DEL10980436/HLP9923684/END9073020/KNO10425121/"
            Vulscherm()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_Sjabloon9" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Called once from Load. A new ToolTip is created on each call, and each text describes the
    ''' template string set by the matching button.
    ''' </summary>
    Private Sub SetToolTips()
        Dim ToolTip1 As New System.Windows.Forms.ToolTip
        Try
            Fase = 0 : ErBnaam = ""

            ToolTip1.SetToolTip(btn_Sjabloon9, "Kleuren als die van de zee/oceaan")
            ToolTip1.SetToolTip(btn_blauw, "Alle knoppen donkerblauw")
            ToolTip1.SetToolTip(btn_sjabloon6, "Kleuren in shades of grey")
            ToolTip1.SetToolTip(btn_Sjabloon7, "Kleuren van lichtblauw naar donkerblauw")
            ToolTip1.SetToolTip(btn_Sjabloon8, "Kleuren van donkerrood naar lichtrood")
            ToolTip1.SetToolTip(btn_Sjabloon1, "Rood en blauw om en om")
            ToolTip1.SetToolTip(btn_Sjabloon5, "4 blokken van 4 verschilende kleuren")
            ToolTip1.SetToolTip(btn_sjabloon3, "Van donkergroen naar lichtgroen naar lichtblauw naar donkerblauw")
            ToolTip1.SetToolTip(btn_Sjabloon2, "Kleuren van de regenboog. Maten 180 x 90")
            ToolTip1.SetToolTip(btn_Sjabloon4, "Kleuren van de regenboog. Grotere knopen 150 x 150")
            ToolTip1.SetToolTip(btn_Default, "Kleuren van de regenboog")
            ToolTip1.SetToolTip(btn_AlsBereken, "Alle kleuren van alle knoppen krijgen dezelfde kleur als die van knop 1 Bereken")
            ToolTip1.SetToolTip(btn_Zeegroen, "Alle knoppen dezelfde kleur zeegroen")

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_Datum - SetToolTips" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Every tag, KNO included, gets the same colour, so rad_2 is selected. The size is reset to
    ''' 100x100.
    ''' </summary>
    Private Sub btn_Zeegroen_Click(sender As Object, e As EventArgs) Handles btn_Zeegroen.Click
        Try
            strKnopGeg = "H100/B100/BER8421440/PRI8421440/EUR8421440/WKR8421440/LOA8421440/JOU8421440/WGE8421440/EMP8421440/LCO8421440/DEL8421440/HLP8421440/END8421440/KNO8421440/"
            Vulscherm()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_zeegroen" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' KNO is "123456", so after Vulscherm, rad_1 is selected and the background colour button is
    ''' hidden. The size becomes 120x120.
    ''' </summary>
    Private Sub btn_Website_Click(sender As Object, e As EventArgs) Handles btn_Website.Click
        Try
            strKnopGeg = "H120/B120/BER255/PRI33023/EUR13526784/WKR52736/LOA255/JOU33023/WGE13526784/EMP52736/LCO255/DEL33023/HLP13526784/END52736/KNO123456/"
            Vulscherm()
        Catch ex As Exception
            ErModule = "LogiSalStart - FrmKnoppen - btn_Website" : ErPres()
        End Try
    End Sub
End Class
