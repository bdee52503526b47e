' Handles the journal form's printing, booking and export steps, working on shared state held
' elsewhere in the form and modules. Booking checks which periods are to be booked and whether
' they were already booked, then Vastleggen writes one .JRN file per period that has amounts in
' the Aa array. XBoekHoudPakketExport walks the same Aa array for the chosen period range and
' writes an export file whose trailer depends on the package named in BHP(1). Both routines save
' JRNlaatste in JRNbegin and put it back after a normal finish. Each handler sets Fase as it goes,
' so its value when an exception is caught shows the last step reached.
Imports C1.C1Preview
Imports C1.C1Preview.DataProvider
Imports SelnoDor.GeneralFunctions
Imports LogiSal.C1ReportFunctions
Imports LogiSal.ModLogiSal
Imports System.Math


Partial Public Class Frm_05PrJourn
    Inherits Form

#Region "PrintLegeHoogteMM"

    ''' <summary>
    ''' Adds vertical white space to the CP preview document: an empty text object placed Milm
    ''' millimetres below the bottom of the previous object, 20mm from the left. For example, Milm =
    ''' 5 gives Y = "prev.bottom + 5mm".
    ''' </summary>
    Private Sub PrintLegeHoogteMM(Milm As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim Rob As New C1.C1Preview.RenderText(CP)
            Rob.Y = "prev.bottom + " & Milm.ToString() & "mm"
            Rob.X = "20mm"
            Rob.Text = ChrW(13)
            CP.Body.Children.Add(Rob)
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - PrintLegeHoogteMM"
            ErPres()
        End Try
    End Sub

#End Region

    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0
            ErBnaam = ""
            Cursor = Cursors.WaitCursor
            ' Printing is blocked while it runs. The button is enabled again when Print
            ' returns or throws.
            Me.cmd_Print.Enabled = False
            ' Repaints the form so the disabled button shows before the blocking print call
            ' starts.
            Me.Refresh()
            CP.Print()
            Cursor = Cursors.Default
            Me.cmd_Print.Enabled = True
        Catch ex As Exception
            Cursor = Cursors.Default
            Me.cmd_Print.Enabled = True
            ErModule = "Journaal - FrmPrJourn - CmdPrint"
            ErPres()
        End Try
    End Sub

#Region "CmdBoekClick"

    ''' <summary>
    ''' Books the journal for periods Pvan to Ptm. PrintIsGeboekt is True from the start of the
    ''' click and is set back to False only after a successful booking and the done message.
    ''' </summary>
    Private Sub CmdBoek_Click(sender As Object, e As EventArgs) Handles CmdBoek.Click
        Try
            Fase = 0
            ErBnaam = ""
            PrintIsGeboekt = True
            SubsidiesGeprint = False

            CmdBoek.Visible = False
            PerPr = 0

            Fase = 5
            ' With Keuze = 1 and no period number for the supplement period, the user picks a
            ' single period, and Pvan and Ptm are both set to it, so the loops below handle only
            ' that period.
            If PerNrAanvTijdvak = False AndAlso Keuze = 1 Then           'boeken, niet aanvullend in afgelopen tijdvak. Pvan, Ptm, TVperiode
                Oude = "Geboekte journaalposten dienen altijd te worden toegewezen aan een periode."
                Oude = Oude & Environment.NewLine
                Oude = Oude & "U wenst een selectie op basis van tijdvak."
                Oude = Oude & Environment.NewLine
                Oude = Oude & "Geef hieronder de PERIODE waarin deze boeking gedaan moet worden."
                MessBody = Oude
                MessKop = "Journaalpost toekennen aan een periode"
                InpBoxDefault = "1"
                InpBoxAntw = Interaction.InputBox(MessBody, MessKop, InpBoxDefault)
                ' An empty answer, which is also what InputBox returns on Cancel, falls back to
                ' the default period 1.
                If InpBoxAntw = "" Then
                    InpBoxAntw = InpBoxDefault
                End If
                ' An answer outside 1 to 99 ends without booking. CmdBoek is shown again and
                ' PrintIsGeboekt stays True.
                If Val(InpBoxAntw) < 1 Or Val(InpBoxAntw) > 99 Then
                    CmdBoek.Visible = True
                    Exit Sub
                End If
                TVperiode = Convert.ToInt32(InpBoxAntw)
                Pvan = TVperiode
                Ptm = TVperiode
            End If

            Fase = 15
            ' Runs a duplicate check for each period in the range. A Yes answer covers only the
            ' period being checked, so a range can ask once per period already booked.
            For BoekTm As Integer = Pvan To Ptm
                PerPr = BoekTm                                  'record voorzien van periodenummer
                Fase = PerPr
                If Aanv = False Then                              'bij keuze "aanvullen" geen melding "al geboekt"
                    Fout = 0
                    For t As Integer = 1 To JRNlaatste
                        ' Characters 7 and 8 of an index entry hold the period number. For
                        ' example, an entry with "05" in positions 7 and 8 matches PerPr = 5.
                        ' Entries shorter than 7 characters are skipped.
                        If Len(Index(t)) >= 7 Then
                            If Convert.ToInt32(Mid(Index(t), 7, 2)) = PerPr Then
                                Fout = 1
                                Exit For                              'EXIT FOR want al gevonden zodat 'laatste'-record intact kan blijven
                            End If
                        End If
                    Next
                    If Fout = 1 Then
                        Oude = "Er is al een geboekte jp van deze periode."
                        Oude = Oude & Environment.NewLine
                        Oude = Oude & "U heeft niet gekozen voor AANVULLENDE jp in het vorige scherm dus dit is jp van alle boekingen in deze periode."
                        Oude = Oude & Environment.NewLine
                        Oude = Oude & "Wij adviseren niet te boeken en een aanvullende jp te maken of eerst via Historie te kijken wat er al geboekt is."
                        Oude = Oude & Environment.NewLine
                        Oude = Oude & "U kunt ook kiezen voor WEL boeken en hierna via Historie de eerdere boeking(en) verwijderen."
                        Oude = Oude & Environment.NewLine
                        Oude = Oude & "Weet u zeker dat u wilt boeken?"
                        MessKop = "LogiSal Journaal"
                        MessBody = Oude
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        ' Answering No ends the click before anything is written. CmdBoek is
                        ' shown again and PrintIsGeboekt stays True.
                        If Antw = DialogResult.No Then
                            CmdBoek.Visible = True
                            Exit Sub
                        End If
                    End If
                End If
            Next

            Fase = 77
            Vastleggen()                                        'Vastleggen van Ann/Verw in PerPr
            ' If Vastleggen failed, the done message is skipped, CmdBoek stays hidden and
            ' PrintIsGeboekt stays True.
            If VastleggenFout Then Exit Sub

            Fase = 99                                           'KlaarMelding:
            Oude = "Journaal is geboekt. U kunt het journaal inzien/verwijderen via Historie."
            MessKop = "LogiSal Journaal"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)


            PrintIsGeboekt = False

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - CmdBoekClick"
            ErPres()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Set by Vastleggen when it catches an exception, so the caller can stop before reporting
    ''' success.
    ''' </summary>
    Private VastleggenFout As Boolean

    ''' <summary>
    ''' Writes one journal file for each period from 1 to 100 that has an entry in PerList, lies
    ''' within Pvan to Ptm and has at least one non-zero Aa amount. On a normal finish it sets
    ''' MeldingNietGeboekt, which turns off the "not booked" question in CmdEinde_Click.
    ''' </summary>
    Public Sub Vastleggen()
        Dim Teller2 As Integer
        VastleggenFout = False
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 2
            Fase = 3
            JRNbegin = JRNlaatste       'vastleggen waar vandaan ook gekomen met hoogste volgnr
            For Teller As Integer = 1 To 100                    'vastleggen van Ann/Verw in PerPr
                PerPr = Teller
                Fase = PerPr
                If PerList(PerPr) = "" Then GoTo VolgTeller2
                If PerPr < Pvan Or PerPr > Ptm Then GoTo VolgTeller2
                Teller2 = 0
                'heb ik Aa gevuld? zo ja, is dan Teller2 = 1
                For i As Integer = 1 To 100                         'b-jrn = boeking
                    For j As Integer = 1 To 100                     'rekening+kstpl
                        ' Any non-zero amount in the 100 by 100 block of bookings and accounts for
                        ' this period marks the period as needing a file.
                        If Aa(j, i, PerPr) = 0 Then GoTo VolgJ
                        Teller2 = 1
