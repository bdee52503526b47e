' Fills the form's controls from the indexed string slots of GeneralFunctions.WG and
' GeneralFunctions.BHP, cutting many fields apart by fixed character positions, padding short
' values, and using defaults where a slot is too short or out of range. Sector codes in
' GeneralFunctions.SectorID and GeneralFunctions.Oude, plus ten repeated slot groups, set the
' SectorBouw, SectorArchitecten and TochAO flags, which decide which bank controls are visible and
' how lblUvi reads. GeneralFunctions.Oude is read as a sector code before it is reused, first as a
' marker around list selections and then as scratch for single flag characters. Some normalised
' values are written back into WG slots 20, 22, 33 and 40, so later readers of those slots see the
' changed form. Fase is reassigned as steps finish, and any exception ends the fill in the single
' handler at the bottom.
Imports SelnoDor
Partial Public Class frmWgMut
   Inherits Form

   Public Sub WgInvul()
      Try
         ' Fase is reassigned between steps, so its value when an exception reaches the handler
         ' shows which block was running; the numbers are not in ascending order.
         GeneralFunctions.Fase = 0
         Dim TmpTjr As String
         GeneralFunctions.ErBnaam = ""
         Dim Gz As Integer = 0
         Dim Hz As Integer = 0
         GeneralFunctions.Fase = 2
         lblNr.Text = GeneralFunctions.WgNr

         txtNaam.Text = GeneralFunctions.WG(1)
         txtStraat.Text = GeneralFunctions.WG(2)
         txtHuisnr.Text = GeneralFunctions.WG(3)

         ' The trimmed postcode is kept separately because the regex below and the masked box both
         ' need it without surrounding spaces.
         Dim TempWg As String = GeneralFunctions.WG(4).Trim

         ' Four digits with a non-zero first digit, optional whitespace, then two letters,
         ' anchored at both ends: "1234 AB" and "1234ab" match, "0123 AB" does not.
         Dim xReg As String = "^[1-9]{1}[0-9]{3}\s?[a-zA-Z]{2}$"

         If System.Text.RegularExpressions.Regex.IsMatch(TempWg, xReg) Then
            lbl_PC.Text = "Postcode NL"
            ' The mask is chosen before the text is assigned, so the value is entered under the
            ' matching mask; otherwise the mask is cleared and any format is accepted.
            TxtPC.Mask = "#### ??"
         Else
            lbl_PC.Text = "Postcode"
            TxtPC.Mask = ""
         End If

         TxtPC.Text = TempWg
         txtPlaats.Text = GeneralFunctions.WG(5)
         txtMelding.Text = GeneralFunctions.WG(6)
         txtContact.Text = GeneralFunctions.WG(7)
         txtTelnr.Text = GeneralFunctions.WG(8)
         txtFaxnr.Text = GeneralFunctions.WG(9)
         txtEmail.Text = Trim(GeneralFunctions.WG(10))
         ' Slot 11 holds two values at fixed ends: its first 34 characters fill the IBAN box and
         ' its last 11 the BIC box, each trimmed.
         lgs_Iban.Text = Trim(Microsoft.VisualBasic.Left(GeneralFunctions.WG(11), 34))
         txtBBic.Text = Trim(Microsoft.VisualBasic.Right(GeneralFunctions.WG(11), 11))
         MebLBnr.Text = GeneralFunctions.WG(12)
         MebUvi.Text = GeneralFunctions.WG(13)

         chkMinloon.Checked = CijferNaarBool(GeneralFunctions.WG(15))
         ' The first three characters of slot 17 are the layout number; a slot shorter than three
         ' characters throws and ends the fill in the handler below.
         BtnLayoutNr.Text = GeneralFunctions.WG(17).Substring(0, 3)
         GeneralFunctions.Fase = 5
         ' Without a semicolon, everything after the first 3 characters is the logo text ("123abc"
         ' gives "abc"); with one, the first 4 characters are skipped ("123;abc" gives "abc").
         If GeneralFunctions.WG(17).IndexOf(";") = -1 Then
            LogoInfo = Microsoft.VisualBasic.Right(GeneralFunctions.WG(17), Len(GeneralFunctions.WG(17)) - 3)
         Else
            LogoInfo = GeneralFunctions.WG(17).Substring(4)
         End If
         GeneralFunctions.Fase = 6
         txtWachtwoord.Text = GeneralFunctions.WG(39).Trim
         GeneralFunctions.Fase = 7
         GUren.Text = GeneralFunctions.WG(18)
         ' Values of five characters or fewer are treated as empty and shown blank.
         If Len(GeneralFunctions.WG(19)) > 5 Then
            txtMeldNweEmp.Text = GeneralFunctions.WG(19)
         Else
            txtMeldNweEmp.Text = ""
         End If
         GeneralFunctions.Fase = 8
         ' Numeric values from 1 to 10 are cleared in the slot itself before display, so "7" shows
         ' blank while "12345678" is kept.
         If Val(GeneralFunctions.WG(20)) > 0 And Val(GeneralFunctions.WG(20)) < 11 Then GeneralFunctions.WG(20) = ""
         txtKvk.Text = GeneralFunctions.WG(20)
         GeneralFunctions.Fase = 15
         lblSector.Text = GeneralFunctions.WG(14)
         GeneralFunctions.Fase = 16

         Dim pens As Integer = 0


         ' InStr is 1-based: for "ABCD-x" the dash is at 5, so the 4 characters before it are
         ' shown; a missing dash (0) or one in the first three positions gives a blank label.
         pens = InStr(GeneralFunctions.WG(52), "-")
         If pens > 3 Then
            lblPensUitv.Text = GeneralFunctions.WG(52).Substring(0, pens - 1)
         Else
            lblPensUitv.Text = ""
         End If

         GeneralFunctions.Fase = 17
         If GeneralFunctions.SectorID = "001" Then

            ' For sector 001 the value is padded with leading zeros to four characters and stored
            ' back, so "7" becomes "0007" and blank becomes "0000".
            If GeneralFunctions.WG(22).Trim = "" Then GeneralFunctions.WG(22) = "0000"
            While GeneralFunctions.WG(22).Length < 4
               GeneralFunctions.WG(22) = "0" + GeneralFunctions.WG(22)
            End While
            txtCaoAgra.Text = GeneralFunctions.WG(22)
         ElseIf GeneralFunctions.SectorID = "035" Or GeneralFunctions.SectorID = "054" Or PFZW Then
            ' For the other listed sectors the numeric value is passed as a number; Val returns 0
            ' for non-numeric text.
            GMaxUurlORT.AddValue(Val(GeneralFunctions.WG(22)))
         End If

         GeneralFunctions.Fase = 19
         ' Oude is read here as a sector code; this must happen before it is overwritten with
         ' "vanstart" further down.
         If GeneralFunctions.Oude = "003" Or GeneralFunctions.Oude = "056" Or GeneralFunctions.Oude = "057" Or GeneralFunctions.Oude = "058" Or GeneralFunctions.Oude = "059" Or GeneralFunctions.Oude = "060" Or GeneralFunctions.Oude = "006" Then
            SectorBouw = True
         Else
            SectorBouw = False
            ' Outside the listed codes, a slot 25 that begins with "10 -" or "51 -" also counts as
            ' the Bouw sector.
            If Microsoft.VisualBasic.Left(GeneralFunctions.WG(25), 4) = "10 -" Or Microsoft.VisualBasic.Left(GeneralFunctions.WG(25), 4) = "51 -" Then SectorBouw = True
         End If
         GeneralFunctions.Fase = 22
         ' Pos runs 50, 80, ..., 320, ten steps, so slots 52, 82, ..., 322 are checked; the flag
         ' is only ever set to True here, so a value already True stays True.
         For Pos As Integer = 50 To 320 Step 30
            If GeneralFunctions.WG(Pos + 2) = "RENLAVIO-PPA-B" Then SectorArchitecten = True
         Next
         GeneralFunctions.Fase = 21

         ' The same ten groups are checked at offset 23 (slots 73, 103, ..., 343); a value of 376
         ' or 377 in any of them sets TochAO, which is never reset here.
         For Pos As Integer = 50 To 320 Step 30
            If Val(GeneralFunctions.WG(Pos + 23)) = 376 Or Val(GeneralFunctions.WG(Pos + 23)) = 377 Then TochAO = True
         Next
         GeneralFunctions.Fase = 23

         ' The sector flags decide both the visibility of the reserve bank account controls and
         ' the caption of lblUvi; the Architecten branch leaves that visibility unchanged.
         If SectorBouw = True Then
            GeneralFunctions.Fase = 29
            lblBanknrResv.Visible = True
            lgs_BankNrRes.Visible = True
            txtBicRes.Visible = True

            If GeneralFunctions.Oude = "056" Or GeneralFunctions.Oude = "057" Or TochAO Then
               lblUvi.Text = "Ledennr AO"
            Else
               lblUvi.Text = "RENLAVIO aansluitingnr"
            End If
         ElseIf SectorArchitecten Then
            lblUvi.Text = "RENLAVIO aansluitingnr"
         Else
            GeneralFunctions.Fase = 31
            lblBanknrResv.Visible = False
            lgs_BankNrRes.Visible = False
            txtBicRes.Visible = False

            If GeneralFunctions.SectorID = "018" Then
               lblUvi.Text = "RENLAVIO aansluitingnr"
            Else
               lblUvi.Text = "Aansluitnr UVI"
            End If

         End If

         GeneralFunctions.Fase = 33
         ' Runs after the sector flags and the reserve-account visibility have been set.
         ReserveringDoen()
         GeneralFunctions.Fase = 35
         ' Oude holds "vanstart" only while the list selection is set; changing SelectedIndex can
         ' raise the list's change events, which can read this value.
         GeneralFunctions.Oude = "vanstart"

         ' The first character of slot 21 is the list index; the rest holds 13 begin/end pairs in
         ' 10-character blocks.
         lstLaTv.SelectedIndex = GeneralFunctions.ConvertToInt32(Microsoft.VisualBasic.Left(GeneralFunctions.WG(21), 1))
         GeneralFunctions.Oude = ""
         ' Pair k begins at 2 + 10k and ends at 7 + 10k, each 5 characters long; for k = 3 these
         ' are 32 and 37, and the last end field reaches character 131.
         MebLaTvBegin0.Text = Mid(GeneralFunctions.WG(21), 2, 5)
         MebLaTvBegin1.Text = Mid(GeneralFunctions.WG(21), 12, 5)
         MebLaTvBegin2.Text = Mid(GeneralFunctions.WG(21), 22, 5)
         MebLaTvBegin3.Text = Mid(GeneralFunctions.WG(21), 32, 5)
         MebLaTvBegin4.Text = Mid(GeneralFunctions.WG(21), 42, 5)
         MebLaTvBegin5.Text = Mid(GeneralFunctions.WG(21), 52, 5)
         MebLaTvBegin6.Text = Mid(GeneralFunctions.WG(21), 62, 5)
         MebLaTvBegin7.Text = Mid(GeneralFunctions.WG(21), 72, 5)
         MebLaTvBegin8.Text = Mid(GeneralFunctions.WG(21), 82, 5)
         MebLaTvBegin9.Text = Mid(GeneralFunctions.WG(21), 92, 5)
         MebLaTvBegin10.Text = Mid(GeneralFunctions.WG(21), 102, 5)
         MebLaTvBegin11.Text = Mid(GeneralFunctions.WG(21), 112, 5)
         MebLaTvBegin12.Text = Mid(GeneralFunctions.WG(21), 122, 5)
         MebLaTvEind0.Text = Mid(GeneralFunctions.WG(21), 7, 5)
         MebLaTvEind1.Text = Mid(GeneralFunctions.WG(21), 17, 5)
         MebLaTvEind2.Text = Mid(GeneralFunctions.WG(21), 27, 5)
         MebLaTvEind3.Text = Mid(GeneralFunctions.WG(21), 37, 5)
         MebLaTvEind4.Text = Mid(GeneralFunctions.WG(21), 47, 5)
         MebLaTvEind5.Text = Mid(GeneralFunctions.WG(21), 57, 5)
         MebLaTvEind6.Text = Mid(GeneralFunctions.WG(21), 67, 5)
         MebLaTvEind7.Text = Mid(GeneralFunctions.WG(21), 77, 5)
         MebLaTvEind8.Text = Mid(GeneralFunctions.WG(21), 87, 5)
         MebLaTvEind9.Text = Mid(GeneralFunctions.WG(21), 97, 5)
         MebLaTvEind10.Text = Mid(GeneralFunctions.WG(21), 107, 5)
         MebLaTvEind11.Text = Mid(GeneralFunctions.WG(21), 117, 5)
         MebLaTvEind12.Text = Mid(GeneralFunctions.WG(21), 127, 5)
         GeneralFunctions.Fase = 37

         ' The text before the first dash in slot 25 is matched against the start of each Cao
         ' entry, counting from 1; "51 - x" gives "51 ", which selects the first entry starting
         ' with "51 ".
         Hz = InStr(GeneralFunctions.WG(25), "-")
         If Hz > 0 Then
            TmpTjr = Microsoft.VisualBasic.Left(GeneralFunctions.WG(25), Hz - 1)
            Gz = 0
            Do
               Gz = Gz + 1
               If Microsoft.VisualBasic.Left(GeneralFunctions.Cao(Gz), Len(TmpTjr)) = TmpTjr Then
                  ' Cao is counted from 1 and the list from 0, hence Gz - 1; if no entry matches,
                  ' the selection is left unchanged.
                  LstCao.SelectedIndex = Gz - 1
                  Exit Do
               End If
            Loop Until Gz > GeneralFunctions.CaoLaatste
         Else
            LstCao.SelectedIndex = 0
         End If

         txtBoodsch.Text = GeneralFunctions.WG(26)
         MebPerDat.Text = Microsoft.VisualBasic.Left(GeneralFunctions.WG(28), 5)

         txtPvfAchmea.Text = GeneralFunctions.WG(30)
         GeneralFunctions.Fase = 10
         ' The digital button is shown only when slot 30 begins with "950".
         If Microsoft.VisualBasic.Left(GeneralFunctions.WG(30), 3) = "950" Then
            CmdPvfDigi.Visible = True
         Else
            CmdPvfDigi.Visible = False
         End If

         GeneralFunctions.Fase = 15
         txtZoeknaam.Text = GeneralFunctions.WG(32)
         ' A slot 33 shorter than 2 characters is stored back as "00", and the two-digit code is
         ' then taken from slot 73, the first of the ten groups above; for example "117" gives
         ' "02".
         Dim PolisKort As Boolean = Len(GeneralFunctions.WG(33)) < 2
         If PolisKort Then GeneralFunctions.WG(33) = "00"
         GIntPolis.Text = Microsoft.VisualBasic.Left(GeneralFunctions.WG(33), 2)
         If PolisKort Then
            If Val(GeneralFunctions.WG(73)) = 176 Then
               GIntPolis.Text = "01"   'agrarisch
            ElseIf Val(GeneralFunctions.WG(73)) = 117 Then
               GIntPolis.Text = "02"   'bouw
            ElseIf Val(GeneralFunctions.WG(73)) = 192 Then
               GIntPolis.Text = "03"   'ambacht
            ElseIf Val(GeneralFunctions.WG(73)) = 199 Then
               GIntPolis.Text = "04"   'stukadoors
            ElseIf Val(GeneralFunctions.WG(73)) = 33 Then
               GIntPolis.Text = "05"   'perbo ci
            ElseIf Val(GeneralFunctions.WG(73)) = 36 Then
               GIntPolis.Text = "06"   'sssz
            ElseIf Val(GeneralFunctions.WG(73)) = 44 Then
               GIntPolis.Text = "07"   'schilders
            ElseIf Val(GeneralFunctions.WG(73)) = 39 Then
               GIntPolis.Text = "08"   'metaal
            Else
               GIntPolis.Text = "00"   'overig
            End If
         End If
         ' The full slot is shown here, so after the short-value case this box reads "00" even
         ' when a mapped code was chosen above.
         txt_RelIntPol.Text = GeneralFunctions.WG(33)

         txtOffNaam.Text = GeneralFunctions.WG(35).Trim
         txtPdfOpslag.Text = GeneralFunctions.WG(36)
         ' Slot 37 is read at three fixed places: the first 34 characters, the 11 characters from
         ' position 35, and the last 20 characters, each trimmed.
         lgs_Grek.Text = Trim(Microsoft.VisualBasic.Left(GeneralFunctions.WG(37), 34))
         txtGBic.Text = Trim(Mid(GeneralFunctions.WG(37), 35, 11))

         GGrek.Text = Trim(Microsoft.VisualBasic.Right(GeneralFunctions.WG(37), 20))

         GeneralFunctions.Fase = 20
         ' Slot 40 is padded with "0" to at least 60 characters and stored back, so every
         ' single-character flag position read below exists, and missing positions read as "0".
         While GeneralFunctions.WG(40).Length < 60
            GeneralFunctions.WG(40) += "0"
         End While
         ChkZD.Checked = CijferNaarBool(Microsoft.VisualBasic.Left(GeneralFunctions.WG(40), 1))
         chkOntOpSl.Checked = CijferNaarBool(Mid(GeneralFunctions.WG(40), 2, 1))
         chkBerOpSl.Checked = CijferNaarBool(Mid(GeneralFunctions.WG(40), 3, 1))
         chkAfdOpSl.Checked = CijferNaarBool(Mid(GeneralFunctions.WG(40), 4, 1))
         chkAKopSl.Checked = CijferNaarBool(Mid(GeneralFunctions.WG(40), 5, 1))
         chkAduur.Checked = CijferNaarBool(Mid(GeneralFunctions.WG(40) + "         ", 9, 1))
         ' Position 6 selects the basic-hours option: "U", "X" and "Y" choose options 1 to 3, and
         ' anything else, including the padded "0", chooses option 0.
         If Mid(GeneralFunctions.WG(40), 6, 1) = "U" Then
            OptBasUur1.Checked = True
         ElseIf Mid(GeneralFunctions.WG(40), 6, 1) = "X" Then
            OptBasUur2.Checked = True
         ElseIf Mid(GeneralFunctions.WG(40), 6, 1) = "Y" Then
            OptBasUur3.Checked = True
         Else
            OptBasUur0.Checked = True
         End If
         chkSamVoeg.Checked = CijferNaarBool(Mid(GeneralFunctions.WG(40), 7, 1))
         chkMaandName.Checked = CijferNaarBool(Mid(GeneralFunctions.WG(40), 8, 1))
         chkEngels.Checked = CijferNaarBool(Mid(GeneralFunctions.WG(40) + "0000000000", 10, 1))

         ' From here on, Oude is scratch space for one flag character at a time; position 11 maps
         ' "1" and "2" to their options and anything else to option 0.
         GeneralFunctions.Oude = Mid(GeneralFunctions.WG(40), 11, 1)
         If GeneralFunctions.Oude = "1" Then
            OptPrSl1.Checked = True
         ElseIf GeneralFunctions.Oude = "2" Then
            OptPrSl2.Checked = True
         Else
            OptPrSl0.Checked = True
         End If

         GeneralFunctions.Oude = Mid(GeneralFunctions.WG(40), 12, 1)
         ChkNmLicHoud.Checked = CijferNaarBool(GeneralFunctions.Oude)

         GeneralFunctions.Oude = Mid(GeneralFunctions.WG(40), 13, 1)
         ChkNLHrest.Checked = CijferNaarBool(GeneralFunctions.Oude)

         'laden send slips method
         If GeneralFunctions.WG(44).Length > 2 Then
            ' Called only when slot 44 is longer than 2 characters; otherwise that control keeps
            ' whatever it already holds.
            PopulateSendSlipsMethod()
         End If
         ' The four checkboxes below are visible when the 16th character of the settings key is a
         ' digit above 4, or when the office name matches one of two fixed names, compared in
         ' lower case.
         Dim Gedetrecht As Boolean = Val(GeneralFunctions.instellingen.sleutel.Substring(15, 1)) > 4
         Dim DetAdmKantoorBesten As Boolean = GeneralFunctions.instellingen.naamKantoor.ToLower = "administratiekantoor besten"
         Dim DetView4trade As Boolean = GeneralFunctions.instellingen.naamKantoor.ToLower = "view4trade ltd"
         Dim DetZichtbaar As Boolean = Gedetrecht OrElse DetAdmKantoorBesten OrElse DetView4trade
         ChkNmLogiSal.Visible = DetZichtbaar
         ChkCheckRest.Visible = DetZichtbaar
         ChkNmLicHoud.Visible = DetZichtbaar
         ChkNLHrest.Visible = DetZichtbaar


         ' The checked states are loaded whatever the visibility above, so hidden boxes still
         ' carry the stored values.
         GeneralFunctions.Oude = Mid(GeneralFunctions.WG(40), 14, 1)
         ChkNmLogiSal.Checked = CijferNaarBool(GeneralFunctions.Oude)

         GeneralFunctions.Oude = Mid(GeneralFunctions.WG(40), 15, 1)
         ChkCheckRest.Checked = CijferNaarBool(GeneralFunctions.Oude)

         GeneralFunctions.Oude = Mid(GeneralFunctions.WG(40), 17, 1)
         ChkGrijs.Checked = CijferNaarBool(GeneralFunctions.Oude)

         GeneralFunctions.Oude = Mid(GeneralFunctions.WG(40), 18, 1)
         ChkPrPtf.Checked = CijferNaarBool(GeneralFunctions.Oude)

         GeneralFunctions.Oude = Mid(GeneralFunctions.WG(40), 19, 1)
         ' This flag is inverted: only "2" clears the box, and any other character, including the
         ' padded "0", checks it.
         If GeneralFunctions.Oude = "2" Then
            ChkLaPrEmps.Checked = False
         Else
            ChkLaPrEmps.Checked = True
         End If
         GGroepscode.Text = Mid(GeneralFunctions.WG(40), 20, 2)
         GeneralFunctions.Oude = Mid(GeneralFunctions.WG(40), 36, 1)
         chk_VerhogenUren.Checked = CijferNaarBool(GeneralFunctions.Oude)
         GeneralFunctions.Oude = Mid(GeneralFunctions.WG(40), 39, 1)
         chkOfficieelNetto.Checked = CijferNaarBool(GeneralFunctions.Oude)

         GeneralFunctions.Oude = Mid(GeneralFunctions.WG(40), 40, 1)
         ChkWwVragen.Checked = CijferNaarBool(GeneralFunctions.Oude)

         GeneralFunctions.Oude = Mid(GeneralFunctions.WG(40), 41, 1)
         chkGeenBSN.Checked = CijferNaarBool(GeneralFunctions.Oude)
         GeneralFunctions.Oude = Mid(GeneralFunctions.WG(40), 44, 1)
         chkUrenSlip.Checked = CijferNaarBool(GeneralFunctions.Oude)
         Try
            ' Substring is 0-based, so this takes characters 48 and 49 in Mid's 1-based counting.
            GStartPeriodeLA.Text = GeneralFunctions.WG(40).Substring(47, 2)
         Catch oude As Exception
            Err.Clear()
         End Try


         ' The first 3 characters of slot 41 are shown, padded with spaces when the slot is
         ' shorter.
         GZD.Text = Microsoft.VisualBasic.Left(GeneralFunctions.WG(41) + "   ", 3)
         ' The percentage defaults to "100" for a slot shorter than 6 characters or a trailing
         ' value of 100 or more; "abc050" gives "050" and "abc150" gives "100".
         If Len(GeneralFunctions.WG(41)) < 6 Then
            GZP.Text = "100"
         ElseIf Val(Microsoft.VisualBasic.Right(GeneralFunctions.WG(41), 3)) < 100 Then
            GZP.Text = Microsoft.VisualBasic.Right(GeneralFunctions.WG(41), 3)
         Else
            GZP.Text = "100"
         End If

         GeneralFunctions.Fase = 24
         ' Each slot 43 flag is one character; Mid past the end returns an empty string, Val gives
         ' 0 and the box is unchecked, so a short slot clears these boxes.
         If Val(Microsoft.VisualBasic.Left(GeneralFunctions.WG(43) + "        ", 1)) = 1 Then
            ChkPelsalixVerjaar.Checked = True
         Else
            ChkPelsalixVerjaar.Checked = False
         End If
         If Val(Mid(GeneralFunctions.WG(43) + "   ", 2, 1)) = 1 Then
            ChkPelsalixInDienst.Checked = True
         Else
            ChkPelsalixInDienst.Checked = False
         End If
         If Val(Mid(GeneralFunctions.WG(43), 11, 1)) = 1 Then
            ChkPelsalixVerjaarMin.Checked = True
         Else
            ChkPelsalixVerjaarMin.Checked = False
         End If
         If Val(Mid(GeneralFunctions.WG(43), 12, 1)) = 1 Then
            ChkPelsalixIndienstMin.Checked = True
         Else
            ChkPelsalixIndienstMin.Checked = False
         End If
         If Val(Mid(GeneralFunctions.WG(43), 14, 1)) = 1 Then
            ChkPelsalixVerjaarPlus.Checked = True
         Else
            ChkPelsalixVerjaarPlus.Checked = False
         End If
         If Val(Mid(GeneralFunctions.WG(43), 15, 1)) = 1 Then
            ChkPelsalixIndienstPlus.Checked = True
         Else
            ChkPelsalixIndienstPlus.Checked = False
         End If


         GeneralFunctions.Oude = Mid(GeneralFunctions.WG(43) + "        ", 4, 1)
         ' Digits above 3 are capped to "3" ("7" selects option 3); a non-digit stays unchanged,
         ' matches none of the cases and selects option 0.
         If Val(GeneralFunctions.Oude) > 3 Then GeneralFunctions.Oude = "3"
         If GeneralFunctions.Oude = "1" Then
            OptSystDag1.Checked = True
         ElseIf GeneralFunctions.Oude = "2" Then
            OptSystDag2.Checked = True
         ElseIf GeneralFunctions.Oude = "3" Then
            OptSystDag3.Checked = True
         Else
            OptSystDag0.Checked = True
         End If

         If Val(Mid(GeneralFunctions.WG(43) + "     ", 5, 1)) = 1 Then
            ChkMeldKopie.Checked = True
         Else
            ChkMeldKopie.Checked = False
         End If

         If Val(Mid(GeneralFunctions.WG(43) + "      ", 6, 1)) = 1 Then
            chkPerDat.Checked = True
         Else
            chkPerDat.Checked = False
         End If

         ' Position 7 follows the same rule as position 4: capped at 3, with option 0 for anything
         ' unmatched.
         GeneralFunctions.Oude = Mid(GeneralFunctions.WG(43) + "        ", 7, 1)
         If Val(GeneralFunctions.Oude) > 3 Then GeneralFunctions.Oude = "3"
         If GeneralFunctions.Oude = "1" Then
            OptSystUur1.Checked = True
         ElseIf GeneralFunctions.Oude = "2" Then
            OptSystUur2.Checked = True
         ElseIf GeneralFunctions.Oude = "3" Then
            OptSystUur3.Checked = True
         Else
            OptSystUur0.Checked = True
         End If

         If Val(Mid(GeneralFunctions.WG(43) + "         ", 8, 1)) = 1 Then
            chkLHmagMin.Checked = True
         Else
            chkLHmagMin.Checked = False
         End If


         If Val(Mid(GeneralFunctions.WG(43) + "         ", 10, 1)) = 1 Then
            ChkSchijn.Checked = True
         Else
            ChkSchijn.Checked = False
         End If


         If Val(Mid(GeneralFunctions.WG(43) + "         ", 17, 1)) = 1 Then
            ChkOntslagen.Checked = True
         Else
            ChkOntslagen.Checked = False
         End If


         GeneralFunctions.Fase = 35
         ' A value shorter than 2 characters, or one starting with a space, is replaced by the
         ' default payment description.
         If Len(GeneralFunctions.WG(47)) < 2 Or Microsoft.VisualBasic.Left(GeneralFunctions.WG(47), 1) = " " Then
            TxtBGCOmschr.Text = "NETTO LOON "
         Else
            TxtBGCOmschr.Text = GeneralFunctions.WG(47)
         End If

         TxtBetaalNaam.Text = GeneralFunctions.WG(48)

         GeneralFunctions.Fase = 42
         Gz = 0
         Hz = 0
         GeneralFunctions.Oude = "vanstart"
         ' Each item is selected in turn and its text compared with BHP(1) in upper case; Hz
         ' records a match, and the "vanstart" marker stays in Oude for every selection change
         ' this causes.
         While Gz <> LstBP.Items.Count
            LstBP.SelectedIndex = Gz
            If UCase(LstBP.Text) = UCase(GeneralFunctions.BHP(1)) Then
               Hz = 1
               Exit While
            Else
               Gz += 1
            End If
         End While
         ' With no match, the first item is selected.
         If Hz = 0 Then LstBP.SelectedIndex = 0
         GeneralFunctions.Oude = ""
         GeneralFunctions.Fase = 44
         txtBestand.Text = GeneralFunctions.BHP(2)
         GGrtPos.Text = GeneralFunctions.BHP(3)
         ' BHP(6) picks option 2 or 1 for those values and option 0 for anything else, including
         ' non-numeric text.
         If Val(GeneralFunctions.BHP(6)) = 2 Then
            OptBRtekst2.Checked = True
         ElseIf Val(GeneralFunctions.BHP(6)) = 1 Then
            OptBRtekst1.Checked = True
         Else
            OptBRtekst0.Checked = True
         End If
         If Val(GeneralFunctions.BHP(7)) = 1 Then
            OptAfd1.Checked = True
         Else
            OptAfd0.Checked = True
         End If
         GeneralFunctions.Fase = 46

         ' Filled last, after all the fields and flags above have been set.
         VulInhoudingen()

      Catch exc As Exception
         ' Any exception skips every remaining step; controls filled before it keep their new
         ' values, and the module name is recorded before GeneralFunctions.ErPres is called.
         GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - Sub WgInvul"
         GeneralFunctions.ErPres()
      End Try
   End Sub




End Class
