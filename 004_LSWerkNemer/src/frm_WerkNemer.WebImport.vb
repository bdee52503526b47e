' Imports an employee record from a web-export file (a ZIP archive or a plain XML file) into this
' form, and adds the export and button-state helpers for the same form. The import click handler
' reads the file's lines into the shared array Ber up to BerLaatste and looks up each field with
' GetValueFromArray. It maps the text values onto text boxes, combo indexes and wage-code rows in
' the shared Wlk table, then runs the save calls in a fixed order. LsalDate turns year-first dates
' into day-month-year text, and ZoekInX finds a tag's line in Ber and sets P1 and P2. Every
' routine records its step in Fase and, on an exception, sets ErModule before calling ErPres.
Imports System.IO
Imports C1.C1Zip
Imports SelnoDor.GeneralFunctions

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    Private Sub cmd_WebImport_Click(sender As Object, e As EventArgs) Handles cmd_WebImport.Click
        Dim BspElfproef As String = ""
        Dim Bedrag As String = ""
        Dim Melding As String = ""
        Dim TheFs As Integer = 0
        ' Ber slot 0 is never written here, and lines from every ZIP entry are appended one after
        ' another, so the entries form one continuous block.
        Dim BerTeller As Integer = 1  ' Begin array/array gehele invoer
        Dim ImpZip As C1.C1Zip.C1ZipFile
        Dim Bestandstype As String
        Dim DatumInDienst As Date

        Try
            ImpZip = New C1.C1Zip.C1ZipFile

            Fase = 51
            ofd_Import.Title = "Openen ZIP of XML bestand met Web-Import"

            Fase = 55
            ofd_Import.Filter = "ZIP bestanden (*.zip)|*.zip|XML bestanden (*.xml)|*.xml"

            Fase = 58
            ofd_Import.FilterIndex = 1

            Fase = 61
            If ofd_Import.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Fase = 61
                ' The type is chosen from the last three characters of the path, compared
                ' case-insensitively, so ".Xml" and ".ZIP" are both accepted; other extensions
                ' match neither branch.
                Bestandstype = Microsoft.VisualBasic.Right(ofd_Import.FileName, 3)
                If Bestandstype.ToUpper = "XML" Then
                    Bnaam = ofd_Import.FileName
                    LeesWebImport(Bnaam)  ' Bestand inlezen in array Ber
                    If CheckImportbestand() = False Then
                        MessageBox.Show("Niet herkend als importbestand voor LogiSal")
                        ' Exit Try leaves the handler before any control or the Wlk table is
                        ' changed.
                        Exit Try
                    End If
                ElseIf Bestandstype.ToUpper = "ZIP" Then
                    '=======================================================
                    ' Bestand uit zipbestand inlezen in array Ber
                    '=======================================================
                    ImpZip.Open(ofd_Import.FileName)
                    Fase = 63
                    ImpZip.Password = "<import-zip-password>"
                    Fase = 65
                    Dim ImpZipEntry As C1.C1Zip.C1ZipEntry = ImpZip.Entries(0)
                    Dim AantalBestanden As Integer = ImpZip.Entries.Count
                    Fase = 651
                    Try
                    For Each Entry2 As C1.C1Zip.C1ZipEntry In ImpZip.Entries
                        Fase = 66
                        Dim r = Entry2.OpenReader
                        Fase = 661
                        ' BerLaatste ends one past the last line written: after filling Ber(1)
                        ' through Ber(n), BerTeller and BerLaatste are both n+1.
                        Using FileStreamReader As New StreamReader(r)
                        Fase = 67
                        Do While Not FileStreamReader.EndOfStream
                            Ber(BerTeller) = FileStreamReader.ReadLine.Trim
                            BerTeller += 1
                        Loop
                        Fase = 69
                        BerLaatste = BerTeller
                        End Using
                    Next
                    Finally
                        ' Closing in Finally releases the archive even when reading an entry
                        ' throws; the exception still reaches the outer Catch.
                        ImpZip.Close()
                    End Try
                End If

                ' StatusImport stays True while the fields are filled and is reset both at the end
                ' and in the Catch.
                StatusImport = True
                Fase = 3000 : txt_AchterNaam.Text = GetValueFromArray("SignNm", 10, BerLaatste)
                txt_VoorVoegsel.Text = GetValueFromArray("VoorvSN", 10, BerLaatste)
                txt_VoorLetters.Text = GetValueFromArray("Voorl", 10, BerLaatste)
                txt_GeboorteNaam.Text = GetValueFromArray("GeboorNm", 10, BerLaatste)
                txt_GeboorteNaamVoorVoegsel.Text = GetValueFromArray("VoorvGN", 10, BerLaatste)
                txt_Straat.Text = GetValueFromArray("Str", 10, BerLaatste)
                txt_HuisNummer.Text = (GetValueFromArray("Huisnr", 10, BerLaatste) + " " + GetValueFromArray("HuisnrToev", 10, BerLaatste)).ToString.Trim
                txt_Postcode.Text = GetValueFromArray("Pc", 10, BerLaatste)
                txt_PlaatsNaam.Text = GetValueFromArray("Woonpl", 10, BerLaatste)
                txt_Email.Text = GetValueFromArray("Email", 10, BerLaatste)
                txt_TelefoonNummer.Text = GetValueFromArray("TelNr", 10, BerLaatste)

                Fase = 3020 : BspElfproef = GetValueFromArray("Bsn", 10, BerLaatste)
                ' Only a number that passes CheckBSNNummer is put into the field; otherwise a line
                ' is added to Melding, which collects notes for the final message box.
                If CheckBSNNummer(BspElfproef, False) Then
                    lgs_BsnNummer.AddValue(BspElfproef)
                Else
                    Melding = "BSN afgekeurd cq niet opgenomen." & Environment.NewLine
                End If

                Fase = 3040 : BspElfproef = GetValueFromArray("BurgSt", 10, BerLaatste)
                If BspElfproef = "Gehuwd" Then
                    cbo_BurgerlijkeStaat.SelectedIndex = 2
                ElseIf BspElfproef = "Ongehuwd" Then
                    cbo_BurgerlijkeStaat.SelectedIndex = 1
                Else
                    ' An unrecognised or missing value clears the selection (-1) rather than
                    ' choosing a default.
                    cbo_BurgerlijkeStaat.SelectedIndex = -1
                End If

                Fase = 3050 : BspElfproef = GetValueFromArray("Geslacht", 10, BerLaatste)
                If BspElfproef = "Man" Then
                    cbo_MV.SelectedIndex = 1
                ElseIf BspElfproef = "Vrouw" Then
                    cbo_MV.SelectedIndex = 2
                Else
                    cbo_MV.SelectedIndex = 0
                End If
                txt_Beroep.Text = GetValueFromArray("BeroepOm", 10, BerLaatste)

                Fase = 3080
                BspElfproef = ""
                Fase = 3082 : BspElfproef = ""
                ' The lookup is wrapped so that a failure leaves BspElfproef empty, which falls
                ' through to the Else branch and gives combo index 1 with contractDuur 1.
                Try
                    BspElfproef = GetValueFromArray("AoBepaald", 10, BerLaatste)
                Catch ex As Exception
                    Err.Clear()
                End Try

                If BspElfproef = "Ja" Then
                    cboContractDuur.SelectedIndex = 2
                    sociaalInformatie.contractDuur = 0
                Else
                    cboContractDuur.SelectedIndex = 1
                    sociaalInformatie.contractDuur = 1
                End If

                Fase = 3086 : BspElfproef = ""
                Try
                    BspElfproef = GetValueFromArray("AoSchriftelijk", 10, BerLaatste)
                Catch ex As Exception
                    Err.Clear()
                End Try

                If BspElfproef = "Ja" Then
                    cboAoSchr.SelectedIndex = 1
                    sociaalInformatie.SchriftelijkeAO = 1
                Else
                    cboAoSchr.SelectedIndex = 0
                    sociaalInformatie.SchriftelijkeAO = 0
                End If

                Fase = 3090 : BspElfproef = GetValueFromArray("DagenWeek", 10, BerLaatste)
                ' Caps the values at 5 days and 40 hours: Val("6") is 6, which is above 5, so "5"
                ' is stored; text that is not a number gives 0 and is passed on unchanged.
                If Val(BspElfproef) > 5 Then BspElfproef = "5"
                lgs_LoonDagenWeek.AddValue(BspElfproef)
                BspElfproef = GetValueFromArray("UrenWeek", 10, BerLaatste)
                If Val(BspElfproef) > 40 Then BspElfproef = "40"
                lgs_UrenWeek.AddValue(BspElfproef)

                Fase = 3100 : BspElfproef = GetValueFromArray("LhKort", 10, BerLaatste)
                If BspElfproef = "Ja" Then
                    lst_LoonHeffingTijdvak1.SelectedIndex = 1
                ElseIf BspElfproef = "Nee" Then
                    lst_LoonHeffingTijdvak1.SelectedIndex = 2
                Else
                    lst_LoonHeffingTijdvak1.SelectedIndex = 0
                End If

                Fase = 3110 : BspElfproef = GetValueFromArray("Betaaltijdvak", 10, BerLaatste)
                ' Matching is case-insensitive through ToUpper. The list order is month 0, week 1,
                ' four weeks 2, quarter 3, day 4, and an unknown value falls back to 0, the same
                ' as month.
                If BspElfproef.ToUpper = "MAAND" Then
                    lst_TabelPeriode.SelectedIndex = 0
                ElseIf BspElfproef.ToUpper = "4 WEKEN" Then
                    lst_TabelPeriode.SelectedIndex = 2
                ElseIf BspElfproef.ToUpper = "WEEK" Then
                    lst_TabelPeriode.SelectedIndex = 1
                ElseIf BspElfproef.ToUpper = "DAG" Then
                    lst_TabelPeriode.SelectedIndex = 4
                ElseIf BspElfproef.ToUpper = "KWARTAAL" Then
                    lst_TabelPeriode.SelectedIndex = 3
                Else
                    lst_TabelPeriode.SelectedIndex = 0
                End If

                Fase = 3120 : BspElfproef = GetValueFromArray("BruNet", 10, BerLaatste)
                ' Commas become points because Val only reads a point as the decimal separator:
                ' Val("15,50") stops at the comma and gives 15, while Val("15.50") gives 15.5.
                Bedrag = GetValueFromArray("Salaris", 10, BerLaatste).Replace(",", ".")
                ' WlkLaatste is raised before writing, so it always points at the last filled row;
                ' row 1 of Wlk holds the wage code and row 2 holds the amount. An amount above 40
                ' picks 110 (net) or 100 (gross), and 40 or less picks 112 or 102. For example,
                ' 2500 gross gives 100, and 15.50 net gives 112.
                If Val(Bedrag) > 0.0 Then
                    If BspElfproef = "Netto" Then
                        WlkLaatste += 1
                        If Val(Bedrag) > 40 Then
                            Wlk(1, WlkLaatste) = "110"
                        Else
                            Wlk(1, WlkLaatste) = "112"
                        End If
                        Wlk(2, WlkLaatste) = Bedrag
                    Else
                        WlkLaatste += 1
                        If Val(Bedrag) > 40 Then
                            Wlk(1, WlkLaatste) = "100"
                        Else
                            Wlk(1, WlkLaatste) = "102"
                        End If
                        Wlk(2, WlkLaatste) = Bedrag
                    End If
                End If

                Fase = 3130 : BspElfproef = GetValueFromArray("Afd", 10, BerLaatste)
                ' The imported number is 1-based and the combo is 0-based: "3" gives index 2. A
                ' missing value gives Val 0, which becomes -1 and is raised to 0, and anything
                ' above 100 also falls back to index 0.
                TheFs = ConvertToInt32(Val(BspElfproef) - 1)
                If TheFs < 0 Then TheFs = 0
                If TheFs > 99 Then TheFs = 0
                cbo_Afdeling.SelectedIndex = TheFs

                Fase = 3140 : BspElfproef = GetValueFromArray("Bank", 10, BerLaatste)
                If BspElfproef.Length > 5 Then
                    ' Values of five characters or fewer are ignored. After a value is added, the
                    ' field's Leave handler is called directly so that the same processing runs as
                    ' when the user leaves the field.
                    lgs_Netto1RekNr.AddValue(BspElfproef, True)
                    If Not lgs_Netto1RekNr.IsEmpty Then
                        lgs_Netto1RekNr_Leave(Me, e)
                    End If
                End If
                Fase = 3150 : BspElfproef = GetValueFromArray("Oproepkracht", 10, BerLaatste)
                ' Only these two texts change the selection; any other value keeps the combo's
                ' current index.
                If BspElfproef = "Zonder verplichting" Then
                    cbo_InvloedVerzekeringsPlicht.SelectedIndex = 4
                ElseIf BspElfproef = "Met verplichting" Then
                    cbo_InvloedVerzekeringsPlicht.SelectedIndex = 5
                End If

                ' The car, travel-cost and expense amounts each add a Wlk row only when they are
                ' above zero, with codes 118, 182 and 180.
                Fase = 3160 : BspElfproef = GetValueFromArray("AutoZaak", 10, BerLaatste).Replace(",", ".")
                If Val(BspElfproef) > 0.0 Then
                    WlkLaatste += 1
                    Wlk(1, WlkLaatste) = "118"
                    Wlk(2, WlkLaatste) = BspElfproef
                End If

                Fase = 3170 : BspElfproef = GetValueFromArray("Reisk", 10, BerLaatste).Replace(",", ".")
                If Val(BspElfproef) > 0.0 Then
                    WlkLaatste += 1
                    Wlk(1, WlkLaatste) = "182"
                    Wlk(2, WlkLaatste) = BspElfproef
                End If

                Fase = 3180 : BspElfproef = GetValueFromArray("Onk", 10, BerLaatste).Replace(",", ".")
                If Val(BspElfproef) > 0.0 Then
                    WlkLaatste += 1
                    Wlk(1, WlkLaatste) = "180"
                    Wlk(2, WlkLaatste) = BspElfproef
                End If

                Fase = 3030 : BspElfproef = GetValueFromArray("GebDat", 10, BerLaatste)
                lgs_GeboorteDatum.Text = LsalDate(BspElfproef)
                Fase = 3060 : BspElfproef = GetValueFromArray("Did", 10, BerLaatste)
                lgs_DatumInDienst.Text = LsalDate(BspElfproef)
                ' ParseExact needs exactly two-digit day, two-digit month and four-digit year.
                ' LsalDate pads the day and month, but if it falls back to its default, the parse
                ' throws and the outer Catch ends the import before the save calls run.
                DatumInDienst = DateTime.ParseExact(LsalDate(BspElfproef), "dd-MM-yyyy", Nothing)
                ' If the start date lies in the current year (ditJaar), its day and month are also
                ' written into the first tax-period field.
                If DatumInDienst.Year = ditJaar Then
                    lgs_LoonHeffingTijdvak1.Text = DatumInDienst.ToString("dd-MM")
                End If

                Fase = 3070 : BspElfproef = GetValueFromArray("Dud", 10, BerLaatste)
                ' A four-digit year with a two-digit month and day gives 10 characters, and with
                ' one single-digit part it gives 9; any other length, including empty, is skipped
                ' and noted in Melding.
                If BspElfproef.Length = 10 Or BspElfproef.Length = 9 Then
                    lgs_DatumEindContract.Text = LsalDate(BspElfproef)
                Else
                    Melding = Melding & "Datum eind contract niet opgenomen" & Environment.NewLine
                End If

                ' The grid, the tab switch and the message come first. The index, array and file
                ' calls run only after the user closes the message, and NweEmp is cleared after
                ' the file is written.
                Fase = 3200 : VulGridLoonCodes()
                Fase = 3210 : tbc_WerkNemer.SelectedTab = tpg_LoonED
                MessageBox.Show(
                    Melding & "Controleer vooral de looncodes.",
                    "Web-import",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Asterisk
                )
                Fase = 3230 : NieuweEmployeeInIndex()
                Fase = 3240 : EmployeeToArray()
                Fase = 3250 : EmployeeToFile()
                NweEmp = False

                Fase = 3260 : LoadActions()
            End If

            ' This also runs when the file dialog is cancelled, so a cancelled import leaves
            ' StatusImport False.
            Fase = 3999 : StatusImport = False
        Catch ex As Exception
            StatusImport = False
            ErModule = "frm_Werknemer - cmd_WebImport_Click-AVG"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds a year-first date as day-month-year by splitting on the first and last dash. For an
    ''' input with a four-digit year, month 3 and day 7, S1 is 6 and the day becomes "07"; S2 is 4
    ''' and S3 is 1, so the month becomes "03"; and the result is "07-03-" followed by the year.
    ''' </summary>
    Private Function LsalDate(invoer As String) As String
        Dim resultaat As String = "00-00-0000"
        Dim HetDag, HetMaand, HetJaar As String
        Dim S1, S2, S3 As Integer
        Try
            ' Without any dash, S1 and S2 are both -1, so S3 is -1 and Substring throws; the
            ' result then stays "00-00-0000".
            S1 = invoer.LastIndexOf("-")
            HetDag = invoer.Substring(S1 + 1)
            If HetDag.Length = 1 Then HetDag = "0" & HetDag
            S2 = invoer.IndexOf("-")
            S3 = S1 - S2 - 1
            HetMaand = invoer.Substring(S2 + 1, S3)
            If HetMaand.Length = 1 Then HetMaand = "0" & HetMaand
            HetJaar = invoer.Substring(0, S2)
            resultaat = HetDag & "-" & HetMaand & "-" & HetJaar
        Catch ex As Exception
            Err.Clear()   ' resultaat blijft 00-00-0000
        End Try
        Return resultaat
    End Function

    ''' <summary>
    ''' Scans Ber from begin to einde inclusive and stops at the first line that contains veld
    ''' anywhere, so a name that is part of a longer tag also matches. For the line
    ''' "&lt;Str&gt;abc&lt;/Str&gt;", the first "&gt;" is at 4, so P1 is 5, and the next "&lt;" from
    ''' there is at 8, so P2 is 8; the text lies between P1 and P2. When nothing matches, False is
    ''' returned and P1 and P2 keep their old values.
    ''' </summary>
    Private Function ZoekInX(veld As String, begin As Integer, einde As Integer) As Boolean
        Try
            ErBnaam = ""
            Fase = 0

            For II As Integer = begin To einde
                If Ber(II).IndexOf(veld) <> -1 Then
                    P1 = Ber(II).IndexOf(">") + 1
                    P2 = Ber(II).IndexOf("<", P1)
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            ErModule = "frm_Werknemer - ZoekInX" : Call ErPres() : Return False
        End Try
    End Function

    Private Sub cmd_Cumulatieven_Click(sender As Object, e As EventArgs) Handles cmd_Cumulatieven.Click
        Dim DitScherm As New frm_Cumulatieven
        Try
            ErBnaam = ""
            Fase = 0
            DitScherm.ShowDialog()
            ' roosterUren and roosterDagen are shared values read after the modal dialog closes;
            ' they are copied into the fields only when the hours are above zero.
            If roosterUren > 0 Then
                lgs_UrenWeek.AddValue(roosterUren)
                lgs_LoonDagenWeek.AddValue(roosterDagen)
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_Cumulatieven_Click" : Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The button remains but only tells the user where the function has moved; no employee data is
    ''' changed.
    ''' </summary>
    Private Sub cmd_TweedeContract_Click(sender As Object, e As EventArgs) Handles cmd_TweedeContract.Click
        Try
            MessageBox.Show(
                "Dit is verplaatst naar de knop Kopieren in het scherm waarin u werknemers kunt kiezen",
                "Nieuwe werknemer")
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_TweedeContract_Click" : Call ErPres()
        End Try
    End Sub


    Private Sub cmd_VpmMsvExport_Click(sender As Object, e As EventArgs) Handles cmd_VpmMsvExport.Click
        Dim VpAard As Boolean = False
        Dim DitScherm As DialogResult
        Dim NieuwForm As frm_VPAard

        Try
            ErBnaam = ""
            Fase = 0
            ' When WG(44) is 1 or 3, the export directory in WG(45) must exist; otherwise the user
            ' is told where to set it and nothing is written.
            If ((Val(WG(44)) = 3) Or (Val(WG(44)) = 1)) And (Directory.Exists(WG(45)) = False) Then
                MessageBox.Show(
                    "De opgegeven directory " & WG(45) & " bestaat niet (meer)." &
                    Environment.NewLine & "U kunt via Werkgever, tab Export een nieuwe directory opgeven.",
                    "Export VPmeld",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information)
                Exit Try
            End If

            Fase = 1
            DitScherm = MessageBox.Show(
                "Wilt u deze melding VPmeld/Plato gelijk klaarzetten voor verzenden?",
                "Export",
                MessageBoxButtons.YesNoCancel,
                MessageBoxIcon.Information)

            ' Cancel stops the export. Yes opens frm_VPAard modally before writing, and No sets
            ' VPCodeAard to 1; both then call VPMeldSchrijven with True and the chosen VpAard.
            If DitScherm = DialogResult.Cancel Then
                Exit Try
            ElseIf DitScherm = DialogResult.Yes Then
                VpAard = True
                NieuwForm = New frm_VPAard
                NieuwForm.ShowDialog()
            ElseIf DitScherm = DialogResult.No Then
                VpAard = False
                VPCodeAard = 1
            End If
            VPMeldSchrijven(True, VpAard)
            MessageBox.Show(
                "De Melding Sociale verzekering van deze werknemer is klaargezet voor" _
                & "VPmeld/Plato",
                "Export",
                MessageBoxButtons.OK,
                MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_VpmMsvExport_Click" : Call ErPres()
        End Try
    End Sub

    Private Sub cmd_VpmExport_Click(sender As Object, e As EventArgs) Handles cmd_VpmExport.Click
        Try
            ErBnaam = ""
            Fase = 0
            If ((Val(WG(44)) = 3) Or (Val(WG(44)) = 1)) And (Directory.Exists(WG(45)) = False) Then
                MessageBox.Show(
                    "De opgegeven directory " &
                    WG(45) & " bestaat niet (meer)." & Environment.NewLine & "U kunt via Werkgever, tab Export een nieuwe directory opgeven.",
                    "Export VPmeld",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information)
                Exit Try
            End If

            ' Runs the same directory check as the button above, then writes with both flags
            ' False, without asking about sending.
            VPMeldSchrijven(False, False)

            MessageBox.Show(
                "Deze werknemer is klaargezet voor VPmeld/Plato",
                "Export",
                MessageBoxButtons.OK,
                MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_VpmExport_Click" : Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Pairs with KnoppenAan, which re-enables exactly these eight buttons and restores the default
    ''' cursor. This one sets the wait cursor, so the two calls should be balanced.
    ''' </summary>
    Private Sub KnoppenUit()
        Try
            Fase = 0 : ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmd_Einde.Enabled = False
            cmd_Terug.Enabled = False
            cmd_Cumulatieven.Enabled = False
            cmd_StamKaart.Enabled = False
            cmd_TweedeContract.Enabled = False
            cmd_MsvPrint.Enabled = False
            cmd_Edm.Enabled = False
            btnLBverklaring.Enabled = False
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-KnoppenUit" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Pairs with KnoppenAanExtra, which re-enables the same fourteen buttons. Unlike KnoppenUit,
    ''' it leaves the cursor and btnLBverklaring alone and also locks record navigation and the
    ''' wage-code buttons.
    ''' </summary>
    Private Sub KnoppenUitExtra()
        Try
            Fase = 0 : ErBnaam = ""
            cmd_Einde.Enabled = False
            cmd_Terug.Enabled = False
            cmd_Cumulatieven.Enabled = False
            cmd_StamKaart.Enabled = False
            cmd_TweedeContract.Enabled = False
            cmd_MsvPrint.Enabled = False
            cmd_Edm.Enabled = False
            Cmd_Vorige.Enabled = False
            Cmd_Volgende.Enabled = False
            cmd_LoonCodeToevoegen.Enabled = False
            cmd_LoonCodeVerwijderen.Enabled = False
            cmd_LoonCodeWijzigen.Enabled = False
            cmd_Rooster.Enabled = False
            cmd_VastLoon.Enabled = False
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-KnoppenUitExtra" : ErPres()
        End Try
    End Sub

    Private Sub KnoppenAan()
        Try
            Fase = 0 : ErBnaam = ""
            Me.Cursor = Cursors.Default
            cmd_Einde.Enabled = True
            cmd_Terug.Enabled = True
            cmd_Cumulatieven.Enabled = True
            cmd_StamKaart.Enabled = True
            cmd_TweedeContract.Enabled = True
            cmd_MsvPrint.Enabled = True
            cmd_Edm.Enabled = True
            btnLBverklaring.Enabled = True
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-KnoppenAan" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other three, this one does not reset Fase or ErBnaam before working.
    ''' </summary>
    Private Sub KnoppenAanExtra()
        Try
            cmd_Einde.Enabled = True
            cmd_Terug.Enabled = True
            cmd_Cumulatieven.Enabled = True
            cmd_StamKaart.Enabled = True
            cmd_TweedeContract.Enabled = True
            cmd_MsvPrint.Enabled = True
            cmd_Edm.Enabled = True
            Cmd_Vorige.Enabled = True
            Cmd_Volgende.Enabled = True
            cmd_LoonCodeToevoegen.Enabled = True
            cmd_LoonCodeVerwijderen.Enabled = True
            cmd_LoonCodeWijzigen.Enabled = True
            cmd_Rooster.Enabled = True
            cmd_VastLoon.Enabled = True
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-KnoppenAanExtra" : ErPres()
        End Try
    End Sub
End Class
