Imports SelnoDor.GeneralFunctions
Imports Wgmut.ModWg

Partial Public Class frmWgMut
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the screen into the employer record WG(1..49). WG slots change only where the new
    ''' text differs, and then Changed is set; Changed is never cleared here.
    ''' </summary>
    Public Sub WgUit()
        'op grond van display vullen van de te uitschrijven array
        'alles na 400 blijft onveranderd (begin wachtwoord - einde)

        Try

            Fase = 0 'fase = 1-99
            ErBnaam = "" 'errorbestand = naam module max 6 karakters

            Dim Nieuw(50) As String

            ' Starts from the stored values, so slots the screen never fills (16, 23, 24, 27, 29,
            ' 34, 38, 42, 44-46) keep their old content instead of being blanked by the compare
            ' loop at the end.
            For X As Integer = 1 To 49 'de tekstvelden bewaren van te wijzigen array persoonsgegevens
                Nieuw(X) = WG(X)
            Next

            Nieuw(1) = Trim(txtNaam.Text) 'naam 1-20 (tekst 20)
            Nieuw(2) = Trim(txtStraat.Text) 'naam 21-40 (tekst 20)
            Nieuw(3) = Trim(txtHuisnr.Text) 'naam 41-44 (tekst 4)
            Nieuw(4) = TxtPC.Text 'naam 45-50 (tekst 6 want niet verplicht, ook buitenl)
            Nieuw(5) = Trim(txtPlaats.Text) 'naam 51-80 (tekst 30)
            Nieuw(6) = Trim(txtMelding.Text) 'naam 81-100 (tekst 20)
            Nieuw(7) = Trim(txtContact.Text) 'naam 101-125 tekst 25
            Nieuw(8) = txtTelnr.Text 'naam 126-135 (numer 10)
            Nieuw(9) = txtFaxnr.Text 'naam 136-145 (numeriek 10)
            Nieuw(10) = Trim(txtEmail.Text) 'naam 146-195 (tekst 50)
            Oude = lgs_Iban.Text 'laten staan zodat vb voor blz 3 ook online betalen op grond van Iban/Bban
            ' Pads the IBAN to 34 characters so the BIC always starts at position 35, then pads to
            ' 45. An 18-character IBAN gets 16 spaces before the BIC.
            While Len(Oude) < 34 : Oude = Oude & " " : End While
            Oude = Oude & txtBBic.Text 'bank account number: 35 - 44 (10 tekstkarakters)
            While Len(Oude) < 45 : Oude = Oude & " " : End While
            Nieuw(11) = Oude 'naam 196-245 (tekst 50)
            Nieuw(12) = MebLBnr.Text.Replace(",", ".") 'naam 246-250 (numeriek 5)
            Nieuw(13) = MebUvi.Text 'naam 251-254 (numeriek 4)
            Nieuw(14) = lblSector.Text 'naam 255-265 (numer 10)
            Nieuw(15) = BoolNaarCijfer(chkMinloon.Checked) 'naam 266-270 (numeriek 5)
            ' With no ";" in LogoInfo the layout number is joined straight to it; otherwise a ";"
            ' separates them.
            If LogoInfo.IndexOf(";") = -1 Then
                Nieuw(17) = BtnLayoutNr.Text & LogoInfo 'logo informatie (inc layout nummer) 
            Else
                Nieuw(17) = BtnLayoutNr.Text & ";" & LogoInfo 'logo informatie LOS (inc layout nummer) 
            End If
            Nieuw(18) = GUren.Text 'naam 303-305 (numeriek 3)
            Nieuw(19) = txtMeldNweEmp.Text 'annummering vanaf
            Nieuw(20) = txtKvk.Text 'naam 321-350 (tekst 30)

            Nieuw(21) = CStr(lstLaTv.SelectedIndex) 'naam 351-782 (tekst 432 = 12 x 36 car)
            Nieuw(21) = Nieuw(21) & MebLaTvBegin0.Text & MebLaTvEind0.Text 'naam 351-782 (tekst 432 = 12 x 36 car)
            Nieuw(21) = Nieuw(21) & MebLaTvBegin1.Text & MebLaTvEind1.Text 'naam 351-782 (tekst 432 = 12 x 36 car)
            Nieuw(21) = Nieuw(21) & MebLaTvBegin2.Text & MebLaTvEind2.Text 'naam 351-782 (tekst 432 = 12 x 36 car)
            Nieuw(21) = Nieuw(21) & MebLaTvBegin3.Text & MebLaTvEind3.Text 'naam 351-782 (tekst 432 = 12 x 36 car)
            Nieuw(21) = Nieuw(21) & MebLaTvBegin4.Text & MebLaTvEind4.Text 'naam 351-782 (tekst 432 = 12 x 36 car)
            Nieuw(21) = Nieuw(21) & MebLaTvBegin5.Text & MebLaTvEind5.Text 'naam 351-782 (tekst 432 = 12 x 36 car)
            Nieuw(21) = Nieuw(21) & MebLaTvBegin6.Text & MebLaTvEind6.Text 'naam 351-782 (tekst 432 = 12 x 36 car)
            Nieuw(21) = Nieuw(21) & MebLaTvBegin7.Text & MebLaTvEind7.Text 'naam 351-782 (tekst 432 = 12 x 36 car)
            Nieuw(21) = Nieuw(21) & MebLaTvBegin8.Text & MebLaTvEind8.Text 'naam 351-782 (tekst 432 = 12 x 36 car)
            Nieuw(21) = Nieuw(21) & MebLaTvBegin9.Text & MebLaTvEind9.Text 'naam 351-782 (tekst 432 = 12 x 36 car)
            Nieuw(21) = Nieuw(21) & MebLaTvBegin10.Text & MebLaTvEind10.Text 'naam 351-782 (tekst 432 = 12 x 36 car)
            Nieuw(21) = Nieuw(21) & MebLaTvBegin11.Text & MebLaTvEind11.Text 'naam 351-782 (tekst 432 = 12 x 36 car)
            Nieuw(21) = Nieuw(21) & MebLaTvBegin12.Text & MebLaTvEind12.Text 'naam 351-782 (tekst 432 = 12 x 36 car)
            ' Dashes from the masked date fields become slashes across the whole string, including
            ' the list index in front.
            Nieuw(21) = Nieuw(21).Replace("-", "/")

            If SectorID = "035" Or SectorID = "054" Or PFZW Then 'naam 783-822 (tekst 40 = 2 x 20 car) bij ph het aantal max uren!
                Nieuw(22) = GMaxUurlORT.Text 'naam 783-822 (tekst 40 = 2 x 20 car)
            Else
                Nieuw(22) = txtCaoAgra.Text
            End If

            If LstCao.Text <> "" Then Nieuw(25) = LstCao.Text 'naam 944-965 (tekst 22)

            Nieuw(26) = txtBoodsch.Text 'naam 993-1042 (tekst 50)
            Nieuw(28) = (MebPerDat.Text & "/" & AP(33).ToString).Replace("-", "/")
            Nieuw(30) = txtPvfAchmea.Text 'naam 1080-1119 (tekst 40)
            Nieuw(31) = WG(31) 'naam 1120-1129 (tekst 10)
            Nieuw(32) = txtZoeknaam.Text 'naam 1132-1151 (tekst 20)
            Nieuw(33) = txt_RelIntPol.Text 'naam 1142-1161 (tekst 20)
            Nieuw(35) = txtOffNaam.Text 'naam 1202-1241 (tekst 40)
            Nieuw(36) = ConvertToUncPath(txtPdfOpslag.Text) 'naam 1242-1261 (tekst 20)
            ' An empty path is left empty. A filled path is kept only when it starts with a letter
            ' A-Z (a drive) or a backslash (a network path); anything else is cleared.
            If Len(Nieuw(36)) > 0 Then 'alleen bij gevuld geheel herbouwen
                Fout = 1 'BN niet gevonden (0=wel)
                If Asc(Strings.Left(UCase(Nieuw(36)), 1)) >= 65 And Asc(Strings.Left(UCase(Nieuw(36)), 1)) <= 90 Then Fout = 0
                If Strings.Left(Nieuw(36), 1) = "\" Then Fout = 0
                If Fout = 1 Then Nieuw(36) = "" 'herstel
            End If

            ' Same layout as field 11: account in 1-34, BIC from 35, padded to 45, then the GGrek
            ' text padded to 65.
            Dim uitAfwijkend As String = ""  'naam 1366-1415 (4 x 50)
            uitAfwijkend = lgs_Grek.Text
            While Len(uitAfwijkend) < 34 : uitAfwijkend = uitAfwijkend & " " : End While
            uitAfwijkend = uitAfwijkend & txtGBic.Text
            While Len(uitAfwijkend) < 45 : uitAfwijkend = uitAfwijkend & " " : End While
            uitAfwijkend = uitAfwijkend & GGrek.Text
            While Len(uitAfwijkend) < 65 : uitAfwijkend = uitAfwijkend & " " : End While
            Nieuw(37) = uitAfwijkend

            Nieuw(39) = txtWachtwoord.Text.Trim 'naam 1912-1945 (tekst 34)

            '###################################################################################
            '## WIJZIGINGEN  MUT EN  WGOPMA 2017 verwerkt  
            '### wgopma 
            Dim uit40 As String = "" 'naam 1746-1805 numeriek 60 (header)
            uit40 = BoolNaarCijfer(ChkZD.Checked) '1 = uitzendkracht
            uit40 = uit40 & BoolNaarCijfer(chkOntOpSl.Checked) '2 = onbekend op aanvangsbriefje 
            uit40 = uit40 & BoolNaarCijfer(chkBerOpSl.Checked) '3 = bij 400bedragen op aanvangsbriefje 
            uit40 = uit40 & BoolNaarCijfer(chkAfdOpSl.Checked) '4 = afdeling op aanvangsbriefje 
            uit40 = uit40 & BoolNaarCijfer(chkAKopSl.Checked) '5 = Algemene kosten vergoeding op aanvangsbrief
            ' Position 6 holds a letter, U, X, Y or B, not a digit.
            If OptBasUur1.Checked Then uit40 = uit40 & "U" Else If OptBasUur2.Checked Then uit40 = uit40 & "X" Else If OptBasUur3.Checked Then uit40 = uit40 & "Y" Else uit40 = uit40 & "B"
            uit40 = uit40 & BoolNaarCijfer(chkSamVoeg.Checked) '7 = samenvoegen
            uit40 = uit40 & BoolNaarCijfer(chkMaandName.Checked) '8 = Naam der maand ipv nummer
            uit40 = uit40 & BoolNaarCijfer(chkAduur.Checked) '9 = geen tijdsaanduiding af te drukken 
            uit40 = uit40 & BoolNaarCijfer(chkEngels.Checked) '10 = engelse tekst op aanvangsbrief
            If OptPrSl1.Checked Then uit40 = uit40 & "1" Else If OptPrSl2.Checked Then uit40 = uit40 & "2" Else uit40 = uit40 & "0"
            ' Positions 12-15 hold four flags; the demo version always writes "0000".
            If DemoVersie Then
                uit40 = uit40 & "0000"
            Else
                uit40 = uit40 & BoolNaarCijfer(ChkNmLicHoud.Checked) 'nummering licentiehoudend 
                uit40 = uit40 & BoolNaarCijfer(ChkNLHrest.Checked) 'niet licentiehoudend rest nrs 
                uit40 = uit40 & BoolNaarCijfer(ChkNmLogiSal.Checked)  'Nummering SelnoDor
                uit40 = uit40 & BoolNaarCijfer(ChkCheckRest.Checked) 'restanten testen op meldingsnummers
            End If
            ' Position 16 is always "0". Then come 17 grey, 18 personal print, 19 (2 when
            ' unchecked, 1 when checked) and 20-21 the group code, 21 characters in all.
            uit40 = uit40 & "0"
            uit40 = uit40 & BoolNaarCijfer(ChkGrijs.Checked)
            uit40 = uit40 & BoolNaarCijfer(ChkPrPtf.Checked) 'Persoonlijke afdruk ipv PDF bestand 
            If ChkLaPrEmps.Checked = False Then uit40 = uit40 & "2" Else uit40 = uit40 & "1"
            'indien PDF afdrukken Groepscode meenemen
            Dim VGC As String = GGroepscode.Text.Trim
            ' The group code is always two characters: "" or anything longer becomes "00", and "7"
            ' becomes "07".
            If VGC.Length = 0 Then VGC = "00"
            If VGC.Length = 1 Then VGC = "0" & VGC
            If VGC.Length <> 2 Then VGC = "00"
            uit40 = uit40 & VGC
            'overige posities blijven zoals ze zijn
            uit40 = uit40 & WG(40).Substring(21)
            ' These positions lie beyond the 21 rebuilt characters, so they overwrite flags in the
            ' carried-over tail.
            uit40 = VervangDeelString(uit40, 35, "0")
            uit40 = VervangDeelString(uit40, 36, BoolNaarCijfer(chk_VerhogenUren.Checked)) 'VerhogenUren
            uit40 = VervangDeelString(uit40, 39, BoolNaarCijfer(chkOfficieelNetto.Checked)) 'afdruk nettobedrag op aanvangsbrief
            uit40 = VervangDeelString(uit40, 40, BoolNaarCijfer(ChkWwVragen.Checked)) ' vraag of WW-uitk verschuldigd?
            uit40 = VervangDeelString(uit40, 41, BoolNaarCijfer(chkGeenBSN.Checked))
            uit40 = VervangDeelString(uit40, 44, BoolNaarCijfer(chkUrenSlip.Checked))
            Oude = GStartPeriodeLA.Text
            ' The start period is cut to two characters and one digit is left-padded, so "3"
            ' becomes "03".
            If Oude.Length > 2 Then Oude = Oude.Substring(0, 2)
            If Oude.Length = 1 Then Oude = "0" & Oude
            uit40 = VervangDeelString(uit40, 48, Oude)
            '###################################################################################
            Nieuw(40) = uit40 'naam 1746-1805 numeriek 60 (header)
            Nieuw(41) = GZD.Text
            ' Field 41 is six characters: three from GZD (any other length falls back to "103")
            ' followed by three from GZP.
            If Len(Nieuw(41)) <> 3 Then Nieuw(41) = "103"
            Oude = GZP.Text
            ' GZP is left-padded with zeros, so "5" becomes "005". More than three characters
            ' falls back to "100".
            While Len(Oude) < 3 : Oude = "0" & Oude : End While
            If Len(Oude) > 3 Then Oude = "100"
            Nieuw(41) = Nieuw(41) & Oude
            'LA in dienst en verjaardag verwerken
            If ChkPelsalixVerjaar.Checked = False Then Nieuw(43) = "0" Else Nieuw(43) = "1"
            If ChkPelsalixInDienst.Checked = False Then Nieuw(43) = Nieuw(43) & "0" Else Nieuw(43) = Nieuw(43) & "1"
            Nieuw(43) = Nieuw(43) & "0"
            If OptSystDag1.Checked Then Oude = "1" Else If OptSystDag2.Checked Then Oude = "2" Else If OptSystDag3.Checked Then Oude = "3" Else Oude = "0"
            Nieuw(43) = Nieuw(43) & Oude
            If ChkMeldKopie.Checked = False Then Nieuw(43) = Nieuw(43) & "0" Else Nieuw(43) = Nieuw(43) & "1"
            If chkPerDat.Checked = False Then Nieuw(43) = Nieuw(43) & "0" Else Nieuw(43) = Nieuw(43) & "1"
            If OptSystUur1.Checked Then Oude = "1" Else If OptSystUur2.Checked Then Oude = "2" Else If OptSystUur3.Checked Then Oude = "3" Else Oude = "0"
            Nieuw(43) = Nieuw(43) & Oude
            If chkLHmagMin.Checked = False Then Nieuw(43) = Nieuw(43) & "0" Else Nieuw(43) = Nieuw(43) & "1"
            ' Keeps position 9 of the old WG(43). The appended zeros make Mid return "0" when the
            ' old value is shorter than 9.
            Nieuw(43) = Nieuw(43) & Mid(WG(43) & "000000000", 9, 1)
            If ChkSchijn.Checked = False Then Nieuw(43) = Nieuw(43) & "0" Else Nieuw(43) = Nieuw(43) & "1"
            If ChkPelsalixVerjaarMin.Checked = True Then Nieuw(43) = Nieuw(43) & "1" Else Nieuw(43) = Nieuw(43) & "0"
            If ChkPelsalixIndienstMin.Checked = True Then Nieuw(43) = Nieuw(43) & "1" Else Nieuw(43) = Nieuw(43) & "0"
            Nieuw(43) = Nieuw(43) & "0"
            If ChkPelsalixVerjaarPlus.Checked Then Nieuw(43) = Nieuw(43) & "1" Else Nieuw(43) = Nieuw(43) & "0"
            If ChkPelsalixIndienstPlus.Checked Then Nieuw(43) = Nieuw(43) & "1" Else Nieuw(43) = Nieuw(43) & "0"
            Nieuw(43) = Nieuw(43) & "0"
            If ChkOntslagen.Checked Then Nieuw(43) = Nieuw(43) & "1" Else Nieuw(43) = Nieuw(43) & "0"
            ' WG(43) ends up 20 characters long, with fixed "0" at positions 3, 13 and 16 and at
            ' 18-20.
            Nieuw(43) = Nieuw(43) & "000"
            'geheugen - vervolg
            Fase = 432
            Nieuw(47) = TxtBGCOmschr.Text
            Nieuw(48) = TxtBetaalNaam.Text
            'nog een reserve
            Nieuw(49) = ""
            ' Slot 49 is left out of the compare and is copied on its own below.
            Fase = 96
            For X As Integer = 1 To 48
                If Nieuw(X) <> WG(X) Then WG(X) = Nieuw(X) : Changed = True
            Next

            'deze array wordt direkt ingevuld bij wijziging daarom hier alleen opslaan
            WG(49) = Nieuw(49)

            'alleen schrijven per bestand
            BHP(2) = txtBestand.Text
            BHP(3) = GGrtPos.Text
            If OptBRtekst0.Checked Then BHP(6) = "0"
            If OptBRtekst1.Checked Then BHP(6) = "1"
            If OptBRtekst2.Checked Then BHP(6) = "2"
            If OptAfd0.Checked Then BHP(7) = "0"
            If OptAfd1.Checked Then BHP(7) = "1"

            ' Checks slots 52, 82, ... 322 (ten slots, 30 apart); any starting with "WNS" is
            ' replaced by "P".
            For X As Integer = 50 To 320 Step 30
                If Strings.Left(WG(X + 2), 3) = "WNS" Then WG(X + 2) = "P" 'voor aangepast percentages WNS
            Next
            ' Does the same for slots 652 ... 922, which get "Ov" instead.
            For X As Integer = 650 To 920 Step 30
                If Strings.Left(WG(X + 2), 3) = "WNS" Then WG(X + 2) = "Ov" 'overschreven waarde ZONDER %
            Next
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - Sub WgUit"
            ErPres()
        End Try
    End Sub

    Private Sub cmdLOstart_Click(sender As Object, e As EventArgs)
        Try
            Fase = 0 'fase = 1-99
            ' ErBnaam holds the program name, so a failed start is reported under it. The login
            ' name is passed as the argument.
            ErBnaam = "layout.exe" 'errorbestand = naam module max 8 karakters
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - CmdLOstart_click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdExport_Click(sender As Object, e As EventArgs) Handles CmdExport.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Fills BHP the same way WgUit does, so the export sees the current screen even when
            ' the record has not been saved.
            BHP(1) = LstBP.Text
            'alleen schrijven per bestand
            BHP(2) = txtBestand.Text
            BHP(3) = GGrtPos.Text
            If OptBRtekst0.Checked Then BHP(6) = "0"
            If OptBRtekst1.Checked Then BHP(6) = "1"
            If OptBRtekst2.Checked Then BHP(6) = "2"
            If OptAfd0.Checked Then BHP(7) = "0"
            If OptAfd1.Checked Then BHP(7) = "1"
            'alleen versturen als er exportgegevens zijn ingevuld
            If BHP(1) = "Geen" Then
                MessKop = "Export"
                MessBody = "Kies eerst een boekhoudpakket"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            frmExport.ShowDialog() 'ET geactiveerd midden 2013


        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - CmdExport_click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdZA_Click(sender As Object, e As EventArgs) Handles cmdZA.Click
        Try
            Fase = 0
            ErBnaam = ""

            'filenaam goed zetten voor men exact-online al dan niet heeft
            CD1.FileName = "journaal" & WgNr

            'onderstaand werkt niet  bij Seven - laptop ?
            Oude = UCase(Strings.Left(Pad, 1)) 'geen \\N maar D:
            ' The starting folder is set only when Pad begins with a drive letter; a network path
            ' leaves the dialog default. An empty Pad makes Asc throw, and the Catch ends the
            ' click before the dialog opens.
            If Asc(Oude) >= 65 And Asc(Oude) <= 90 Then CD1.InitialDirectory = Strings.Left(Pad, 2) & "\"
            ' Exact Online offers XML files only; every other package gets the broad filter list.
            If UCase(BHpakketten(LstBP.SelectedIndex)) = "EXACT-ONLINE" Then
                CD1.Filter = ("XML Files (*.xml)|*.xml")
            Else
                CD1.Filter = "All Files (*.*)|*.*|Text Files(*.txt)|*.txt|Batch Files (*.bat)|*.bat|XML Files (*.xml)|*.xml"
            End If
            CD1.FilterIndex = 1
            If CD1.ShowDialog() = DialogResult.OK Then txtBestand.Text = CD1.FileName
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - CmdZA_click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdZA2_Click(sender As Object, e As EventArgs) Handles cmdZA2.Click
        'selectie Pdf opslaglocatie

        Try
            Fase = 0
            ErBnaam = ""

            statusPDF = True
            DoelPad = txtPdfOpslag.Text

            If Trim(DoelPad) = "" Then DoelPad = Strings.Left(Pad, 2) & "\"
            FolderBrowserDialog1.SelectedPath = DoelPad

            FolderBrowserDialog1.ShowDialog()
            ' On cancel the dialog keeps the path it was given, so the current folder stays.
            DoelPad = FolderBrowserDialog1.SelectedPath 'geen sel. = niet meer openen

            ' The folder always ends in a backslash, so C:\Pdf becomes C:\Pdf\.
            If Strings.Right(DoelPad, 1) <> "\" Then DoelPad = DoelPad & "\"
            txtPdfOpslag.Text = DoelPad
            'save
            WG(36) = DoelPad
            SStab1.TabIndex = 3
            SStabExport.TabIndex = 2

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - CmdZA2_click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdZoek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdZoek.Click
        'Op basis van de zoektekst de lijst met CAO's vullen
        Try
            Fase = 0
            ErBnaam = ""

            ' Room for 2000 hits in slots 1-2000. A 2001st hit throws, and the Catch ends the
            ' search with the list still empty.
            Dim Treffers(2000) As String
            Dim I, Aantal As Integer, ZoekTekst As String
            LstCao.Items.Clear()
            ZoekTekst = TxtCaoZoek.Text
            ' An empty search text lists every agreement.
            If ZoekTekst = "" Then
                For I = 1 To CaoLaatste : LstCao.Items.Add(Cao(I)) : Next
                Exit Sub
            End If
            Aantal = 0
            For I = 1 To CaoLaatste
                ' The match is case-insensitive because both sides are upper-cased.
                If InStr(UCase(Cao(I)), UCase(ZoekTekst)) > 0 Then Aantal = Aantal + 1 : Treffers(Aantal) = Cao(I)
            Next
            ' With no hits, the list shows one message line as an item.
            If Aantal = 0 Then LstCao.Items.Add("Er zijn geen resultaten gevonden. Probeer een ander (deel)woord.") : Exit Sub
            For I = 1 To Aantal : LstCao.Items.Add(Treffers(I)) : Next

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - CmdZoek_click"
            ErPres()
        End Try
    End Sub

End Class
