' Lets the user pick the return period for the current employer, shows the periods already in
' history, and then prepares shared globals for the next form. On load it reads the employer's
' data. It fills lstTV with a placeholder, twelve entries M(1..12) and thirteen entries
' vla(1..13), and summarises each history line XLHs(1..XLHlaatste) into lstReeds. cmdOK_Click maps
' the chosen index to a period code, applies demo and licence limits, and weighs the code against
' history to choose a normal, supplementary or correction submission. It then derives
' XOpslagVolgNr, calls KnopOkClick, opens Frm2Log1 and closes; CmdSnel runs the same path with
' AllTheWay set.
Imports SelnoDor.GeneralFunctions

Public Class Frm1Tijdvak

    Private Sub FrmTijdvak_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each handler sets Fase as a progress marker and, in its Catch, names itself in ErModule
        ' before calling ErPres.
        Fase = 0 : ErBnaam = ""
        Try
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                System.Diagnostics.Process.Start(HelpLink)
                ' Marks the key as handled so F1/F2 goes no further than opening HelpLink.
                e.SuppressKeyPress = True
            End If
        Catch exc As Exception
            ErModule = "UPA - FrmTijdvak - Form_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub SetToolTips()
        ' A fresh ToolTip component is created on each call and attached to the three buttons.
        Dim tt As New System.Windows.Forms.ToolTip()
        Try
            Fase = 0 : ErBnaam = ""

            tt.SetToolTip(btnIntrek, "Geef handmatig intrekkingen op.")
            tt.SetToolTip(cmdOK, "Stap voor stap naar de aangifte.")
            tt.SetToolTip(CmdSnel, "Doet alle stappen automatisch tenzij er een melding komt.")
        Catch exc As Exception
            ErModule = "UPA - Frm1Tijdvak - SetToolTips" : ErPres()
        End Try
    End Sub

    Private Sub FrmTijdvak_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' BringToFront has its own empty Catch, so a failure there does not skip the rest of
            ' the load.
            Try
                Me.BringToFront()
            Catch exc As Exception
            End Try
            ' The automatic all-steps button is hidden for any of these five variants, so they can
            ' only go step by step.
            If UpaVoorAGH Or UpaVoorPGB Or UpaVoorTKP Or UpaVoorCEN Or UpaVoorCAP Then CmdSnel.Visible = False

            Fase = 2 : Oude = "Bij Werkgever, tab Loonaangifte heeft u gekozen of u aangifte doet per maand of per 4 weken"
            Oude = Oude & vbCr & "(of nog anders). Kies hier het aangiftetijdvak in de middelstekolom. "
            label3.Text = Oude : Oude = ""
            Label4.Text = "U kunt een reeds aangegeven tijdvak onbeperkt nogmaals samenstellen en indienen."
            Me.Text = "UPA " & UitvoerderKorteNaam & " " & WgNaam
            SetToolTips()
            Bnaam = WgNr & "WG.dat"

            ' If CheckBestandOpen reports True the application quits before any employer data is
            ' read; Bnaam is set first, presumably for that check.
            Fase = 4 : If CheckBestandOpen() = True Then QuitApplication()
            ' Full path kept in ErBnaam so an error during the reads below is reported against
            ' this file.
            ErBnaam = Pad & WgNr & "\" & WgNr & "WG.dat"
            LeesWgVoorUpa()
            LeesLoonKode(WgNr)

            Fase = 8 : Indexeer()
            ' List layout: index 0 is the placeholder, 1 to 12 come from M, and 13 to 25 come from
            ' vla; cmdOK_Click depends on these positions.
            Fase = 19 : lstTV.Items.Clear() : lstTV.Items.Add("Niets gekozen")
            Dim i, n As Int32 : Dim q As String
            Fase = 191
            For i = 1 To 12
                lstTV.Items.Add(M(i))
            Next
            Fase = 192 : For i = 1 To 13 : lstTV.Items.Add(vla(i)) : Next

            Fase = 140 : q = "" : Dim strMndken As String = " (Mnd)"
            For i = 1 To XLHlaatste
                ' InStr starting at 1-based position 22 finds the first "P" from zero-based index
                ' 21 on; its 1-based result n is the zero-based index just past the "P", so
                ' Substring(n, 2) is the two-digit period code.
                n = InStr(22, XLHs(i), "P")
                q = XLHs(i).Substring(n, 2)
                ' Codes 40 to 54 are four-week periods (41 to 53 are produced below).
                If Val(q) > 39 And Val(q) < 55 Then strMndken = " (4w)" Else strMndken = " (Mnd)"
                q = q & strMndken & " "
                ' When a line has no "TKP", InStr gives 0 and the "T" search starts at position 2.
                n = InStr(InStr(XLHs(i), "TKP") + 2, XLHs(i), "T")
                ' Takes the four characters after the first "T" in the line, past a "TKP".
                q = q & " T=" & Mid(XLHs(i), n + 1, 4)
                ' For a code of 43 with four characters 0012 after the "T", the entry reads "43
                ' (4w)  T=0012".
                lstReeds.Items.Add(q)
            Next

            ' Selecting index 0 raises SelectedIndexChanged, which does nothing for 0, so the
            ' start-up label texts stay.
            lstTV.SelectedIndex = 0

        Catch exc As Exception
            ErModule = "UPA - FrmTijdvak - FormLoad" : ErPres()
        End Try
    End Sub

    Public Sub KnopOkClick()
        Try
            Fase = 6
            Fase = 10
            ' Only these three flags are set; the earlier Fase values are overwritten at once.
            Fase = 18 : XMLBapi = True : XMLmaken = True : Officieel = True
        Catch exc As Exception
            ErModule = "UPA - FrmTijdvak - SubKnopOkClick" : ErPres()
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            Fase = 2
            ' Index 0 is the placeholder, so nothing else runs until a real period is chosen.
            If lstTV.SelectedIndex = 0 Then MessageBox.Show("U dient een keuze te maken!") : Exit Sub
            Fase = 22 : Dim LHl As Int32 = XLHlaatste : Dim t, tvmax, pi, pj As Int32 : Dim vrm As String
            ' Indices 1 to 12 are months: index 3 gives code "03" and AangifteTijdvak 2; single
            ' digits are padded to two characters.
            If lstTV.SelectedIndex < 13 Then
                If Tv4w = True Then
                    MessKop = "Controle tijdvak"
                    MessBody = "De eerste aangifte in historie is voor 4 weken. Wilt u doorgaan?"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If Antw = DialogResult.No Then Exit Sub
                End If
                TijdvakcodeDezeAangifte = IntegerToString(lstTV.SelectedIndex)
                If Len(TijdvakcodeDezeAangifte) = 1 Then TijdvakcodeDezeAangifte = "0" & TijdvakcodeDezeAangifte
                AangifteTijdvak = lstTV.SelectedIndex - 1
                ' pi is raised by 2 before each read, so the 14 rows of LaTV take
                ' DagenFix(40)/(41) up to DagenFix(66)/(67), each followed by "/" and Jaar.
                Fase = 10 : pi = 38
                For pj = 0 To 13
                    pi += 2 : LaTV(pj, 0) = DagenFix(pi) & "/" & Jaar
                    LaTV(pj, 1) = DagenFix(pi + 1) & "/" & Jaar
                Next pj
            ElseIf lstTV.SelectedIndex < 26 Then
                ' Index 13, the first four-week period, is excluded, so it is never asked about a
                ' month history.
                If Tv4w = False And XLHlaatste > 0 And lstTV.SelectedIndex > 13 Then
                    MessKop = "Controle tijdvak"
                    MessBody = "De eerste aangifte in historie is voor Maand. Wilt u doorgaan?"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If Antw = DialogResult.No Then Exit Sub
                End If
                ' Indices 13 to 25 become codes 41 to 53: index 13 gives 13 - 12 + 40 = 41 and
                ' AangifteTijdvak 0, and index 25 gives 53 and AangifteTijdvak 12.
                tvmax = lstTV.SelectedIndex - 12 : tvmax += 40
                TijdvakcodeDezeAangifte = IntegerToString(tvmax)
                AangifteTijdvak = lstTV.SelectedIndex - 13
                ' Same LaTV fill as for months but from pi = 8, reading DagenFix(10)/(11) up to
                ' DagenFix(36)/(37).
                Fase = 10 : pi = 8
                For pj = 0 To 13
                    pi += 2 : LaTV(pj, 0) = DagenFix(pi) & "/" & Jaar
                    LaTV(pj, 1) = DagenFix(pi + 1) & "/" & Jaar
                Next pj
            ElseIf lstTV.SelectedIndex = 26 Then
                TijdvakcodeDezeAangifte = "91" : AangifteTijdvak = 1
            ElseIf lstTV.SelectedIndex = 27 Then
                TijdvakcodeDezeAangifte = "92" : AangifteTijdvak = 2
            ElseIf lstTV.SelectedIndex = 28 Then
                TijdvakcodeDezeAangifte = "90" : AangifteTijdvak = 1
            End If
            Fase = 4
            If ChkTest.Checked = True Then TestleveringUpa = True Else TestleveringUpa = False

            Fase = 5
            ' Index 1 skips the demo and licence checks, so the first period stays open to every
            ' user.
            If lstTV.SelectedIndex > 1 Then
                ' Blocks only when the office name contains the demo word yet is not exactly that
                ' package name after trimming.
                If InStr(UCase(instellingen.naamKantoor), "DEMONSTRATIE") > 0 And Trim(instellingen.naamKantoor) <> "DEMONSTRATIEPAKKET" Then
                    MessKop = "Demonstratieversie LogiSal" : MessBody = "U kunt in de Demonstratieversie alleen loonaangiften zien/maken van periode 1"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
                End If
                Fase = 753 : vrm = instellingen.sleutel.Substring(15, 1)

                ' One character of the key, at index 15, decides the restriction; with 2, 3 or 4
                ' only the employer in kleineLicentie may go past period 1.
                If vrm = "2" Or vrm = "3" Or vrm = "4" Then
                    If WgNr <> instellingen.kleineLicentie Then
                        MessKop = "Licentie beperking" : MessBody = "U heeft een licentie voor 1 administratie en kunt voor anderen alleen loonaangiften zien/maken van periode 1"
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
                    End If
                End If

            End If

            Fase = 3 : OudeOvernieuwViaCorrectie = False : OudeOvernieuwViaAanvulling = False
            Dim twee As Integer = 0 : Dim mmax As Integer = 0, int As Integer
            ' Scans every history line: mmax becomes the highest period code filed, and twee
            ' counts lines whose code equals the chosen one; codes are compared as numbers, so
            ' month and four-week codes share one scale.
            For pi = 1 To LHl
                ' Substring(21) shifts InStr's result by 21, so pj is the zero-based index just
                ' after the first "P" from index 21; with no "P", pj is 21.
                pj = InStr(XLHs(pi).Substring(21), "P") + 21
                If ConvertToInt32(XLHs(pi).Substring(pj, 2)) > mmax Then mmax = ConvertToInt32(XLHs(pi).Substring(pj, 2))
                If XLHs(pi).Substring(pj, 2) = TijdvakcodeDezeAangifte Then twee += 1
            Next
            If twee > 0 Then
                Fase = 331 : Oude = "Voor dit tijdvak is reeds een aangifte ingediend."
                Oude = Oude & vbCr & "Wilt u doorgaan?"
                MessKop = "Controle op tijdvak" : MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                ' Only this exit clears the chosen code; the later exits leave
                ' TijdvakcodeDezeAangifte set.
                If Antw = DialogResult.No Then TijdvakcodeDezeAangifte = "" : Exit Sub
                Fase = 332
                ' A supplement is offered only for a re-filed period with a later code already in
                ' history; choosing No keeps both flags False, so the submission stays normal.
                If mmax > ConvertToInt32(TijdvakcodeDezeAangifte) Then
                    Fase = 333
                    If mmax > ConvertToInt32(TijdvakcodeDezeAangifte) Then  'hierdoor loze aanvalling
                        Fase = 334
                        Oude = "Er is reeds een aangifte ingediend NA dit tijdvak."
                        Oude = Oude & vbCr & "Hierdoor wordt deze aangifte (technisch gesproken) als een aanvulling ingediend."
                        Oude = Oude & vbCr & "Eventuele intrekkingen dient u (via de knop HI) handmatig toe te voegen."
                        Oude = Oude & vbCr & "Kies Ja (aanvulling) Nee (toch een normale aangifte) of Cancel."
                        MessKop = "Initieel of aanvulling" : MessBody = Oude
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        If Antw = DialogResult.No Then
                        ElseIf Antw = DialogResult.Cancel Then
                            Exit Sub
                        Else
                            OudeOvernieuwViaAanvulling = True : OudeOvernieuwViaCorrectie = False
                            ' When the working year ditJaar is before today's year, the user may
                            ' switch the supplement to a correction.
                            If Date.Today.Year > ditJaar Then
                                Oude = "U werkt in een voorgaand jaar. "
                                Oude = Oude & vbCr & "Technisch wordt dit nu een Losse Correctie"
                                Oude = Oude & vbCr & "Kies Ja voor correctie of Nee voor aanvulling of Cancel"
                                MessKop = "Correctie of Aanvulling" : MessBody = Oude
                                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                                If Antw = DialogResult.Yes Then
                                    OudeOvernieuwViaCorrectie = True : OudeOvernieuwViaAanvulling = False
                                ElseIf Antw = DialogResult.No Then
                                    OudeOvernieuwViaCorrectie = False : OudeOvernieuwViaAanvulling = True
                                Else
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Withdrawals (HInwteller > 0) cannot go in a normal submission, so one of the two
            ' flags is forced on: correction when the period was never filed, otherwise
            ' supplement.
            If OudeOvernieuwViaCorrectie = False And OudeOvernieuwViaAanvulling = False And HInwteller > 0 Then
                If twee = 0 Then
                    Oude = "Intrekkingen kunnen alleen in correctie- of aanvullingsberichten."
                    Oude = Oude & vbCr & "Voor dit tijdvak is nog geen aangifte via LogiSal samengesteld."
                    Oude = Oude & vbCr & "Dan kan een correctiebericht niet."
                    Oude = Oude & vbCr & "Wilt u toch doorgaan?."
                    Oude = Oude & vbCr
                    MessKop = "Correctie door intrekkingen " : MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If Antw = DialogResult.No Then Exit Sub
                    OudeOvernieuwViaCorrectie = True
                Else
                    Oude = "Intrekkingen kunnen alleen in correctie- of aanvullingsberichten."
                    Oude = Oude & vbCr & "Deze aangifte wordt daardoor als een aanvulling ingediend."
                    Oude = Oude & vbCr
                    MessKop = "Correctie door intrekkingen " : MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                    If Antw = Windows.Forms.DialogResult.Cancel Then Exit Sub
                    OudeOvernieuwViaAanvulling = True
                End If
                Oude = ""
            End If

            Fase = 4
            If UpaVoorAGH = True Or UpaVoorPGB = True Then
                ' The sequence number starts as two-digit month plus two-digit day; in a later
                ' year the month keeps counting past 12, so March one year after ditJaar on day 7
                ' gives 15 and 07, i.e. "1507".
                t = Date.Now.Month : int = Date.Now.Year
                If int <> ditJaar _
                Then t = (int - ditJaar) * 12 + t
                If t < 10 Then XOpslagVolgNr = "0" Else XOpslagVolgNr = ""
                XOpslagVolgNr = XOpslagVolgNr & t.ToString
                t = Date.Now.Day
                If t < 10 Then XOpslagVolgNr = XOpslagVolgNr & "0"
                XOpslagVolgNr = XOpslagVolgNr & t.ToString
                twee = 0
                Dim wisselend As Boolean = True
                ' The scan restarts after each bump until no history line has that number in the
                ' four characters after its first "T"; "0907" taken becomes 908, padded back to
                ' "0908".
                Do
                    wisselend = True
                    For pi = 1 To XLHlaatste
                        twee = InStr(XLHs(pi), "T")
                        If XLHs(pi).Substring(twee, 4) = XOpslagVolgNr Then
                            wisselend = False : XOpslagVolgNr = (ConvertToInt32(XOpslagVolgNr) + 1).ToString
                            If XOpslagVolgNr.Length = 3 Then XOpslagVolgNr = "0" & XOpslagVolgNr
                            Exit For
                        End If
                    Next pi
                Loop Until wisselend = True
            Else                                                                                           ' $TKP2019 op basis van nieuwe nummering TKP toegevoegd
                ' Other variants take the highest four-digit number after the "T" that follows
                ' "TKP" and add one.
                Dim six As Int32 = 0 : Dim sax As Int32 = 0 : Dim mt As Int32 = 0 : Dim nt As Int32
                For pi = 1 To XLHlaatste
                    sax = InStr(XLHs(pi), "TKP")
                    If sax < 0 Then sax = 0
                    six = InStr(sax + 2, XLHs(pi), "T")
                    If ConvertToInt32(XLHs(pi).Substring(six, 4)) > mt Then mt = ConvertToInt32(XLHs(pi).Substring(six, 4))
                Next
                ' Adding 10000 and dropping the first digit keeps four zero-padded digits: mt = 37
                ' gives 10038 and "0038"; mt = 9999 gives 20000 and "0000".
                nt = 10000 + mt + 1
                XOpslagVolgNr = nt.ToString.Substring(1, 4)
            End If

            ' KnopOkClick sets the submission flags before the next form opens and this one
            ' closes.
            Fase = 5 : KnopOkClick() : Frm2Log1.Show() : Me.Close()
        Catch exc As Exception
            ErModule = "UPA - FrmTijdvak - cmdOK_click" : ErPres()
        End Try
    End Sub
    Private Sub CmdSnel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSnel.Click
        Try
            AllTheWay = True : cmdOK_Click(sender, e)
            ' A successful run closes the form, so still being visible means cmdOK_Click left
            ' early, and the flag is cleared so later steps run one by one.
            If Me.Visible Then AllTheWay = False
        Catch exc As Exception
            ErModule = "UPA - FrmTijdvak - cmdSnel_click" : ErPres()
        End Try
    End Sub

    Private Sub cmdX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdX.Click
        Try
            ' Goes back to the employer-choice form.
            Frm0WgKies.Show() : Me.Close()
        Catch exc As Exception
            ErModule = "UPA - FrmTijdvak - cmdX_click" : ErPres()
        End Try
    End Sub
    Private Sub cmdEinde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEinde.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Passes False together with "UPA" plus the login name, before quitting the
            ' application.
            SchrijfOpenModuleFix(False, "UPA" & gebruiker.loginNaam)
            QuitApplication()
        Catch exc As Exception
            ErModule = "UPA - FrmTijdvak - cmdX_click" : ErPres()
        End Try
    End Sub
    Private Sub cmdHist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHist.Click
        Try
            ' Without any history lines there is nothing for the history form to show.
            If XLHlaatste = 0 Then MessageBox.Show("Er zijn nog geen officiele aangiften gedaan.") : Exit Sub
            FrmHist.Show() : Me.Close()
        Catch exc As Exception
            ErModule = "UPA - FrmTijdvak - cmdX_click" : ErPres()
        End Try
    End Sub

    Private Sub lstTV_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTV.SelectedIndexChanged
        Try
            ' On a real choice the labels switch from choosing guidance to advice about leaving
            ' dates and re-filing.
            If lstTV.SelectedIndex <> 0 Then
                Fase = 1 : Oude = "Als er deze periode mensen uit dienst zijn gegaan dan dient "
                Oude = Oude & "de datum uit dienst bij Werknemer tab Algemeen te zijn vermeld. "
                label3.Text = Oude : Oude = "U kunt u een aangegeven tijdvak onbeperkt nogmaals samenstellen en indienen." & vbCr & _
                 "LogiSal signaleert het als er correcties zijn. " : Label4.Text = Oude
            End If
        Catch exc As Exception
            ErModule = "UPA - FrmTijdvak - lstTV_SelectedIndexChanged" : ErPres()
        End Try
    End Sub

    Private Sub btnIntrek_Click(sender As System.Object, e As System.EventArgs) Handles btnIntrek.Click
        Try
            ' Shown modally with this form as owner, so the period list waits until the withdrawal
            ' form closes.
            frmIntrek.ShowDialog(Me)
        Catch exc As Exception
            ErModule = "UPA - FrmTijdvak - lstTV_SelectedIndexChanged" : ErPres()
        End Try
    End Sub
End Class
