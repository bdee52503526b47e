' Builds one export line per call for several accounting import layouts and handles the report
' form's buttons for closing, print setup, e-mail and PDF saving. Every XX method reads the same
' inputs: a period index into PerList, an index into grt, the xY value and the amount from Aa(xY,
' xT, xPerPr). Each writes its finished line into the shared ExpRegel field, so the caller must
' read ExpRegel after each call and before the next one. All of them format amounts through
' Bedrag, whose decimal separator and sign position come from BHP(4) and BHP(5). Fase is updated
' as the steps run, so ErPres can report how far a routine got when it failed.
Imports System.IO
Imports C1.C1Preview
Imports SelnoDor


Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes a semicolon-separated line of the form date;description;account;amount. On an
    ''' exception, ErPres is called and ExpRegel keeps whatever it held before, so a failed call can
    ''' leave the previous line in place.
    ''' </summary>
    Public Sub XXKleisteen(xPerPr As Integer, xT As Integer, xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            Dim S1 As String = ""

            Fase = 10
            ' Keuze 0 takes the date of the selected period from PerList. Any other value uses the
            ' single date held in DDtm. The second argument of ConvertDateToString selects the
            ' date layout used by this format.
            If Keuze = 0 Then
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 1)
            Else
                Oude = ConvertDateToString(DDtm, 1)
            End If

            S1 += Oude & ";"

            Fase = 14
            ' BHP(6) decides the description text: "0" or empty builds one from the account
            ' through MaakOmschrijving, "1" uses a fixed text, and any other value is written out
            ' literally.
            If BHP(6) = "0" Or BHP(6) = "" Then     ' Omschrijving op rekeningnummer
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then    ' Omschrijving op dagboek
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else        ' Specifieke tekst
                Fase = 1031
                Oude = BHP(6)
            End If
            S1 += Oude & ";"

            Fase = 26
            ' The account is cut to its first BHP(3) characters, for example "40001234" with
            ' BHP(3) = "4" gives "4000". A shorter account is kept whole. A non-numeric BHP(3)
            ' makes Convert.ToInt32 throw, and the catch block reports it.
            S1 = S1 & Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & ";"
            Fase = 16
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            S1 += Oude

            ' ExpRegel is the only output of this method. S1 is a local string and is cleared only
            ' for tidiness.
            ExpRegel = S1
            S1 = ""

            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXKleisteen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes a comma-separated line whose field order follows the numbered comments below. Several
    ''' fields are fixed constants that this code never varies.
    ''' </summary>
    Public Sub XXPastelPartner(xPerPr As Integer, xT As Integer, xY As Integer) 'xT = Type data uit programma; xy = ""/Nieuws/Direct
        Try
            Fase = 0
            ErBnaam = ""
            Dim S1 As String = ""

            ' 1 = boekperiode
            Oude = xPerPr.ToString
            ' The period is capped at 13 and padded to two digits, so 5 becomes "05" and 15
            ' becomes "13".
            If Val(Oude) > 13 Then
                Oude = "13"
            End If
            If Len(Oude) > 2 Then
                Oude = Strings.Right(Oude, 2)
            End If
            Do While Len(Oude) < 2
                Oude = "0" & Oude
            Loop
            S1 = Oude & ","

            Fase = 10  '2 = boekhouddatum, Keuze: 0=periode 1=datum 
            If Keuze = 0 Then
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 2)
            Else
                Oude = ConvertDateToString(DDtm, 2)
            End If

            S1 += Oude & ","

            '3 = boekkeuze
            S1 += "G" & ","

            Fase = 6  '4 = rekeningnummer
            S1 += Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & ","
            '5 = tabblad dagboek
            S1 += "LogiSal " & ","

            Fase = 14  ' 6 = boekstuk 
            If BHP(6) = "0" Or BHP(6) = "" Then     ' Omschrijving op rekeningnummer
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then    ' Omschrijving op dagboek
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else        ' Specifieke tekst
                Fase = 1031
                Oude = BHP(6)
            End If
            ' Commas in the description are replaced by spaces, because a comma would add an extra
            ' field to this comma-separated line.
            S1 += Oude.Replace(",", " ") & ","

            Fase = 16  '7 = bedrag
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            S1 += Oude & ","

            ' Fixed filler values for the fields between the amount and the xY value.
            S1 += "0,0.00, ,"

            Fase = 8  '11 = dagboek (cat. 8)
            ' xY is written as a plain number, and BHP(11) is written right after it.
            Oude = xY.ToString
            S1 += Oude & ","

            Oude = BHP(11)
            S1 += Oude & ","
            '11 - 14
            S1 += "1,0.00,"
            '14 - 16
            S1 += "0,"
            '16 - 17
            S1 += "0,"
            '17 - 18
            S1 += "0.00,"
            '18 - 19
            S1 += "0.00"

            ExpRegel = S1
            S1 = ""

            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXPastelPartner"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Writes a comma-separated line: BHP(10), three empty fields, the year from ditJaar, the
    ''' two-digit period, the date, the account, two empty fields and the amount. This routine does
    ''' not check Keuze, so the date always comes from PerList.
    ''' </summary>
    Public Sub XXReeleezee(xPerPr As Integer, xT As Integer, xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim S1 As String = ""

            S1 += BHP(10)
            S1 += ",,,"

            S1 += ditJaar.ToString
            S1 += ","

            Oude = xPerPr.ToString
            ' Only a single digit gets a leading zero, so 3 becomes "03" and 11 stays "11".
            If Len(Oude) = 1 Then
                Oude = "0" & Oude
            End If
            S1 += Oude
            S1 += ","

            ' The separators are removed by taking characters 1–2, 4–5 and the last four. A
            ' "dd-mm-yyyy" string therefore becomes "ddmmyyyy". This only holds when
            ' ConvertDateToString returns that shape with its default layout.
            Oude = ConvertDateToString(CDate(PerList(xPerPr)))
            Oude = Strings.Left(Oude, 2) & Mid(Oude, 4, 2) & Strings.Right(Oude, 4)
            S1 += Oude
            S1 += ","

            S1 += Strings.Left(grt(xT), Convert.ToInt32(BHP(3)))
            S1 += ","
            S1 += ","
            S1 += ","

            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            S1 += Oude

            ExpRegel = S1
            S1 = ""

            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXReeleezee"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Writes a semicolon-separated line that starts with a quoted record code. It then holds the
    ''' date, period, year, account, signed amount, a run of empty or zero fields, the xY value and
    ''' finally the same signed amount again.
    ''' </summary>
    Public Sub XXMamut(xPerPr As Integer, xT As Integer, xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim S1 As String = ""

            ' ChrW(34) is the double-quote character, so the first field is written with quotes
            ' around it.
            S1 += ChrW(34)
            S1 += "GBAT10"
            S1 += ChrW(34)
            S1 += ";"

            S1 += "1"
            S1 += ";"

            Fase = 10
            If Keuze = 0 Then
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 6)
            Else
                Oude = ConvertDateToString(DDtm, 6)
            End If
            S1 = S1 & Oude & ";"
            S1 += "9"
            S1 += ";"

            Oude = xPerPr.ToString
            S1 += Oude
            S1 += ";"

            ' The year is taken as the last four characters of the PerList entry, not from the
            ' formatted date above.
            Oude = PerList(xPerPr)
            Oude = Strings.Right(Oude, 4)
            S1 += Oude
            S1 += ";"

            S1 += Strings.Left(grt(xT), Convert.ToInt32(BHP(3)))
            S1 += ";"

            'groep
            S1 += "1"
            S1 += ";"

            Getal = Aa(xY, xT, xPerPr)
            ' The sign is written by hand and Bedrag gets the absolute value, so the minus always
            ' comes first whatever BHP(5) says. With -250 and BHP(4) = "0", the field becomes
            ' "-250.00" if DoubleToDecs returns "250.00".
            If Getal < 0 Then
                Oude = "-"
            Else
                Oude = ""
            End If

            Getal = Math.Abs(Getal)
            Oude += Bedrag(Getal)
            S1 += Oude

            'From here until the end is put in because of error with Mamut import accounting program
            S1 += ";"
            S1 += "0"
            S1 += ";"
            S1 += "0"
            S1 += ";"
            S1 += ";"
            S1 += ";"
            S1 += ";"
            S1 += ";"
            S1 += ";"
            S1 += ";"
            S1 += ";"
            S1 += ";"
            S1 += ";"
            S1 += ";"
            S1 += ";"

            S1 += "1"  'volgnummer
            S1 += ";"
            S1 += "0"
            S1 += ";"

            Oude = xY.ToString
            S1 += Oude
            S1 += ";"
            S1 += "0"
            S1 += ";"
            S1 += "T"
            S1 += ";"

            ' Aa is called a second time with the same arguments, so the closing field repeats the
            ' amount field, sign handling included.
            Getal = Aa(xY, xT, xPerPr)  'saldo
            If Getal < 0 Then
                Oude = "-"
            Else
                Oude = ""
            End If

            Getal = Math.Abs(Getal)
            Oude += Bedrag(Getal)
            S1 += Oude

            ExpRegel = S1
            S1 = ""

            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXMamut"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes a semicolon-separated line: the last journal number from JRNlaatste, BHP(10), the
    ''' account, xY, the date chosen by Keuze, the period, the description chosen by BHP(6) and the
    ''' amount.
    ''' </summary>
    Public Sub XXOSFinancials(xPerPr As Integer, xT As Integer, xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim S1 As String = ""

            Fase = 2  'Boekstuksnummer
            Oude = JRNlaatste.ToString
            S1 += Oude & ";"

            Fase = 4
            S1 = S1 & BHP(10) & ";"

            Fase = 6
            S1 = S1 & Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & ";"

            Fase = 8
            Oude = xY.ToString
            S1 = S1 & Oude & ";"

            Fase = 10  'Datum
            If Keuze = 0 Then
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 2)
            Else
                Oude = ConvertDateToString(DDtm, 2)
            End If

            S1 = S1 & Oude & ";"

            Fase = 12  'Periode
            Oude = xPerPr.ToString
            S1 = S1 & Oude & ";"

            Fase = 14  'Omschrijving
            If BHP(6) = "0" Or BHP(6) = "" Then     ' Omschrijving op rekeningnummer
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then    ' Omschrijving op dagboek
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else        ' Specifieke tekst
                Fase = 1031
                Oude = BHP(6)
            End If
            S1 = S1 & Oude & ";"

            Fase = 16  'Bedrag
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            S1 += Oude

            Fase = 18
            ExpRegel = S1
            S1 = ""

            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXOSFinancials"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Turns an amount into text with two decimals. The sign is removed first, the decimal
    ''' separator is applied, and the minus is added back at the place BHP(5) asks for.
    ''' </summary>
    Public Function Bedrag(F As Double) As String
        Dim MinTeken As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            Dim S As String = ""
            If F < 0 Then MinTeken = True
            F = Math.Abs(F)

            ' BHP(4) = 0 keeps the point, 1 removes it (12.50 becomes 1250) and 2 swaps it for a
            ' comma. Any other value matches no case and leaves S empty.
            Select Case Val(BHP(4))
                Case 0      'Decimaal punt
                    S = DoubleToDecs(F, 2)
                Case 1
                    S = DoubleToDecs(F, 2).Replace(".", "")   'Geen scheiding
                Case 2      'Komma als scheiding
                    S = DoubleToDecs(F, 2).Replace(".", ",")
            End Select
            ' BHP(5) = 0 puts the minus in front, and any other value puts it at the end. For
            ' example, -12.5 with BHP(4) = 2 and BHP(5) = 1 gives "12,50-".
            If MinTeken Then
                If Val(BHP(5)) = 0 Then
                    S = "-" & S
                Else
                    S = S & "-"
                End If
            End If

            Bedrag = S
            Exit Function

        Catch ex As Exception
            ' On failure the caller gets an empty string, so the export line then has an empty
            ' amount field.
            Bedrag = ""
            ErModule = "Journaal - FrmPrJourn - Function Bedrag"
            ErPres()
        End Try
        Exit Function
    End Function

    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' When Bhp6Was2 is set, BHP(6) is put back to "2" and the flag is cleared before the
            ' form closes.
            If Bhp6Was2 Then
                BHP(6) = "2"
                Bhp6Was2 = False
            End If
            Close()

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - cmdTerug_click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdSetup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0
            ErBnaam = ""

            Cursor = Cursors.WaitCursor
            ' The button stays disabled while the print dialog is open. It is re-enabled afterwards,
            ' also when PrintDialog throws.
            cmd_Setup.Enabled = False
            ' Refresh repaints the form so the wait cursor and the disabled button show before the
            ' modal dialog blocks the UI thread.
            Refresh()

            CP.PrintDialog()

            Cursor = Cursors.Default
            cmd_Setup.Enabled = True

        Catch ex As Exception
            Cursor = Cursors.Default
            cmd_Setup.Enabled = True
            ErModule = "Journaal - FrmPrJourn - CmdSetup"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Exports CP to a PDF in the WgNr folder under Pad, optionally protected with a password,
    ''' writes a mail file naming that PDF, and then starts SyteRex.exe to send it.
    ''' </summary>
    Private Sub cmdEmail_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 10
            Dim MetSecurity = False
            Dim UserPW As String = WG(39)
            'bep of je wachtwoord moet vragen.
            If WG(40).Length < 40 Then
                WG(40) &= Space(40)
            End If
            ' A "1" at position 40 means no prompt is shown. Protection is then used only when a
            ' stored password exists in WG(39).
            If WG(40).Substring(39, 1) = "1" Then
                If WG(39).Trim = "" Then
                    MetSecurity = False
                Else
                    MetSecurity = True
                End If
            Else
                ' vraag wachtwoord voor versturen.
                Dim frm2 As New frm_PdfWachtwoord
                Fase = 12
                ' The dialog opens with the stored password already filled in, and the user can
                ' edit or clear it.
                frm2.txtWw.Text = WG(39).Trim
                frm2.ShowDialog()
                Dim veranderd As Boolean = False
                Dim nvragen As String = "0"
                If frm2.ChkNietVragen.Checked Then
                    nvragen = "1"
                End If
                ' The "don't ask again" choice is stored at position 40 of WG(40). It is marked as
                ' changed only when it differs from the current value.
                If WG(40).Substring(39, 1) <> nvragen Then
                    WG(40) = VervangDeelString(WG(40), 40, nvragen)
                    veranderd = True
                End If
                ' A new password is kept in WG(39) only when it differs and chkOpslaan is ticked.
                ' Either kind of change leads to exactly one SchrijfWgStam call.
                If frm2.txtWw.Text.Trim <> WG(39).Trim And frm2.chkOpslaan.Checked Then
                    WG(39) = frm2.txtWw.Text.Trim
                    SchrijfWgStam()
                ElseIf veranderd Then
                    ' alleen het wachtwoord opvragen heeft veranderd.
                    SchrijfWgStam()
                End If
                ' Any non-blank password typed in the dialog protects this export, even when it
                ' was not saved.
                If frm2.txtWw.Text.Trim <> "" Then
                    Fase = 16
                    MetSecurity = True
                    UserPW = frm2.txtWw.Text.Trim
                End If
                frm2.Dispose()
            End If

            Dim MailList As New List(Of objMailGegevens)
            Dim mail As New objMailGegevens()
            Fase = 10
            Dim MailAttachment As String = Pad & WgNr & "\LMail" & WgNr & "Journaal.pdf"
            If MetSecurity = True Then
                Fase = 18
                ' With a user password set, editing content and annotations is blocked while
                ' copying stays allowed. ShowOptions = False exports without showing the library's
                ' options dialog.
                Dim pdfexporter = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                pdfexporter.Document = CP
                pdfexporter.Security.UserPassword = UserPW
                pdfexporter.Security.AllowEditContent = False
                pdfexporter.Security.AllowEditAnnotations = False
                pdfexporter.Security.AllowCopyContent = True
                pdfexporter.ShowOptions = False
                pdfexporter.Export(MailAttachment)
            Else
                CP.Export(MailAttachment, True)
            End If

            mail.Email = WG(10).Trim
            mail.Onderwerp = "Journaal "
            mail.BodyTekst = "Bijgaand uw " & mail.Onderwerp.ToLower
            mail.listAttachments.Add(MailAttachment)
            mail.CheckBijlages()
            MailList.Add(mail)
            ' The mail file has to be written before SyteRex.exe starts, because it is handed
            ' only the login name.
            mail.WriteFile(MailList, objMailGegevens.eOptie.Utf8Pgnaam, gebruiker.loginNaam)
            Fase = 30
            ' ErBnaam holds the program path, so a failure to start it is reported with the name
            ' of the file that was being run.
            ErBnaam = Pad & "SyteRex.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "Loonaangifte-frm_6PrLA-cmd_Email_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user choose a location and saves CP there as a PDF. The password check and prompt
    ''' work the same way as in the e-mail routine.
    ''' </summary>
    Private Sub cmdPDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0
            ErBnaam = WgNr & "Journaal.pdf"

            Fase = 3
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "pdf"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = ErBnaam

            Fase = 4
            ' The dialog starts in the folder from WG(36) when that folder exists, and otherwise
            ' starts at the root of drive C.
            If System.IO.Directory.Exists(WG(36)) Then
                SaveFileDialog1.InitialDirectory = WG(36)
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If

            Fase = 41
            ' The padding is added only to a temporary string here, so WG(40) itself is not
            ' changed before the user confirms the dialog.
            If (WG(40) & Space(40)).Substring(39, 1) = "1" And WG(39).Trim <> "" Then
                SaveFileDialog1.Title = "Opslaan PDF met wachtwoord (zie Wg > tab Export > PDF)"
            Else
                SaveFileDialog1.Title = "Opslaan PDF"
            End If
            Fase = 42
            ' Nothing is exported or saved unless the dialog returns OK.
            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                Fase = 42
                Dim MetSecurity = False
                Dim UserPW As String = WG(39)
                'bep of je wachtwoord moet vragen.
                If WG(40).Length < 40 Then
                    WG(40) &= Space(40)
                End If
                If WG(40).Substring(39, 1) = "1" Then
                    If WG(39).Trim = "" Then   '  Dit is nodig
                        MetSecurity = False
                    Else
                        MetSecurity = True
                    End If
                Else
                    ' vraag wachtwoord voor versturen.
                    Dim frm2 As New frm_PdfWachtwoord
                    Fase = 12
                    frm2.txtWw.Text = WG(39).Trim
                    frm2.ShowDialog()
                    Dim veranderd As Boolean = False
                    Dim nvragen As String = "0"
                    If frm2.ChkNietVragen.Checked Then
                        nvragen = "1"
                    End If
                    If WG(40).Substring(39, 1) <> nvragen Then
                        WG(40) = VervangDeelString(WG(40), 40, nvragen)
                        veranderd = True
                    End If
                    If frm2.txtWw.Text.Trim <> WG(39).Trim And frm2.chkOpslaan.Checked Then
                        WG(39) = frm2.txtWw.Text.Trim
                        SchrijfWgStam()
                    ElseIf veranderd Then
                        ' alleen het wachtwoord opvragen heeft veranderd.
                        SchrijfWgStam()
                    End If
                    If frm2.txtWw.Text.Trim <> "" Then
                        Fase = 16
                        MetSecurity = True
                        UserPW = frm2.txtWw.Text.Trim
                    End If
                    frm2.Dispose()
                End If

                Fase = 491
                If MetSecurity = True Then
                    Fase = 18
                    Dim pdfexporter = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                    pdfexporter.Document = CP
                    pdfexporter.Security.UserPassword = UserPW
                    pdfexporter.Security.AllowEditContent = False
                    pdfexporter.Security.AllowEditAnnotations = False
                    pdfexporter.Security.AllowCopyContent = True
                    pdfexporter.ShowOptions = False
                    pdfexporter.Export(SaveFileDialog1.FileName)
                Else
                    Fase = 27
                    ' ErBnaam is set to the chosen path so an export failure is reported with that
                    ' file name.
                    ErBnaam = SaveFileDialog1.FileName
                    Fase = 29
                    CP.Export(ErBnaam)
                End If
            End If
        Catch ex As Exception
            ErModule = "JournaaL(dn) - FrmPrJournaal - CmdPDF_Click"
            ErPres()
        End Try
    End Sub
End Class
