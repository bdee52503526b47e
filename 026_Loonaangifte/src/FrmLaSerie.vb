' Builds wage-tax returns (loonaangiften) in one batch for the employers listed in a chosen script
' file, and writes a log and an optional mailing list. Load and cmdScrippie read all five script
' files into module state, and the period-type buttons fill lstTV through DoeKalder. The script
' buttons load the chosen employer list through DoeBulkKeuze. cmdOK then works through that list,
' running the other forms' steps in a fixed order for each employer, and copies the resulting XML
' to the storage folder. Employer codes, the period tables, Fase and the failure flags are all
' module-level fields that these methods overwrite in turn, so the script that was read last
' decides which employers cmdOK processes.
Imports SelnoDor
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Partial Public Class FrmLaSerie

    ''' <summary>
    ''' Saves the storage folder shown on screen back into the licence data, but only when it
    ''' differs from LicGeg(18). This avoids a needless write of the licence file on every close.
    ''' </summary>
    Private Sub FrmLaSerie_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If LicGeg(18) <> lblOpslag.Text Then
                LicGeg(18) = lblOpslag.Text
                GeneralFunctions.SchrijfLicentieGegevens()
            End If
        Catch xpt As Exception
            ErModule = "LA(dn) - FrmLaSerie - FormClosed"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form: it reads the scripts and the period table, builds the period labels and
    ''' then selects the defaults. Those default selections fire the CheckedChanged handlers, which
    ''' fill lstTV and the log list.
    ''' </summary>
    Private Sub FrmLaSerie_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Try
                Me.BringToFront()
            Catch xpt As Exception

            End Try
            PB1.Value = PB1.Minimum
            PB1.Visible = False
            chkMaillijst.Checked = True
            Fase = 2
            ' Oude is a shared scratch string used here to build the instruction text. Chr(13)
            ' starts each new line.
            Oude = "Selecteer eerst tijdvak-soort en tijdvak. Linksonder kiest u een script. Bovenaan het log bepaalt u de opslagmap."
            Oude += Chr(13)
            Oude += "Van de geselecteerde werkgevers worden de loonaangiften samengesteld."
            Oude += Chr(13)
            Oude += "In het log kunt u eventuele meldingen zien. Bestudeer altijd achteraf het log."
            Oude += Chr(13)
            Oude += Chr(13)
            Oude += "Let op: eventueel bestaande bestanden worden automatisch overschreven."
            Oude += Chr(13)
            Oude += "                                                                      MAAK EERST EEN KOPIE!"
            la2.Text = Oude
            Fase = 3

            Dim I As Integer, h As Integer
            Dim wgTXT(5) As String, wgIndex(5) As String

            VanLaad = True

            Fase = 12
            ' Each LeesScript call overwrites Scri and ScriLa, so after this loop they hold script
            ' 5. Only ScriptKop(1..5) keeps a value per script, which is why the button captions
            ' come from it.
            For h = 1 To 5
                LeesScript(h)
            Next
            Fase = 14

            OptBulkKeuze1.Text = ScriptKop(1).Trim
            OptBulkKeuze2.Text = ScriptKop(2).Trim
            OptBulkkeuze3.Text = ScriptKop(3).Trim
            OptBulkkeuze4.Text = ScriptKop(4).Trim
            OptBulkKeuze5.Text = ScriptKop(5).Trim

            ' DagenFix must be loaded before the LaTV loop below reads it.
            LeesDagenFix()
            Fase = 7
            Try
                ' If the saved folder is missing, or checking it throws, the drive root "C:" is
                ' used instead.
                If Directory.Exists(LicGeg(18)) Then
                    lblOpslag.Text = LicGeg(18)
                Else
                    lblOpslag.Text = "C:"
                End If

            Catch ex As Exception
                lblOpslag.Text = "C:"
            End Try
            DoelPad = lblOpslag.Text

            Fase = 10
            Z = 68
            For I = 0 To 12
                Z = Z + 2
                LaTV(I, 0) = DagenFix(Z)
                LaTV(I, 1) = DagenFix(Z + 1)
            Next

            Fase = 17

            tijdVak(1) = "Januari"
            tijdVak(2) = "Februari"
            tijdVak(3) = "Maart"
            tijdVak(4) = "April"
            tijdVak(5) = "Mei"
            tijdVak(6) = "Juni"
            tijdVak(7) = "Juli"
            tijdVak(8) = "Augustus"
            tijdVak(9) = "September"
            tijdVak(10) = "Oktober"
            tijdVak(11) = "November"
            tijdVak(12) = "December"

            ' Labels for the 13 four-weekly periods, numbered from 1, e.g. "1 = <start> tm <end>"
            ' for LaTV(0, ·).
            For I = 0 To 12
                vla(I) = DoubleToString(I + 1) + " = " + LaTV(I, 0) + " tm " + LaTV(I, 1)
            Next

            ' Half-year ranges written as ddmm, shown in lstTV when the half-year option is
            ' chosen.
            HJ(1) = "0101 tm 3006"
            HJ(2) = "0107 tm 3112"

            JaarWasJ = "0101 tm 3112"

            ' Checking this button raises its CheckedChanged event, which calls DoeKalder(0) and
            ' lists the months.
            OptKalder0.Checked = True

            ' Index 0 is the "Niets gekozen" entry added by DoeKalder, so cmdOK refuses to run
            ' until the user picks a real period.
            lstTV.SelectedIndex = 0

            ' Fires DoeBulkKeuze with script 1. This re-reads script 1 into Scri, replacing the
            ' script 5 data left by the loop above.
            OptBulkKeuze1.Checked = True

        Catch exc As Exception
            ErModule = "LA(dn) - FrmLaSerie - Form_Load"
            ErPres()
        End Try
    End Sub

    Private Sub FrmLog1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Fase = 0
        ErBnaam = ""
        Try
            ' Enter is turned into Tab so it moves focus to the next field. The key press is
            ' suppressed so it does not also reach the focused control.
            If e.KeyCode = Keys.Enter Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, Helplink)
            End If
        Catch exc As Exception
            ErModule = "LA(dn) - FrmLaSerie - Form_KeyDown"
            ErPres()
        End Try
    End Sub

    Public Sub LeesScript(ByVal ScrNr As Integer)
        Fase = 0
        ErBnaam = ""
        Try
            Fase = 2
            Dim knt As Integer = 0
            Dim I As Integer
            Dim j As Integer
            Dim lijn(500) As String

            Fase = 4
            ' ErBnaam holds the file being opened, so its value at a failure names that file.
            ErBnaam = Pad + "SCRIPT" + ScrNr.ToString + ".KOP"
            Using inpt As StreamReader = New StreamReader(ErBnaam)
                While Not inpt.EndOfStream
                    knt = knt + 1
                    Oude = inpt.ReadLine
                    lijn(knt) = AanhalingstekensWeg(Oude)
                End While
            End Using
            Fase = 8
            For I = 1 To 4
                Scri(I) = lijn(I)
                lijn(I) = ""
            Next
            ScriptKop(ScrNr) = Scri(1)

            Fase = 12
            ScriLa = 0

            For I = 5 To knt
                For j = 1 To WGDexlaatste
                    If Strings.Left(WGdex(j), 3) = lijn(I) Then
                        ScriLa = ScriLa + 1
                        Scri(ScriLa) = lijn(I)
                        Exit For
                    End If
                Next j
                lijn(I) = ""
            Next
            Fase = 16
            For I = knt To 500
                lijn(I) = ""
            Next

        Catch xpt As Exception
            ErModule = "LA(dn) - FrmLaSerie - LeesScript" + ScrNr.ToString
            ErPres()
        End Try
    End Sub

    Private Sub cmdEinde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEinde.Click
        Try
            SchrijfOpenModuleFix(False, "LoonAangifte" + gebruiker.loginNaam)
            QuitApplication()
        Catch exc As Exception
            ErModule = "LA(dn) - FrmLaSerie - CmdEinde"
            ErPres()
        End Try
    End Sub

    Private Sub cmdKlembord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKlembord.Click
        Try
            Fase = 123
            Clipboard.Clear()
            Oude = ""
            Fase = 127

            ' Reads each log line by selecting it and taking LL.Text, joining them with Chr(13).
            ' This leaves the last line selected.
            For I As Integer = 1 To LL.Items.Count
                Fase = I
                LL.SelectedIndex = I - 1
                Oude = Oude + LL.Text + Chr(13)
            Next

            Fase = 129
            Oude += Chr(13)
            Clipboard.SetText(Oude)
            Oude = ""
            Fase = 456
            MessKop = "LogiSal SerieLA"
            MessBody = "Het log is naar het clipboard gekopieerd. U kunt dit plakken in Excel of in kladblok."
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch xpt As Exception
            ErModule = "LA(dn) - FrmLaSerie - CmdKlembord"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the batch for the chosen period and script. It works out the period codes, then for
    ''' each employer in Scri(1..ScriLa) runs, in this order: master data, Frm1Tijdvak, Log1, Log2,
    ''' the sender XML, and Log3. The first fatal flag skips the rest for that employer. A
    ''' successful employer gets its XML copied and a mailing record filled in.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Try
            Dim VersleutelLisFiles = chkVersleutel.Checked
            Dim mailGegevens As New List(Of objMailGegevens)
            Dim TvD As String, TvL As Integer
            Dim TvVak As Integer
            Dim aangTv As String
            Dim doelMap As String
            Dim maillijst As String
            Dim UitBtaal As String
            Dim uitToelichting As String
            Dim vlg As DateTime
            Dim Waarschuw As Boolean

            Fase = 3
            doelMap = ModLA.DoelPad
            maillijst = ""
            uitToelichting = ""

            Waarschuw = False
            ' The bar starts at 1, and each employer adds 1, which reaches 1+ScriLa. It is then
            ' forced to Maximum (ScriLa+3) when the batch ends.
            PB1.Maximum = ScriLa + 3
            PB1.Visible = True

            Fase = 7
            Fase = 9
            If lstTV.SelectedIndex <= 0 Then
                MessKop = "SerieLA"
                MessBody = "Kies eerst een tijdvak"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim maillijstpad As String
            ' The mailing-list file name includes the login name only when multiUser has this
            ' specific value. An existing file is overwritten only after the user confirms.
            If instellingen.multiUser = "199959" Then
                maillijstpad = Pad + "SyteRexLa" + gebruiker.loginNaam + ".tmp"
            Else
                maillijstpad = Pad + "SyteRexLa" + ".tmp"
            End If
            If IO.File.Exists(maillijstpad) = True Then
                If MessageBox.Show("Er bestaat al een maillijst-bestand (van de vorige keer)." & Environment.NewLine &
                                "Bestand " & maillijstpad & Environment.NewLine &
                                "Als u doorgaat wordt deze overschreven." & Environment.NewLine &
                                "Wilt u doorgaan?",
                   "Loonaangifte in serie",
                   MessageBoxButtons.YesNo,
                   MessageBoxIcon.Information) = DialogResult.No Then
                    Exit Sub
                End If
            End If

            Fase = 10

            ' The folder shown in lblOpslag takes priority over ModLA.DoelPad.
            doelMap = lblOpslag.Text
            cmdOK.Enabled = False
            cmdScrippie.Enabled = False
            cmdTerug.Enabled = False
            cmdEinde.Enabled = False

            PB1.Value = 1

            AlleVarLeeg()


            LaSerie = True
            Fase = 11

            If chkMaillijst.Checked Then
                maillijst = lstTV.Text
            End If

            Fase = 13
            ' Turns the selected index into a period code UitBtaal, a period-type number TvVak (0
            ' = month, 1 = four weeks, 2 = half year, 3 = year) and an end date uitToelichting.
            ' Examples: March gives "03" and DagenFix(45); four-weekly period 1 gives "41" and
            ' DagenFix(71), the same as LaTV(0,1); the second half year gives "92" with 31-12; the
            ' full year gives "90".
            If OptKalder0.Checked Then
                Oude = (IntegerToString(lstTV.SelectedIndex))
                If Len(Oude) = 1 Then
                    Oude = "0" & Oude
                End If
                UitBtaal = Oude
                TvVak = 0
                uitToelichting = DagenFix(39 + ConvertToInt32(Oude) * 2) & "/" & Jaar
            Else
                If OptKalder1.Checked Then
                    TvL = lstTV.SelectedIndex
                    Oude = (IntegerToString(TvL))
                    TvVak = 1
                    uitToelichting = DagenFix(69 + TvL * 2) & "/" & Jaar
                    TvL = TvL + 40
                    UitBtaal = IntegerToString(TvL)
                Else
                    If OptKalder2.Checked Then
                        TvVak = lstTV.SelectedIndex
                        If TvVak = 1 Then
                            Oude = "91"
                            uitToelichting = "30-06-" & Jaar
                        ElseIf TvVak = 2 Then
                            Oude = "92"
                            uitToelichting = "31-12-" & Jaar
                        End If
                        TvVak = 2
                        UitBtaal = Oude
                    Else
                        Oude = "90"
                        uitToelichting = "31-12-" & Jaar
                        TvVak = 3
                        UitBtaal = Oude
                    End If
                End If
            End If
            ' aangTv is the number of the period within its type: "03" for March, "1".."13" for
            ' four-weekly periods (taken before the +40), "1"/"2" for half years and "1" for the
            ' year. Inside the loop it becomes the zero-based AangifteTijdvak.
            aangTv = Oude
            If (Oude = "90") Then
                aangTv = "1"
            ElseIf (Oude = "91") Then
                aangTv = "1"
            ElseIf (Oude = "92") Then
                aangTv = "2"
            End If

            Fase = 19
            LL.Items.Add("Gekozen tijdvak = " + lstTV.Text + " " + uitToelichting)
            Refresh()
            Fase = 20
            ' Payment deadline. For four-weekly periods it is one month after the end date.
            ' Otherwise it is the last day of the following month: 31-12-Y plus 2 months gives 29
            ' Feb or 28 Feb of Y+1, and subtracting the day number gives 31 Jan of Y+1. Likewise,
            ' 30-06 gives 31-07.
            If IsDatum(uitToelichting) Then
                Fase = 812
                If TvVak = 1 Then
                    vlg = DateAdd("m", 1, uitToelichting)
                Else
                    vlg = CDatum(uitToelichting)
                    vlg = vlg.AddMonths(2)
                    vlg = vlg.AddDays(-vlg.Day)
                End If

                LL.Items.Add("Uiterste betaaldatum " & vlg.ToShortDateString)
            End If

            Fase = 22
            If VersleutelLisFiles = True Then
                LL.Items.Add("Loonaangiften worden encrypt.")
            End If

            Fase = 23
            ' Every employer adds one mailGegeven to the list, including skipped or failed ones.
            ' Those carry only the period fields.
            For X As Integer = 1 To ScriLa

                Dim mailGegeven = New objMailGegevens
                With mailGegeven

                    If chkMaillijst.Checked Then

                        .MailVerzonden = False
                        .NaamTijdvak = maillijst
                        .OntvangstBetalingUiterlijk = FormatDateTime(vlg, DateFormat.LongDate)
                    End If

                End With
                LasTler = X
                Fase = 101
                AlleVarLeeg()
                Fase = 103
                PB1.Value = PB1.Value + 1
                Fase = 105
                AangifteTijdvak = ConvertToInt32(aangTv) - 1
                XmlAangTijdvak = UitBtaal
                Fase = 109
                ' WgNr comes from Scri, which is the script last read by LeesScript. Normally that
                ' is the one DoeBulkKeuze loaded for the checked script button.
                WgNr = Scri(LasTler)

                Fase = 110
                LeesWgStam()
                ReserveSRcodeVaststellen()

                Fase = 112
                LeesLoonKode(WgNr)
                Fase = 113
                VulTijdvakken()

                Fase = 112

                ' The log shows the employer's number with WG(1). WG(35) replaces it when it is
                ' longer than two characters.
                TvD = WG(1).Trim

                If WG(35).Trim.Length() > 2 Then
                    TvD = WG(35).Trim
                End If
                TvD = WgNr + " " + TvD
                LL.Items.Add(vbCrLf)
                LL.Items.Add("Begin " + TvD)

                Fase = 114
                ' The leading digit of WG(21) must equal TvVak, so an employer filing monthly is
                ' skipped in a four-weekly run, and so on.
                If TvVak <> Val(Strings.Left(WG(21), 1)) Then
                    LL.Items.Add("VERKEERD AANGIFTETIJDVAK. OVERGESLAGEN. ")
                    Waarschuw = True
                Else
                    Fase = 115
                    ' Each step below signals failure only through the shared flags L1Fataal or
                    ' FataalFout, so each flag is checked right after the step that can set it.
                    Indexeer()
                    Frm1Tijdvak.KnopOkClick()

                    Fase = 117

                    If L1Fataal Then

                        LL.Items.Add(LTe)
                        Waarschuw = True
                    Else

                        Fase = 121
                        ErBnaam = Pad + WgNr + "\" + WgNr + "WG.dat"

                        Frm2Log1.Log1Actief()
                        Fase = 125

                        If FataalFout Then
                            LL.Items.Add("FATALE FOUT. LOONAANGIFTE NIET GEMAAKT. ")
                            Waarschuw = True
                            Refresh()
                        ElseIf L1Fataal Then
                            LL.Items.Add("FATALE FOUT l1. LOONAANGIFTE NIET GEMAAKT. ")
                            Waarschuw = True
                            Refresh()
                        Else
                            Fase = 131
                            Frm3Log2.Log2Actief()
                            If FataalFout Then
                                LL.Items.Add("FATALE FOUT. LOONAANGIFTE NIET GEMAAKT. ")
                                Refresh()
                                Waarschuw = True
                            Else
                                Fase = 143
                                ' Lists every four-weekly period range flagged in TeKorrigerenTV
                                ' for correction.
                                For I As Integer = 0 To 12
                                    If TeKorrigerenTV(I) > 0 Then
                                        LTe = "Correctie tijdvak " + LaTV(I, 0) + " tm " + LaTV(I, 1)
                                        LL.Items.Add(LTe)
                                    End If
                                Next

                                Fase = 147
                                ' When the 22nd character of WG(40) is "W", the employer's own
                                ' contact (WG(7), WG(8)) is used. Otherwise the contact comes from
                                ' the user record or from the licence data.
                                If Mid(WG(40), 22, 1) = "W" Then
                                    xContPers = Trim(WG(7))
                                    xTelnr = TelNrTien(WG(8))
                                    XKantoornaam = ""
                                    Fout = 0
                                Else
                                    Fase = 149
                                    If instellingen.multiUser = "199959" Then
                                        xContPers = Trim(gebruiker.naamInLoonAangifte)
                                        xTelnr = TelNrTien(gebruiker.telInLoonAangifte)
                                        XKantoornaam = ""
                                    Else
                                        xContPers = Trim(LicGeg(3))
                                        xTelnr = TelNrTien(LicGeg(4))
                                        XKantoornaam = Strings.Left(Trim(LicGeg(30)) + "          ", 10)
                                        ' A non-blank LicGeg(11) that does not start with "0000"
                                        ' adds a "KC-" prefix followed by that value, with points
                                        ' removed by PuntenWeg.
                                        If Trim(LicGeg(11)) <> "" And Strings.Left(LicGeg(11) + "    ", 4) <> "0000" Then
                                            xContPers = "KC-" + PuntenWeg(LicGeg(11)) + Trim(LicGeg(3))
                                        End If
                                    End If
                                End If

                                Fase = 153
                                ' Contact name and phone get placeholder values when they are
                                ' empty.
                                If Trim(xContPers) = "" Then
                                    xContPers = "CP Onbekend"
                                    LL.Items.Add("Contactpersoon onbekend")
                                End If
                                If Trim(xTelnr) = "" Then
                                    xTelnr = "1234567890"
                                End If

                                Fase = 155

                                Fase = 157
                                ' BeginXml must run before Log3Actief. After that, XKenmerk names
                                ' the output and tempxml.tmp in the employer folder holds the
                                ' return.
                                Frm4Afzender.BeginXml()

                                Fase = 161
                                Frm5Log3.Log3Actief()
                                Fase = 165
                                If FataalFout Then
                                    LL.Items.Add("FATALE FOUT. LOONAANGIFTE NIET GEMAAKT. ")
                                    Refresh()
                                    Waarschuw = True
                                Else
                                    Fase = 171

                                    ' Any existing file with the same name in the storage folder
                                    ' is overwritten.
                                    XMLopslag = doelMap + "\" + XKenmerk + ".XML"
                                    ErBnaam = "Kopieer " + Pad + WgNr + "\tempxml.tmp naar " + XMLopslag
                                    FileCopy(Pad + WgNr + "\tempxml.tmp", XMLopslag)
                                    LL.Items.Add(XMLopslag)
                                    ' The plain XML is deleted only when EvbeNor returns True.
                                    ' Otherwise it stays beside whatever the encryption produced.
                                    If VersleutelLisFiles = True Then
                                        ErBnaam = doelMap + "Crypt=" + XKenmerk + ".XML"
                                        LL.Items.Add("Encrypting " + doelMap + "\" + "   " + XKenmerk + ".XML")
                                        Dim versleutel = SelnoDor.lhCryptor.EvbeNor(doelMap & "\", XKenmerk & ".XML", False, "ENCRYPTION_KEY_PLACEHOLDER")
                                        Pause(1)
                                        If versleutel = True Then
                                            Kill(XMLopslag)
                                            LL.Items.Add("Gelukt")
                                            Refresh()
                                        End If
                                    End If
                                    Fase = 175

                                    Pause(2)

                                    Fase = 181
                                    ' A second copy, with extension .XLH, is kept in the
                                    ' employer's own folder under Pad.
                                    XMLopslag = Pad + WgNr + "\" + XKenmerk + ".XLH"
                                    ErBnaam = "Kopieer " + Pad + WgNr + "\tempxml.tmp naar " + XMLopslag
                                    FileCopy(Pad + WgNr + "\tempxml.tmp", XMLopslag)
                                    Betaalkenmerk()
                                    LL.Items.Add("Betaalkenmerk " & BetKenmerk)
                                    LL.Items.Add("Bedrag " & DoubleToString(TotGen))
                                    LL.Items.Add("Email " & Trim(WG(10)))
                                    If chkMaillijst.Checked Then
                                        ' The empty Then branch leaves out the mailing record when
                                        ' the total is zero or negative and ChkNulEuri is checked.
                                        If TotGen <= 0 And ChkNulEuri.Checked Then
                                        Else
                                            ' The address only needs to contain both "@" and ".";
                                            ' otherwise the employer is logged as not mailed.
                                            TvL = InStr(WG(10), "@")
                                            Fout = 0
                                            If TvL > 0 Then
                                                TvL = InStr(WG(10), ".")
                                                If TvL > 0 Then

                                                    With mailGegeven

                                                        .WerkgeverNummer = TvD
                                                        .BetaalKenmerk = BetKenmerk
                                                        .Bedrag = DoubleToString(TotGen)
                                                        .Email = WG(10)

                                                    End With
                                                Else
                                                    Fout = 1
                                                End If
                                            Else
                                                Fout = 1
                                            End If
                                            If Fout = 1 Then
                                                LL.Items.Add("GEEN EMAILADRES. WORDT NIET GEMAILD.")
                                            End If
                                        End If
                                    End If
                                    Refresh()
                                End If
                            End If
                        End If
                    End If
                End If
                ' Scrolls the log so the newest line is visible while the batch runs.
                LL.TopIndex = LL.Items.Count - 1
                mailGegevens.Add(mailGegeven)
            Next
            ' The whole list, including records without an address, is written to the mailing-list
            ' file only when the option is on.
            If chkMaillijst.Checked Then
                Dim objMail As New objMailGegevens
                objMail.WriteFile(mailGegevens, objMailGegevens.eOptie.enkeleLaS, gebruiker.loginNaam)
            End If
            PB1.Value = PB1.Maximum
            LL.Items.Add("Klaar")
            ' Waarschuw is set by any skip or fatal error, and turns the final message into a
            ' warning to read the log.
            If Waarschuw = True Then
                Oude = "Klaar. Er zijn BIJZONDERHEDEN. Zie het log."
                Oude += vbCrLf
                Oude += vbCrLf
                Oude += "Als u een fatale fout ziet dan maakt u de loonaangifte"
                Oude += vbCrLf
                Oude += "van dat bedrijf apart en ziet u de reden."
                MessKop = "Loonaangifte in serie"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Klaar. Er zijn geen bijzonderheden.")
            End If
            cmdKlembord.Visible = True
            cmdOK.Enabled = True
            cmdScrippie.Enabled = True
            cmdTerug.Enabled = True
            cmdEinde.Enabled = True

        Catch xpt As Exception
            ErModule = "LA(dn) - FrmLaSerie - CmdOk_click"
            ErPres()
        End Try

    End Sub

    Private Sub CmdOpslagMap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOpslagMap.Click

        Try
            ' The new folder takes effect immediately through DoelPad and the label, and is saved
            ' to LicGeg(18) only when it changed.
            If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                DoelPad = FolderBrowserDialog1.SelectedPath
                lblOpslag.Text = DoelPad
                If LicGeg(18) <> DoelPad Then
                    LicGeg(18) = DoelPad
                    GeneralFunctions.SchrijfLicentieGegevens()
                End If

            End If


        Catch xpt As Exception
            ErModule = "LA(dn) - FrmLaSerie - CmdOpslagMap_click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdScrippie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdScrippie.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' After the script editor closes, all five scripts are read again so the button
            ' captions match any edits.
            Dim frmSc As New frmScript
            frmSc.lgs_Scripts.Pad = Pad
            frmSc.ShowDialog()

            Dim I As Integer, h As Integer

            Fase = 12
            For h = 1 To 5
                LeesScript(h)
            Next

            Fase = 14

            OptBulkKeuze1.Text = ScriptKop(1).Trim
            OptBulkKeuze2.Text = ScriptKop(2).Trim
            OptBulkkeuze3.Text = ScriptKop(3).Trim
            OptBulkkeuze4.Text = ScriptKop(4).Trim
            OptBulkKeuze5.Text = ScriptKop(5).Trim

            ' Reloads the checked script, because the loop above left Scri holding script 5.
            DoeBulkKeuze()
        Catch exc As Exception
            ErModule = "LA(dn) - FrmLaSerie - cmdScrippie_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTerug.Click
        Try
            ' Module state is cleared before returning to employer selection.
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch exc As Exception
            ErModule = "LA(dn) - FrmLaSerie - CmdTerug_click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when a button becomes checked and when it becomes unchecked, so
    ''' each change records its number and reloads the script list.
    ''' </summary>
    Private Sub OptBulkKeuze1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptBulkKeuze1.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            OptBulkKeuze = 1
            DoeBulkKeuze()

        Catch exc As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptBulkKeuze1_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptBulkKeuze2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptBulkKeuze2.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            OptBulkKeuze = 2
            DoeBulkKeuze()

        Catch exc As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptBulkKeuze2_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptBulkKeuze3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptBulkkeuze3.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            OptBulkKeuze = 3
            DoeBulkKeuze()

        Catch exc As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptBulkKeuze3_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptBulkKeuze4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptBulkkeuze4.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            OptBulkKeuze = 4
            DoeBulkKeuze()

        Catch exc As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptBulkKeuze4_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptBulkKeuze5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptBulkKeuze5.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            OptBulkKeuze = 5
            DoeBulkKeuze()

        Catch exc As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptBulkKeuze5_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clears Scri(1..500) and, for a non-zero OptBulkKeuze, re-reads that script. The log list is
    ''' then filled with the full WGdex entry for each code, in script order. With OptBulkKeuze = 0,
    ''' Scri stays empty.
    ''' </summary>
    Public Sub DoeBulkKeuze()
        Try
            Dim wgIndex(500) As String
            Dim I As Integer

            Fase = 5
            BuT = 0
            BuY = 0

            Fase = 7
            For I = 1 To 500
                wgIndex(I) = ""
                Scri(I) = ""
            Next

            Fase = 11
            ' The log list LL doubles as the preview of the selected employers, and cmdOK later
            ' appends to it.
            If OptBulkKeuze <> 0 Then
                Fase = 21
                LL.Items.Clear()
                BuT = 0
                LeesScript(OptBulkKeuze)

                For I = 1 To ScriLa
                    For J As Integer = 1 To WGDexlaatste
                        If Strings.Left(WGdex(J), 3) = Scri(I) Then
                            LL.Items.Add(WGdex(J))
                            Exit For
                        End If
                    Next
                Next
            End If

            Fase = 100
        Catch exc As Exception
            ErModule = "LA(dn) - FrmLaSerie - DoeBulkKeuze"
            ErPres()
        End Try
    End Sub

    Private Sub OptKalder0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptKalder0.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            DoeKalder(0)

        Catch exc As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptKalder0_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptKalder1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptKalder1.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            DoeKalder(1)
        Catch exc As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptKalder1_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptKalder2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptKalder2.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            DoeKalder(2)
        Catch exc As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptKalder2_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptKalder3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptKalder3.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            DoeKalder(3)

        Catch exc As Exception
            ErModule = "LA(dn) - FrmLaSerie - OptKalder3_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds lstTV for period type index (0 month, 1 four-weekly, 2 half year, 3 year).
    ''' </summary>
    Public Sub DoeKalder(ByVal index As Integer)
        Try
            Dim I As Integer = 0
            Fase = 3
            lstTV.Items.Clear()
            ' Entry 0 is a placeholder, so the selected index equals the period number: 1..12 for
            ' months, 1..13 for four-weekly periods (vla(0) is period 1), 1..2 for half years and
            ' 1 for the year.
            lstTV.Items.Add("Niets gekozen")
            Fase = 5

            If index = 0 Then
                Fase = 7
                Oude = tijdVak(1)
                For I = 1 To 12
                    lstTV.Items.Add(tijdVak(I))
                Next
            ElseIf index = 1 Then
                Fase = 9
                Oude = Vw(0)
                For I = 0 To 12
                    Fase = 100 + I
                    lstTV.Items.Add(vla(I))
                Next
            ElseIf index = 2 Then
                Fase = 15
                lstTV.Items.Add(HJ(1))
                lstTV.Items.Add(HJ(2))
            ElseIf index = 3 Then
                Fase = 19
                lstTV.Items.Add(Jaar)
            End If
        Catch xpt As Exception
            ErModule = "LA(dn) - FrmLaSerie - DoeKalder"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' ChkNulEuri only takes effect inside the mailing-list branch of cmdOK, so it is shown only
    ''' while that option is on.
    ''' </summary>
    Private Sub chkMaillijst_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMaillijst.CheckedChanged
        Try
            If chkMaillijst.Checked Then
                ChkNulEuri.Visible = True
            Else
                ChkNulEuri.Visible = False
            End If
        Catch xpt As Exception
            ErModule = "LA(dn) - FrmLaSerie - chkMaillijst_CheckedChanged"
            ErPres()
        End Try
    End Sub

End Class
