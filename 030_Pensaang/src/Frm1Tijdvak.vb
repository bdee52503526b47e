' Lets the user pick the reporting period (tijdvak) for a pension submission and checks that
' choice before handing over to Frm2Log1. Loading reads the employer data and fills two lists:
' lstTV with the periods to choose from, as months or as vla entries depending on the first digit
' of WG(21), and lstReeds with periods already submitted, taken from AZLtijdvakken or decoded from
' the XLHs records. cmdOK_Click turns the chosen list index into the two-digit code
' XmlAangTijdvak, applies the demo and licence limits, detects an existing or later submission and
' asks for confirmation, then calls KnopOkClick to set the shared globals used by later steps.
' Errors in each handler are reported through ErModule and ErPres.
Imports SelnoDor.GeneralFunctions
Imports System.IO

Public Class Frm1Tijdvak

    ' -------------------------------------------------------------------
    ' Naam: FrmTijdvak
    ' Toelichting:
    ' Kiezen van het tijdvak waarover aangifte wordt gedaan
    ' in 1 of alle vestigingen samen.
    ' -------------------------------------------------------------------


    Private Sub FrmTijdvak_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Fase = 0
        ErBnaam = ""
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter is turned into Tab so it moves focus to the next control; suppressing the
                ' key press keeps the Enter itself from reaching the control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
                ' end of enter posting

            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' F1 and F2 both open the same help link.
                Help.ShowHelp(Me, ModLA.Helplink)
                ' end of f1
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ' Each handler puts its own name in ErModule before ErPres reports the error.
            ErModule = "PaSaTkp - FrmTijdvak - Form_KeyDown"
            ErPres()
        End Try
    End Sub


    Private Sub FrmTijdvak_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim Nix, I, k, j, p, q As Integer
        Try
            Fase = 2
            ' Oude is a shared scratch string; it is emptied again once the label text is set.
            Oude = "Bij Werkgever, tab Loonangifte heeft u gekozen of u aangifte doet per maand of per 4 weken"
            Oude += vbCr
            Oude += "(of nog anders). Kies hier het aangiftetijdvak in de middelstekolom. "
            label3.Text = Oude
            Oude = ""
            Label4.Text = "U kunt een reeds aangegeven tijdvak onbeperkt nogmaals samenstellen en indienen."
            Me.Text = "Pensioenaangifte " & ModLA.UitvoerderKorteNaam & " " & WgNaam

            ' Bnaam holds only the file name, while ErBnaam below holds the full path, with the
            ' employer number used as a folder under Pad and as a prefix of the file name.
            Bnaam = WgNr & "WG.dat"
            ' CheckBestandOpen is checked next, and when it returns true the application quits
            ' before any employer data is read.
            Fase = 4

            'initialiseeer file met werkgevers 
            If CheckBestandOpen() Then QuitApplication()
            ErBnaam = Pad & WgNr & "\" & WgNr & "WG.dat"
            ' These reads run before the lists are filled; WG(21), read here, decides below which
            ' set of period names is shown.
            LeesWgStam()     ' inlezen waarde van werkgever 
            LeesLoonKode(WgNr)
            Fase = 8
            Indexeer()
            Fase = 9
            VulTijdvakken()


            Fase = 19
            ' Index 0 of lstTV is the placeholder, so list index n stands for period n. When
            ' WG(21) starts with 0 the twelve months M(1..12) follow; otherwise the thirteen
            ' entries vla(0..12) follow, so vla(k) sits at index k+1.
            lstTV.Items.Clear()
            lstTV.Items.Add("Niets gekozen")
            If Val(Microsoft.VisualBasic.Left(WG(21), 1)) = 0 Then
                For I = 1 To 12
                    lstTV.Items.Add(M(I))
                Next I
            Else
                For I = 0 To 12
                    lstTV.Items.Add(vla(I))
                Next I
            End If

            ' In AZL mode the stored period strings are listed as they are.
            If PAvoorAZL Then
                For j = 1 To AzlLaatste
                    ' formaat  AZLtijdvakken(xaz, 0) = abegroot Van . abegroot Tot & "-" & aindegroot
                    lstReeds.Items.Add(AZLtijdvakken(j, 0))
                Next
            Else
                Fase = 131
                k = 0

                ' The column of the period code is chosen from the first record only: 25 if it
                ' contains PACENT, otherwise 28, and that column is then used for every record.
                If XLHlaatste > 0 Then
                    Nix = InStr(XLHs(1), "PACENT", vbBinaryCompare)
                    If Nix > 0 Then
                        Fase = 1311
                        k = 25
                    Else
                        Fase = 1312
                        k = 28
                    End If

                    For I = 1 To XLHlaatste
                        ' Codes decode as: 91 and 92 the half-years HJ(1) and HJ(2), 90 and above
                        ' a whole year, 1 to 12 a month M(j), and higher codes below 80 an entry
                        ' vla(j-41), e.g. code 43 shows vla(2), which is index 3 in lstTV under
                        ' the second layout. Codes 80 to 89 are not listed by this loop.
                        j = ConvertToInt32(Mid(XLHs(I), k, 2))
                        Oude = Mid(XLHs(I), k, 2) & " - "
                        If j = 91 Then
                            lstReeds.Items.Add(Oude & HJ(1))    ' Eerste periode = 1e halfjaar
                        ElseIf j = 92 Then
                            lstReeds.Items.Add(Oude & HJ(2))    ' Eerste periode = 2e halfjaar
                        ElseIf j >= 90 Then
                            lstReeds.Items.Add(Oude & "Jaar(loonOpg)")  ' Eerste periode = hele jaar
                        ElseIf j < 13 Then
                            lstReeds.Items.Add(Oude & M(j))     ' bijv 1-1t/m hele jaar
                        ElseIf j < 80 Then                  ' 41-41t/m hele jaar zijn TAW- periode
                            ' jaarcorrectie
                            lstReeds.Items.Add(Oude & vla(j - 40 - 1))     ' bijv 1-1t/m hele jaar
                        End If
                    Next I

                    ' in xmlvar(20) staat waarover een XML is opgeslagen
                    Fase = 132
                    For I = 1 To XLHlaatste
                        ' The two characters just before the period code hold a correction number;
                        ' values 80 to 89 are listed as a year correction p-80, e.g. 83 shows
                        ' Jaarcorrectie 3.
                        p = Val(Mid(XLHs(I), k - 2, 2))
                        If p >= 80 And p < 90 Then
                            lstReeds.Items.Add(Oude & "Jaarcorrectie " & DoubleToString(p - 80))     ' 80-1t/m PA voor TAW-jr 1
                        End If
                    Next I
                End If
            End If

            Fase = 140
            ' The form starts with the placeholder selected, which cmdOK_Click refuses.
            lstTV.SelectedIndex = 0

        Catch ex As Exception
            ErModule = "PaSaTkp - FrmTijdvak - FormLoad"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Sets the shared state for the submission about to be made: the next storage sequence number
    ''' in XOpslagVolgNr, AangifteTijdvak, the XML flags and JaarCorr.
    ''' </summary>
    Sub KnopOkClick()   ' wordt ook aangeroepen door FrmBs als eerst sender is
        Dim Nix, I, Lengte, Inleg As Integer
        Try
            Fase = 6
            ' bepalen volgnr
            If PAvoorTKP Then
                Fase = 1312
                ' The sequence number is read at column 30, four wide, for TKP records, and
                ' otherwise at column 27, two wide.
                Inleg = 30
                Lengte = 4
            Else
                Fase = 1311
                Inleg = 27
                Lengte = 2
            End If

            ' Nix becomes the highest sequence number stored so far, or stays 0 when there are no
            ' records.
            Nix = 0
            For I = 1 To XLHlaatste
                If Val(Mid(XLHs(I), Inleg, Lengte)) > Nix Then
                    Nix = ConvertToInt32(Mid(XLHs(I), Inleg, Lengte))
                End If
            Next I
            ' Adding 10001 gives the next number behind a leading 1, so taking the rightmost
            ' Lengte digits keeps the leading zeros: a highest number of 14 gives 10015, which
            ' becomes 15 at width 2 or 0015 at width 4, and no records give 01 or 0001.
            Nix += 10001    ' Tbv OPSLAGnaam 1e 0=T, 00 en dan 001
            Oude = IntegerToString(Nix)      ' bijv. 10100  = O 15 1 in hex 1=O 
            XOpslagVolgNr = Microsoft.VisualBasic.Right(Oude, Lengte)     ' bijv. 015 als lengte=3
            Fase = 18
            ' Under LaSerie, AangifteTijdvak is left as it was set elsewhere; otherwise it is the
            ' zero-based period, one less than the list index because of the placeholder entry.
            If LaSerie Then
                ' AangifteTijdvak.. wordt gevuld in subVulCombos
            Else
                AangifteTijdvak = lstTV.SelectedIndex - 1
            End If
            XMLBapi = True
            XMLmaken = True
            Officieel = True
            ' A selected text starting with CORR or JAAR (CORR marks a correction: the period
            ' steps back by one and JaarCorr is set; any other text clears JaarCorr, so an earlier
            ' run cannot leave it on.
            If UCase(Microsoft.VisualBasic.Left(lstTV.Text, 4)) = "CORR" Then
                AangifteTijdvak -= 1
                JaarCorr = True
            ElseIf UCase(Microsoft.VisualBasic.Left(lstTV.Text, 10)) = "JAAR (CORR" Then
                AangifteTijdvak -= 1
                JaarCorr = True
            Else
                JaarCorr = False
            End If

        Catch ex As Exception
            ErModule = "PaSaTkp - FrmTijdvak - SubKnopOkClick"
            ErPres()
        End Try
    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        Dim Index, Nix, I, j, Werknemer, Vanaf, Tot As Integer
        Dim TvBestaat As Boolean
        Dim Gs As String
        Try
            Fase = 2
            ' Nothing happens until a real period is picked.
            If lstTV.SelectedIndex = 0 Then
                MessageBox.Show("U dient een keuze te maken!")
                Exit Sub
            End If

            ' Uit WgTab Loonangifte blijkt of je per maand of 4 weken aangeeft

            ' Inlezen keuze tijdvak uit de combo
            If Val(Microsoft.VisualBasic.Left(WG(21), 1)) = 0 Then
                ' With the monthly layout the code is the list index as two digits, e.g. index 3
                ' gives 03.
                Oude = IntegerToString(lstTV.SelectedIndex)
                If Len(Oude) = 1 Then Oude = "0" & Oude

            ElseIf Val(Microsoft.VisualBasic.Left(WG(21), 1)) = 1 Then
                ' With layout 1 the code is the index plus 40, e.g. index 3 gives 43, which the
                ' load code decodes back to vla(2).
                j = lstTV.SelectedIndex
                j += 40
                Oude = IntegerToString(j)
            ElseIf Val(Microsoft.VisualBasic.Left(WG(21), 1)) = 2 Then
                ' het eerste tijdvak dat weggaat is bepalend voor of halfjaar of heel jaar
                j = lstTV.SelectedIndex
                ' With layout 2 only the two half-years are allowed, coded 91 and 92; any layout
                ' value other than 0, 1 or 2 gives the whole-year code 90.
                If j = 1 Then Oude = "91" ' eerste tijdvak bepaalt HJ of heel jaar
                If j = 2 Then Oude = "92" ' eerste tijdvak bepaalt HJ of heel jaar
                If j <> 1 AndAlso j <> 2 Then
                    MessageBox.Show("U dient het 1e of 2e halfjaar te kiezen!")
                    Exit Sub
                End If
            Else    ' eerste periode van aangifte = 1 jan.
                Oude = "90"
            End If
            XmlAangTijdvak = Oude
            ' eerste tijdvak dat weggaat is bepalend voor of halfjaar of heel jaar

            If lstTV.SelectedIndex > 1 Then
                ' Only periods after the first pass through the demo and licence limits. A demo
                ' office name blocks them unless the trimmed name is exactly DEMONSTRATIEPAKKET.
                If InStr(UCase(instellingen.naamKantoor), "DEMONSTRATIE", CompareMethod.Binary) > 0 And
                    Trim(instellingen.naamKantoor) <> "DEMONSTRATIEPAKKET" Then
                    MessKop = "Demonstratieversie LogiSal"
                    MessBody = "U kunt in de Demonstratieversie alleen loonaangiften zien/maken van periode 1"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                Fase = 753
                ' The sixteenth character of the licence key decides the licence kind; with 2, 3
                ' or 4, later periods are open only for the employer in kleineLicentie. A key
                ' shorter than 16 characters makes Substring throw, which lands in the catch
                ' below.
                Gs = instellingen.sleutel.Substring(15, 1)
                If (Gs = "2" Or Gs = "3" Or Gs = "4") AndAlso WgNr <> instellingen.kleineLicentie Then
                    MessKop = "Licentie beperking"
                    MessBody = "U heeft een licentie voor 1 administratie en kunt voor anderen "
                    MessBody += "alleen loonaangiften zien/maken van periode 1"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If


            Fase = 3
            ' de volgende 4 moeten altijd gedaan worden ook als reeds gedaan omdat 
            ' na het correctie doen de bestanden net zo moeten zijn als na het normaal doen
            Index = lstTV.SelectedIndex - 1
            TvBestaat = False
            ' TvBestaat tells whether this period already has a stored submission. In AZL mode the
            ' dd/mm/yyyy start and end dates in LaTV are cut down to ddmm-ddmm and matched against
            ' the stored strings; otherwise the code is matched at column 28 for TKP records or at
            ' column 25 for the others.
            If PAvoorAZL Then  ' AZLtijdvakken(x, 0) = AZHJVan. AZHJVan & "-" & AZHJTot)
                For j = 1 To AzlLaatste
                    Oude = LaTV(Index, 0).Substring(0, 2) & LaTV(Index, 0).Substring(3, 2) & "-" &
                           LaTV(Index, 1).Substring(0, 2) & LaTV(Index, 1).Substring(3, 2)
                    ' Oude = Us(0, 6) In het format 15/09/2007 - 15/12/2007  (wordt ingevuld in basis module InVullenGeg in XMLritten)
                    If AZLtijdvakken(j, 0) = Oude Then
                        TvBestaat = True
                        Exit For
                    End If
                Next
            ElseIf PAvoorTKP Then
                For j = 1 To XLHlaatste
                    If Mid(XLHs(j), 28, 2) = XmlAangTijdvak Then
                        TvBestaat = True
                        Exit For
                    End If
                Next
            Else
                For j = 1 To XLHlaatste
                    If Mid(XLHs(j), 25, 2) = XmlAangTijdvak Then
                        TvBestaat = True
                        Exit For
                    End If
                Next
            End If

            Fase = 7
            OudeOvernieuwViaCorrectie = False
            Nix = 0
            ' Nix is the highest chosen period stored in AZLtijdvakken(j,2). Outside AZL mode it
            ' stays 0, and because index 0 was refused above, OudeOvernieuwViaCorrectie can become
            ' true only in AZL mode.
            If PAvoorAZL Then
                ' AZLtijdvakken(x, 0) = AZHJVan . AZHJVan & "-" & AZHJTot   ' afhalen voor oude / huidige code
                ' AZLtijdvakken(x, 2) = gekozen tijdvak
                For j = 1 To AzlLaatste
                    If Val(AZLtijdvakken(j, 2)) > Nix Then Nix = ConvertToInt32(AZLtijdvakken(j, 2))
                Next
            End If

            ' zoeken naar vorig tijdvak
            If lstTV.SelectedIndex < Nix Then
                ' A period before the latest one is redone as a correction; the latest period
                ' itself counts as one only once a month has passed after 31 December of ditJaar.
                OudeOvernieuwViaCorrectie = True   ' herrekend op basis van huidige stand met nieuw nr
            ElseIf lstTV.SelectedIndex = Nix Then   ' kan herhaald worden TOT 1 A 2 MND. NA TIJDVAK  
                ' tijdvak is te overnieuw als pa dag na het betreffende tijdvak  
                If Convert.ToDateTime("31/12/" & ditJaar.ToString()).AddMonths(1) < Date.Now Then
                    OudeOvernieuwViaCorrectie = True
                End If
            End If

            ' ------------------------------------------------------
            Fase = 31
            ' An existing submission for this period needs the user's consent before it is
            ' rebuilt.
            If TvBestaat Then
                Oude = "Voor dit tijdvak is reeds een aangifte samengesteld."
                Oude += vbCr
                Oude += "Als u doorgaat wordt het tijdvak in eerste instantie herrekend (op basis van de huidige boekingen) en kunt u dat printen."
                Oude += vbCr
                Oude += "U kunt daarna nog beslissen wat u wenst."
                Oude += vbCr
                Oude += "Wilt u doorgaan?"
                MessKop = "Controle op tijdvak"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw <> Windows.Forms.DialogResult.Yes Then     ' nee
                    ' Declining clears XmlAangTijdvak, so no period is left chosen.
                    XmlAangTijdvak = ""
                    Exit Sub
                End If


                ' als reeds een aangifte voor dit tijdvak, dan vraag initieel/laatste nog vóór plaatselijke versie
                Fase = 332
                ' The correction question is asked only when the period end in LaTV(Index,1) lies
                ' more than a month in the past and a correction was detected above.
                If Convert.ToDateTime(LaTV(Index, 1)).AddMonths(1) < Date.Now Then  ' formaat laTV("08/05/2007", 1) =  01/01/2007 - 31/03/2007
                    Fase = 333
                    If OudeOvernieuwViaCorrectie Then
                        ' initieel of correctie
                        Fase = 334
                        Oude = "Er is reeds een aangifte ingediend NA dit tijdvak."
                        Oude += vbCr
                        If PAvoorAZL Then
                            Oude += "Hierdoor wordt deze aangifte (technisch gesproken) als een aanvulling ingediend."
                        Else
                            Oude += "Hierdoor wordt deze aangifte (technisch gesproken) als een correctie ingediend."
                        End If
                        Oude += vbCr
                        Oude += "Wilt u doorgaan?"
                        MessKop = "Initieel of correctie"
                        MessBody = Oude
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        ' No clears the flag and stops, Cancel stops and leaves the flag as it
                        ' was, and Yes keeps it on; only Yes goes on.
                        If Antw = Windows.Forms.DialogResult.No Then
                            OudeOvernieuwViaCorrectie = False
                            Exit Sub
                        ElseIf Antw = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub

                        Else    ' doorgaan met correcties
                            OudeOvernieuwViaCorrectie = True
                        End If
                    End If
                End If
            End If

            ' KnopOkClick runs only after every check has passed; then the next form opens and
            ' this one closes.
            KnopOkClick()   ' slaat selectie op


            Frm2Log1.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "PaSaTkp - FrmTijdvak - cmdOK_click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdSnel_Click(sender As System.Object, e As System.EventArgs) Handles CmdSnel.Click

        Try
            ' Refresh paints the waiting text before the work in cmdOK_Click starts.
            CmdSnel.Text = "MOMENT AUB"
            Me.Refresh()
            ' AllTheWay stays set only if cmdOK_Click got through and closed the form; if it
            ' stopped early the form is still visible and the flag is cleared again.
            AllTheWay = True
            cmdOK_Click(sender, e)
            If Me.Visible Then AllTheWay = False
            CmdSnel.Text = "Voltooi"
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmTijdvak - cmdSnel_click"
            ErPres()
        End Try

    End Sub

    Private Sub cmdX_Click(sender As System.Object, e As System.EventArgs) Handles cmdX.Click
        Try
            ' Goes back to choosing an employer.
            Frm0WgKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmTijdvak - cmdX_click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdEinde_Click(sender As System.Object, e As System.EventArgs) Handles cmdEinde.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' The open-module entry for this user's pension module is written with False before
            ' the application quits.
            SchrijfOpenModuleFix(False, "PensioenAangifte" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmTijdvak - cmdX_click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdHist_Click(sender As System.Object, e As System.EventArgs) Handles cmdHist.Click
        Try
            ' History needs at least one stored XLHs record.
            If XLHlaatste = 0 Then
                MessageBox.Show("Er zijn nog geen officiele aangiften gedaan.")
                Exit Sub
            End If
            FrmHist.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmTijdvak - cmdX_click"
            ErPres()
        End Try
    End Sub

    Private Sub lstTV_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstTV.SelectedIndexChanged
        Try
            ' Once a real period is chosen, the labels switch to the hints for a chosen period;
            ' going back to index 0 leaves them as they were.
            If lstTV.SelectedIndex <> 0 Then
                Fase = 1
                Oude = "Als er deze periode mensen uit dienst zijn gegaan dan dient "
                Oude += "de datum uit dienst bij Werknemer tab Algemeen te zijn vermeld. "
                label3.Text = Oude
                Oude = "U kunt een aangegeven tijdvak onbeperkt nogmaals samenstellen en indienen."
                Oude += vbCr
                Oude += "LogiSal signaleert het als er correcties zijn. "
                Label4.Text = Oude
            End If

        Catch ex As Exception
            ErModule = "PaSaTkp - FrmTijdvak - lstTV_SelectedIndexChanged"
            ErPres()
        End Try

    End Sub

End Class