VolgJ:
                    Next
                Next
                'zo ja, is dus Teller2 = 1
                If Teller2 = 0 Then GoTo VolgTeller2
                ' Builds the file name from the next sequence number and the period. For example,
                ' Volgnr 2 and PerPr 5 give "1002" and then "002", and "105" and then "05", so the
                ' name is Pad + WgNr + "\" + WgNr + "00205.JRN".
                Dim Volgnr As Integer = HoogsteVolgnr + 1
                Oude = DoubleToString(1000 + Volgnr)                'naam vervaardigen
                Oude = Microsoft.VisualBasic.Right(Oude, 3)
                Bnaam = Pad + WgNr + "\" + WgNr + Oude              'XXXXA002.JRN
                Oude = IntegerToString(100 + PerPr)
                Oude = Microsoft.VisualBasic.Right(Oude, 2)
                Bnaam = Bnaam + Oude + ".JRN"
                ' Teller equals PerPr here, so the writer receives the period number.
                Call SchrijfJournaalBoeking(Bnaam, Teller)
VolgTeller2:
            Next
            JRNlaatste = JRNbegin                               'zodat gedeclareerde boekingen bij hoogste volgnummer kunnen komen
            MeldingNietGeboekt = True
        Catch ex As Exception
            VastleggenFout = True
            ErModule = "Journaal - FrmPrJourn - Vastleggen"
            ErPres()
        End Try
    End Sub

