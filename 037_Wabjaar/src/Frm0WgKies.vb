' Lets the user pick one or more employer administrations from a list and then starts the WAB 30%
' run on them. Load runs the one-time start-up, reads the saved FOUTENLA.FIX entries into FoutLA,
' and in multi-user mode copies the user's own preferences into instellingen. It then either steps
' a pending JopBel batch (hiding or ending the form) or fills the list. The list comes from a
' cached employer list, optionally filtered by the search box and sorted by number or name, with
' the last opened employer preselected. Start resets the shared Bsn and MasLstAangiften tables,
' copies the selected entries into wgLst, shows Frm3Log2 and closes this form. Every handler sets
' Fase and ErBnaam before working and names itself in ErModule before calling ErPres on an
' exception.
Imports System.IO
Imports SelnoDor
Public Class Frm0WgKies
    ''' <summary>
    ''' Cache of all employers. It is read from file on the first fill only, and search results are
    ''' subsets of it.
    ''' </summary>
    Private listWerkGevers As List(Of objListWerkGever) = New List(Of objListWerkGever)
    ''' <summary>
    ''' Digits typed while the list has focus. It is cleared when the list gets focus and grows with
    ''' each further digit until then.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' Set in KeyDown: False after a navigation key, so the KeyUp that follows does not jump to the
    ''' typed digits.
    ''' </summary>
    Private useSearch As Boolean = False
    ''' <summary>
    ''' Stored in instellingen.werkGeverVolgorde. Load treats Val = 0 as number order and any other
    ''' value as name order.
    ''' </summary>
    Private Const sorteerOpNummer As String = "0"
    Private Const sorteerOpNaam As String = "1"


    ''' <summary>
    ''' With Nothing it shows the cache, reading it through ReadFile while the cache is empty.
    ''' Otherwise it shows the given search result. After sorting, it preselects the entry whose
    ''' nummer equals werkGeverLaatstGeopend.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Dim wg As New objListWerkGever
        Dim lst As List(Of objListWerkGever)
        Try
            Fase = 0
            ErBnaam = ""
            lst_Werkgevers.Items.Clear()
            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    ' If ReadFile returns Nothing, an empty list is used, so the Count checks and
                    ' the loop below still work.
                    listWerkGevers = If(wg.ReadFile(instellingen, gebruiker, ""), New List(Of objListWerkGever))
                End If
                lst = listWerkGevers
            Else
                lst = listWerkGeversFromSearch
            End If
            ' The second argument is True when number order is chosen and False for name order.
            wg.Sorteer(lst, rdb_WerkGeverNummer.Checked)
            Dim i As Integer
            Dim vorigeIndex As Integer
            For Each item In lst
                i += 1
                ' Each entry's text starts with nummer. Later code takes its first three
                ' characters as the employer number.
                lst_Werkgevers.Items.Add(item.nummer & " " & item.naam)
                ' i counts from 1 and the list index from 0. Example: if the third entry matches,
                ' vorigeIndex becomes 2. With no match it stays 0, so the first entry is selected.
                If item.nummer = instellingen.werkGeverLaatstGeopend Then vorigeIndex = i - 1
            Next
            If lst_Werkgevers.Items.Count > 0 Then lst_Werkgevers.SelectedIndex = vorigeIndex
        Catch ex As Exception
            ErModule = "La - Frm0WgKies - FillListWerkgevers"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' A double click starts the run with the current selection, exactly as the Start button does.
    ''' </summary>
    Private Sub lst_Werkgevers_DoubleClick(sender As Object, e As EventArgs) Handles lst_Werkgevers.DoubleClick
        Try
            CmdStart_Click(sender, e)
        Catch ex As Exception
            ErModule = "La - Frm0WgKies - lst_Werkgevers_DoubleClick"
            ErPres()
        End Try
    End Sub
    Private Sub List1_GotFocus(sender As Object, e As EventArgs) Handles lst_Werkgevers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            ' Clearing the search text here means digits typed after returning to the list start a
            ' new search.
            searchFor = ""
        Catch ex As Exception
            ErModule = "La - Frm0WgKies - List1_Gotfocus"
            ErPres()
        End Try

    End Sub

    Private Sub List1_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_Werkgevers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Arrow, page, Home and End keys switch the digit search off. Any other key switches
            ' it on for the following KeyUp.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or
                                  e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or
                       e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then useSearch = False Else useSearch = True
        Catch ex As Exception
            ErModule = "La - Frm0WgKies - List1_KeyDown"
            ErPres()
        End Try
    End Sub
    Private Sub List1_KeyPress(Sender As Object, e As KeyPressEventArgs) Handles lst_Werkgevers.KeyPress
        Try
            Fase = 0
            ErBnaam = ""
            ' Only digits are collected. Marking them handled stops the list box's own typing
            ' search from also moving the selection; other characters pass through unchanged.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor &= e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "La - Frm0WgKies - List1_KeyUp"
            ErPres()
        End Try
    End Sub
    Private Sub List1_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_Werkgevers.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            ' The collected digits go to SelectItem only once at least three have been typed, e.g.
            ' after "1", "2" and "3" it gets "123".
            If searchFor.Length >= 3 And useSearch Then
                SelectItem(lst_Werkgevers, searchFor, 3)
            End If
        Catch ex As Exception
            ErModule = "La - Frm0WgKies - List1_KeyUp"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Also fires when FillListWerkgevers sets SelectedIndex, so the preselected employer is loaded
    ''' without a click.
    ''' </summary>
    Private Sub List1_SelectedIndexChanged() Handles lst_Werkgevers.SelectedIndexChanged
        Try
            ' SelectedIndex is -1 when nothing is selected, for example right after Items.Clear.
            If lst_Werkgevers.SelectedIndex < 0 Then Exit Sub
            ' In multi-user mode, the first three characters are compared with the user's four
            ' blocked codes. A match shows a message and leaves before WgNr changes, so the
            ' previously loaded employer stays in place.
            If instellingen.multiUser = "199959" Then
                Dim toegang As Boolean = True
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then
                    toegang = False
                End If
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then
                    toegang = False
                End If
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then
                    toegang = False
                End If
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then
                    toegang = False
                End If
                If toegang = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Refresh()
                    Exit Sub
                End If
            End If
            WgNr = lst_Werkgevers.Items(lst_Werkgevers.SelectedIndex).ToString.Substring(0, 3)
            ' Saved so the next fill preselects this employer again.
            instellingen.werkGeverLaatstGeopend = WgNr
            Fase = 7
            WgNr = lst_Werkgevers.Text.Substring(0, 3)
            ' LeesWgStam and LeesWgDex run only when the number differs from VorigeWG, so
            ' selecting the same employer again does not reread its data.
            If VorigeWG <> WgNr Then
                LeesWgStam()
                LeesWgDex()
                VorigeWG = WgNr
            End If
            Fase = 6

            Oude = "VanList1Click"

        Catch ex As Exception
            ErModule = "LA - Frm0WgKies - selectedindex_Changed"
            ErPres()
        End Try
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Try
            Fase = 0
            ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "LA - Frm0WgKies - cmdExit_Click"
            ErPres()
        End Try
    End Sub
    Private Sub Frm0WgKies_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ' Reset on every activation. Any error is discarded.
            L1906WwwGetoond = False
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub Frm0WgKies_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Fase = 0
            ErBnaam = ""
            ' Also runs when CmdStart closes this form after showing Frm3Log2.
            SluitLoonAangifte()
        Catch ex As Exception
            ErModule = "LA - Frm0WgKies - Frm0WgKies_FormClosed"
            ErPres()
        End Try
    End Sub
    Private Sub FrmWgKies_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Fase = 0
        ErBnaam = ""
        Try
            ' Enter is turned into Tab to move focus. SuppressKeyPress keeps Enter from reaching
            ' the focused control.
            If e.KeyCode = Keys.Return Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F1 Then ' Help Keys.F2 or f1= help
                System.Windows.Forms.Help.ShowHelp(Me, Helplink)
            End If
        Catch ex As Exception
            ErModule = "WabJaar - FrmWGKies - FrmWgKies_KeyDown"
            ErPres()
        End Try
    End Sub
    Private Sub FrmWgKies_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            Fase = 3
            ErBnaam = ""
            Dim uitleg As String = "Deze module signaleert 30% overschrijding van contracturen." & vbCr
            uitleg &= "U kunt meerdere administraties kiezen die bij 1 werkgever horen." & vbCr
            uitleg &= "Alle gegevens wordt uit de loonaangiften gehaald en per BSN weergegeven." & vbCr
            uitleg &= "U kunt deze lijst ook tussendoor maken maar officieel pas nadat alle loonaangiften gedaan zijn." & vbCr
            uitleg &= "Er worden geen boekingen of loonaangiften gewijzigd of gecorrigeerd."
            label3.Text = uitleg
            '***********************************************************************************
            If StartAltijdAlGedaan = False Then
                StartAltijd()
                StartDezeModule()
                StartAltijdAlGedaan = True
            End If
            '***********************************************************************************
            Fase = 9
            ' Each line is split on ';' and its first three fields go into FoutLA rows from 1
            ' upward, with FoutLaLaatste holding the row count. Example: a three-line file fills
            ' rows 1 to 3 and sets 3. A line with fewer than three fields raises an exception,
            ' which sends Load to its Catch.
            If File.Exists(Pad & "FOUTENLA.FIX") Then ' laatste fouten van vorige keer vaststellen
                Fase = 11
                Dim velden() As String
                Dim i As Integer = 0
                ErBnaam = Pad & "FOUTENLA.FIX"
                Using sReader As StreamReader = New StreamReader(ErBnaam)
                    Do Until sReader.EndOfStream
                        velden = sReader.ReadLine.Split(CChar(";"))
                        ' Checked before the increment, so at most 500 rows are filled.
                        If i >= 500 Then Exit Do
                        i += 1
                        FoutLA(i, 0) = velden(0)
                        FoutLA(i, 1) = velden(1)
                        FoutLA(i, 2) = velden(2)
                    Loop
                End Using
                FoutLaLaatste = i
            End If

            Fase = 29

            '***********************************************************************************
            'de volgende gebeurtenissen zijn in multiuser anders dan in singleuser
            '***********************************************************************************
            If instellingen.multiUser = "199959" Then ' voor multigebruikers
                ' Copied before the list is built, so sort order and preselection follow the
                ' logged-in user rather than the shared settings.
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If

            Fase = 31

            '************************************************************************************
            '******************************LOONAANGIFTEN************************
            '************************************************************************************
            LaSerie = False ' default, LAserie is natuurlijk juist, want je hebt loonaangifte nu alleen meerdere keren per jaar
            ' In batch mode each load raises JopT. While JopT is not past JopWgLaatste, the form
            ' hides and skips the rest of Load. Once it is past, the batch ends. Example: with
            ' JopWgLaatste = 3, the load that brings JopT to 4 reports "3 werkgevers" and ends the
            ' program.
            If JopBel Then
                VermoedFout = False  ' standaard goed, bij alle volgende runs blijft het fout omdat dit alleen tijdens de controle zelf te zien is.
                FataalFout = False 'de eerste keer in deze werkgever bezig ?
                JaarCorr = False 'de eerste keer in deze werkgever bezig ?
                JopT += 1
                If JopT > JopWgLaatste Then
                    JopBel = False
                    If JopWgLaatste > 1 Then
                        Oude = "Proces doorlopen voor " & DoubleToString(JopT - 1) & " werkgevers."
                        MessageBox.Show(Oude)
                    End If
                    ' End stops the whole process right after the close.
                    Me.Close()
                    End
                Else
                    Me.Visible = False
                    Me.Hide()
                    Refresh()
                    Exit Sub
                End If
            Else
                Visible = True
                Refresh()
            End If

            Text = "WAB 30% overschrijding " & Jaar

            Fase = 200
            emailGemaakt = False

            ' The license key is compared with five blocked values. A match shows a message and
            ' ends the program before the list is filled.
            If instellingen.sleutel = "<BLOCKED_LICENSE_KEY_1>" Or
                instellingen.sleutel = "<BLOCKED_LICENSE_KEY_2>" Or
                instellingen.sleutel = "<BLOCKED_LICENSE_KEY_3>" Or
                instellingen.sleutel = "<BLOCKED_LICENSE_KEY_4>" Or
                instellingen.sleutel = "<BLOCKED_LICENSE_KEY_5>" Then
                MessageBox.Show("Deze licentiesleutel is geblokkeerd. Bel met Renvofen b.v.", "Licentie LogiSal")
                End
            End If

            Fase = 7
            ' Val of "0", an empty value or non-numeric text gives 0, which means number order. A
            ' stored "1" means name order.
            If Val(instellingen.werkGeverVolgorde) = 0 Then
                rdb_WerkGeverNummer.Checked = True
            Else
                rdb_WerkGeverNaam.Checked = True
            End If
            FillListWerkgevers(Nothing)
            Fase = 71
            ' Called after filling because the height depends on the employer count.
            SetFormHeightControls()
            Fase = 8
            Fase = 9
            Refresh()

            Fase = 20

            Fout = 0
            Oude = instellingen.naamKantoor
            ' Only the first eight characters, uppercased, are used in the comparison below.
            If Len(Oude) > 8 Then Oude = Strings.Left(Oude, 8)
            Oude = UCase(Oude)

            ' The sixth character of versieNummer being "0" sets NULversie unless the office name
            ' matches the excluded name. An earlier True is never reset here, so the message below
            ' appears on each load while it is set.
            If Mid(instellingen.versieNummer, 6, 1) = "0" And Oude <> "RENVOFEN" Then NULversie = True
            If NULversie = True Then
                Oude = "Met de NULversie kunt u geen loonaangiften indienen."
                Oude &= Chr(13)
                Oude &= "Wel samenstellen maar niet indienen"
                MessKop = "LogiSal VersieControle"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
            Fase = 30
            Oude = ""
            Fase = 99
        Catch ex As Exception
            ErModule = "WabJaar - FrmWGKies - FrmWgKies_Load"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Sizes the list from the full cached count, not the filtered one. Below 11 the height is 147,
    ''' from 30 up it is 400 with the form centred vertically, and otherwise it is 147 + 12 × (count
    ''' − 9). Example: 20 employers give 147 + 132 = 279. The options frame sits 20 below the list
    ''' and the form ends 125 below the frame's top.
    ''' </summary>
    Private Sub SetFormHeightControls()
        Dim elemHeight As Integer = 12
        Dim centerForm As Boolean = False
        Dim splitList As Integer
        Try
            Fase = 0
            ErBnaam = ""
            If listWerkGevers.Count < 11 Then
                lst_Werkgevers.Height = 144 + 2 + 1
                centerForm = False
            ElseIf listWerkGevers.Count >= 30 Then
                lst_Werkgevers.Height = 400
                centerForm = True
            Else
                splitList = listWerkGevers.Count - 9
                lst_Werkgevers.Height = 144 + 2 + 1 + elemHeight * splitList
                centerForm = False
            End If
            FraWgVolg.Top = lst_Werkgevers.Top + lst_Werkgevers.Height + 20
            Me.Height = FraWgVolg.Top + 125

            If centerForm Then
                Dim screenObj As Screen = Screen.FromControl(Me)
                ' Only the vertical position changes. The form keeps its X position.
                If centerForm Then Me.Location = New Point(Me.Location.X, CInt(screenObj.WorkingArea.Top + screenObj.WorkingArea.Height / 2 - Me.Height / 2))
            End If


        Catch ex As Exception
            ErModule = "WabJaar - FrmWGKies - SetFormHeightControls"
            ErPres()
        End Try

    End Sub

    Private Sub rdb_WerkGeverNaam_Click(sender As Object, e As EventArgs) Handles rdb_WerkGeverNaam.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Rerunning the search handler refills the list in the new order while keeping the
            ' current filter. The choice is then stored as "1" or "0".
            txt_Zoek_TextChanged(sender, e)
            instellingen.werkGeverVolgorde = If(rdb_WerkGeverNaam.Checked, sorteerOpNaam, sorteerOpNummer) 'sla laatste status op
        Catch ex As Exception
            ErModule = "WabJaar - FrmWGKies - rdb_WerkGeverNaam_Click"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerkGeverNummer_Click(sender As Object, e As EventArgs) Handles rdb_WerkGeverNummer.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Same as the name button: refill with the current filter, then store the order
            ' choice.
            txt_Zoek_TextChanged(sender, e)
            instellingen.werkGeverVolgorde = If(rdb_WerkGeverNummer.Checked, sorteerOpNummer, sorteerOpNaam) 'sla laatste status op
        Catch ex As Exception
            ErModule = "WabJaar - FrmWGKies - rdb_WerkGeverNummer_Click"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Zoek_TextChanged(sender As Object, e As EventArgs) Handles txt_Zoek.TextChanged
        Try
            ' An empty search shows the whole cache. Otherwise FindWerkGevers selects the matches
            ' from the cache.
            If txt_Zoek.Text.Length = 0 Then
                FillListWerkgevers(Nothing)
            Else
                Dim result As List(Of objListWerkGever) = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(result)
            End If

        Catch ex As Exception
            ErModule = "WabJaar - FrmWGKies - txt_Zoek_TextChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Case-insensitive substring match on nummer or naam. Example: "12" matches nummer "120" and
    ''' any name containing "12". An entry whose naam is Nothing never matches, not even by number.
    ''' </summary>
    Private Function FindWerkGevers(ByVal werkGever As objListWerkGever) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            If werkGever.naam = Nothing Then Return False
            If werkGever.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return True
            If werkGever.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return True
            Return False
        Catch ex As Exception
            ErModule = "WabJaar - FrmWGKies - FindWerkgevers"
            ErPres()
            Return False
        End Try
    End Function


    Private Sub CmdStart_Click(sender As Object, e As EventArgs) Handles CmdStart.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Sets the cumulative flags and clears the shared tables: 9000 × 20 Bsn cells, 500
            ' MasLstAangiften entries and their counters, starting from index 1.
            CumulatiefLA = True
            JaarCorr = True
            bsnL = 0
            Dim i As Integer
            Dim j As Integer
            For i = 1 To 9000
                For j = 1 To 20
                    Bsn(i, j) = ""
                Next j
            Next i
            For i = 1 To 500
                MasLstAangiften(i) = ""
            Next i

            MLAlaatste = 0
            Fase = 5
            '**********************************************************************************************
            'de volgende gebeurtenissen zijn in multiuser anders dan in singleuser
            If instellingen.multiUser = "199959" Then ' voor multigebruikers
                Dim toegang As Boolean = True
                For Each geselecteerd As Object In lst_Werkgevers.SelectedItems
                    Dim wgCode As String = geselecteerd.ToString.Substring(0, 3)
                    If wgCode = gebruiker.administratieBlocked1 Then
                        toegang = False
                    End If
                    If wgCode = gebruiker.administratieBlocked2 Then
                        toegang = False
                    End If
                    If wgCode = gebruiker.administratieBlocked3 Then
                        toegang = False
                    End If
                    If wgCode = gebruiker.administratieBlocked4 Then
                        toegang = False
                    End If
                Next
                If toegang = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Refresh()
                    Exit Sub
                End If
            End If


            '**********************************************************************************************
            Fase = 100
            Dim item As String
            ' wgLst is filled from index 1 with each selected entry's full text, and wgT ends as
            ' the number of selections. Frm3Log2 is shown before this form closes.
            wgT = 0
            For Each item In lst_Werkgevers.SelectedItems
                wgT += 1
                wgLst(wgT) = item
            Next
            Frm3Log2.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "WabJaar - FrmWGKies - CmdStart"
            ErPres()
        End Try

    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        Try
            ' Opens the help page in the system's default handler for the address.
            Process.Start("https://support.example/kennisbank/awf-en-wab#30%25_Herzieningstoets_WAB")
        Catch ex As Exception
            ErModule = "WabJaar - FrmWGKies - Cmdhelp"
            ErPres()
        End Try

    End Sub


End Class
