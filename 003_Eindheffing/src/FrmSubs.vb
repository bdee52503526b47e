' Books a non-wage deduction (afdrachtvermindering) for one employer and appends it to that
' employer's SUBS.DAT text file. The employer list is filled by FillListWerkgevers, and selecting
' an employer through List1_Click loads its data and its earlier bookings into the shared SB table
' through SubsHaal. CmdOpen_Click checks the inputs, warns on reserved categories and on double 3m
' bookings, and then writes one quoted, comma-separated line. Most of the state, such as WgNr, SB,
' SBlaatste, Fase and ErBnaam, is shared with other modules, and Fase and ErBnaam tell ErPres
' which step failed.
Imports SelnoDor.GeneralFunctions

Public Class FrmSubs
    ''' <summary>
    ''' Employers read by FillListWerkgevers, kept in the order chosen by OptNr0 or OptNr1.
    ''' </summary>
    Private listWerkGevers As New List(Of SelnoDor.objListWerkGever)
    Private searchFor As String
    Private useSearch As Boolean = False

    ''' <summary>
    ''' Saves the selected employer and the sort order to instellingen before SluitEindHeffingen, so
    ''' the next load reopens the same employer in the same order.
    ''' </summary>
    Private Sub FrmSubs_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Fase = 0
            ErBnaam = ""
            If List1.SelectedItems.Count <> 0 Then
                ' The employer number is the first three characters, because FillListWerkgevers
                ' writes each entry as "nummer naam".
                instellingen.werkGeverLaatstGeopend = List1.SelectedItem.ToString.Substring(0, 3)
            End If
            If OptNr0.Checked = True Then
                instellingen.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
            End If
            SluitEindHeffingen()
        Catch ex As Exception
            ErModule = "EHdn - FrmSubs - FrmSubs_FormClosed"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Enter is turned into Tab so the form moves to the next field. F1 and F2 open the help page
    ''' whose address ends in HelpAdres.
    ''' </summary>
    Private Sub FrmSubs_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/" + HelpAdres)
                e.Handled = True
            End If

        Catch ex As Exception
            ErModule = "EHdn - FrmSubs - FrmSubs_KeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the intro text, the category list, period 01 and 1 January of ditJaar as defaults,
    ''' and the saved sort order. It then loads the master data of the employer opened last.
    ''' </summary>
    Private Sub FrmSubs_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Fase = 0
            ErBnaam = ""
            VorigeWG = ""
            Oude = "Dit onderdeel is bedoeld om subsidies die niet loon-gerelateerd zijn toch "
            Oude += "mee te kunnen nemen in de aangifte Loonheffing."
            Oude += vbCr
            Oude += "De afdrachtverminderingen Lage Lonen, Langdurig Werklozen, Onderwijs en "
            Oude += "Betaald Ouderschapsverlof kunt u berekenen via WERKNEMER tab SUBSIDIE."
            Oude += "Deze zijn hier ook opgenomen omdat dat soms handig kan zijn."
            Oude += vbCr
            Oude += "Vul onderstaande velden in en klik op OK om te boeken."

            lblKop.Text = Oude
            Oude = ""
            LstSubs.Items.Clear()
            ' Index 0 is a placeholder that CmdOpen_Click rejects. The later Select Case checks
            ' rely on these positions: 8 is 3h and 10 is 3m.
            LstSubs.Items.Add("Selecteer een categorie")
            LstSubs.Items.Add("3a Gereserveerd")
            LstSubs.Items.Add("3b Vervallen")
            LstSubs.Items.Add("3c Vervallen (Onderwijs)")
            LstSubs.Items.Add("3d Gereserveerd")
            LstSubs.Items.Add("3e Gereserveerd")
            LstSubs.Items.Add("3f Vervallen")
            LstSubs.Items.Add("3g Vervallen")
            LstSubs.Items.Add("3h Zeevaart")
            LstSubs.Items.Add("3i Gereserveerd")
            LstSubs.Items.Add("3m Speur en ontwikkelingswerk")
            LstSubs.SelectedIndex = 0
            GPeriode.Text = "01"
            MebPerDatum.Text = ("01-01-" & ditJaar.ToString())
            ' A failed conversion is ignored, and the picker keeps the value it already had.
            Try
                DtpPerDatum.Value = CDatum("01-01-" & ditJaar.ToString(), "00/00/0000")
            Catch ex As Exception
            End Try

            With instellingen
                ' Val of an empty or unset order gives 0, so OptNr0 is selected. When an
                ' assignment changes a radio button's state, its CheckedChanged handler runs
                ' OptNrAkties, which refills List1.
                If Val(.werkGeverVolgorde) = 0 Then
                    OptNr0.Checked = True
                    OptNr1.Checked = False
                Else
                    OptNr1.Checked = True
                    OptNr0.Checked = False
                End If
            End With

            Volg = 0

            ' Until List1_Click runs, the last opened employer decides which master data
            ' LeesWgStam reads.
            WgNr = instellingen.werkGeverLaatstGeopend
            LeesWgStam()

        Catch ex As Exception
            ErModule = "EHdn - FrmSubs - FrmSubs_Load"
            ErPres()
        End Try
    End Sub

    Private Sub Cmdeind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cmdeind.Click
        Try
            Fase = 0
            ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "EHdn - FrmSubs - Cmdeind_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Checks category, description, amount, period and date in that order. The first failure shows
    ''' a message, focuses the field and leaves. The 8xx Fase values mark these failure paths for
    ''' error reports.
    ''' </summary>
    Private Sub CmdOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdOpen.Click
        Try
            Fase = 0
            ErBnaam = ""
            LL.Items.Clear()
            Fase = 2
            Dim Wi As Integer
            If LstSubs.SelectedIndex = 0 Then
                MsgBox("Selecteer een categorie.", vbOKOnly, "Gegevens niet compleet.")
                Fase = 802
                Try
                    LstSubs.Focus()
                Catch ex As Exception
                End Try
                Fase = 2
                Exit Sub
            End If

            Fase = 4
            If TxtOmschr.Text = "" Then
                MsgBox("Geef een omschrijving.", vbOKOnly, "Gegevens niet compleet.")
                Fase = 804
                Try
                    TxtOmschr.Focus()
                Catch ex As Exception
                End Try
                Fase = 4
                Exit Sub
            End If

            Fase = 6
            ' Val reads up to the first non-numeric character, so empty text, "0" or "abc" is
            ' rejected. A negative amount passes.
            If Val(GSubs.Text) = 0 Then
                MsgBox("Geef het bedrag van de afdrachtvermindering.", vbOKOnly, "Gegevens niet compleet.")
                Fase = 806
                Try
                    GSubs.Focus()
                Catch ex As Exception
                End Try
                Fase = 6
                Exit Sub
            End If

            Fase = 8
            If Val(GPeriode.Text) = 0 Then
                MsgBox("Geef een periodenummer.", vbOKOnly, "Gegevens niet compleet.")
                Fase = 808
                Try
                    GPeriode.Focus()
                Catch ex As Exception
                End Try
                Fase = 8
                Exit Sub
            End If

            Fase = 10
            If Val(MebPerDatum.Text) = 0 Then
                MsgBox("Geef de periodedatum.", vbOKOnly, "Gegevens niet compleet.")
                Fase = 810
                Try
                    MebPerDatum.Focus()
                Catch ex As Exception
                End Try
                Fase = 10
                Exit Sub
            End If

            Fase = 12
            ' The year is always added from ditJaar to the day and month typed in the field, with
            ' dashes turned into slashes.
            PerDatum = MebPerDatum.Text.Replace("-", "/") + "/" + ditJaar.ToString()
            If Not IsDate(PerDatum) Then
                MsgBox("Datum klopt niet.", vbOKOnly, "Gegevens niet correct.")
                Fase = 812
                MebPerDatum.Focus()
                Fase = 12
                Exit Sub
            End If

            Fase = 13
            ' Rejects indices 1 to 7 and 9, so only 3h (index 8) and 3m (index 10) get past this
            ' point.
            Select Case LstSubs.SelectedIndex
                Case 1, 2, 4, 3, 5, 6, 7, 9 'gereserveerd en vervallen
                    MsgBox("U kunt geen gereserveerd of vervallen nummer kiezen", MsgBoxStyle.OkOnly, "Gegevens niet correct.")
                    Fase = 813
                    Try
                        LstSubs.Focus()
                    Catch ex As Exception
                    End Try
                    Fase = 13
                    Exit Sub
            End Select

            Fase = 14
            Select Case LstSubs.SelectedIndex
                ' For 3m booked outside period 1, this only informs the user about forward
                ' compensation. The booking still goes ahead.
                Case 10
                    If Val(GPeriode.Text) <> 1 Then
                        Oude = "LogiSal past wel voorwaartse maar niet achterwaartse compensatie toe."
                        Oude += vbCr
                        Oude += "Ons advies is de afdrachtvermindering evenredig te verdelen over de tijdvakken die de belastingdienst aan geeft."
                        Oude += vbCr
                        Oude += "Na december kijkt u of er nog bedragen te verrekenen zijn. Dat bedrag boekt u dan (extra) in januari. LogiSal zal dat dan verdelen."
                        Oude += vbCr
                        Oude += vbCr
                        Oude += "U mag (van LogiSal) dus wel handmatig bedragen boeken in eerdere perioden."
                        Oude += vbCr
                        Oude += "Als u alles boekt in periode 1 dan verrekent LogiSal zoveel mogelijk in periode 1. De rest in periode 2 enz."
                        MsgBox(Oude, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Speur en ontwikkelingswerk")
                    End If
            End Select

            Fase = 17
            If LstSubs.Text = "3g Arbo non-profit" And Val(GSubs.Text) > 0 Then
                Oude = "Vanaf 2005 mag u alleen maar negatieve bedragen opvoeren op Arbo. Controleer de nieuwsbrief van de belastingdienst of de almanak. Wilt u stoppen?"
                Resp = MsgBox(Oude, MsgBoxStyle.Question Or MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, "Arbo non-profit")
                If Resp = vbYes Then Exit Sub
            End If

            ' Re-reads the bookings of the selected employer, so SBlaatste counts the rows now in
            ' the file before the new row is added after them.
            WgNr = Strings.Left(List1.Text, 3)
            Fase = 171
            instellingen.werkGeverLaatstGeopend = WgNr
            SubsHaal()

            Fase = 18
            ' Compares each stored row's category prefix (column 3) and period (column 1) as
            ' numbers. For example, a stored "3" and a typed "03" both give Val 3 and trigger the
            ' prompt. Each matching row asks again, and any No cancels the booking.
            If LstSubs.Text.Length >= 2 AndAlso LstSubs.Text.Substring(0, 2) = "3m" AndAlso SBlaatste > 0 Then

                'controleren op een dubbel record in dezelfde periode met 3m
                For Wi = 1 To SBlaatste
                    If SB(Wi, 3).Length > 1 AndAlso (SB(Wi, 3).Substring(0, 2) = "3m" And Val(SB(Wi, 1)) = Val(GPeriode.Text)) Then
                        MessKop = "Dubbele boeking"
                        MessBody = "U boekt 2x in dezelfde periode. Wilt u doorgaan?"
                        Antw = MessageBox.Show(MessBody, MessKop, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Information)
                        If Antw = System.Windows.Forms.DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                Next
            End If

            Fase = 26
            ' The new row goes right after the last loaded row. Commas are removed from the
            ' description because SubsHaal splits lines on commas, and an extra field would shift
            ' the columns.
            Volg = SBlaatste + 1

            SB(Volg, 1) = GPeriode.Text
            SB(Volg, 2) = PerDatum
            SB(Volg, 3) = LstSubs.Text
            SB(Volg, 4) = GSubs.Text
            SB(Volg, 5) = TxtOmschr.Text.Replace(",", "")

            Fase = 27
            ' LL shows the five fields of the booking just made, in column order.
            For X = 1 To 5
                LL.Items.Add(SB(Volg, X))
            Next

            Fase = 80
            ' With WgNr "012" the path becomes Pad & "012\012SUBS.DAT". ErBnaam holds the path, so
            ' an error report names the file involved.
            ErBnaam = Pad + WgNr + "\" + WgNr + "SUBS.DAT"

            '=======================================================================================================================================================
            ' legger maken indien onbestaande, anders aanvullen
            '=======================================================================================================================================================
            Dim regel As String = ""
            Dim myfile As IO.StreamWriter

            ' Builds a line such as "01","<date>","3h Zeevaart","250","text". Each field is
            ' quoted, and there is no trailing comma after field 5.
            For X = 1 To 4
                regel = regel + """" + SB(Volg, X) + ""","
            Next

            regel = regel + """" + SB(Volg, 5) + """"
            Fase = 224
            ' CreateText starts a new file, and AppendText adds to an existing one. Both need the
            ' employer's folder to exist already.
            If Not IO.File.Exists(ErBnaam) Then
                myfile = IO.File.CreateText(ErBnaam)
            Else
                myfile = IO.File.AppendText(ErBnaam)
            End If

            myfile.WriteLine(regel)

            myfile.Flush()
            myfile.Close()

            ' Keeps SBlaatste equal to the number of rows in SB without reading the file again.
            SBlaatste += 1
            MsgBox("Boeking is gedaan.", MsgBoxStyle.OkOnly, "Afdrachtvermindering.")
        Catch ex As Exception
            ErModule = "EHdn - FrmSubs - CmdOpenClick"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Refuses employers blocked for the user. Otherwise it makes the selection current, and it
    ''' reloads master data, employee index and bookings only when the employer differs from
    ''' VorigeWG.
    ''' </summary>
    Private Sub List1_Click() Handles List1.Click
        Try
            Fase = 0
            ErBnaam = ""
            Dim blnGeenProbleem As Boolean
            blnGeenProbleem = True

            ' The access check runs only when the multi-user setting holds this exact value. The
            ' employer number is compared with the four blocked entries of gebruiker.
            If instellingen.multiUser = "199959" Then
                '=======================================================================================================================================
                ' Controleren of gebruiker met deze werkgever mag werken
                '=======================================================================================================================================
                blnGeenProbleem = True
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then blnGeenProbleem = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then blnGeenProbleem = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then blnGeenProbleem = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then blnGeenProbleem = False

                If blnGeenProbleem = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Me.Refresh()
                    Exit Sub
                End If
            End If

            ' WGdex is read from position 1, so the zero-based list index is shifted by one.
            WGnaam = WGdex(List1.SelectedIndex + 1)
            Fase = 4
            WgNr = List1.Text.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr

            Fase = 7
            If VorigeWG <> WgNr Then
                LeesWgStam()
                LeesEmpDex()
                SubsHaal()
                VorigeWG = WgNr
            End If
        Catch ex As Exception
            ErModule = "EHdn - FrmSubs - List1_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clears SB and fills it from the employer's SUBS.DAT, one row per line starting at row 1 and
    ''' one column per field starting at column 1. SBlaatste ends as the number of lines read.
    ''' Callers depend on this count for duplicate checks and for appending.
    ''' </summary>
    Private Sub SubsHaal()
        Try
            Fase = 1
            Array.Clear(SB, 0, 6006)
            Fase = 2
            ErBnaam = Pad + WgNr + "\" + WgNr + "SUBS.DAT"
            SBlaatste = 0

            Fase = 3
            ' The constructor throws when the file does not exist yet. The first Catch below clears
            ' that error without reporting it, so an employer without bookings has SBlaatste 0.
            Dim myfile As New IO.StreamReader(ErBnaam)
            Dim ly As Integer

            Using myfile
                Dim regels() As String
                Dim lt As Integer
                '=======================================================================================================================================================
                ' Doorloop de lijnen (records) van de file
                '=======================================================================================================================================================
                Do While Not myfile.EndOfStream
                    ' Ophalen huidige regel
                    regels = myfile.ReadLine.Replace("""", "").Split(",")
                    ly += 1
                    lt = 0
                    For i = 0 To regels.Length - 1
                        lt += 1
                        ' While cells are filled, ErBnaam holds the row and column, so a failure
                        ' reports the cell that was being written.
                        ErBnaam = "ly " + ly.ToString + "  lt " + lt.ToString
                        SB(ly, lt) = regels(i)
                    Next
                    Fase = 103
                    SBlaatste = ly
                Loop
            End Using
        Catch ex As Exception When TypeOf ex Is IO.FileNotFoundException OrElse TypeOf ex Is IO.DirectoryNotFoundException
            ErModule = "EHdn - FrmSubs - SubsHaal"
            Err.Clear()
        Catch ex As Exception
            ErModule = "EHdn - FrmSubs - SubsHaal"
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' A change of the first sort option stores the order and rebuilds the employer list.
    ''' </summary>
    Private Sub OptNr0_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OptNr0.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            OptNrAkties()
        Catch ex As Exception
            ErModule = "EH - frm_WerkgeverKies - OptNr0_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the order as "0" or "1" to match the radio buttons, then rebuilds List1 in that
    ''' order.
    ''' </summary>
    Private Sub OptNrAkties()
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 64
            ErBnaam = "OptNrAkties"

            If OptNr0.Checked Then
                instellingen.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
            End If
            FillListWerkgevers()

        Catch ex As Exception
            ErModule = "EH - frm_WerkgeverKies - OptNrAkties"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the employers, sorts them by the chosen option and lists them as "nummer naam". It
    ''' selects the last opened employer, or the first entry when there is no match, then calls
    ''' List1_Click itself, because setting SelectedIndex in code does not raise Click.
    ''' </summary>
    Private Sub FillListWerkgevers()
        Dim myObjListWerkgever As New SelnoDor.objListWerkGever()
        Dim tel As Integer
        Dim lastIndex As Integer

        Try
            Fase = 0
            ErBnaam = ""
            List1.Items.Clear()

            ' A Nothing result from ReadFile becomes an empty list, so the loop below simply adds
            ' no entries.
            listWerkGevers = If(myObjListWerkgever.ReadFile(instellingen, gebruiker, ""), New List(Of SelnoDor.objListWerkGever))

            myObjListWerkgever.Sorteer(listWerkGevers, OptNr0.Checked)

            lastIndex = 0
            For Each myObj As SelnoDor.objListWerkGever In listWerkGevers
                tel += 1
                List1.Items.Add(myObj.nummer + " " + myObj.naam)
                If myObj.nummer = instellingen.werkGeverLaatstGeopend Then
                    lastIndex = tel - 1
                End If
            Next

            List1.SelectedIndex = lastIndex
            List1_Click()
        Catch ex As Exception
            ErModule = "EH - frmSubs-FillListWerkgevers"
            ErPres()
        End Try
    End Sub

    Private Sub OptNr1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptNr1.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            OptNrAkties()
        Catch ex As Exception
            ErModule = "Eindheffing DN - FrmSubs - OptNr1_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Accepts periods 1 to 99 with at most two characters, so "003" is refused even though Val
    ''' gives 3. It may fill in the period date from the master data, and it stores the period in
    ''' WG(27) before writing the master data.
    ''' </summary>
    Private Sub GPeriode_LostFocus(sender As Object, e As EventArgs) Handles GPeriode.LostFocus
        Try
            If Val(GPeriode.Text) = 0 Then
                MessKop = "Periode invoer geweigerd."
                MessBody = "Periode 1 t/m 99 is geldig."
                Antw = MessageBox.Show(MessBody, MessKop, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                GPeriode.Focus()
                Exit Sub
            ElseIf Val(GPeriode.Text) > 99 Then
                MessKop = "Periode invoer geweigerd."
                MessBody = "U heeft maximaal 99 perioden."
                Antw = MessageBox.Show(MessBody, MessKop, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                GPeriode.Focus()
                Exit Sub
            ElseIf Len(GPeriode.Text) > 2 Then
                MessKop = "Periode invoer geweigerd."
                MessBody = "U heeft maximaal 99 perioden en 2 posities."
                Antw = MessageBox.Show(MessBody, MessKop, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                GPeriode.Focus()
                Exit Sub
            End If

            Fase = 879
            Fout = 0
            ' Only runs when WG(43) has "1" at position 6 and WG(21) is longer than 130
            ' characters. WG(21) holds dates in 10-character slots.
            If Mid(WG(43), 6, 1) = "1" AndAlso Len(WG(21)) > 130 Then
                ' For period 3, Per is 2 and Mid starts at 7 + 20 = 27, taking 5 characters such
                ' as "15-03". A slot starting with "00" is left alone.
                Dim Per As Integer = ConvertToInt32(GPeriode.Text) - 1
                Oude = Mid(WG(21), 7 + (Per * 10), 5)

                If Strings.Left(Oude, 2) <> "00" AndAlso Fout = 0 Then
                    PerDatum = Oude.Replace("-", "/") + "/" + ditJaar.ToString()
                    MebPerDatum.Text = Oude

                    WG(28) = PerDatum
                    DtpPerDatum.Value = CDatum(PerDatum, "00/00/0000")
                End If
            End If

            Fout = 0
            Fase = 37
            WG(27) = GPeriode.Text
            SchrijfWgStam()

        Catch ex As Exception
            ErModule = "Eindheffing DN - FrmSubs - GPeriodeLostfocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same access check and employer load as List1_Click, then hides this form and shows
    ''' FrmSubHist.
    ''' </summary>
    Private Sub CmdHist_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdHist.Click
        Try
            Fase = 0
            ErBnaam = ""
            Dim blnGeenProbleem As Boolean
            blnGeenProbleem = True

            If instellingen.multiUser = "199959" Then
                '=======================================================================================================================================
                ' Controleren of gebruiker met deze werkgever mag werken
                '=======================================================================================================================================
                blnGeenProbleem = True
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then blnGeenProbleem = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then blnGeenProbleem = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then blnGeenProbleem = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then blnGeenProbleem = False

                If blnGeenProbleem = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Me.Refresh()
                    Exit Sub
                End If
            End If

            WGnaam = WGdex(List1.SelectedIndex + 1)
            Fase = 4
            WgNr = List1.Text.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr

            Fase = 7
            If VorigeWG <> WgNr Then
                LeesWgStam()
                LeesEmpDex()
                SubsHaal()
                VorigeWG = WgNr
            End If
            FrmSubHist.Show()
            Me.Hide()
        Catch ex As Exception
            ErModule = "Eindheffing DN - FrmSubs - CmdHist_Click"
            ErPres()
        End Try
    End Sub

    Private Sub DtpPerDatum_CloseUp(sender As Object, e As EventArgs) Handles DtpPerDatum.CloseUp
        Try
            ' Reattaches the handler and applies the date chosen in the calendar, which
            ' ValueChanged skipped while its handler was detached.
            AddHandler Me.DtpPerDatum.ValueChanged, AddressOf DtpPerDatum_ValueChanged
            DtpPerDatum_ValueChanged(sender, System.EventArgs.Empty)
        Catch ex As Exception
            ErModule = "Eindheffing DN - FrmSubs - DtpPerDatum_CloseUp"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Detaches ValueChanged while the calendar is open, so browsing dates does not overwrite
    ''' MebPerDatum. Each DropDown must be followed by one CloseUp, or the handler ends up attached
    ''' zero times or twice.
    ''' </summary>
    Private Sub DtpPerDatum_DropDown(sender As Object, e As EventArgs) Handles DtpPerDatum.DropDown
        Try
            RemoveHandler Me.DtpPerDatum.ValueChanged, AddressOf DtpPerDatum_ValueChanged
        Catch ex As Exception
            ErModule = "Eindheffing DN - FrmSubs - DtpPerDatum_DropDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the picked date into MebPerDatum as dd/MM, so 5 March becomes "05/03". If the picker
    ''' text is not a valid date, the field is left unchanged.
    ''' </summary>
    Private Sub DtpPerDatum_ValueChanged(sender As Object, e As EventArgs) Handles DtpPerDatum.ValueChanged
        Try
            Dim myDate As Date
            Dim s As String

            Fase = 0
            ErBnaam = ""

            Fase = 1
            ErBnaam = DtpPerDatum.Text
            If Not IsDate(DtpPerDatum.Text) Then
                Try
                    DtpPerDatum.Focus()
                Catch ex As Exception
                    Err.Clear()
                End Try
                Exit Sub
            End If

            Fase = 3
            myDate = DtpPerDatum.Value

            Fase = 5
            ' Format with "00" pads to two digits, which keeps the day and month at a fixed width.
            Dim dag As String = Format(myDate.Day, "00")
            s = Format(myDate.Month, "00")
            Oude = dag + "/" + s

            Fase = 7
            MebPerDatum.Text = Oude
            Try
                MebPerDatum.Focus()
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ErModule = "EH-DN - FrmSubs - DTPPerDatum.ValueChanged"
            ErPres()
        End Try
    End Sub

    Private Sub List1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles List1.SelectedIndexChanged

    End Sub

    Private Sub GSubs_TextChanged(sender As Object, e As EventArgs) Handles GSubs.TextChanged

    End Sub
End Class
