''' <summary>
''' Lets the user choose the payroll return period for the current employer (WgNr), then prepares
''' shared module-level state and hands over to Frm2Log1. On load it reads the employer and pay-code
''' data and fills lstTV by position: a placeholder, 12 months, then 13 four-week periods. It also
''' lists earlier returns from XLHs in lstReeds. OK validates the choice, sets the period code, the
''' period index and the LaTV date table, applies demo and licence limits, and warns when the period
''' was already filed. It then computes sequence numbers and sets the XML flags through KnopOkClick.
''' Every handler catches its own exceptions by naming itself in ErModule and calling ErPres.
''' </summary>
Public Class Frm1Tijdvak
    Private Sub FrmTijdvak_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Fase = 0 : ErBnaam = ""
        Try
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                ' F1 and F2 both open helplink; SuppressKeyPress keeps the key from also reaching
                ' the focused control.
                System.Diagnostics.Process.Start(helplink)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "APGolp - FrmTijdvak - Form_KeyDown" : ErPres()
        End Try
    End Sub

    Private Sub FrmTijdvak_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 2
            Oude = "Bij Werkgever, tab Loonaangifte heeft u gekozen of u aangifte doet per maand of per 4 weken"
            Oude = Oude & Chr(13) : Oude = Oude & "(of nog anders). Kies hier het aangiftetijdvak in de middelstekolom. "
            label3.Text = Oude : Oude = ""
            Label4.Text = "U kunt een reeds aangegeven tijdvak onbeperkt nogmaals samenstellen en indienen."
            If instellingen.keuzeMenu = "64" Then Me.Text = "RENLAVIO Schoonmaak " & WgNaam
            If instellingen.keuzeMenu = "70" Then Me.Text = "RENLAVIO Bouw " & WgNaam
            Bnaam = WgNr & "WG.dat" : Fase = 4
            ' A True result from CheckBestandOpen ends the application before any employer data is
            ' read.
            If CheckBestandOpen() = True Then QuitApplication()
            ErBnaam = Pad & WgNr & "\" & WgNr & "WG.dat" : Call LeesWgStam()
            'BouwSector controleren
            If Not SectorID = "018" And instellingen.keuzeMenu = "64" Then
                ' Only for menu "64": if either WG slot 73 or 123 holds 33, the sector becomes
                ' "018". Val makes "033" count as 33.
                If (Val(WG(73)) = 33 Or Val(WG(123)) = 33) Then SectorID = "018"
            End If
            Call LeesLoonKode(WgNr) : Fase = 8
            Call IndexeerRENLAVIO() : Call VulTijdvakken() : Fase = 19
            ' CmdOk_Click decodes SelectedIndex by position, so this order must hold: 0 is the
            ' placeholder, 1 to 12 are M(1..12) and 13 to 25 are vla(1..13).
            lstTV.Items.Clear() : lstTV.Items.Add("Niets gekozen") : Fase = 191
            For nn = 1 To 12
                lstTV.Items.Add(M(nn))
            Next
            Fase = 192
            For nn = 1 To 13
                Dim hVla As String = vla(nn)
                If ditJaar = 2023 Then
                    ' In 2023 only, this exact text for the first four-week period is shown as
                    ' starting on 02/01 instead of 01/01.
                    If hVla = "1 = 01/01 tm 29/01" Then hVla = "1 = 02/01 tm 29/01"
                End If
                lstTV.Items.Add(hVla)
            Next
            Fase = 140
            Dim jj As Integer, hStr As String : hStr = "" : ErBnaam = ""
            For nn = 1 To XLHlaatste
                hStr = ""
                ' For 2024 this searches "J24" and reads the period code two characters after the
                ' year digits, at jj+4 and jj+5. A code outside the cases leaves hStr empty, so
                ' the line shows only the year and the V number.
                jj = InStr(XLHs(nn), "J" & ditJaar.ToString.Substring(2))
                Select Case ConvertToInt32(Mid(XLHs(nn), jj + 4, 2))
                    Case 1 : hStr = "Jan"
                    Case 2 : hStr = "Feb"
                    Case 3 : hStr = "Mrt"
                    Case 4 : hStr = "Apr"
                    Case 5 : hStr = "Mei"
                    Case 6 : hStr = "Jun"
                    Case 7 : hStr = "Jul"
                    Case 8 : hStr = "Aug"
                    Case 9 : hStr = "Sep"
                    Case 10 : hStr = "Okt"
                    Case 11 : hStr = "Nov"
                    Case 12 : hStr = "Dec"
                    Case 41 : hStr = "4w1"
                    Case 42 : hStr = "4w2"
                    Case 43 : hStr = "4w3"
                    Case 44 : hStr = "4w4"
                    Case 45 : hStr = "4w5"
                    Case 46 : hStr = "4w6"
                    Case 47 : hStr = "4w7"
                    Case 48 : hStr = "4w8"
                    Case 49 : hStr = "4w9"
                    Case 50 : hStr = "4w10"
                    Case 51 : hStr = "4w11"
                    Case 52 : hStr = "4w12"
                    Case 53 : hStr = "4w13"
                End Select
                hStr = ditJaar.ToString & " " & hStr
                ' The V number is the four characters after the first "V" in the record.
                jj = InStr(XLHs(nn), "V") : hStr = hStr & " V=" & Mid(XLHs(nn), jj + 1, 4)
                lstReeds.Items.Add(hStr)
            Next
            ' Selecting index 0 raises SelectedIndexChanged, which exits at once, so the texts set
            ' above stay in place.
            lstTV.SelectedIndex = 0
        Catch ex As Exception
            ErModule = "APGolp - FrmTijdvak - FormLoad" : ErPres()
        End Try
    End Sub

    Sub KnopOkClick()
        Try
            Fase = 6
            Fase = 10 : Fase = 18
            ' These three flags are the only lasting effect; the Fase steps before them are
            ' overwritten.
            XMLBapi = True : XMLmaken = True : Officieel = True
        Catch ex As Exception
            ErModule = "APGolp - FrmTijdvak - SubKnopOkClick" : ErPres()
        End Try
    End Sub

    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            Fase = 2
            If lstTV.SelectedIndex = 0 Then
                MessageBox.Show("U dient een keuze te maken!") : Exit Sub
            End If
            Fase = 22
            If lstTV.SelectedIndex < 13 Then
                ' A month is coded by its list index, zero-padded. Index 3 gives "03" and
                ' AangifteTijdvak 2.
                TijdvakcodeDezeAangifte = IntegerToString(lstTV.SelectedIndex)
                If Len(TijdvakcodeDezeAangifte) = 1 Then TijdvakcodeDezeAangifte = "0" & TijdvakcodeDezeAangifte
                AangifteTijdvak = lstTV.SelectedIndex - 1
                Fase = 10
                ' hJj runs 40, 42, … 66, so row r takes DagenFix(40+2r) as start and
                ' DagenFix(41+2r) as end. Row 13 uses 66 and 67.
                Dim hJj, hJi As Integer : hJj = 38
                For hJi = 0 To 13
                    hJj = hJj + 2
                    LaTV(hJi, 0) = DagenFix(hJj) & "/" & Jaar
                    LaTV(hJi, 1) = DagenFix(hJj + 1) & "/" & Jaar
                Next
            ElseIf lstTV.SelectedIndex < 26 Then 'V41-V53
                ' Four-week periods get codes 41 to 53. Index 13 gives "41" with AangifteTijdvak
                ' 0; index 25 gives "53" with AangifteTijdvak 12.
                Dim hNr, hJj, hjI As Integer : hNr = lstTV.SelectedIndex - 12
                hNr = hNr + 40
                TijdvakcodeDezeAangifte = IntegerToString(hNr)
                AangifteTijdvak = lstTV.SelectedIndex - 13
                ' Same pairing as for months, but from DagenFix(10..11) for row 0 up to
                ' DagenFix(36..37) for row 13.
                Fase = 10 : hJj = 8
                For hjI = 0 To 13
                    hJj = hJj + 2
                    LaTV(hjI, 0) = DagenFix(hJj) & "/" & Jaar
                    LaTV(hjI, 1) = DagenFix(hJj + 1) & "/" & Jaar
                Next
            Else
                If lstTV.SelectedIndex = 26 Then TijdvakcodeDezeAangifte = "91" : AangifteTijdvak = 1
                If lstTV.SelectedIndex = 27 Then TijdvakcodeDezeAangifte = "92" : AangifteTijdvak = 2
                If lstTV.SelectedIndex = 28 Then TijdvakcodeDezeAangifte = "90" : AangifteTijdvak = 1
            End If
            Fase = 4
            If ChkTest.Checked = True Then TestleveringRenlavio = True Else TestleveringRenlavio = False
            Fase = 5
            ' Only index 1, the first month, skips the demonstration and licence limits; every
            ' later index, four-week periods included, passes through them.
            If lstTV.SelectedIndex > 1 Then
                ' The search is case-insensitive, but the exemption needs the trimmed name to be
                ' exactly "DEMONSTRATIEPAKKET".
                If InStr(UCase(instellingen.naamKantoor), "DEMONSTRATIE") > 0 And Trim(instellingen.naamKantoor) <> "DEMONSTRATIEPAKKET" Then
                    MessKop = "Demonstratieversie LogiSal" : MessBody = "U kunt in de Demonstratieversie alleen loonaangiften zien/maken van periode 1"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
                End If
                Fase = 753
                ' The 16th character of the key selects the licence type. A key shorter than 16
                ' characters throws, and the Catch below reports it.
                Dim ss As String : ss = instellingen.sleutel.Substring(15, 1)
                If ss = "2" Or ss = "3" Or ss = "4" Then
                    If WgNr <> instellingen.kleineLicentie Then
                        MessKop = "Licentie beperking"
                        MessBody = "U heeft een licentie voor 1 administratie en kunt voor anderen alleen loonaangiften zien/maken van periode 1"
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
                    End If
                End If
            End If
            Fase = 3
            Dim hHi As Integer = 0
            For ii = 1 To XLHlaatste
                ' Characters 39–40 of a history record hold its period code, the same field read
                ' below with Substring(38, 2).
                If Mid(XLHs(ii), 39, 2) = TijdvakcodeDezeAangifte Then hHi = hHi + 1
            Next
            If hHi > 0 Then
                Oude = "Voor dit tijdvak is reeds een aangifte ingediend." & Chr(13)
                Oude = Oude & "Wilt u doorgaan?"
                MessKop = "Controle op tijdvak"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                ' Answering No clears the chosen code, so a later step cannot see a half-made
                ' choice.
                If Antw = DialogResult.No Then
                    TijdvakcodeDezeAangifte = "" : Exit Sub
                End If
            End If
            Fase = 4
            Dim hI, hkols, hmix As Integer : hkols = 0 : hmix = 0
            ' V-volgnummer ophogen
            For ii = 1 To XLHlaatste
                ' InStr is 1-based and Substring 0-based, so Substring(hkols, 4) takes the four
                ' characters just after the "V".
                hkols = InStr(XLHs(ii), "V")
                If ConvertToInt32(XLHs(ii).Substring(hkols, 4)) > hmix Then hmix = ConvertToInt32(XLHs(ii).Substring(hkols, 4))
            Next
            ' Adding 10000 and dropping the first digit zero-pads the next number. A highest value
            ' of 7 gives 10008, so "0008". A highest value of 9999 gives 20000, so "0000".
            hI = 10000 + hmix + 1
            XOpslagVolgNr = hI.ToString.Substring(1, 4)
            Fase = 2101
            For ii = 1 To XLHlaatste
                ' Only lines with "P" at 37 and "A" at 45 count. For each period code the highest
                ' sequence number is kept in RenlavioVolgnr.
                If XLHs(ii).Substring(45, 1) = "A" And XLHs(ii).Substring(37, 1) = "P" Then
                    Dim h1, h2 As Integer
                    ' Each entry's highest number is kept per period code, so RenlavioVolgnr must
                    ' be indexable by any code present, up to 53 or more. Nothing here resets it,
                    ' so higher values already stored stay.
                    h1 = ConvertToInt32(XLHs(ii).Substring(38, 2))    ' vt 
                    h2 = ConvertToInt32(XLHs(ii).Substring(46, 4))    ' de/corr/aanv/opschort volgnr
                    If h2 > RenlavioVolgnr(h1) Then RenlavioVolgnr(h1) = h2   ' een aangifte 
                End If
            Next
            Fase = 5
            ' KnopOkClick runs first so its flags are set before Frm2Log1 is shown.
            KnopOkClick() : Frm2Log1.Show() : Me.Close()
        Catch ex As Exception
            ErModule = "APGolp - FrmTijdvak - cmdOK_click" : ErPres()
        End Try
    End Sub

    Private Sub CmdSnel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSnel.Click
        Try
            ' CmdOk_Click closes the form only when it fully succeeds, so a still-visible form
            ' means validation failed or the user declined. In that case the flag is reset and
            ' stays True only for a real hand-over.
            AllTheWay = True : CmdOk_Click(sender, e)
            If Me.Visible Then AllTheWay = False
        Catch ex As Exception
            ErModule = "APGolp - FrmTijdvak - cmdSnel_click" : ErPres()
        End Try
    End Sub

    Private Sub cmdX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdX.Click
        Try
            ' Returns to employer selection; this form's choices are discarded.
            Frm0WgKies.Show() : Me.Close()
        Catch ex As Exception
            ErModule = "APGolp - FrmTijdvak - cmdX_click" : ErPres()
        End Try
    End Sub

    Private Sub cmdEinde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEinde.Click
        Try
            ' SchrijfOpenModuleFix is called with False and the module name built from the login
            ' name before the application quits.
            Fase = 0 : ErBnaam = "" : SchrijfOpenModuleFix(False, "RENLAVIO" & gebruiker.loginNaam) : QuitApplication()
        Catch ex As Exception
            ErModule = "APGolp - FrmTijdvak - cmdX_click" : ErPres()
        End Try
    End Sub

    Private Sub cmdHist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHist.Click
        Try
            ' History needs at least one record in XLHs; otherwise the user stays on this form.
            If XLHlaatste = 0 Then MessageBox.Show("Er zijn nog geen officiele aangiften gedaan.") : Exit Sub
            FrmHist.Show() : Me.Close()
        Catch ex As Exception
            ErModule = "APGolp - FrmTijdvak - cmdX_click" : ErPres()
        End Try
    End Sub

    Private Sub lstTV_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTV.SelectedIndexChanged
        Try
            ' Index 0 is the placeholder, so the load-time texts are kept until a real period is
            ' chosen.
            If lstTV.SelectedIndex = 0 Then Exit Sub
            Fase = 1
            Oude = "Als er deze periode mensen uit dienst zijn gegaan dan dient "
            Oude = Oude & "de datum uit dienst bij Werknemer tab Algemeen te zijn vermeld. "
            label3.Text = Oude : Oude = "U kunt u een aangegeven tijdvak onbeperkt nogmaals samenstellen en indienen."
            Oude = Oude & Chr(13) : Oude = Oude & "LogiSal signaleert het als er correcties zijn. "
            Label4.Text = Oude
        Catch ex As Exception
            ErModule = "APGolp - FrmTijdvak - lstTV_SelectedIndexChanged" : ErPres()
        End Try
    End Sub

    Private Sub btnIntrek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIntrek.Click
        Try
            If lstTV.SelectedIndex = 0 Then MessageBox.Show("U dient eerst een aangiftetijdvak te kiezen!") : Exit Sub
            Oude = "Hiermee verzorgt LogiSal voor u een (handmatige) intrekking van een werknemer in het tijdvak waarvoor u aangifte doet."
            Oude = Oude & "U kunt meerdere werknemers invoeren door weer op de knop HI te klikken." & "Geef het werknemernummer:"
            Fase = 5 : MessBody = Oude : MessKop = "RENLAVIO Intrekkingen"
            InpBoxAntw = Interaction.InputBox(MessBody, MessKop)
            Dim hnr As String = InpBoxAntw.ToString : Fase = 7
            ' An empty answer, from Cancel or a blank entry, adds nothing. "7" becomes "0007".
            If Trim(hnr) = "" Then Exit Sub
            ' Numbers are left-padded to four characters, and longer input keeps only its first
            ' four, so "12345" becomes "1234".
            Do Until Len(hnr) >= 4
                hnr = "0" & hnr
            Loop
            If Len(hnr) > 4 Then hnr = hnr.Substring(0, 4)
            ' Each accepted number goes into the next HI row, column 0, after HIteller is
            ' increased, so repeated clicks add entries one after another.
            Fase = 9 : HIteller = HIteller + 1 : HI(HIteller, 0) = hnr
        Catch ex As Exception
            ErModule = "RENLAVIO - FrmTijdvak - btnIntrek_Click" : ErPres()
        End Try
    End Sub
End Class