#Region "CmdEindeClick"

    Private Sub CmdEinde_Click(sender As Object, e As EventArgs) Handles Cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' The question is asked only when the form is not in Analyse mode, did not come from
            ' KomtVanOude, and no successful Vastleggen has set MeldingNietGeboekt.
            If Analyse = False AndAlso KomtVanOude = False AndAlso MeldingNietGeboekt = False Then  'of dialoogvenster tonen bij afsluiten
                Oude = "U heeft deze journaalpost niet geboekt."
                Oude = Oude & Environment.NewLine
                Oude = Oude & "Als u deze wel boekt dan kunt u later (bij wijzigingen) een aanvullende journaalpost maken."
                Oude = Oude & Environment.NewLine
                Oude = Oude & "Wilt u afsluiten zonder deze te boeken?"
                MessKop = "Journaal niet geboekt"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = DialogResult.No Then Exit Sub
            End If

            ' Set before Close, so the flag is already True while the form closes.
            CmdEindeGeklikt = True
            Me.Close()

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - CmdEinde Click"
            ErPres()
        End Try
    End Sub

#End Region

#Region "XBoekHoudPakketExport"

    ''' <summary>
    ''' Writes the export file named in BHP(2) for periods Pvan to Ptm. The text of each line comes
    ''' from ExpRegel after XPakketkeus has run for a period, booking and account.
    ''' </summary>
    Public Sub XBoekHoudPakketExport()
        Dim ExpBnaam As String = ""
        Dim Totaal As Double
        Dim Per As Integer
        Dim Boeking As Integer
        Dim Rekening As Integer
        Dim Gevuld As Integer
        Dim Pos As Integer
        Dim XmlRegel As String = ""
        Dim Sw As System.IO.StreamWriter = Nothing
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 2
            Fase = 4
            JRNbegin = JRNlaatste
            EersteKeer = True
            Fase = 6
            ExpBnaam = BHP(2)
            ' The name check ignores case, so a path ending in "grt.dat" is refused too, before
            ' any file is created.
            Pos = InStr(UCase(ExpBnaam), "GRT.DAT")
            If Pos > 0 Then
                MessageBox.Show("Naam van het bestand " & ExpBnaam & " is niet toegestaan. Bewerking wordt afgebroken. ")
                Exit Sub
            End If
            ErBnaam = ExpBnaam
            MailBnaam(1) = ExpBnaam
            NaamExportBestand = ExpBnaam
            ' CreateText replaces any existing file of the same name.
            Sw = System.IO.File.CreateText(ExpBnaam)
            Fase = 8
            Fase = 10
            For Per = 1 To 100
                Fase = 12
                If PerList(Per) <> "" Then
                    Fase = 14
                    If Per >= Pvan And Per <= Ptm Then
                        Fase = 16
                        Gevuld = 0
                        For Boeking = 1 To 100                          'b-jrn = boeking
                            For Rekening = 1 To 100                     'rekening+kstpl
                                ' A period counts as filled if any booking and account pair holds
                                ' a non-zero amount. JRNlaatste then rises by one for that period,
                                ' and is restored to JRNbegin after the loop.
                                If Aa(Rekening, Boeking, Per) <> 0 Then
                                    Gevuld = 1
                                End If
                            Next
                        Next
                        Fase = 18
                        If Gevuld <> 0 Then
                            Fase = 20
                            JRNlaatste = JRNlaatste + 1
                            Fase = 22
                            For Boeking = 1 To 100
                                ' BHP(7) = 0 exports one line per non-zero account. Any other
                                ' value exports one summed line per booking.
                                If ConvertToInt32(BHP(7)) = 0 Then
                                    For Rekening = 1 To 100
                                        If Aa(Rekening, Boeking, Per) <> 0 Then
                                            XPakketkeus(Per, Boeking, Rekening)
                                            ' For "INFORMER ONLINE", no line is written for each
                                            ' record. Only the final ExpRegel is written after the
                                            ' loop.
                                            If UCase(BHP(1)) <> "INFORMER ONLINE" Then
                                                Sw.WriteLine(ExpRegel)
                                            End If
                                        End If
                                    Next
                                Else
                                    Totaal = 0
                                    Fase = 24
                                    For Rekening = 1 To 100
                                        ' Sums all 100 accounts of this booking, including
                                        ' negative amounts. For example, 10 on account 1 and -4 on
                                        ' account 3 give a total of 6.
                                        Totaal += Aa(Rekening, Boeking, Per)
                                    Next
                                    Fase = 26
                                    If Totaal <> 0 Then
                                        Rekening = 1
                                        ' The total overwrites account 1 in the shared Aa array,
                                        ' and that change stays after the export. The other
                                        ' accounts keep their amounts. In the example above, Aa(1)
                                        ' becomes 6 and Aa(3) stays -4.
                                        Aa(Rekening, Boeking, Per) = Totaal
                                        XPakketkeus(Per, Boeking, Rekening)
                                        If UCase(BHP(1)) <> "INFORMER ONLINE" Then
                                            Sw.WriteLine(ExpRegel)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            Next
            Fase = 50
            ' Writes a package-specific trailer. KING gets ExactNr + 1 as a final line.
            If UCase(BHP(1)) = "KING" Then
                Sw.WriteLine((ExactNr + 1).ToString())
            ElseIf UCase(BHP(1)) = "EXACT-ONLINE" Then
                Fase = 13
                XmlRegel = vbTab & vbTab
                XmlRegel = XmlRegel & "</GLTransaction>"
                Sw.WriteLine(XmlRegel)
                Fase = 15
                XmlRegel = vbTab
                XmlRegel = XmlRegel & "</GLTransactions>"
                Sw.WriteLine(XmlRegel)
                Fase = 17
                XmlRegel = vbTab
                XmlRegel = XmlRegel & "<Messages />"
                Sw.WriteLine(XmlRegel)
                Fase = 19
                XmlRegel = "</eExact>"
                Sw.WriteLine(XmlRegel)
            ElseIf UCase(BHP(1)) = "INFORMER ONLINE" Then
                Fase = 21
                Sw.WriteLine(ExpRegel)
            End If
            Fase = 60
            Sw.Flush()
            Sw.Close()
            JRNlaatste = JRNbegin
        Catch ex As Exception
            ' Closes the file on failure. JRNlaatste is not restored on this path.
            If Sw IsNot Nothing Then Sw.Close()
            ErModule = "Journaal - FrmPrJourn - XBoekHoudPakketExport"
            ErPres()
        End Try
    End Sub

#End Region

#Region "MaakOmschrijving"

    ''' <summary>
    ''' Cuts BHP(3) characters off the front of the description and trims the rest. For example, a
    ''' 30-character input with BHP(3) = 10 keeps the last 20 characters. An input no longer than
    ''' BHP(3) is only trimmed.
    ''' </summary>
    Public Function MaakOmschrijving(moInvoer As String) As String
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 6125
            'met goede omschrijving in boekhoudpakket:
            Dim OmsL As String = ""
            If Len(moInvoer) > Convert.ToInt32(BHP(3)) Then
                'omschrijving langer gemaakt vanwege foutmelding
                OmsL = Trim(Microsoft.VisualBasic.Right(moInvoer, (Len(moInvoer) - Convert.ToInt32(BHP(3)))))
            Else
                'omschrijving langer gemaakt vanwege foutmelding
                OmsL = Trim(moInvoer)
            End If
            MaakOmschrijving = OmsL

        Catch ex As Exception
            ' A non-numeric BHP(3) makes Convert.ToInt32 throw, and the function then returns an
            ' empty string.
            MaakOmschrijving = ""
            ErModule = "Journaal - FrmPrJourn - Function Maakomschrijving"
            ErPres()
        End Try
    End Function

#End Region

End Class
