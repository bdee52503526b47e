' Builds a print-preview report that checks employer registration numbers and employee BSN
' numbers, and lets the user print it, save it as PDF or send it by e-mail. On load the form
' styles its buttons and preview, then LaadTwee walks the shared employer index, reads each
' employer's employees, validates each BSN number and collects rows in the e array. It then
' removes employers without employees from the index and calls PrintDoc1 to lay out the document
' in CP before CP.Generate renders it. Shared module-level values such as Fase, ErBnaam, WgNr, WG,
' Emp and Fout carry state between these routines and the read routines they call, and each
' handler reports exceptions through ErModule and ErPres.
Imports SelnoDor.GeneralFunctions
Imports System.IO
Imports System.Net.Mail
Imports C1.C1Pdf
Imports C1.C1Preview
Imports C1.Win.C1Preview
Imports SelnoDor

Public Class Frm2PrSofiCheck
    Dim lk1 As String
    Dim EersteKeer As Boolean
    Private TKopT As String
    Private TBrT As String
    Private Kopjes(12) As String
    Dim Kol As Integer, Rij As Integer, Q As Integer
    ''' <summary>
    ''' One row per reported employee, starting at row 1: column 0 is the employer-employee key, 1
    ''' the name, 2 the BSN number and 3 the status text; column 4 and row 0 are not filled here.
    ''' </summary>
    Dim e(5000, 4) As String
    ''' <summary>
    ''' Number of rows written into e so far; it starts at zero with the form instance and is only
    ''' ever increased.
    ''' </summary>
    Private EmpSofiTeller As Integer
    ''' <summary>
    ''' Last filled row of e, copied from EmpSofiTeller after the collection loop; PrintTabelEmpSofi
    ''' sizes its table by it.
    ''' </summary>
    Private Elaatste As Integer
    Private ReportFunctions As New SelnoDor.ReportFunctions
    ''' <summary>
    ''' Replaced in Load by the default items before the margins are set, and later passed to
    ''' SetHeaderFooter.
    ''' </summary>
    Private reportItems As New SelnoDor.ReportLayOutItems
    ''' <summary>
    ''' True while the Ctrl key is down: KeyDown sets it, KeyUp clears it, and MouseWheel zooms only
    ''' while it is set.
    ''' </summary>
    Private CtrlIsIn As Boolean

    ''' <summary>
    ''' Collects the employee rows for the BSN table and trims the employer index, then builds and
    ''' generates the document. Employers come from WGdex entries 1 to WGDexlaatste, and the first
    ''' three characters of an entry are the employer number.
    ''' </summary>
    Private Sub LaadTwee()
        Try
            Fase = 0
            ErBnaam = ""
            Dim Teller As Integer = 0
            Dim i As Integer = 0
            Dim FoutTeller As Integer = 0

            Fase = 2
            ' Clears WgOKDex entries 1 to 1000 and its count before the scan.
            WgOKDexLaatste = 0
            For i = 1 To 1000
                WgOKDex(i) = ""
            Next

            '' toets elk wg-nummer 
            FoutTeller = 0
            Fase = 4
            For i = 1 To WGDexlaatste
                ErBnaam = WGdex(i)
                ' LeesEmpDex reads the shared WgNr, so WgNr must be set first; the call fills
                ' EmpDex and EmpLaatste.
                WgNr = WGdex(i).Substring(0, 3)
                Fase = 5
                LeesEmpDex() 'deze routine leest  wgnr 
                If EmpLaatste = 0 Then  'geen wn gevonden
                    Fase = 6
                    FoutTeller += 1
                    ' Employers without employees are only marked and counted during the scan.
                    ' Removing them inside this For loop would shift the entries still to be
                    ' visited, so the loop after the scan removes them.
                    WGdex(i) = "ZZZ"
                Else
                    Fase = 8
                    For Teller = 1 To EmpLaatste
                        Fase = 12
                        EmpNr = EmpDex(Teller).Substring(0, 4)
                        ' The employee file path is built from Pad, the employer folder and both
                        ' numbers. For example, employer 012 and employee 0034 give Pad &
                        ' "012\012EM0034.dat", which LeesEmpStam reads into Emp.
                        Bnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"

                        ErBnaam = Bnaam
                        LeesEmpStam() 'deze routine leest de wn stam 
                        ' Fout is reset for each employee so that an earlier employee's failure
                        ' does not mark this one.
                        Fout = 0
                        Fase = 1461
                        ErBnaam = EmpNr & "  " & Emp(9)
                        If CheckBSNNummer(Emp(9), False) = False Then
                            Fout = 1
                        End If

                        ' When Welke is 1, every employee is listed. Otherwise only employees
                        ' whose BSN number failed the check are listed.
                        If Welke = 1 Or Fout = 1 Then 'alle werknemers of de werknemers die een foutmelding hebben gekregen
                            Fase = 16
                            EmpSofiTeller += 1

                            ' The key joins the employer and employee numbers, for example
                            ' "012-0034".
                            e(EmpSofiTeller, 0) = WgNr & "-" & EmpDex(Teller).Substring(0, 4)
                            e(EmpSofiTeller, 1) = Emp(1)
                            e(EmpSofiTeller, 2) = Emp(9)
                            If Fout = 0 Then
                                e(EmpSofiTeller, 3) = "ok"
                            Else
                                e(EmpSofiTeller, 3) = "FOUT!!!"
                            End If
                        End If
                    Next
                End If
            Next
            Fase = 33
            Elaatste = EmpSofiTeller

            'nu werkgevers zonder werknemers eruit
            Fase = 37
            ' Each pass finds the first remaining "ZZZ" entry, moves every later entry one place
            ' down over it and shortens WGDexlaatste by one. After FoutTeller passes, the index
            ' keeps only employers with employees, in their original order.
            While FoutTeller <> 0
                i = 0
                While WGdex(i) <> "ZZZ"
                    i += 1
                End While
                For Teller = i To WGDexlaatste - 1
                    WGdex(Teller) = WGdex(Teller + 1)
                Next
                WGDexlaatste -= 1
                FoutTeller -= 1
            End While

            Fase = 41
            ' PrintDoc1 only adds render objects to CP's body. CP.Generate must follow so that the
            ' preview shows them.
            PrintDoc1()

            CP.Generate()


        Catch ex As Exception

            ' ErPres reports the error using this module name together with the Fase and ErBnaam
            ' values set along the way; the other handlers follow the same pattern.
            ErModule = "PloDiv(dn) - Frm2PrSofiCheck - LaadTwee"
            ErPres()
        End Try

    End Sub

    Private Sub Sizer()
        Try
            ErBnaam = ""
            Fase = 0
            ' Places the preview 70 pixels below the top of the form and makes it 20 pixels
            ' narrower and 100 pixels shorter than the form.
            Prev.Location = New Point(0, 70)
            Prev.Width = Me.Width - 20
            Prev.Height = Me.Height - 100

            Me.Refresh()
        Catch ex As System.Exception

            ErModule = "PloDiv(dn) - Frm2PrSofiCheck - Sub Sizer"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Order matters here. Every element after the heading is placed with Y = "prev.bottom + …",
    ''' which puts it under the element added before it, so reordering these calls reorders the
    ''' page. The unit is set to millimetres first so that the "mm" sizes below are read as
    ''' intended.
    ''' </summary>
    Private Sub PrintDoc1()
        'c1report4 afdrukken
        Try
            ErBnaam = ""
            Fase = 0
            CP.DefaultUnit = UnitTypeEnum.Mm
            Fase = 711
            CP.DocumentInfo.Title = "SelnoDor "
            CP.DocumentInfo.Subject = "Plo "
            ' A4 portrait; pages larger than the printer's paper are shrunk when printed.
            Prev.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.ShrinkLargePages
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4
            Fase = 3
            ' Kop is filled here and then handed to SetHeaderFooter for the page header and
            ' footer.
            GetHeaderFooterGegevens(Kop, False)
            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop, Nothing)
            PrintKopTabel()
            PrintLegeHoogteMM(10)
            PrintControleWg()
            PrintTabelFoutCodes()
            ' The employer table and the legend both break to a new page after themselves. This
            ' caption therefore starts a new page, 4 mm above the employee table.
            Dim r As New C1.C1Preview.RenderText(CP)
            r.Y = "prev.bottom + 4mm"
            With r
                .Style.Font = New Font(CP.Style.Font.FontFamily, 9)
                .X = "20mm"
                .Text = "Controle BSNnummers van de werknemers: "
            End With
            CP.Body.Children.Add(r)
            PrintTabelEmpSofi()

        Catch ex As System.Exception
            ErModule = "PloDiv(dn) - Frm2PrSofiCheck - Sub PrintDoc1"
            ErPres()
        End Try


    End Sub

    Private Sub PrintKopTabel()
        Try
            ErBnaam = ""
            Fase = 0
            Dim r As New C1.C1Preview.RenderText(CP)
            ' The heading is the only element with an absolute Y (25 mm); everything else is
            ' positioned relative to it.
            r.Y = "25mm"
            With r
                .Style.Font = New Font(CP.Style.Font.FontFamily, 9)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Controle aansluitnummers Werkgevers "
            End With
            CP.Body.Children.Add(r)
        Catch ex As System.Exception
            ErModule = "PloDiv(dn) - Frm2PrSofiCheck - PrintKopTabel"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Adds an empty text object whose offset creates a vertical gap below the previous element.
    ''' For example, Milm 10 gives Y "prev.bottom + 10mm", plus the height of the one line it holds.
    ''' </summary>
    Private Sub PrintLegeHoogteMM(Milm As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim r As New C1.C1Preview.RenderText(CP)
            r.Y = "prev.bottom + " & Milm.ToString & "mm"
            r.X = "20mm"
            r.Text = Chr(13)
            CP.Body.Children.Add(r)
        Catch ex As System.Exception
            ErModule = "PloDiv(dn) - Frm2PrSofiCheck - PrintLegeHoogteMM"
            ErPres()
        End Try
    End Sub

    Private Sub PrintControleWg()
        Try


            Dim rt As New C1.C1Preview.RenderTable(CP)
            Fase = 41 '  Kop aantal werkgevers
            Dim Rij As Integer = WGDexlaatste
            Dim Kol As Integer = 6
            Fase = 43 '' voor elke werkgever kolom "LB"
            Dim i, j As Integer
            Dim EmpNr As String

            ' VB array bounds are inclusive, so t has WGDexlaatste + 1 rows: header row 0 and one
            ' row per employer. It has 7 columns, 0 to 6.
            Dim t(Rij, Kol) As String

            t(0, 0) = "Nr"
            t(0, 1) = "Naam"
            t(0, 2) = "Telnr"
            t(0, 3) = "LBnr"
            t(0, 4) = "Akk"
            t(0, 5) = "UVInr"
            t(0, 6) = "Foutcode"

            ' Versnelling voor weinig HRValue aanroepen zonder klasse W;WerkgeverX;
            Fase = 45

            For i = 1 To WGDexlaatste
                WgNr = WGdex(i).Substring(0, 3)
                ' LeesWgStam fills WG for the current WgNr. Going by the column headers, WG(1) is
                ' the name, WG(8) the phone number and WG(12) the LB number.
                LeesWgStam() ' routine leest de wg-stam

                Fase = 47
                t(i, 0) = WgNr
                t(i, 1) = Trim(WG(1))
                t(i, 2) = Trim(WG(8))
                t(i, 3) = Trim(WG(12))

                Fase = 48
                WG(12) = WG(12).Trim

                ' Only LB numbers of at least 12 characters are checked, and only their first 11
                ' characters go to CheckBSNNummer. For shorter numbers the Akk cell stays empty
                ' and Lbakk(i) is not assigned.
                If WG(12).Length >= 12 Then
                    ErBnaam = WG(12)
                    EmpNr = Trim(WG(12)).Substring(0, 11)
                    Fase = 49
                    ErBnaam = WgNr & "  " & EmpNr
                    Fase = 50
                    If CheckBSNNummer(EmpNr, False) = True Then
                        Lbakk(i) = True
                        t(i, 4) = "Ok"
                    Else
                        Lbakk(i) = False
                        t(i, 4) = "Fout"
                    End If
                End If

                ' Menu "66" reads WG(30) and runs PVFCheck. Other menus read WG(13) and run
                ' UVICheck, with UVInr(i) set to "000" when the trimmed value is under three
                ' characters; the table still shows the trimmed original.
                If instellingen.keuzeMenu = "66" Then
                    Fase = 51
                    t(i, 5) = Trim(WG(30))
                    UVInr(i) = Trim(WG(30))
                    PVFCheck(WG(30))
                Else
                    Fase = 53
                    t(i, 5) = Trim(WG(13))
                    UVInr(i) = Trim(WG(13))
                    If UVInr(i).Length < 3 Then
                        UVInr(i) = "000"
                    End If
                    UVICheck(WG(13))
                End If

                Fase = 57
                ' Reads the shared Fout as left after the check call. A non-zero value is printed
                ' as its number, which the legend table from PrintTabelFoutCodes explains.
                If Fout = 0 Then
                    UVIakk(i) = True
                    t(i, 6) = "Ok"
                Else
                    UVIakk(i) = False
                    t(i, 6) = Fout.ToString
                End If


            Next

            Fase = 61
            With rt
                ' BreakAfter Page starts the next element on a new page. Row group 0 is repeated
                ' as a header on every page the table spans.
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Left
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Auto
                .Width = Unit.Auto

                .Cols(0).Width = "10mm"
                .Cols(1).Width = "50mm"
                .Cols(2).Width = "20mm"
                .Cols(3).Width = "25mm"
                .Cols(4).Width = "10mm"
                .Cols(5).Width = "25mm"
                .Cols(6).Width = "15mm"

                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page

                Fase = 71
                'verwerken; aanmaken tabel
                For i = 0 To Rij
                    For j = 0 To Kol
                        .Cells(i, j).Text = t(i, j)
                    Next
                Next

            End With
            CP.Body.Children.Add(rt)
        Catch ex As System.Exception
            ErModule = "PloDiv(dn) - Frm2PrSofiCheck - PrintControleWg"
            ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' Builds the static legend for the codes shown in the Foutcode column: header row 0, then
    ''' codes 0 to 10 in rows 1 to 11.
    ''' </summary>
    Public Sub PrintTabelFoutCodes()
        Try
            Dim rt As New C1.C1Preview.RenderTable(CP)
            Dim Rij As Integer = 11
            Dim Kol As Integer = 1
            Dim i, j As Integer
            Dim t(Rij, Kol) As String

            t(0, 0) = "Code"
            t(1, 0) = "0"
            t(2, 0) = "1"
            t(3, 0) = "2"
            t(4, 0) = "3"
            t(5, 0) = "4"
            t(6, 0) = "5"
            t(7, 0) = "6"
            t(8, 0) = "7"
            t(9, 0) = "8"
            t(10, 0) = "9"
            t(11, 0) = "10"

            t(0, 1) = "Uitleg van de foutcode."
            t(1, 1) = "Geen fouten ontdekt."
            t(2, 1) = "Onbekende tekens cq niet numeriek."
            t(3, 1) = "UVI code (linker 3 cijfers) onbekend."
            t(4, 1) = "GAK: rechter 4 cijfers kloppen niet."
            t(5, 1) = "GAK: elfproef faalt."
            t(6, 1) = "Detam: valt onder Pensioenaangifte."
            t(7, 1) = "Detam: valt onder Pensioenaangifte."
            t(8, 1) = "023: rechter 2 cijfers moet zijn 00."
            t(9, 1) = "023: elfproef faalt."
            t(10, 1) = "Colland/Guo: rechter 4 cijfers moeten zijn 0000"
            t(11, 1) = "Stipp: formaat PVFnr moet zijn: 950-12345678-02-01."

            'Verwerken; aanmaken tabel
            With rt
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Left
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Auto
                .Width = Unit.Auto

                .Cols(0).Width = "10mm"
                .Cols(1).Width = "100mm"

                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page


                For i = 0 To Rij
                    For j = 0 To Kol
                        .Cells(i, j).Text = t(i, j)
                    Next
                Next

            End With
            CP.Body.Children.Add(rt)
        Catch ex As System.Exception
            ErModule = "PloDiv(dn) - Frm2PrSofiCheck - PrintTabelFoutCodes"
            ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' Builds the employee table from rows 1 to Elaatste of e under a header row. When Elaatste is
    ''' 0, only the header is shown.
    ''' </summary>
    Public Sub PrintTabelEmpSofi()
        Try
            Dim rt As New C1.C1Preview.RenderTable(CP)
            Dim Rij As Integer = Elaatste
            Dim Kol As Integer = 3

            Dim i, j As Integer
            Dim t(Rij, Kol) As String

            t(0, 0) = "Wn"
            t(0, 1) = "Naam"
            t(0, 2) = "BSNnummer"
            t(0, 3) = "Opm"

            'row vullen
            For i = 1 To Elaatste
                For j = 0 To 3
                    t(i, j) = e(i, j)
                Next
            Next
            'table
            With rt
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Left
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Auto
                .Width = Unit.Auto

                .Cols(0).Width = "25mm"
                .Cols(1).Width = "50mm"
                .Cols(2).Width = "25mm"
                .Cols(3).Width = "20mm"

                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page


                For i = 0 To Rij
                    For j = 0 To Kol
                        .Cells(i, j).Text = t(i, j)
                    Next
                Next

            End With
            CP.Body.Children.Add(rt)
        Catch ex As System.Exception
            ErModule = "PloDiv(dn) - Frm2PrSofiCheck - PrintTabelEmpSofi"
            ErPres()
        End Try


    End Sub

    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Shows the wait cursor and disables the button while printing. Refresh repaints the
            ' form before CP.Print blocks.
            Me.Cursor = Cursors.WaitCursor
            cmdPrint.Enabled = False
            Me.Refresh()
            CP.Print()
            Me.Cursor = Cursors.Default
            cmdPrint.Enabled = True
        Catch ex As System.Exception
            ErModule = "PloDiv(dn) - Frm2PrSofiCheck - CmdPrint"
            ErPres()
        End Try
    End Sub

    Private Sub CmdPrint_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrint.MouseHover
        Try
            Fase = 0
            ErBnaam = ""
            ' The tooltip appears only when a printer name is configured and is not "0", and stays
            ' for 2000 ms at the mouse position.
            If instellingen.printerNaam <> "" And instellingen.printerNaam <> "0" Then
                ToolTip1.Show("Direct naar " & instellingen.printerNaam, Me, MousePosition.X, MousePosition.Y, 2000)
            End If
        Catch ex As System.Exception
            ErModule = "PloDiv(dn) - Frm2PrSofiCheck - CmdPrint_MouseHover"
            ErPres()
        End Try


    End Sub

    Private Sub CmdSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetup.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmdSetup.Enabled = False
            Me.Refresh()
            ' Lets the user pick a printer and settings through the preview document's print
            ' dialog, using the same cursor and button handling as printing.
            CP.PrintDialog()
            Me.Cursor = Cursors.Default
            cmdSetup.Enabled = True
        Catch ex As System.Exception
            ErModule = "PloDiv(dn) - Frm2PrSofiCheck - CmdSetup"
            ErPres()
        End Try

    End Sub

    Private Sub cmdEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmail.Click
        Try
            Fase = 0
            ErBnaam = ""
            Dim listMails As New List(Of objMailGegevens)


            ' maak de bestanden klaar voor de email.
            Dim MailObj As New objMailGegevens
            Fase = 10
            ' The PDF goes into the folder of the current WgNr, which is the employer number last
            ' set during loading. The recipient address WG(10) likewise comes from the employer
            ' record read last.
            Dim mailFile = Pad & WgNr & "\LMail" & WgNr & "ControleBSNed.pdf"
            ' The PDF is exported before the mail data is written and SyteRex is started, so the
            ' attachment file exists when they read it.
            CP.Export(mailFile, True)
            MailObj.Email = WG(10)
            MailObj.Onderwerp = "Controle BSN ed"
            MailObj.BodyTekst = "Bijgaand uw gegevens mbt " & MailObj.Onderwerp
            MailObj.listAttachments.Add(mailFile)
            MailObj.CheckBijlages()
            listMails.Add(MailObj)

            ' Writes the mail list for the current login name. The external program below is
            ' started with that same login name as its argument, so it can find this mail data.
            MailObj.WriteFile(listMails, objMailGegevens.eOptie.saveEmailByClient, gebruiker.loginNaam)
            Fase = 30

            ' Roep "SyteRex" aan
            ErBnaam = Pad & "SyteRex.exe"
            System.Diagnostics.Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As System.Exception
            ErModule = "PLO dn - frm_6PrSofiCheck - cmd_Email_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPDF.Click
        Try
            Fase = 0
            ' Default file name offered in the save dialog.
            ErBnaam = "ControlelijstUVI.PDF"
            Fase = 3
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "PDF"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = ErBnaam
            Fase = 4
            ' Starts in the folder from WG(36) when that folder exists, otherwise in C:\.
            If Directory.Exists(WG(36)) Then
                SaveFileDialog1.InitialDirectory = WG(36)
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If
            Fase = 5
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Fase = 7
                ' Single quotes are removed from the chosen path before exporting.
                ErBnaam = SaveFileDialog1.FileName.Replace("'", "")
                Fase = 9
                CP.Export(ErBnaam)
            End If
        Catch ex As System.Exception
            ErModule = "PloDiv(dn) - FrmPrSofiCheck - CmdPDF_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdEinde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEinde.Click
        QuitApplication()
    End Sub

    ''' <summary>
    ''' Menus "65" and "66" continue to Frm4SelectWg, others to Frm3EigenNrs. This form is hidden
    ''' rather than closed, so FormClosed, which quits the application, does not run.
    ''' </summary>
    Private Sub CmdVolgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdVolgende.Click
        Try
            Fase = 0
            ErBnaam = ""
            If instellingen.keuzeMenu = "65" Or instellingen.keuzeMenu = "66" Then
                Frm4SelectWg.Show()
            Else
                Frm3EigenNrs.Show()
            End If
            Me.Hide()
        Catch ex As System.Exception
            ErModule = "PloDiv(dn) - FrmPrSofiCheck - CmdVolgende_Click"
            ErPres()
        End Try

    End Sub

#Region "Form routines"

    Private Sub Frm2PrSofiCheck_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter moves focus as Tab does. F1 and F2 open the help page with Helpadres appended
            ' to it.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.renvofen.example/kennisbank/" & Helpadres)
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' Page Down and Page Up scroll the preview by 113 single scroll steps. Plus and
                ' Minus on the keypad zoom.
                For Cup1 As Integer = 1 To 113
                    Prev.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For Cup1 As Integer = 1 To 113
                    Prev.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                Prev.PreviewPane.DoZoomIn()

            ElseIf e.KeyCode = Keys.Subtract Then
                Prev.PreviewPane.DoZoomOut()
            End If
        Catch ex As System.Exception
            ErModule = "PloDiv(dn) - FrmPrSofiCheck - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub Frm2PrSofiCheck_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            ErBnaam = ""
            Fase = 0
            Fase = 3

            ' Preview buttons and the saved window position are applied first. The default report
            ' items must be loaded before SetReportMargins reads them.
            ReportFunctions.SetPreviewControlButtons(Prev)
            GetReportPosition(Me)

            reportItems = ReportFunctions.GetReportDefaultItems()
            ReportFunctions.SetReportMargins(CP, reportItems)

            Fase = 123
            Dim knop As String = instellingen.KnoppenHoofdmenu
            ' InStr is 1-based and Substring is 0-based, so vanaf points just past "/KNO" and the
            ' length stops before the next "/". For example, "/KNO255/…" gives vanaf 4 and
            ' totEnMet 8, so Substring(4, 3) = "255".
            Dim vanaf As Integer = InStr(knop, "/KNO") + 3
            Dim totEnMet As Integer = InStr(vanaf + 1, knop, "/")
            Dim chrHfdk As Integer = ConvertToInt32(knop.Substring(vanaf, totEnMet - vanaf - 1))
            ' When the parsed value is 123456, the number after "/LOA" is read the same way
            ' instead and used as the button colour.
            If chrHfdk = 123456 Then
                vanaf = InStr(knop, "/LOA") + 3
                totEnMet = InStr(vanaf + 1, knop, "/")
                chrHfdk = ConvertToInt32(knop.Substring(vanaf, totEnMet - vanaf - 1))
            End If
            cmdPrint.BackColor = ColorTranslator.FromOle(chrHfdk)
            cmdSetup.BackColor = ColorTranslator.FromOle(chrHfdk)
            cmdPDF.BackColor = ColorTranslator.FromOle(chrHfdk)
            cmdEmail.BackColor = ColorTranslator.FromOle(chrHfdk)
            CmdVolgende.BackColor = ColorTranslator.FromOle(chrHfdk)
            CmdEinde.BackColor = ColorTranslator.FromOle(chrHfdk)


            Fase = 129

            Me.BackColor = Color.White
            Prev.LeftToolStripPanel.BackColor = Color.White
            Prev.PreviewNavigationPanel.BackColor = Color.White
            Prev.PreviewOutlineView.BackColor = Color.White
            Prev.PreviewPane.BackColor = Color.White
            Prev.PreviewStatusText.BackColor = Color.White
            Prev.PreviewStatusBar.BackColor = Color.White
            Prev.PreviewTextSearchPanel.BackColor = Color.White
            Prev.PreviewThumbnailView.BackColor = Color.White
            Prev.RightToolStripPanel.BackColor = Color.White
            Prev.TopToolStripPanel.BackColor = Color.White
            Prev.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            Prev.ToolBars.File.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Page.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Text.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            Prev.BottomToolStripPanel.BackColor = Color.White
            Prev.ContentPanel.BackColor = Color.White

            ' Resets the page range before the document is built.
            VanPag = 0 : NaarPag = 0
            Fase = 386
            LaadTwee()

        Catch ex As System.Exception
            ErModule = "PloDiv(dn) - Frm2PrSofiCheck - FormLoad"
            ErPres()
        End Try
    End Sub

    Private Sub Frm2PrSofiCheck_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ErBnaam = ""
            Fase = 0
            ' Saves the window position before the application quits.
            SetReportPosition(Me)

            QuitApplication()

        Catch ex As System.Exception
            ErModule = "PloDiv(dn) - Frm2PrSofiCheck - FormClosed"
            ErPres()
        End Try
    End Sub

#End Region

    Private Sub Frm2PrSofiCheck_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' Keeps the preview sized to the form on every resize.
        ReportFunctions.SetPreviewControlSize(Prev, Me)
    End Sub

    '' ctrl aan en mouse-wheel ==> Zoom in/out
    Private Sub Frm2PrSofiCheck_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.ControlKey Then
            CtrlIsIn = False
        End If
    End Sub

    Private Sub Frm2PrSofiCheck_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If CtrlIsIn Then
            ' With Ctrl held, scrolling the wheel down zooms out and scrolling up zooms in.
            If e.Delta < 0 Then
                Prev.PreviewPane.DoZoomOut()
            Else
                Prev.PreviewPane.DoZoomIn()
            End If
        End If
    End Sub

End Class
