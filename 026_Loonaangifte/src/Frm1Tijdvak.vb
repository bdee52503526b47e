' Lets the user pick the wage-return period for the chosen employer, shows which periods were
' already filed, and marks earlier periods whose corrections go along. Load reads the employer
' record WG, builds lstTV from the first character of WG(21), and lists the history records in
' XLHs in lstReeds. OK first stores the correction choices in TeKorrigerenTV and turns the
' selected index into the period code XmlAangTijdvak, then calls KnopOkClick. KnopOkClick checks
' the history, sets the sequence number and the correction fields, and reports a stop through the
' two form fields. cmdOK_Click reads those fields to decide whether to open Frm2Log1, just close,
' or stay open. Everything else passes through shared module-level variables such as Oude, which
' is reused as a scratch string throughout.
Imports SelnoDor

Public Class Frm1Tijdvak

    ''' <summary>
    ''' Set by KnopOkClick when the user declines to redo a filed period or a correction without the
    ''' final period; cmdOK_Click then clears it and closes the form without opening Frm2Log1.
    ''' </summary>
    Dim StoppenReedsIngediend As Boolean
    ''' <summary>
    ''' Set when the user declines the AWf check; cmdOK_Click clears it and returns, so the form
    ''' stays open for a new choice.
    ''' </summary>
    Dim EvenEruit As Boolean

    Private Sub FrmTijdvak_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Return Then
                ' Enter acts as Tab, and suppressing the key press keeps the Enter itself from
                ' reaching the focused control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, Helplink)
            End If
        Catch ex As Exception
            ErModule = "LA(DN) - Frm0Start - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub FrmTijdvak_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            Fase = 2
            Oude = "Kies hier het aangiftetijdvak in de middelstekolom. "
            Oude = Oude & vbCr
            Oude = Oude & "In de linkerkolom kunt u zien welke aangiften reeds gemaakt zijn."
            Oude = Oude & vbCr
            Oude = Oude & "In de rechterkolom kunt u aangeven voor welke tijdvakken u een correctie mee wilt sturen."
            Oude = Oude & vbCr
            Oude = Oude & "Bijvoorbeeld wanneer u van de Belastingdienst een verplichting heeft gekregen. "
            Oude = Oude & vbCr
            Oude = Oude & "Als u zelf wijzigingen heeft aangebracht in de boekingen dan neemt SelnoDor deze correcties automatisch mee."
            Oude = Oude & vbCr
            Oude = Oude & "Let op! Wanneer u bijvoorbeeld een geboortedatum aanpast selecteert u rechts alle tijdvakken."
            label3.Text = Oude
            ' Oude is a shared scratch string, so it is emptied once the label text has been taken
            ' from it.
            Oude = ""
            Text = "Loonaangifte " & WgNaam

            Fase = 4
            ' Bnaam is set just before CheckBestandOpen; when that check returns True the
            ' application quits before the employer file is read.
            Bnaam = WgNr & "WG.dat"
            If CheckBestandOpen() Then QuitApplication()
            ' ErBnaam holds the full path of the file read next; KeyDown and cmdEinde clear it
            ' again.
            ErBnaam = Pad & WgNr & "\" & WgNr & "WG.dat"
            LeesWgStam()

            ' Everything below reads the first character of WG(21) as the period type, so a value
            ' shorter than 14 characters ends the module with the same SchrijfOpenModuleFix call
            ' that cmdEinde makes.
            If WG(21).Length < 14 Then
                MessKop = "Bestandscontrole"
                MessBody = "Het werkgeversbestand lijkt niet correct. "
                MessBody = MessBody & Environment.NewLine
                MessBody = MessBody & "Loonaangifte wordt gesloten."
                MessBody = MessBody & Environment.NewLine
                MessBody = MessBody & "Ga naar Werkgever tab Loonaangifte en selecteer daar het aangiftetijdvak."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
                QuitApplication()
            End If

            ReserveSRcodeVaststellen()

            Fase = 112
            LeesLoonKode(WgNr)

            Fase = 8
            ' These calls run before lstTV and lstReeds are filled from tijdVak, vla and XLHs.
            Indexeer()
            VulTijdvakken()

            Fase = 19
            lstTV.Items.Clear()
            ' Index 0 is the placeholder, so month i sits at index i (correction entry at 13),
            ' while for other types vla(i) sits at index i + 1 (correction entry at 14);
            ' cmdOK_Click relies on these positions.
            lstTV.Items.Add("Niets gekozen")
            If Val(Strings.Left(WG(21), 1)) = 0 Then
                For i As Integer = 1 To 12
                    lstTV.Items.Add(tijdVak(i))
                Next i
                lstTV.Items.Add("Correctie achteraf")
            Else
                For i As Integer = 0 To 12
                    lstTV.Items.Add(vla(i))
                Next i
                lstTV.Items.Add("Correctie Achteraf")
            End If
            '=== Kijken naar wat in het XLH staat vanuit SelnoDor
            Fase = 131
            Dim TvNr As Integer
            ' XLHs is used from 1 to XLHlaatste; in each record characters 21-22 hold the period
            ' code and 23-26 the sequence number.
            For l As Integer = 1 To XLHlaatste
                TvNr = ConvertToInt32(Mid(XLHs(l), 21, 2))
                Oude = Mid(XLHs(l), 23, 4) & " - "
                ' 91 and 92 are the half-years, any other code of 90 or more is the year, below 13
                ' a month; codes 80-89 match no branch here and are listed by the second pass, so
                ' corrections appear after all regular periods.
                If TvNr = 91 Then
                    lstReeds.Items.Add(Oude & HJ(1))
                ElseIf TvNr = 92 Then
                    lstReeds.Items.Add(Oude & HJ(2))
                ElseIf TvNr >= 90 Then
                    lstReeds.Items.Add(Oude & "Jaar ")
                ElseIf TvNr < 13 Then
                    lstReeds.Items.Add(Oude & tijdVak(TvNr))   '(maand)
                ElseIf TvNr < 80 Then
                    ' Four-week code 40 + n shows vla(n - 1): code 45 shows vla(4), the entry
                    ' cmdOK_Click turned into 45 from index 5. Only entries whose text has a
                    ' numeric value from 0 to 13 get a name; others show only the sequence number.
                    If Val(vla(TvNr - 40 - 1)) >= 0 And Val(vla(TvNr - 40 - 1)) < 14 Then      '4-wekenperiode
                        lstReeds.Items.Add(Oude & vla(TvNr - 40 - 1))
                    Else       'Correctieperiode
                        lstReeds.Items.Add(Oude)
                    End If
                End If
            Next l

            Fase = 132
            For l As Integer = 1 To XLHlaatste
                TvNr = ConvertToInt32(Mid(XLHs(l), 21, 2))
                If TvNr >= 80 And TvNr < 90 Then
                    Oude = Mid(XLHs(l), 23, 4) & " - "
                    ' Example: code 83 is listed as "Jaarcorrectie 3".
                    lstReeds.Items.Add(Oude & "Jaarcorrectie " & TvNr - 80)
                End If
            Next

            Fase = 140
            ' Selecting the placeholder raises SelectedIndexChanged, which leaves lstCorrTV
            ' disabled until a later period is chosen.
            lstTV.SelectedIndex = 0

        Catch Fout As Exception
            ErModule = "LA(dn) - FrmTijdvak - FormLoad"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Called from cmdOK_Click after XmlAangTijdvak has been set; it reports a stop only through
    ''' EvenEruit or StoppenReedsIngediend, and otherwise leaves the period, sequence number and
    ''' correction fields set for the next form.
    ''' </summary>
    Sub KnopOkClick()
        Try
            If chkInclControleAwf.Checked Then
                Oude = "Dit is ingebouwd voor werknemers die binnen 2 maanden ontslagen zijn of werknemers <21 met meerdere boekingen in 1 tijdvak (bv weekloners). "
                Oude = Oude & vbCr
                Oude = Oude & "Gecontroleerd wordt of het juiste tarief AWf is geboekt en zonodig wordt dit aangepast."
                Oude = Oude & vbCr
                Oude = Oude & "Deze optie verandert dus mogelijk boekingen definitief."
                Oude = Oude & vbCr
                Oude = Oude & "Wij adviseren u een kopie van de administratie te maken (dat moet u toch al vanwege de leveringsvoorwaarden)."
                Oude = Oude & vbCr
                Oude = Oude & "U kunt eventueel eerst een LA maken zonder deze optie en dan 1 met deze optie waarna u het verschil kunt analyseren."
                Oude = Oude & vbCr
                Oude = Oude & "Wilt u doorgaan?"
                MessKop = "Controle AWf"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                ' Declining stops here, before the history check, so nothing else is changed.
                If Antw = DialogResult.No Then
                    EvenEruit = True
                    InclContrAwf = False
                    Exit Sub
                Else
                    InclContrAwf = True
                End If
            Else
                InclContrAwf = False
            End If

            Fase = 3

            '===================================================================
            '====================================inlezen lijst met ingediende aangiften
            '===================================================================
            'hier kijken we of er nog gebruik kan worden gemaakt van de historie.
            Dim Hstoppen As Integer
            Dim gevonden As Boolean = False
            For Hstoppen = 1 To XLHlaatste
                ' Numeric comparison, so the stored "05" matches the code "05" or "5"; the first
                ' match ends the search.
                If Val(Mid(XLHs(Hstoppen), 21, 2)) = Val(XmlAangTijdvak) Then
                    gevonden = True
                    Exit For
                End If
            Next

            If gevonden Then
                gevonden = False

                ' In series mode no question is asked: the period is flagged through LTe and
                ' L1Fataal and the method carries on.
                If LaSerie Then
                    LTe = "Dit tijdvak reeds ingediend. OVERGESLAGEN. "
                    L1Fataal = True
                Else
                    Oude = "Voor dit tijdvak is reeds een aangifte ingediend."
                    Oude = Oude & vbCr
                    Oude = Oude & "Als u doorgaat wordt het tijdvak in eerste instantie herrekend (op basis van de huidige boekingen) en kunt u dat printen."
                    Oude = Oude & vbCr
                    Oude = Oude & "U kunt daarna nog beslissen wat u wenst."
                    Oude = Oude & vbCr
                    Oude = Oude & "Wilt u doorgaan?"
                    MessKop = "Controle op Tijdvak"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    ' Clearing XmlAangTijdvak together with the flag makes cmdOK_Click close the
                    ' form without starting Frm2Log1.
                    If Antw = DialogResult.No Then
                        StoppenReedsIngediend = True
                        XmlAangTijdvak = ""
                        Exit Sub
                    End If
                End If
            End If
            'Hier komen we alleen als er geen aangiften in XLH staan voor het betreffende tijdvak of door kunt gaan dit opnieuw te maken.
            '==========================================================================================================================
            '============= Nu de volgnummerbepaling op basis van het huidige aangifte-tijdvak.
            '==========================================================================================================================

            Fase = 6
            Dim VNstoppen As Integer, MaxVn As Integer
            ' The next sequence number follows the highest one over all records, whatever their
            ' period; with no records MaxVn stays 0.
            For VNstoppen = 1 To XLHlaatste
                'Opslingeren om het hoogste volgnummer te selecteren
                If Val(Mid(XLHs(VNstoppen), 23, 4)) > MaxVn Then MaxVn = ConvertToInt32(Mid(XLHs(VNstoppen), 23, 4))
            Next VNstoppen
            ' Adding 10000 and keeping the right four characters pads to four digits: a highest of
            ' 37 gives 10038 and "0038", no records give "0001".
            MaxVn = 10000 + MaxVn + 1
            Oude = MaxVn
            XOpslagVolgNr = Strings.Right(Oude, 4)

            Fase = 18

            ' Zero-based period: month 5 at index 5 gives 4.
            If Not LaSerie Then AangifteTijdvak = lstTV.SelectedIndex - 1
            XMLBapi = True
            XMLmaken = True
            Officieel = True
            ' Both list texts for the correction entry start with "Corr" after UCase, so either
            ' spelling matches; for months index 13 becomes 12 and then 11, the same value as
            ' December, while year type always uses 0.
            If UCase(Strings.Left(lstTV.Text, 4)) = "CORR" Then     'Correctie op Tijdvak in normale aangifte
                AangifteTijdvak = AangifteTijdvak - 1
                If WG(21).Substring(0, 1) = "3" Then AangifteTijdvak = 0
                JaarCorr = True
            ElseIf UCase(Strings.Left(lstTV.Text, 10)) = "JAAR (CORR" Then     'Correctie op Tijdvak in normale aangifte
                AangifteTijdvak = AangifteTijdvak - 1
                If WG(21).Substring(0, 1) = "3" Then AangifteTijdvak = 0
                JaarCorr = True
            Else
                JaarCorr = False
            End If

            '*******************************************************
            '   Lijst varieert van 40 tot 52. 4-wekenperiode
            '                       53 - '4-wekenperiode toevoegen
            '                       80 tm 89 - JaarCorrectie
            '                       90 - Jaarloonaangifte
            '                       91 - 1e Halfjaarloonaangifte
            '                       92 - 2e Halfjaarloonaangifte
            '*******************************************************

            If Not LaSerie Then
                If JaarCorr Then
                    ' The last regular period code that must already exist before a correction
                    ' afterwards: 12 for months, 53 for four weeks, 92 for half-years, 90 for the
                    ' year.
                    Oude = "12"
                    If Strings.Left(WG(21), 1) = "1" Then Oude = "53"
                    If Strings.Left(WG(21), 1) = "2" Then Oude = "92"
                    If Strings.Left(WG(21), 1) = "3" Then Oude = "90"
                    Fout = 1
                    For i As Integer = 1 To XLHlaatste
                        ' Any history record with the final period code clears the flag; the order
                        ' of the records does not matter.
                        If Val(Mid(XLHs(i), 21, 2)) = Val(Oude) Then Fout = 0
                    Next i
                    If Fout = 1 Then
                        Oude = "U dient eerst een normale aangifte voor het laatste tijdvak te maken "
                        Oude = Oude & "alvorens een correctie achteraf te kunnen maken."
                        Oude = Oude & vbCr
                        Oude = Oude & "Als u door gaat wordt dit beschouwd als een losse correctie. "
                        Oude = Oude & vbCr
                        Oude = Oude & "Wilt u doorgaan? "
                        MessKop = "Controle op tijdvak"
                        MessBody = Oude
                        ' Button2 makes No the default answer.
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        If Antw = DialogResult.No Then
                            StoppenReedsIngediend = True
                            Exit Sub
                        End If
                    End If
                End If

                If JaarCorr Then
                    Oude = "In de correctie worden geen totaalbedragen vermeld."
                    Oude = Oude & vbCr
                    Oude = Oude & "Nadat u deze correctie hebt gemaakt en afgesloten"
                    Oude = Oude & vbCr
                    Oude = Oude & "gaat u weer naar Loonaangifte en kiest dan voor Historie."
                    Oude = Oude & vbCr
                    Oude = Oude & "Als u dan klikt op de net gemaakte correctie dan kunt u de"
                    Oude = Oude & vbCr
                    Oude = Oude & "bedragen zien die moeten worden betaald/ontvangen."
                    MessKop = "Bedragen Correcties"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                If JaarCorr Then
                    ' The correction number is one above the highest correction code (81-89). With no
                    ' earlier corrections it is 81; with 81 and 82 present it is 83.
                    MaxVn = 80
                    For VNstoppen = 1 To XLHlaatste
                        'Opslingeren om het hoogste volgnummer te selecteren
                        If Val(Mid(XLHs(VNstoppen), 21, 2)) > MaxVn And Val(Mid(XLHs(VNstoppen), 21, 2)) < 90 Then MaxVn = ConvertToInt32(Mid(XLHs(VNstoppen), 21, 2))
                    Next VNstoppen
                    XmlAangTijdvakCorr = MaxVn + 1
                End If
                ' Turns the correction entry's code into the final regular code: months "13"
                ' becomes 12, four weeks 54 becomes 53, the values checked above.
                If JaarCorr Then XmlAangTijdvak = Val(XmlAangTijdvak) - 1

            End If 'Not LaSerie
        Catch Fout As Exception
            ErModule = "LA(dn) - FrmTijdvak - SubKnopOkClick"
            ErPres()
        End Try
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try
            Fase = 1
            Dim i As Integer
            'TeKorrigerenTV(1)=tijdvak 1 = 1 te korrigeren.
            For i = 1 To lstCorrTV.Items.Count - 1
                If lstCorrTV.GetSelected(i) = True Then
                    TeKorrigerenTV(i - 1) = 4
                ElseIf TeKorrigerenTV(i - 1) = 4 Then
                    TeKorrigerenTV(i - 1) = 0
                End If
            Next i

            Fase = 2
            ' Index 0 is the "Niets gekozen" placeholder.
            If lstTV.SelectedIndex = 0 Then
                MessageBox.Show("U dient een keuze te maken!")
                Exit Sub
            End If

            If Val(Strings.Left(WG(21), 1)) = 0 Then    'AangifteType in maanden
                Oude = lstTV.SelectedIndex
                ' Month codes are two digits: index 3 gives "03", the correction entry gives "13".
                If Len(Oude) = 1 Then Oude = "0" & Oude
                TijdvakNaam = "maand"
            ElseIf Val(Strings.Left(WG(21), 1)) = 1 Then    'AangifteType = uit de 4wekenlijst
                ' Four-week codes are index + 40: vla(0) at index 1 gives 41, the correction entry
                ' at 14 gives 54.
                Oude = IntegerToString(lstTV.SelectedIndex + 40)
                TijdvakNaam = "4weken"
            ElseIf Val(Strings.Left(WG(21), 1)) = 2 Then
                ' Half-year index 1 gives code 91 and index 2 gives 92.
                Select Case lstTV.SelectedIndex
                    Case 1
                        Oude = "91"
                    Case 2
                        Oude = "92"
                End Select
                TijdvakNaam = "halfjaar"

            Else    'AangifteType = jaar
                ' Any other type uses the single year code 90.
                Oude = "90"
                TijdvakNaam = "jaar"
            End If
            XmlAangTijdvak = Oude

            ' Only the first period is free: an office name containing DEMONSTRATIE (but not
            ' exactly DEMONSTRATIEPAKKET), or a key whose 16th character is 2, 3 or 4 for an
            ' employer other than kleineLicentie, stops here for later periods.
            If lstTV.SelectedIndex > 1 Then
                If InStr(UCase(instellingen.naamKantoor), "DEMONSTRATIE") > 0 And Trim(instellingen.naamKantoor) <> "DEMONSTRATIEPAKKET" Then
                    MessKop = "Demonstratieversie SelnoDor"
                    MessBody = "U kunt in de Demonstratieversie alleen loonaangiften zien/maken van periode 1"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else

                    Fase = 753
                    Select Case instellingen.sleutel.Substring(15, 1)
                        Case "2", "3", "4"
                            If WgNr <> instellingen.kleineLicentie Then
                                MessKop = "Licentie beperking"
                                MessBody = "U heeft een licentie voor 1 administratie en kunt voor anderen alleen loonaangiften zien/maken van periode 1"
                                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                    End Select
                End If
            End If

            ' The flags checked next are set only inside KnopOkClick.
            KnopOkClick()

            ' A declined redo still closes the form; only a declined AWf check keeps it open.
            If StoppenReedsIngediend = True Then
                StoppenReedsIngediend = False
            ElseIf EvenEruit = True Then
                EvenEruit = False
                Exit Sub
            Else
                Frm2Log1.Show()
            End If


            Me.Close()

        Catch Fout As Exception
            ErModule = "LA(dn) - FrmTijdvak - cmdOK_click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdSnel_Click(sender As Object, e As EventArgs) Handles CmdSnel.Click
        Try
            ' Unchecking also re-enables CmdSnel through CheckedChanged.
            If chkInclControleAwf.Checked = True Then
                chkInclControleAwf.Checked = False
            End If
            ' AllTheWay stays set when the OK path closes the form; if it is still visible the run
            ' stopped early, so the flag is cleared for a later click.
            AllTheWay = True
            cmdOK_Click(sender, e)
            If Visible Then AllTheWay = False

        Catch Fout As Exception
            ErModule = "LA(dn) - FrmTijdvak - cmdSnel_click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmdX.Click
        Try
            ' Goes back to employer selection instead of ending the application.
            Frm0WgKies.Show()
            Me.Close()
        Catch Fout As Exception
            ErModule = "LA(dn) - FrmTijdvak - cmdX_click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdEinde_Click(sender As Object, e As EventArgs) Handles cmdEinde.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Same closing call as the failed employer check in Load.
            SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
            QuitApplication()

        Catch Fout As Exception
            ErModule = "LA(dn) - FrmTijdvak - cmdX_click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdHist_Click(sender As Object, e As EventArgs) Handles cmdHist.Click
        Try
            ' XLHlaatste of 0 means no history records, so the history form would have nothing to
            ' show.
            If XLHlaatste = 0 Then
                MessageBox.Show("Er zijn nog geen officiele aangiften gedaan.")
                Exit Sub
            End If
            FrmHist.Show()
            Me.Close()
        Catch Fout As Exception
            ErModule = "LA(dn) - FrmTijdvak - cmdX_click"
            ErPres()
        End Try
    End Sub

    Private Sub lstTV_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTV.SelectedIndexChanged

        Try

            ' Indices 0 and 1 have no earlier period, so the correction list is emptied and
            ' disabled for them.
            If lstTV.SelectedIndex > 1 Then
                Fase = 2
                lstCorrTV.Items.Clear()
                lstCorrTV.Items.Add("Niets gekozen")
                Dim i As Integer

                If Val(Strings.Left(WG(21), 1)) = 0 Then    'wg(21) geeft aangiftetype: 0-maanden, 1-4weken, 2-halfjaren, 3-jaren
                    ' Lists every month before the chosen one: with April at index 4 the list
                    ' holds the placeholder and months 1 to 3, and the month correction entry
                    ' lists all twelve.
                    For i = 1 To lstTV.SelectedIndex - 1
                        lstCorrTV.Items.Add(tijdVak(i))   'bij maand
                    Next i
                Else
                    ' For other types vla(0) up to the entry just before the chosen one, so item i
                    ' again matches TeKorrigerenTV(i - 1) in cmdOK_Click.
                    For i = 0 To lstTV.SelectedIndex - 2
                        lstCorrTV.Items.Add(vla(i))
                    Next i
                End If
                Fase = 4
                lblCorrTV.Enabled = True
                lstCorrTV.Enabled = True
            Else
                Fase = 11
                lstCorrTV.Items.Clear()
                lblCorrTV.Enabled = False
                lstCorrTV.Enabled = False
            End If
            Oude = lstTV.Text

        Catch Fout As Exception
            ErModule = "LA(dn) - FrmTijdvak - lstTV_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub chkInclControleAwf_CheckedChanged(sender As Object, e As EventArgs) Handles chkInclControleAwf.CheckedChanged

        ' The quick route cannot be started while the AWf check is on; CmdSnel would uncheck it
        ' anyway.
        If chkInclControleAwf.Checked Then
            CmdSnel.Enabled = False
        Else
            CmdSnel.Enabled = True
        End If

    End Sub

End Class
