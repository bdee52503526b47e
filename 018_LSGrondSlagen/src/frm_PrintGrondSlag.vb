Imports C1.C1Preview
Imports System.Drawing.Printing
''' <summary>
''' Preview of the bases and premiums overview. It is built once at load from the GrondSlagenGeneral arrays that
''' frm_KeuzePeriode.GetGegevens filled: the employer totals, the totals per employee and the
''' bookings per period, as chosen on frm_KeuzePeriode. Print, printer choice, PDF and e-mail use it.
''' </summary>
Public Class frm_PrintGrondSlag
    ''' <summary>
    ''' The document that every action on this form works on: PrintActions fills it once at load,
    ''' and print, the printer dialog, PDF export and e-mail all use that same content.
    ''' </summary>
    Dim report As New C1PrintDocument
    Dim reportFunctions As New ReportFunctions
    Dim reportItems As ReportLayOutItems
    ''' <summary>
    ''' Counts the tables added so far, so that each table gets its own name (Grondslagen1,
    ''' Grondslagen2, ...) by which FillTableCell finds it. It is never reset, so the names stay
    ''' unique for the life of the form.
    ''' </summary>
    Dim tabelTeller As Integer

    Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            ' Fase and ErBnaam are reset at the start of each handler. PrintActions then moves
            ' Fase on per block (10, 20, 30), so the values left at a failure show how far the
            ' code got.
            Fase = 0
            ErBnaam = ""
            ' The flag is set before QuitApplication so that FormClosing, when it runs for this
            ' form, does not make frm_KeuzePeriode visible again.
            quitingApplication = True
            QuitApplication()
        Catch ex As Exception
            ErModule = "Grondslagen - frm_PrintGrondSlag - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Close raises FormClosing, which saves the window position and shows frm_KeuzePeriode
            ' again.
            Close()
        Catch ex As Exception
            ErModule = "Grondslagen - frm_PrintGrondSlag - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_PrintGrondSlag_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            ' Stores the window position that GetReportPosition restores at the next Load.
            SetReportPosition(Me)
            ' frm_KeuzePeriode was hidden when this form opened; it comes back unless the program ends.
            If Not quitingApplication AndAlso Application.OpenForms("frm_KeuzePeriode") IsNot Nothing Then
                Application.OpenForms("frm_KeuzePeriode").Visible = True
            End If
        Catch ex As Exception
            ErModule = "Grondslagen - frm_PrintGrondSlag - frm_PrintGrondSlag_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_PrintGrondSlag_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' F1 and F2 both open help. The numeric keypad plus and minus keys zoom the preview in
            ' and out.
            If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/grondslagen-logisal")
            ElseIf e.KeyCode = Keys.Add Then
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            ErModule = "Grondslagen - frm_PrintGrondSlag - frm_PrintGrondSlag_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_PrintGrondSlag_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            Text = "Grondslagen en premies " & WgNr & "."
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            GetReportPosition(Me)
            ' reportItems is shared layout state that PrintActions and VoegTabelToe change between
            ' calls (bold, positioning, table name, columns), so it has to be fetched before the
            ' margins and the content are set.
            reportItems = reportFunctions.GetReportDefaultItems()
            reportFunctions.SetReportMargins(report, reportItems)
            ' The report is built only here, not on resize or print, so a different period choice
            ' takes effect only in a newly opened form.
            PrintActions()
        Catch ex As Exception
            ErModule = "Grondslagen - frm_PrintGrondSlag - frm_PrintGrondSlag_Load"
            ErPres()
        End Try
    End Sub

    Private Sub frm_PrintGrondSlag_Resize(sender As System.Object, e As System.EventArgs) Handles MyBase.Resize
        Try
            Fase = 0
            ErBnaam = ""
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
        Catch ex As Exception
            ErModule = "Grondslagen - frm_PrintGrondSlag - frm_PrintGrondSlag_Resize"
            ErPres()
        End Try
    End Sub

    Private Sub PrintActions()
        ' Seven slots (0 to 6), which GetHeaderFooterGegevens fills for SetHeaderFooter.
        Dim printHeaderFooter(6) As String
        Try
            Fase = 0
            ErBnaam = ""
            report.DocumentInfo.Title = "Grondslagen en premies"
            report.DocumentInfo.Subject = "Grondslagen en premies " & WgNr
            ' Landscape is needed for the table width: the nine columns add up to 10 + 60 + 18 + 5
            ' × 28 + 16 = 244 mm. That exceeds the 210 mm of A4 portrait but fits within the 297
            ' mm of landscape.
            report.PageLayout.PageSettings.Landscape = True
            report.PageLayout.PageSettings.PaperKind = PaperKind.A4
            GetHeaderFooterGegevens(printHeaderFooter, False)
            reportFunctions.SetHeaderFooter(report, reportItems, printHeaderFooter, Nothing)

            reportItems.fontBold = True
            reportFunctions.AddText(report, reportItems, "Grondslagen en premies " & WgNr & " " & WG(1))
            reportItems.fontBold = False
            ' From here on, each added item is positioned relative to the one before it, so the
            ' range line and the tables follow the title.
            reportItems.positionToPreviousControl = True
            reportFunctions.AddText(report, reportItems, Bereik())

            Fase = 10
            If blokCumulatievenWg Then
                ' Employee index 0 with period 0 holds the employer totals, so Regels(0, 0, 0)
                ' gives one total line per wage type that has values.
                VoegTabelToe("Cumulatief per werkgever per inhouding", Regels(0, 0, 0))
            End If
            Fase = 20
            If blokCumulatievenWn Then
                ' Employees run from 1 to EmpLaatste. An employee with only zero values gets no
                ' title and no table, because VoegTabelToe skips empty lists.
                For emp As Integer = 1 To EmpLaatste
                    VoegTabelToe("Cumulatief per inhouding: " & EmpDex(emp), Regels(emp, 0, 0))
                Next
            End If
            Fase = 30
            If blokBoekingPerInhouding Then
                For emp As Integer = 1 To EmpLaatste
                    ' Periods 1 to 99 give one line per period that has values. Period 0 is left
                    ' out here, because the cumulative block shows the totals.
                    VoegTabelToe("Boekingen per inhouding: " & EmpDex(emp), Regels(emp, 1, 99))
                Next
            End If
            ' The document is assigned only after all blocks have been added, so an error in an
            ' earlier step leaves the preview without it.
            cpp_PrintPreview.Document = report
        Catch ex As Exception
            ErModule = "Grondslagen - frm_PrintGrondSlag - PrintActions"
            ErPres()
        End Try
    End Sub

    ''' <summary>The chosen range as frm_KeuzePeriode left it.</summary>
    Friend Function Bereik() As String
        ' Three cases are tested in order: no period choice at all, a period range, or otherwise a
        ' date range with both dates formatted as dd-MM-yyyy.
        If Not periodeKeuze Then Return "Alle periodes"
        If keuzePeriode Then Return "Periode " & periodeVan & " t/m " & periodeTM
        Return "Tijdvak " & tijdvakVan.ToString("dd-MM-yyyy") & " t/m " & tijdvakTM.ToString("dd-MM-yyyy")
    End Function

    ''' <summary>Name of a wage type slot: deduction block 1-30 (WG 30 * n + 20), or the AWf slots 38-40.</summary>
    Friend Function Omschrijving(loonsoort As Integer) As String
        ' Slot n reads WG(30 × n + 20), so slot 1 reads WG(50) and slot 30 reads WG(920). Slots 31
        ' to 37 fall through to an empty name.
        If loonsoort <= 30 Then Return WG(30 * loonsoort + 20)
        If loonsoort = 38 Then Return "AWf"
        If loonsoort = 39 Then Return "AWf Flex"
        If loonsoort = 40 Then Return "AWf Herzien"
        Return ""
    End Function

    ''' <summary>
    ''' One line per wage type and period (periods perVan to perTM; period 0 holds the totals) with
    ''' a value in any of the five columns of grondslagen(,,,).
    ''' </summary>
    Friend Function Regels(emp As Integer, perVan As Integer, perTM As Integer) As List(Of String())
        Dim lijst As New List(Of String())
        ' Covers 40 wage type slots times the requested period range. Each combination whose five
        ' columns are all zero is skipped, so an employee without values yields an empty list.
        For loonsoort As Integer = 1 To 40
            For per As Integer = perVan To perTM
                Dim leeg As Boolean = True
                For kol As Integer = 0 To 4
                    If grondslagen(loonsoort, emp, per, kol) <> 0 Then leeg = False
                Next
                If leeg Then Continue For
                Dim aantal As Integer = 0
                ' For index 0 the count sums over all employees 1 to EmpLaatste, and for period 0
                ' over periods 1 to 99. Otherwise only the single index is used. For example,
                ' Regels(3, 0, 0) adds Vols(3, 1) through Vols(3, 99) for each line.
                For e As Integer = If(emp = 0, 1, emp) To If(emp = 0, EmpLaatste, emp)
                    For p As Integer = If(per = 0, 1, per) To If(per = 0, 99, per)
                        aantal += Vols(e, p)
                    Next
                Next
                ' Nine fields, in the order of the headers in VoegTabelToe. Value column 4 comes
                ' before column 3, so that "Grondslag wg" precedes "Premie wg". Amounts are
                ' formatted as #,##0.00 in the current culture.
                lijst.Add({CStr(loonsoort), Omschrijving(loonsoort), If(per = 0, "Totaal", CStr(per)),
                           Format(grondslagen(loonsoort, emp, per, 0), "#,##0.00"), Format(grondslagen(loonsoort, emp, per, 1), "#,##0.00"),
                           Format(grondslagen(loonsoort, emp, per, 2), "#,##0.00"), Format(grondslagen(loonsoort, emp, per, 4), "#,##0.00"),
                           Format(grondslagen(loonsoort, emp, per, 3), "#,##0.00"), CStr(aantal)})
            Next
        Next
        Return lijst
    End Function

    Private Sub VoegTabelToe(titel As String, lijst As List(Of String()))
        ' An empty list adds nothing, not even the title, and leaves tabelTeller unchanged.
        If lijst.Count = 0 Then Exit Sub
        tabelTeller += 1
        Dim tableName As String = "Grondslagen" & tabelTeller
        reportItems.positionToPreviousControl = True
        reportItems.fontBold = True
        reportFunctions.AddText(report, reportItems, titel)
        reportItems.fontBold = False
        reportItems.tableName = tableName
        ' The nine headers and nine widths have to match the nine fields that Regels puts in each
        ' row, because the cell loop below reads indexes 0 to 8.
        reportItems.tableColumnHeaders = {"Nr.", "Omschrijving", "Periode", "Grondslag/inkoop", "Grondslag wn", "Inhouding wn", "Grondslag wg", "Premie wg", "Aantal"}
        reportItems.tableColumnWidths = {"10mm", "60mm", "18mm", "28mm", "28mm", "28mm", "28mm", "28mm", "16mm"}
        reportFunctions.AddTable(report, reportItems)
        For rij As Integer = 0 To lijst.Count - 1
            For kol As Integer = 0 To 8
                ' Data goes in from row 1 onward. The last argument is True only for lines whose
                ' period field is "Totaal".
                reportFunctions.FillTableCell(report, tableName, lijst(rij)(kol), rij + 1, kol, lijst(rij)(2) = "Totaal")
            Next
        Next
    End Sub

    Private Sub cmd_Print_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' The cursor is reset in both the normal and the error path, so a failed print does
            ' not leave the wait cursor showing.
            Cursor = Cursors.WaitCursor
            report.Print()
            Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "Grondslagen - frm_PrintGrondSlag - cmd_Print_Click"
            ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0
            ErBnaam = ""
            report.PrintDialog()
        Catch ex As Exception
            ErModule = "Grondslagen - frm_PrintGrondSlag - cmd_Setup_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As System.Object, e As System.EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' The suggested name is WgNr followed by "grondslagen.pdf". WG(36) is used as the
            ' start folder only if that directory exists.
            sfd_SaveAsPdf.FileName = WgNr & "grondslagen.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            If System.IO.Directory.Exists(WG(36)) Then sfd_SaveAsPdf.InitialDirectory = WG(36)
            ' Cancelling the dialog leaves without exporting.
            If sfd_SaveAsPdf.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            report.Export(sfd_SaveAsPdf.FileName, True)
        Catch ex As Exception
            ErModule = "Grondslagen - frm_PrintGrondSlag - cmd_PDF_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Email_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Email.Click
        Dim email As New List(Of objMailGegevens)
        Dim mailgegevens As New objMailGegevens
        Dim pdfBestand As String
        Try
            Fase = 0
            ErBnaam = ""
            ' Unlike the PDF button, no dialog is shown: the file goes to a fixed path in the WgNr
            ' folder under Pad, and that path is then attached to the mail.
            pdfBestand = Pad & WgNr & "\" & WgNr & "grondslagen.pdf"
            report.Export(pdfBestand, True)
            ' The recipient address is taken from WG(10).
            mailgegevens.Email = WG(10)
            mailgegevens.Onderwerp = "Grondslagen en premies"
            mailgegevens.BodyTekst = "Bijgaand uw overzicht " & mailgegevens.Onderwerp.ToLower
            mailgegevens.listAttachments.Add(pdfBestand)
            email.Add(mailgegevens)
            ' The mail data is written for the logged-in user before the external program is
            ' started with the same login name.
            mailgegevens.WriteFile(email, objMailGegevens.eOptie.PDF, gebruiker.loginNaam)
            Fase = 30
            ' Fase 30 and the program path in ErBnaam are the values in place if starting the
            ' process fails.
            ErBnaam = Pad & "SyteRex.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "Grondslagen - frm_PrintGrondSlag - cmd_Email_Click"
            ErPres()
        End Try
    End Sub
End Class
