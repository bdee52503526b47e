' Partial form code for the employee screen: it sets help tooltips, checks bank fields, builds
' navigation and list text, and handles leave, validate and mouse events on single controls. Each
' method resets Fase and ErBnaam on entry. On any exception it stores its own label in ErModule
' and then calls ErPres, so errors are reported here and not passed to the caller. IbanBicCheck
' returns a Boolean that a caller can use to stop before saving. GetLoonCode reverses the plus-100
' offset that FillLoonCodes puts on the codes it lists.
Imports C1.C1Report
Imports SelnoDor.GeneralFunctions
Imports System.ComponentModel
Imports System.Net.Http
Imports System.Net.Http.Headers
Partial Public Class frm_WerkNemer
    Inherits Form

    ''' <summary>
    ''' Builds one new ToolTip instance and attaches fixed help text to each input, checkbox and
    ''' button. Because the texts are set once, a text that includes data, such as the employer
    ''' value read from WG(25) for cmd_CAO, shows the value at the moment this runs and is not
    ''' refreshed later.
    ''' </summary>
    Private Sub SetToolTips()
        Dim navigationToolTips As New ToolTip
        Try
            Fase = 0 : ErBnaam = ""

            navigationToolTips.SetToolTip(lgs_DatumInDienst, "Vul in de datum waarop de werknemer in deze dienstbetrekking is aangenomen.")
            navigationToolTips.SetToolTip(lgs_HistorischInDienst,
                                          "Hoeft u niet in te vullen. Als u deze wel invult " &
                                          "wordt dit op de slip afgedrukt als datum in dienst.")
            navigationToolTips.SetToolTip(lgs_DatumEindContract, "Datum einde contract")
            navigationToolTips.SetToolTip(txt_GeboorteNaam, "De geboortenaam vult u alleen in als die afwijkt van de gewone naam (bijv. gehuwde vrouw)")
            navigationToolTips.SetToolTip(txt_GeboorteNaamVoorVoegsel, "De geboortenaam vult u alleen in als die afwijkt van de gewone naam (bijv. gehuwde vrouw)")

            navigationToolTips.SetToolTip(txt_Netto1Bic, "formaat BICC: ABNANL2A")
            navigationToolTips.SetToolTip(txt_Netto1Omschrijving, "Zie ook Werkgever tab Diversen. U hoeft dit veld niet in te vullen.")
            navigationToolTips.SetToolTip(txt_Netto1Begunstigde, "Vul begunstigde alleen in als dit afwijkt van de naam van de werknemer.")
            navigationToolTips.SetToolTip(txt_Netto1Woonplaats, "Vul woonplaats alleen in als begunstigde afwijkt van de naam van de werknemer")

            navigationToolTips.SetToolTip(txt_Netto2Bic, "formaat BICC: ABNANL2A")
            navigationToolTips.SetToolTip(txt_Netto2Omschrijving, "Zie ook Werkgever tab Diversen. U hoeft dit veld niet in te vullen.")
            navigationToolTips.SetToolTip(txt_Netto2Begunstigde, "Vul begunstigde alleen in als dit afwijkt van de naam van de werknemer.")
            navigationToolTips.SetToolTip(txt_Netto2Woonplaats, "Vul woonplaats alleen in als begunstigde afwijkt van de naam van de werknemer")

            navigationToolTips.SetToolTip(txt_Netto3Bic, "formaat BICC: ABNANL2A")
            navigationToolTips.SetToolTip(txt_Netto3Omschrijving, "Zie ook Werkgever tab Diversen. U hoeft dit veld niet in te vullen.")
            navigationToolTips.SetToolTip(txt_Netto3Begunstigde, "Vul begunstigde alleen in als dit afwijkt van de naam van de werknemer.")
            navigationToolTips.SetToolTip(txt_Netto3Woonplaats, "Vul woonplaats alleen in als begunstigde afwijkt van de naam van de werknemer")

            navigationToolTips.SetToolTip(txt_ReserveBic, "formaat BICC: ABNANL2A")
            navigationToolTips.SetToolTip(txt_ReserveOmschrijving, "Zie ook Werkgever tab Diversen. U hoeft dit veld niet in te vullen.")
            navigationToolTips.SetToolTip(txt_ReserveBegunstigde, "Vul begunstigde alleen in als dit afwijkt van de naam van de werknemer.")
            navigationToolTips.SetToolTip(txt_ReserveWoonplaats, "Vul woonplaats alleen in als begunstigde afwijkt van de naam van de werknemer")
            navigationToolTips.SetToolTip(txt_LevensloopBic, "formaat BICC: ABNANL2A")
            navigationToolTips.SetToolTip(txt_LevensloopOmschrijving, "Zie ook Werkgever tab Diversen. U hoeft dit veld niet in te vullen.")
            navigationToolTips.SetToolTip(txt_LevensloopBegunstigde, "Vul begunstigde alleen in als dit afwijkt van de naam van de werknemer.")
            navigationToolTips.SetToolTip(txt_LevensloopWoonplaats, "Vul woonplaats alleen in als begunstigde afwijkt van de naam van de werknemer")

            navigationToolTips.SetToolTip(cbo_SchoonmaakOlpCode, "Verbijzondering Inkomstenverhouding")
            ' WG(25) is read now and joined into the text. If it changes later, the tooltip keeps
            ' the old value until SetToolTips runs again.
            navigationToolTips.SetToolTip(cmd_CAO, "Klik hier om de CAO van de werkgever over te nemen: " & WG(25))
            navigationToolTips.SetToolTip(txt_RenlavioRelatienr, "10 cijfers en wordt vooral gebruikt voor Sepa naar TSF ter vervanging van BSN.")
            navigationToolTips.SetToolTip(txt_RenlavioNrSchoonmaak, "10 cijfers en wordt vooral gebruikt voor Sepa naar TSF ter vervanging van BSN.")
            navigationToolTips.SetToolTip(lgs_InkomstenVerhoudingNummer, "Dit hoeft u niet zelf in te vullen maar als u het wel doet dan neemt LogiSal dit over in de loonaangifte.")
            navigationToolTips.SetToolTip(chk_ArtiestBinnenland, "Klik en druk F1 voor help!")
            navigationToolTips.SetToolTip(chk_ArtiestBuitenland, "Klik en druk F1 voor help!")
            navigationToolTips.SetToolTip(chk_SporterBuitenland, "Klik en druk F1 voor help!")
            navigationToolTips.SetToolTip(chk_Nedeco, "Ook wel Expatregeling genoemd. Klik en druk F1 voor help!")
            navigationToolTips.SetToolTip(chkZeevarende, "Tarief Zvw gaat naar NUL.")
            navigationToolTips.SetToolTip(chk_GemoedsBezwaarde, "Deze instelling heeft geen invloed op de berekening. Alleen op de print. Zie F1.")

            navigationToolTips.SetToolTip(cbo_InkomensCode, "Gewone werknemer = 15  DGA = 17")
            navigationToolTips.SetToolTip(lgs_FiscaalContractLoon, "Dit veld hoeft alleen gevuld te worden als het contractloon niet gelijk is aan de eerste looncode of het schaalsalaris")
            navigationToolTips.SetToolTip(ChkInwEu, "Inwoner van een andere lidstaat van de EU, van een EER-land (IJsland, Noorwegen en Liechtenstein, Zwitserland of de BES-Eilanden (Bonaire, Sint Eustatius en Saba)")
            navigationToolTips.SetToolTip(chk_ReserveringVrijval, "Let op! Dit hoor standaard NIET AAN te staan.")

            navigationToolTips.SetToolTip(lst_TabelPeriode, "Voor een uurloner die per week betaald krijgt kiest u WEEK.")
            navigationToolTips.SetToolTip(lgs_SchaalSalarisVoltijd,
                                          "U hoeft dit niet in te vullen. " &
                                          "U kunt ook het salaris toevoegen via Looncodes hiernaast. " &
                                          "Dan vult u niet het voltijdsalaris in maar het loon wat werknemer werkelijk krijgt.")
            navigationToolTips.SetToolTip(lgs_VastJaarLoon, "Als u hier een jaarloon invult dan is dat de basis van de premieberekening. Als u niets invult dan wordt het loon van dat moment genomen.")
            navigationToolTips.SetToolTip(cmd_VastLoon, "Klik hier om het 'vast overeengekomen loon' te berekenen adhv de huidige looncodes.")

            navigationToolTips.SetToolTip(cmd_Bestand, "Openen map met bestand(en) van de werknemer")
            navigationToolTips.SetToolTip(cmd_Terug, "Andere werknemer kiezen")

            navigationToolTips.SetToolTip(cmd_Cumulatieven, "Muteren cumulatieven (bedragen voorafgaand aan eerste boeking).")
            navigationToolTips.SetToolTip(cmd_TweedeContract, "Maak een nieuwe werknemer die een kopie is van deze voor het invoeren van een tweede dienstverband. Of kopieer deze werknemer naar een andere werkgever.")
            navigationToolTips.SetToolTip(cmd_VpmMsvExport, "Exporteren Melding Sociale Verzekering naar VPmeld/Plato van deze werknemer.")
            navigationToolTips.SetToolTip(cmd_VpmExport, "Exporteren huidige werknemer naar VPmeld / Plato (Persoonsbestand).")
            navigationToolTips.SetToolTip(cmd_StamKaart, "Een printout met alle gegevens")
            navigationToolTips.SetToolTip(cmd_Edm, "Eerstedagsmelding in XML")
            navigationToolTips.SetToolTip(cmd_MsvPrint, "Printen Melding Sociale Verzekering of MDV of MSV")

            navigationToolTips.SetToolTip(txtWwPdfSpec, "Salarisspecificaties in PDF kunnen met een wachtwoord beveiligd worden. U moet dit wachtwoord dan aan werknemer doorgeven. ")
            navigationToolTips.SetToolTip(btnLBverklaring, "Print voor u een ingevulde loonbelastingverklaring die de werknemer kan tekenen.")

            navigationToolTips.SetToolTip(chkJaarurennorm, "Als de omvang van de arbeid is vastgesteld als één aantal uren per tijdseenheid " &
                                          "van meer dan een maand doch van ten hoogste een jaar en het recht " &
                                          "op loon van de werknemer gelijkmatig is verspreid over die tijdseenheid.")

            navigationToolTips.SetToolTip(chkWgBetaling, "U betaalt (uitsluitend) ziekengeld door aan deze werknemer via deze inkomstenverhouding (IKV). ")
            navigationToolTips.SetToolTip(chkEmailInUpa, "E-mailadres NIET mee in UPA. ")

            ' chkWgBetaling already got a text a few lines above. SetToolTip on the same control
            ' replaces it, so this later text is the one the user sees.
            navigationToolTips.SetToolTip(chkWgBetaling, "Deze inkomstenverhouding wordt uitsluitend gebruikt voor de betaling vanwege een WW-, " &
                                          "ZW-, WIA-, WAO- of WAZO-uitkering namens UWV of " &
                                          "de uitkering wordt betaald als eigenrisicodrager.")


        Catch ex As Exception
            ' Only the SetToolTip calls can throw here. Any failure is reported under this label,
            ' and the controls that come after the failing call get no tooltip.
            ErModule = "Emp - frm_Werknemer - SetToolTips"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the six bank accounts in a fixed order: Netto1, Netto2, Netto3, Reserve, Levensloop,
    ''' BankSpaar. It stops at the first account whose IBAN is filled while its BIC is blank, and
    ''' returns True only when all six pass. For example, if Netto1 is complete and Netto2 has an
    ''' IBAN but only spaces as BIC, the user gets one message, lands on the Netto2 bank page and
    ''' the method returns False.
    ''' </summary>
    Private Function IbanBicCheck() As Boolean
        Try
            Fase = 0 : ErBnaam = ""
            ' Trim makes a BIC of only spaces count as empty. An empty IBAN never needs a BIC,
            ' whatever the BIC field holds.
            If Not lgs_Netto1RekNr.IsEmpty AndAlso txt_Netto1Bic.Text.Trim = "" Then
                MessageBox.Show("Als het veld IBAN is gevuld mag het veld BIC niet leeg zijn.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The outer tab and then the inner bank tab are selected before Focus. This order
                ' makes the BIC box visible, so the focus lands on a control the user can see.
                tbc_WerkNemer.SelectedTab = tpg_Banken
                tbc_Banken.SelectedTab = tpg_BankenNetto1
                txt_Netto1Bic.Focus() : Return False
            End If
            If Not lgs_Netto2RekNr.IsEmpty AndAlso txt_Netto2Bic.Text.Trim = "" Then
                MessageBox.Show("Als het veld IBAN is gevuld mag het veld BIC niet leeg zijn.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Banken
                tbc_Banken.SelectedTab = tpg_BankenNetto2
                txt_Netto2Bic.Focus() : Return False
            End If
            If Not lgs_Netto3RekNr.IsEmpty AndAlso txt_Netto3Bic.Text.Trim = "" Then
                MessageBox.Show("Als het veld IBAN is gevuld mag het veld BIC niet leeg zijn.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Banken
                tbc_Banken.SelectedTab = tpg_BankenNetto3
                txt_Netto3Bic.Focus() : Return False
            End If
            If Not lgs_ReserveRekNr.IsEmpty AndAlso txt_ReserveBic.Text.Trim = "" Then
                MessageBox.Show("Als het veld IBAN is gevuld mag het veld BIC niet leeg zijn.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Banken
                tbc_Banken.SelectedTab = tpg_BankenReserve
                txt_ReserveBic.Focus() : Return False
            End If
            If Not lgs_LevensloopRekNr.IsEmpty AndAlso txt_LevensloopBic.Text.Trim = "" Then
                MessageBox.Show("Als het veld IBAN is gevuld mag het veld BIC niet leeg zijn.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Banken
                tbc_Banken.SelectedTab = tpg_BankenLevensloop
                txt_LevensloopBic.Focus() : Return False
            End If
            If Not lgs_BankSpaarRekNr.IsEmpty AndAlso txt_BankSpaarBic.Text.Trim = "" Then
                MessageBox.Show("Als het veld IBAN is gevuld mag het veld BIC niet leeg zijn.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbc_WerkNemer.SelectedTab = tpg_Banken
                tbc_Banken.SelectedTab = tpg_BankenBankSpaar
                txt_BankSpaarBic.Focus() : Return False
            End If
            ' All six pairs passed. An exception in the catch below also gives False, so a caller
            ' that checks the result treats an error as a failed check.
            Return True
        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - IbanBicCheck"
            ErPres() : Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds the current employee's position in EmpDex (1 to EmpLaatste) by comparing the first
    ''' four characters of each entry with EmpNr. It then labels the next and previous buttons with
    ''' the neighbouring entries, wrapping around at both ends. If EmpNr is not found, i stays 0 and
    ''' the existing tooltips are left unchanged.
    ''' </summary>
    Private Sub SetNavigatieToolTips()
        Dim i As Integer
        Try
            Fase = 0 : ErBnaam = ""

            ' This is a linear search from 1. Exit For keeps the first match, so when two entries
            ' share the same four-character prefix, the lower index wins.
            For z = 1 To EmpLaatste
                If EmpDex(z).Substring(0, 4) = EmpNr Then
                    i = z : Exit For
                End If
            Next z
            If i = 0 Then Exit Sub
            ' Wrap-around example with EmpLaatste = 5. At i = 1, Next shows EmpDex(2) and Previous
            ' shows EmpDex(5). At i = 5, Next shows EmpDex(1) and Previous shows EmpDex(4). At i =
            ' 3, they show EmpDex(4) and EmpDex(2).
            If i = 1 Then
                ' These calls use the form-level navigationToolTip, not a local instance, so each
                ' call replaces the text from the last call instead of stacking new tooltips.
                navigationToolTip.SetToolTip(Cmd_Volgende, "Naar " & EmpDex(i + 1))
                navigationToolTip.SetToolTip(Cmd_Vorige, "Naar " & EmpDex(EmpLaatste))
            ElseIf i = EmpLaatste Then
                navigationToolTip.SetToolTip(Cmd_Volgende, "Naar " & EmpDex(1))
                navigationToolTip.SetToolTip(Cmd_Vorige, "Naar " & EmpDex(i - 1))
            Else
                navigationToolTip.SetToolTip(Cmd_Volgende, "Naar " & EmpDex(i + 1))
                navigationToolTip.SetToolTip(Cmd_Vorige, "Naar " & EmpDex(i - 1))
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - SetNavigatieToolTips"
            ErPres()
        End Try
    End Sub

    Private Sub txt_PlaatsNaam_Leave(sender As Object, e As EventArgs) Handles txt_PlaatsNaam.Leave
        Try
            Fase = 0 : ErBnaam = ""
            ' Only the first character is upper-cased and the rest is kept as typed. For example,
            ' "den haag" becomes "Den haag", and a leading apostrophe or digit stays as it is. The
            ' length check keeps Substring(1) from running on an empty box.
            If txt_PlaatsNaam.Text.Length > 0 Then txt_PlaatsNaam.Text = txt_PlaatsNaam.Text.Substring(0, 1).ToUpper & txt_PlaatsNaam.Text.Substring(1)
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - txt_PlaatsNaam_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the one-line list text for the current employee: EmpNr, a space, the surname, then ",
    ''' " plus the first name, or the initials if there is no first name, and then the prefix. For
    ''' example, EmpNr "0012", surname "Berg", no first name, initials "J." and prefix "van" give
    ''' "0012 Berg, J. van". On an exception it returns Nothing.
    ''' </summary>
    Private Function CreateEmpDexRegel() As String
        Try
            Dim emDx As String = EmpNr & " " & txt_AchterNaam.Text.Trim
            ' Length is an Integer used as a condition, so any non-zero length counts as True. A
            ' first name that is blank after Trim falls through to the initials.
            If txt_VoorNaam.Text.Trim.Length Then
                emDx &= ", " & txt_VoorNaam.Text.Trim
            Else
                If txt_VoorLetters.Text.Trim.Length Then
                    emDx &= ", " & txt_VoorLetters.Text.Trim
                End If
            End If
            ' The prefix goes at the end, after the given name, and not before the surname. So a
            ' surname "Berg" with prefix "van" is listed under B.
            If txt_VoorVoegsel.Text.Trim.Length Then
                emDx &= " " & txt_VoorVoegsel.Text.Trim
            End If
            Return emDx
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - txt_PlaatsNaam_Leave"
            ErPres() : Return Nothing
        End Try
    End Function

    Private Sub cbo_InkomensCode_Validating(sender As Object, e As CancelEventArgs) Handles cbo_InkomensCode.Validating
        Try
            Fase = 0 : ErBnaam = ""
            ' An empty box is allowed and passes validation. Only typed text that matches no list
            ' entry leaves SelectedItem as Nothing, and that case is rejected.
            If Not cbo_InkomensCode.Text = String.Empty Then
                If cbo_InkomensCode.SelectedItem Is Nothing Then
                    MessageBox.Show("Kies een inkomenscode uit de lijst.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Setting Cancel keeps the focus in the combo box until the user picks an
                    ' entry from the list or clears the text.
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - cbo_InkomensCode_Validating"
            ErPres()
        End Try
    End Sub

    Private Sub cbo_Woonland_Leave(sender As Object, e As EventArgs) Handles cbo_Woonland.Leave
        Try
            Fase = 0 : ErBnaam = ""
            ' The mask check compares the full display text, while the checkbox logic below uses
            ' only the first two characters upper-cased. So text such as "nl - nederland" gets no
            ' postcode mask but still marks the employee as living in NL.
            If cbo_Woonland.Text <> "NL - Nederland" Then
                txt_Postcode.Mask = ""
            Else
                ' Mono clears the text on a Mask set; as on Windows, a postcode that fits stays.
                Dim postcode As String = txt_Postcode.Text
                txt_Postcode.Mask = "#### ??"
                If txt_Postcode.MaskedTextProvider.VerifyString(postcode) Then txt_Postcode.Text = postcode
            End If

            ' Text shorter than two characters cannot hold a country code, so both residence
            ' checkboxes keep whatever state they had.
            If cbo_Woonland.Text.Length < 2 Then Exit Sub

            Dim landcode = cbo_Woonland.Text.Substring(0, 2).ToUpper
            If landcode = "NL" Then
                ChkInwNL.Checked = True
                ChkInwEu.Checked = False
                Exit Sub
            End If

            ' Country codes in this list tick the EU/EEA-resident box, matching the countries
            ' named in the ChkInwEu tooltip. Any other code, including an unknown one, clears both
            ' boxes. For example, "DE - Duitsland" gives NL off and EU on, and "US ..." gives both
            ' off.
            Select Case landcode
                Case "BE", "BG", "CY", "DK", "DE", "EE", "FI", "FR", "GR", "HU", "IE", "IT",
                     "HR", "LV", "LT", "LU", "MT", "AT", "PL", "PT", "RO", "SI", "SK", "ES",
                     "CZ", "GB", "SE", "CH", "BQ", "IS", "LI", "NO"
                    ChkInwNL.Checked = False : ChkInwEu.Checked = True
                Case Else
                    ChkInwNL.Checked = False : ChkInwEu.Checked = False
            End Select

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - cbo_Woonland_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Appends to the combo box and does not clear it, so it expects an empty list. Entry 0 is "000
    ''' Geen looncode", then there are 99 entries from LK with the code shifted up by 100. For
    ''' example, if LK(1, 5) is 5 and LK(2, 5) is "Uurloon", the entry is "105 Uurloon". The LK
    ''' table must have columns 1 to 99 in its second index.
    ''' </summary>
    Private Sub FillLoonCodes(myCombo As ComboBox)
        Try
            Fase = 0 : ErBnaam = ""
            myCombo.Items.Add("000 Geen looncode")
            For z = 1 To 99
                ' The + is evaluated before the &, so the code number is added numerically first
                ' and the sum is then turned into text. That gives "105", not "5100".
                myCombo.Items.Add(ConvertToInt32(LK(1, z)) + 100 & " " & LK(2, z))
            Next z
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - FillLoonCodes"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads a three-character code at zero-based positions 119 to 121 of regel and undoes the
    ''' plus-100 offset used in FillLoonCodes. For example, "105" gives 5. "000", "099" or text that
    ''' is not a number gives 0, and " 42" also gives 0 because after Trim it is only two characters
    ''' long.
    ''' </summary>
    Private Function GetLoonCode(regel As String) As Integer
        Try
            Dim n As Integer
            If regel.Substring(119, 3).Trim.Length = 3 AndAlso Int32.TryParse(regel.Substring(119, 3).Trim, n) AndAlso n >= 100 Then
                Return n - 100
            Else
                Return 0
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - GetLoonCode"
            ' A regel shorter than 122 characters makes Substring throw. That case is reported
            ' through ErPres and gives 0, the same result as "no code".
            ErPres() : Return 0
        End Try
    End Function

    Private Sub dgv_LoonCodes_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgv_LoonCodes.MouseDown
        Try
            Fase = 0 : ErBnaam = ""
            Dim myHitTest As DataGridView.HitTestInfo = dgv_LoonCodes.HitTest(e.X, e.Y)
            ' MouseDown fires before Click, so the menu items are set here before
            ' dgv_LoonCodes_Click shows the menu. The first two items need a row under the
            ' pointer; items 2 and 3 stay enabled anywhere in the grid, including empty space and
            ' column headers.
            If myHitTest.Type = DataGridViewHitTestType.Cell Or myHitTest.Type = DataGridViewHitTestType.RowHeader Then
                cms_SubMenu.Items(0).Enabled = True
                cms_SubMenu.Items(1).Enabled = True
                cms_SubMenu.Items(2).Enabled = True
                cms_SubMenu.Items(3).Enabled = True
            Else
                cms_SubMenu.Items(0).Enabled = False
                cms_SubMenu.Items(1).Enabled = False
                cms_SubMenu.Items(2).Enabled = True
                cms_SubMenu.Items(3).Enabled = True
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - dgv_LoonCodes_MouseDown"
            ErPres()
        End Try
    End Sub

    Private Sub dgv_LoonCodes_Click(sender As Object, e As EventArgs) Handles dgv_LoonCodes.Click
        Try
            ' Every click on the grid opens the menu, a plain left click too. MousePosition is in
            ' screen coordinates, which is what ContextMenuStrip.Show(Point) expects.
            cms_SubMenu.Show(MousePosition)
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - dgv_LoonCodes_Click"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Email_Leave(sender As Object, e As EventArgs) Handles txt_Email.Leave
        Try
            Fase = 0 : ErBnaam = ""
            ' Surrounding spaces are removed from the box itself, so the stored address never
            ' keeps leading or trailing spaces.
            If txt_Email.Text.Trim <> txt_Email.Text Then txt_Email.Text = txt_Email.Text.Trim
            ' An empty address is allowed and is not checked.
            If txt_Email.Text.Trim.Length = 0 Then Exit Sub
            ' When CheckEmail returns False, focus goes back to the e-mail box so the user can
            ' correct it straight away. The leave itself is not cancelled, and the invalid text
            ' stays in the box.
            If CheckEmail(txt_Email.Text.Trim, True) = False Then txt_Email.Focus()

        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - txt_Email_Leave"
            ErPres()
        End Try
    End Sub

End Class
