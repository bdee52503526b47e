' Shows the saved pay bookings (slips) of the current employee and lets the user change, delete or
' AWf-revise them. KiesSlip reads bookings 1, 2, 3, and so on through LeesBoeking into the shared
' SL array until a slip marked "LEEG" appears. It adds one fixed-width line per booking to LstSL
' and stores that booking's SL(1,4) value in SK. The handlers then pass the selected list position
' plus one, and SK at that index, to Wijzig1Boeking, Verwijder1Boeking or HerzieAwfBoeking.
' HerzieAwfBoeking edits the shared lsf rows and saves them with SchrijfSlipFile. Fase is set
' before risky steps and ErModule in each Catch so that ErPres can report where a failure
' happened.
Imports SelnoDor.GeneralFunctions
Public Class FrmHistorie
    '
    Private Sub FrmBoekWyz_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            '=========== naar KIES
            WasAwfHerzien = False
            If Not quitingApplication Then
                Application.OpenForms("frmKies").Visible = True
            Else
                DoeEindePelsalix()
            End If
        Catch ex As Exception
            ErModule = "PelsalixW dn FrmBoekWyz_FormClosing" : ErPres()
        End Try
    End Sub
    '
    Private Sub FrmBoekWyz_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If (e.KeyCode = Keys.Enter) Then
                SendKeys.Send("{TAB}") : e.SuppressKeyPress = True
            ElseIf (e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2) Then
                Help.ShowHelp(Me, "https://help.example/kennisbank/berekenen-algemeen")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "PelsalixW dn Keydown" : ErPres()
        End Try
    End Sub
    '
    Public Sub KiesSlip()
        Try
            Dim Niets As String
            Dim AantalBoekingen As Integer
            Dim AntwAWFLAAG As Boolean = False
            Dim i As Integer
            Dim j As Integer
            Dim e As Integer
            Dim NieuweSlipEr As Boolean
            Fase = 0 : ErBnaam = ""
            '
            lblWg.Text = WG(1)
            lblEmp.Text = EmpNaam
            Niets = ""
            ' The column headings line up with the padded fields built below.
            lblList.Text = "Per.   Periodedd          Netto  1steLK      Bedrag      Maakdatum/tijd          AWf"
            '
            Fase = 5660
            AantalBoekingen = 0
            BoeknEind = False
            ' AantalBoekingen is the 1-based booking number passed to LeesBoeking. The first slip
            ' whose SL(1,1) is "LEEG" ends the loop, so a "LEEG" on the first read means the
            ' employee has no bookings.
            While Not BoeknEind
                AantalBoekingen = AantalBoekingen + 1
                '
                Fase = 5670 : LeesBoeking(AantalBoekingen)
                '
                Fase = 5680
                If SL(1, 1) = "LEEG" Then 'blanco slip 
                    BoeknEind = True
                    ' With no bookings, the list and the booking buttons are disabled. The
                    ' exception is when was88 is set, because the Shown handler then starts a
                    ' delete straight away.
                    If Not was88 Then
                        lblList.Text = "Geen boekingen voor deze werknemer"
                        LstSL.Enabled = False
                        CmdBoekWijz.Enabled = False
                        cmdDel.Enabled = False
                        CmdAllesWeg.Enabled = False
                    End If
                Else
                    ' Pads the period to three digits. For example, "7" becomes "0007", and
                    ' Strings.Right keeps "007".
                    Oude = "000" + SL(1, 2) : Oude = Strings.Right(Oude, 3)  'periode
                    Niets = Oude
                    Niets = Niets + "  " + SL(1, 3)               '(2) Periodejaar
                    Oude = DoubleToDecs(Val(SL(3, 5)), 2)           'Netto SLSS
                    ' Right-aligns the net amount in 10 characters: ten spaces are put in front
                    ' and the rightmost 10 kept. A 7-character amount gets 3 leading spaces;
                    ' anything longer than 10 loses characters on the left.
                    Oude = "          " + Oude
                    Oude = Strings.Right(Oude, 10)
                    Niets = Niets + "  " + Oude                    '(4)  Netto
                    Niets = Niets + "    " + SL(20, 1)             '(5) sVanloon
                    Oude = DoubleToDecs(Val(SL(20, 3)), 2)          '(6) sSLcuml
                    ' The same padding, but to a width of 12.
                    Oude = "          " + Oude
                    Oude = Strings.Right(Oude, 12)
                    Niets = Niets + "  " + Oude
                    Niets = Niets + "    " + SL(1, 4)
                    '
                    If SL(5, 15) = "LAAG" Then
                        AntwAWFLAAG = True
                        Niets = Niets + "   Laag"
                    Else
                        i = SlLaatste
                        For j = 20 To i
                            If SL(j, 15) = "WNSWE*" Then
                                If SL(j, 15) = "WNSWE*" _
                                    AndAlso SL(j, 12) = "AWFHerzien" Then
                                    Niets = Niets + "   Herzien"
                                Else
                                    Niets = Niets + "   Hoog"
                                End If
                                Exit For
                            End If
                        Next
                    End If
                    '
                    Fase = 20
                    ' This SK entry is the key that Wijzig1Boeking, Verwijder1Boeking and
                    ' HerzieAwfBoeking receive for this list position.
                    SKteller = SKteller + 1 : SK(SKteller) = SL(1, 4) 'Makdg/NrTd
                    LstSL.Items.Add(Niets)
                    ' This per-booking setting is replaced after the loop: both revise buttons end
                    ' up enabled if any listed booking was Laag.
                    If SL(5, 15) = "LAAG" Then
                        btnAwfHerzien.Enabled = True
                        btnAllesHerzien.Enabled = True
                    Else
                        btnAwfHerzien.Enabled = False : btnAllesHerzien.Enabled = False
                    End If
                    Fase = 28
                    ' Empties row 1 of SL, columns 1 to 15, so none of this booking's values stay
                    ' there for the next LeesBoeking call.
                    For e = 1 To 15
                        SL(1, e) = ""
                    Next e
                    e = 0 : Fout = 0
                End If
                e = 0
            End While
            If AntwAWFLAAG Then
                btnAwfHerzien.Enabled = True : btnAllesHerzien.Enabled = True
            Else
                btnAwfHerzien.Enabled = False : btnAllesHerzien.Enabled = False
            End If
        Catch ex As Exception
            ErModule = "JalleToN - FrmBoekWyz - Sub KiesSlip" : ErPres()
        End Try
    End Sub
    '
    Private Sub FrmBoekWyz_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            '
            SetToolTips()
            Dim Msg As String
            Msg = "Selecteer een boeking. Kies daarna voor Wijzigen, AWf-Herzien  (of Verwijderen). " & vbCr
            Msg = Msg & "AWf-Herzien gebruikt u als u de AWf-premie in een boeking wilt wijzigen van Laag (Vast) naar Hoog (Herzien)." & vbCr & vbCr
            Msg = Msg & "Verwijderen van boekingen per periode of meer kan via Beheer > Verwijderen boekingen."
            LblXP.Text = Msg
            Me.Text = "Historie boekingen " + WgNr + " " + WG(1).Trim
            '
            If Mid(gebruiker.rechten, 40, 1) = "0" Then cmdDel.Enabled = False Else cmdDel.Enabled = True
            '
            LstSL.Items.Clear()
            '
            KiesSlip()
            Fase = 882
            ' Selects the last booking. With an empty list, Count - 1 is -1, which leaves nothing
            ' selected.
            LstSL.SelectedIndex = LstSL.Items.Count - 1
            Fase = 884
        Catch ex As Exception
            ErModule = "JalleToN - FrmBoekWyz - FormBoekWyz-Load" : ErPres()
        End Try
    End Sub
    '
    Private Sub CmdBoekWijz_Click(sender As Object, e As EventArgs) Handles CmdBoekWijz.Click
        Try
            Fase = 0 : ErBnaam = ""
            WasAwfHerzien = False
            Wijzig1Boeking(SK(LstSL.SelectedIndex + 1), LstSL.SelectedIndex + 1, LstSL.Items.Count, False)
            Fase = 1367
            BoodschapTekst = "Reserveringen worden teruggezet." : frmBoodschap.ShowDialog() : Me.Refresh()
            '
            Fase = 1371
            BoekWyz1 = True : BoekWyzSlipfile = True
            '
            If ZijnParamAwfGewijzigd() Then
                Oude = "De parameters mbt AWf flex of vast zijn nu anders dan destijds toen de boeking is gemaakt." & vbCr
                Oude = Oude & "Wilt u die uit de boeking aanhouden?"
                Dim Anw As DialogResult
                Anw = MessageBox.Show(Oude, "Wijzigen boeking en AWf", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                If Anw = DialogResult.Cancel Then 'Terug naar Menu
                    If BoekWyzSlipfile Then
                        Fase = 2377 : ErBnaam = BWkopi2
                        ' The Cancel path puts the slip file back by copying BWkopi over BWOrig
                        ' (overwrite is True). It then clears the edit flags and the BW buffer,
                        ' rows 0 to 100 and columns 0 to 15, and stays on this form.
                        FileIO.FileSystem.CopyFile(BWkopi, BWOrig, True)
                    End If
                    BoekWyzSlipfile = False
                    WasAwfHerzien = False
                    BoekWyz1 = False
                    BoekWyz2 = False
                    For i = 0 To 100 : For j = 0 To 15 : BW(i, j) = "" : Next : Next
                    Exit Sub
                ElseIf Anw = DialogResult.No Then
                    ' AwfHoudtPmBoekng records the answer: No sets it False and Yes sets it True.
                    AwfHoudtPmBoekng = False
                Else
                    AwfHoudtPmBoekng = True
                End If
            End If
            '
            Fase = 1377
            VanForm = "Historie" : frmEmolu.Show() : Oude = "VanWijzigen"
            Me.Visible = False
            '
        Catch ex As Exception
            ErModule = "JalleToN - FrmBoekWyz - CmdBoekWijz" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Checkt of de para's m.b.t AwF in de pm van WG enif verschillen met de boeking zelf!
    ''' </summary>
    Private Function ZijnParamAwfGewijzigd() As Boolean
        Dim retval As Boolean = False
        Try
            Fase = 6147
            '1. pmRegelAWFHerzienbaarIn21.59 (13)
            Dim EnigePm As String = "0"
            ' Uses the 24th character of Emp(58) (index 23): "1" gives "1", and anything else,
            ' including a shorter string, gives "0".
            If Emp(58).Length > 23 AndAlso Emp(58).Substring(23, 1) = "1" Then EnigePm = "1"
            If BW(4, 13) <> EnigePm Then Return True
            '
            If sociaalInformatie.contractDuur.ToString <> BW(5, 8) Then Return True
            If sociaalInformatie.SchriftelijkeAO.ToString <> BW(5, 9) Then Return True
            If CInt(BW(5, 7)) <> sociaalInformatie.Jaarurennorm Then Return True
            '
            Dim FlexPerBoeking As String = "0" : If sociaalInformatie.invloedVerzekeringsPlicht = 4 Or sociaalInformatie.invloedVerzekeringsPlicht = 5 Then FlexPerBoeking = "1"
            If BW(5, 10) <> FlexPerBoeking Then Return True
            ' Compares the 20th character of Emp(58) (index 19) directly with the stored text.
            If BW(5, 11) <> Emp(58).Substring(19, 1) Then Return True
        Catch ex As Exception
            ErModule = "JalleToN - FrmBoekWyz - ZijnParamAwfGewijzigd" : ErPres()
        End Try
        '
        Return retval
    End Function
    '
    Private Sub cmdDel_Click(sender As Object, e As EventArgs) Handles cmdDel.Click
        Try
            Dim Anw As DialogResult
            Fase = 0 : ErBnaam = ""
            If LstSL.SelectedIndex < LstSL.Items.Count - 1 Then
                Oude = "Het verwijderen van een boeking (die niet de laatste is) kan verstorend werken op de berekeningen van inhoudingen (sociale lasten) in latere berekeningen." & vbCr
                Oude = Oude & "Weet u zeker dat u deze wilt verwijderen?"
            Else
                Oude = "Weet u zeker dat u deze wilt verwijderen?"
            End If
            Fase = 131 : MessKop = "Verwijderen" : MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Antw = DialogResult.No Then Exit Sub
            Fase = 146
            ' Passes the booking's key, its 1-based position and the current number of bookings.
            Verwijder1Boeking(SK(LstSL.SelectedIndex + 1), LstSL.SelectedIndex + 1, LstSL.Items.Count)
            '
            Fase = 139 : LstSL.Items.Clear() : KiesSlip()
            Fase = 65
            cmdEinde.Focus() 'Anders blijft hij bij verwijderen en kan niet op terug geklikt worden.
        Catch ex As Exception
            ErModule = "JalleToN - FrmBoekWyz - CmdDel" : ErPres()
        End Try
    End Sub
    '
    Sub Verwijder()
        Try
            ErBnaam = ""
            Fase = 0
            Dim i As Integer
            Dim j As Integer
            Dim jBL As Integer
            Dim iBL As Integer
            Dim Tijdelijk(10000, 15) As String
            Dim Selecteer As String
            Dim Makdg As String
            '
            Selecteer = SK(LstSL.SelectedIndex + 1)
            jBL = 0
            Dim BoekingInd As Integer
            BoekingInd = LstSL.SelectedIndex + 1
            '
            i = 0 : Dim Nieuw As Integer = 0
            BoeknEind = False
            '
            While Not BoeknEind
                i = i + 1 : Fase = 5670
                ' The loop stops once i passes the number of listed bookings, or when BoeknEind
                ' turns True.
                If i > LstSL.Items.Count Then Exit While
                Fase = 5671
                If i <> BoekingInd Then
                    Call LeesBoeking(i)
                    '==zet boeking in bewaar-array
                    For j = 1 To SlLaatste
                        iBL = iBL + 1
                        For jBL = 1 To 15 : Tijdelijk(iBL, jBL) = SL(j, jBL) : Next
                    Next
                End If
            End While
            '=schrijf tijdelijk weg in lsf
            For j = 1 To iBL
                For jBL = 1 To 15
                    lsf(j, jBL) = Tijdelijk(j, jBL)
                Next
            Next
            lsfLaatste = iBL
            Call SchrijfSlipFile(wgNr, EmpNr)
            '
        Catch ex As Exception
            ErModule = "JalleToN - FrmBoekWyz - Sub Verwijder" : ErPres()
        End Try
    End Sub
    '
    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmdTerug.Click
        Try
            Fase = 0 : ErBnaam = ""
            WasAwfHerzien = False : quitingApplication = False
            Me.Close() 'niet verder
        Catch ex As Exception
            ErModule = "JalleToN - FrmBoekWyz - CmdTerug" : ErPres()
        End Try
    End Sub
    '
    Private Sub cmdEinde_Click(sender As Object, e As EventArgs) Handles cmdEinde.Click
        Try
            Fase = 0 : ErBnaam = ""
            WasAwfHerzien = False
            ' Points Bnaam at this employee's EM file, wgNr + "EM" + EmpNr + ".dat" in the wgNr
            ' folder under Pad, before SchrijfOpenBestandenFix runs.
            Bnaam = Pad + wgNr + "\" + wgNr + "EM" + EmpNr + ".dat"
            SchrijfOpenBestandenFix(False, False)
            ' Must be set before Close, because FormClosing reads it to choose DoeEindePelsalix.
            quitingApplication = True
            Me.Close() 'niet verder
        Catch ex As Exception
            ErModule = "JalleToN - FrmBoekWyz - CmdEinde" : ErPres()
        End Try
    End Sub
    '
    Private Sub FrmBoekWyz_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Fase = 0 : ErBnaam = ""
            If was88 Then
                was88 = False
                Fase = 5 : cmdDel_Click(sender, e)
            End If

        Catch ex As Exception
            ErModule = "JalleToN - FrmBoekWyz - FrmBoekWyz_Shown" : ErPres()
        End Try
    End Sub
    '
    Private Sub CmdAllesWeg_Click(sender As Object, e As EventArgs) Handles CmdAllesWeg.Click
        Try
            ErBnaam = ""
            Fase = 0
            MessKop = "Boekingen verwijderen"
            Oude = "Maak altijd eerste een kopie voor u iets verwijdert!"
            Oude = Oude + System.Environment.NewLine
            Oude = Oude + System.Environment.NewLine
            Oude = Oude + "Wilt u alle boekingen van deze werknemer verwijderen?"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Antw = DialogResult.Yes Then
                Bnaam = Pad + wgNr + "\" + wgNr + "SL" + EmpNr + ".dat"
                Kill(Bnaam)
                frmKies.Show()
                Me.Close()
            End If
        Catch ex As Exception
            ErModule = "JalleToN - FrmBoekWyz - Sub AllesWeg" : ErPres()
        End Try
    End Sub
    '
    Private Sub SetToolTips()
        Dim utlTip As New ToolTip
        Try
            Fase = 0 : ErBnaam = ""

            'Toon de informatie.
            utlTip.SetToolTip(CmdBoekWijz, "U kunt de boeking wijzigen en opnieuw berekenen.")
            utlTip.SetToolTip(cmdDel, "De geselecteerde boeking wordt verwijderd.")
            utlTip.SetToolTip(CmdAllesWeg, "Alle boekingen van deze werknemer worden verwijderd.")
        Catch ex As Exception
            ErModule = "JalleToN - FrmBoekWyz - SetToolTips" : ErPres()
        End Try
    End Sub
    '
    Private Sub LstSL_Click(sender As Object, e As EventArgs) Handles LstSL.Click
        'Click op een boeking => Controle AWf
        Try
            Dim CS As Integer
            Dim Selnr As Integer
            Fase = 0 : ErBnaam = ""
            Selnr = LstSL.SelectedIndex + 1
            '
            Fase = 40
            CS = 0
            For i = 1 To lsfLaatste
                If lsf(i, 1) = "STARTSLIP" Then
                    CS = CS + 1
                    If CS = Selnr Then
                        Fase = 80
                        If lsf(i + 4, 15) = "LAAG" Then
                            btnAwfHerzien.Enabled = True : btnAllesHerzien.Enabled = True
                        Else
                            btnAwfHerzien.Enabled = False : btnAllesHerzien.Enabled = False
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ErModule = "JalleToN - FrmBoekWyz - lstSL-Click" : ErPres()
        End Try
    End Sub
    '
    Private Sub LstSL_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstSL.SelectedIndexChanged

    End Sub
    '
    Private Sub btnAwfHerzien_Click(sender As Object, e As EventArgs) Handles btnAwfHerzien.Click
        Try
            Fase = 0 : ErBnaam = ""
            '
            HerzieAwfBoeking(SK(LstSL.SelectedIndex + 1), LstSL.SelectedIndex + 1, LstSL.Items.Count, False, False)
            Fase = 160
            LstSL.Items.Clear() : KiesSlip()
            Fase = 170
            'Selecteer de nieuwe - herzieneboeking 
            LstSL.SelectedIndex = LstSL.Items.Count - 1
        Catch ex As Exception
            ErModule = "JalleToN - FrmBoekWyz - BtnAwfHerzien" : ErPres()
        End Try
    End Sub
    '
    Public Function HerzienPercentage(DatumPeriode As String, Periode As String) As Double
        'Pm dit is wat zit in beh ivm NNs
        Return Val(AP(29)) / (100)
    End Function
    '
    Public Sub HerzieAwfBoeking(Geselecteerde As String, GekozenNr As Integer, Aantalboekingen As Integer, Serie As Boolean, Optional OnderdrukMelding As Boolean = False)
        Try
            Fase = 0 : ErBnaam = ""
            Dim cs As Integer = 0
            Dim BoekingGelegd As Boolean
            Dim BoekingInd As Integer
            Dim Newnr As Integer
            Fase = 20
            Dim aantalperiodes As String = AP(29)
            Dim aantlperptjr As String = "0"
            '
            'Afhankelijk van het lsf-aantal regels is AwfLaag per installatie anders ingevuld.
            ' Dit vangen we niet in percentage waar;
            Dim awfLaagEuro As Double = 0
            ' Checks the WG blocks at 350, 380, up to 650 (eleven blocks, 30 apart). A block
            ' counts when WG(i + 2) is "WNSWE*", and the last such block wins. The amount found is
            ' used only to check that AWf-Laag is configured.
            Dim i As Integer = 350
            Do While i <= 650
                If WG(i + 2) = "WNSWE*" Then awfLaagEuro = Val(WG(i + 5))
                i += 30
            Loop

            Fase = 40
            If awfLaagEuro = 0 Then
                If OnderdrukMelding = False Then MessageBox.Show("Kan AWf-Laag niet vinden ", "Herzie AWf", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            '
            Fase = 60 : cs = 0
            'Nu de huidige boeking van AwfLaag/Vast herzien en alle bedragen met Awflaag; verdedigen een eventuele extra boeking... 
            For rt As Integer = 1 To lsfLaatste
                If lsf(rt, 1) = "STARTSLIP" Then
                    cs = cs + 1
                    If (cs = GekozenNr) Then
                        '========== Bepaal start- en eindindex
                        If lsf(rt + 4, 15) = "HOOG" Then
                            If OnderdrukMelding = False Then MessageBox.Show("Deze boeking is al met hoog geboekt en kan niet herzien worden. ", "Herzie AWf", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        Dim eindindex As Integer
                        ' The booking ends at the first EINDESLIP row from its STARTSLIP; without
                        ' one, the range runs 100 rows on.
                        eindindex = rt + 100 ' een defaultwaarde
                        For rt1 As Integer = rt To lsfLaatste
                            If lsf(rt1, 1) = "EINDESLIP" Then
                                eindindex = rt1
                                Exit For
                            End If
                        Next
                        '
                        '=======================================================
                        For rt1 As Integer = rt To eindindex
                            If lsf(rt1, 15) = "WNSWE*" Then
                                'Bereken verkeerdbedrag
                                Dim Periode As String = lsf(rt, 2)
                                Dim dtmlsf As String = lsf(rt, 3) 'Liefst Intdatum => DatumPeriode
                                Dim HerzPerc As Double = HerzienPercentage(dtmlsf, Periode)
                                Dim SloHerzienbaarBedrag As String = lsf(rt1, 4)
                                ' For example, a percentage of 0.035 and a column 2 value of
                                ' "2000" give 70, stored as "70.00" in column 3 and "3.5000" in
                                ' column 4. Replace turns a locale comma into a period so that Val
                                ' can read the value back.
                                Dim SloHerzienbaar = Math.Round(HerzPerc * Val(lsf(rt1, 2)), 2)
                                lsf(rt1, 3) = Format(SloHerzienbaar, "####0.00").Replace(",", ".")
                                lsf(rt1, 4) = Format(HerzPerc * 100, "##0.0000").Replace(",", ".")
                                ' Keeps the first 10 characters of the description and adds
                                ' "AWf-Flex". A description shorter than 10 characters throws an
                                ' exception, and the Catch then skips the save.
                                lsf(rt1, 5) = lsf(rt1, 5).Substring(0, 10) + "AWf-Flex"
                                lsf(rt1, 12) = "AWFHerzien"
                            End If
                        Next
                        Fase = 110
                        ' Marks the booking as Hoog so that KiesSlip and later revisions see it as
                        ' revised.
                        lsf(rt + 4, 15) = "HOOG"
                    End If
                End If
            Next
            ' Saves lsf even when no booking matched GekozenNr, in which case the rows are written
            ' back unchanged.
            SchrijfSlipFile(WgNr, EmpNr)


        Catch ex As Exception
            ErModule = "JalleToN - frmHistorie - HerzieBoeking" : ErPres()
        End Try
    End Sub
    '
    Private Sub btnAllesHerzien_Click(sender As Object, e As EventArgs) Handles btnAllesHerzien.Click
        Try
            Fase = 0 : ErBnaam = ""
            For selectieteller As Integer = 1 To SKteller
                HerzieAwfBoeking(SK(selectieteller), selectieteller, SKteller, False, True)
            Next
            Fase = 160
            LstSL.Items.Clear() : KiesSlip()
            Fase = 170
            'Selecteer de laatste 
            LstSL.SelectedIndex = LstSL.Items.Count - 1
        Catch ex As Exception
            ErModule = "JalleToN - FrmBoekWyz - BtnAllesHerzien" : ErPres()


        End Try
    End Sub


End Class
