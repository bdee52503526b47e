' Shows the employers available for the pension declaration, lets the user narrow and reorder
' them, and sends the chosen one on to the declaration form or the history form. Load runs the
' one-time startup, sets the sort option from the settings, fills the list box from a cached
' employer list and sizes the form. Shown then checks the version and quits the program if no
' employer rows exist. Filtering, sorting and digit typing in the list all end in
' FillListWerkgevers or SelectItem. Each selection is written to the settings as the last opened
' employer, so the next fill reselects it.
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Public Class Frm0WgKies

    ''' <summary>
    ''' Employer cache, read from file on the first unfiltered fill and reused afterwards; search
    ''' results are subsets of it, and SetFormHeightAndControls sizes the list by its count, not by
    ''' the filtered count.
    ''' </summary>
    Dim listWerkGevers As New List(Of objListWerkGever)

    ''' <summary>
    ''' Shows either the search result or the full cache, sorted by the OptNr0 state, one row per
    ''' employer as number, space, name. It then selects the row of the last opened employer, or the
    ''' first row if none matches; a failure is reported through ErModule and ErPres.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Dim actListWerkGevers As List(Of objListWerkGever)
        Dim oneWerkGever As New objListWerkGever
        Dim aantal As Integer = 0
        Dim tellerUp As Integer = 0
        Try
            ErBnaam = ""
            Fase = 0
            lst_Werkgevers.Items.Clear()

            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    ' If the file yields no employers, the cache stays empty and the next call
                    ' reads the file again. An empty employer index gives Nothing, which is kept
                    ' as an empty list.
                    listWerkGevers = If(oneWerkGever.ReadFile(instellingen, gebruiker, UitvoerderFondscode), New List(Of objListWerkGever))
                    actListWerkGevers = listWerkGevers
                Else
                    actListWerkGevers = listWerkGevers
                End If
            Else
                actListWerkGevers = listWerkGeversFromSearch
            End If
            ' Sort order follows OptNr0, so the option must be set before the fill that should
            ' show it.
            oneWerkGever.Sorteer(actListWerkGevers, OptNr0.Checked)

            aantal = 0
            For Each Wj As objListWerkGever In actListWerkGevers
                aantal = aantal + 1
                lst_Werkgevers.Items.Add(Wj.nummer & " " & Wj.naam)
                ' tellerUp is the zero-based row index: a match on the third row gives aantal 3
                ' and tellerUp 2. With several matches the last one wins.
                If Wj.nummer = instellingen.werkGeverLaatstGeopend Then tellerUp = aantal - 1
            Next

            If lst_Werkgevers.Items.Count > 0 Then
                ' Setting SelectedIndex raises SelectedIndexChanged, which writes the selected
                ' number back to the settings file.
                lst_Werkgevers.SelectedIndex = tellerUp
            End If
        Catch ex As Exception
            ErModule = "PensioenAangifte - frm0WgKies - FillListWerkgevers"
            ErPres()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' A double-click behaves exactly like the Open button, including its check for a selection.
    ''' </summary>
    Private Sub lst_Werkgevers_DoubleClick(sender As Object, e As EventArgs) Handles lst_Werkgevers.DoubleClick
        Try

            CmdOpen_Click(sender, e)
        Catch ex As Exception
            ErModule = "PensioenAangifte - frm0WgKies - lst_Werkgevers_DoubleClick"
            ErPres()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' searchFor collects digits typed into the list; useSearch tells the KeyUp handler whether the
    ''' last key may trigger a jump.
    ''' </summary>
    Dim searchFor As String
    Dim useSearch As Boolean = False
    ''' <summary>
    ''' Clearing the digit buffer on focus makes every typed search start from scratch.
    ''' </summary>
    Private Sub List1_GotFocus(sender As Object, e As EventArgs) Handles lst_Werkgevers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            searchFor = ""
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmWgKies - List1-gotfocus"
            ErPres()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' KeyDown comes before KeyPress and KeyUp for the same key, so this decides for the following
    ''' KeyUp whether it may jump. Navigation keys turn jumping off; every other key turns it on.
    ''' </summary>
    Private Sub List1_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_Werkgevers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or
                e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or
                e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmWgKies - List1-KeyDown"
            ErPres()
            Return
        End Try
    End Sub
    ''' <summary>
    ''' Only digits are added to the buffer; marking them handled keeps the list box from doing its
    ''' own type-ahead on them.
    ''' </summary>
    Private Sub List1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_Werkgevers.KeyPress
        Try
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor = searchFor + e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmWgKies - List1-Keypress"
            ErPres()
            Return
        End Try
    End Sub
    ''' <summary>
    ''' Jumping starts at the third digit: typing 1, 2, 5 gives "125" on the third KeyUp. The buffer
    ''' is not cleared afterwards, so a fourth digit makes "1254".
    ''' </summary>
    Private Sub lst_Werkgevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_Werkgevers.KeyUp
        Try
            If searchFor.Length >= 3 And useSearch = True Then
                GeneralFunctions.SelectItem(lst_Werkgevers, searchFor, 3)
            End If
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmWgKies - lst_Werkgevers"
            ErPres()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Takes the employer number as the first three characters of the row text, which depends on
    ''' the row format built in FillListWerkgevers: a row "007 Name" gives "007". The settings file
    ''' is written on every change, including changes caused by refilling.
    ''' </summary>
    Private Sub lst_Werkgevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Werkgevers.SelectedIndexChanged
        Try
            Fase = 0
            ErBnaam = ""
            If lst_Werkgevers.SelectedIndex < 0 Then Return
            WgNr = lst_Werkgevers.Items(lst_Werkgevers.SelectedIndex).ToString.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "PaSaTkp - frmWgKies - lst_Werkgevers_SelectedIndexChanged"
            ErPres()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' The flag is set before QuitApplication is called.
    ''' </summary>
    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Try
            Fase = 0
            ErBnaam = ""
            quitingApplication = True
            QuitApplication()
        Catch ex As Exception
            ErModule = "PaSaTkp - frmWgKies - cmdExit_Click"
            ErPres()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Open and History also close this form after showing the next one, so this handler runs on
    ''' those paths too, not only on exit.
    ''' </summary>
    Private Sub Frm0WgKies_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Fase = 0
            ErBnaam = ""
            SluitPensioenAangifte()
        Catch ex As Exception
            ErModule = "PaSaTkp - frmWgKies - Frm0WgKies_FormClosed"
            ErPres()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Enter is turned into Tab so it moves focus instead of pressing a button; F1 and F2 open the
    ''' help at Helplink. Both keys are suppressed after handling.
    ''' </summary>
    Private Sub FrmWgKies_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Fase = 0
        ErBnaam = ""
        Try
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, Helplink)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmWGKies - FrmWgKies_KeyDown"
            ErPres()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' The startup routines run only once per process, guarded by StartAlGedaan, so reopening this
    ''' form skips them. The first fill builds the cache before the sort option is known; the second
    ''' fill, after the option is set, shows the list in the stored order.
    ''' </summary>
    Private Sub FrmWgKies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If Not StartAlGedaan Then
                StartAltijd()
                Oude = instellingen.werkGeverLaatstGeopend
                StartDezeModule()
                Oude = instellingen.werkGeverLaatstGeopend
                StartAlGedaan = True
            End If
            Oude = instellingen.werkGeverLaatstGeopend
            FillListWerkgevers()

            SetToolTips()
            LaSerie = False

            Me.Text = "Pensioenaangifte " + UitvoerderKorteNaam + " " + Jaar
            Me.Visible = True
            Me.Refresh()
            Try
            Catch ex As Exception
                ErModule = "PaSaTkp - frmWgKies - Frm0WgKies_Activated"
                ErPres()
                Return
            End Try
            Me.Text = "Pensioenaangifte " + UitvoerderKorteNaam + " " + Jaar
            Fase = 200
            emailGemaakt = False
            Fase = 7
            ' Val gives 0 for empty or non-numeric text, so anything but a nonzero number selects
            ' OptNr0. Changing the checked option raises OptNr0_CheckedChanged, which also refills
            ' the list.
            If Val(instellingen.werkGeverVolgorde) = 0 Then
                OptNr0.Checked = True
            Else
                OptNr1.Checked = True
            End If

            FillListWerkgevers()
            ' Sizing must follow the fill because it reads the count of the cache the fill
            ' creates.
            SetFormHeightAndControls()

            Me.Refresh()
            CmdOpen.Enabled = True
            cmdChecklist.Enabled = True
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmWGKies - FrmWgKies_Load"
            ErPres()
            Return
        End Try
    End Sub


    ''' <summary>
    ''' Shown runs after the form is visible, so its messages appear over the displayed list. Oude
    ''' is reused as scratch here: it becomes the upper-cased first eight characters of the office
    ''' name and is cleared at the end.
    ''' </summary>
    Private Sub Frm0WgKies_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            GeneralFunctions.Fout = 0

            Oude = instellingen.naamKantoor
            If Len(Oude) > 8 Then Oude = Strings.Left(Oude, 8)
            Oude = UCase(Oude)
            ' NULversie is set when the sixth character of the version number is "0" and the
            ' office name is not the one compared here; it is never reset in this method.
            If Mid(instellingen.versieNummer, 6, 1) = "0" _
                    And Oude <> "RENVOFEN" Then NULversie = True
            If NULversie Then
                Oude = "Met de NULversie kunt u geen Pensioenaangiften indienen."
                Oude = Oude + Chr(13)
                Oude = Oude + "Wel samenstellen maar niet indienen"
                MessKop = "LogiSal VersieControle"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Oude = ""
            ' Run last so the version notice, if any, is shown before a possible quit.
            GeenWgsEruit()

        Catch ex As Exception
            ErModule = "PaSaTkp - FrmWGKies - FrmWgKies_Shown"
            ErPres()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' When the list is empty, disables every control, tells the user no employer qualifies for the
    ''' party named by UitvoerderFondscode, and quits. Codes without a case are shown as they are.
    ''' </summary>
    Private Sub GeenWgsEruit()
        Dim msg As String
        Dim chk As String

        Try
            If lst_Werkgevers.Items.Count = 0 Then
                CmdOpen.Enabled = False
                CmdHist1.Enabled = False
                cmdChecklist.Enabled = False
                cmdExit.Enabled = False

                lst_Werkgevers.Enabled = False
                txt_ZoekWg.Enabled = False
                FraWgVolg.Enabled = False
                OptNr0.Enabled = False
                OptNr1.Enabled = False
                Me.Refresh()

                chk = ""
                Select Case UitvoerderFondscode
                    Case "HIB"
                        chk = "Hibin (code HIB)"
                    Case "SYA"
                        chk = "Syntrus Achmea (code SYA)"
                    Case "TKP"
                        chk = "TKP"
                    Case "AZL"
                        chk = "AZL"
                    Case "AGH"
                        chk = "Adm Groep Holland (Code AGH)"
                    Case "CEN"
                        chk = "Centric"
                    Case Else
                        chk = UitvoerderFondscode
                End Select
                msg = "Er zijn geen werkgevers die geschikt zijn voor de pensioenaangifte " + chk
                msg += Environment.NewLine
                msg += "De selectie wordt gedaan op basis van het veld Behoort tot bij Werkgever > Inhoudingen > Dubbelklik pensioen."
                msg += Environment.NewLine
                msg += "Daar vindt u een zogenaamd productkenmerk."
                msg += Environment.NewLine
                msg += "De eerste 2 of 3 letters bepalen het berichtsoort en de volgende 3 de uitvoerder."
                msg += Environment.NewLine
                msg += "Als u de administraties (op de normale manier) met de branchemasters van LogiSal maakt dan staan die codes daar."
                msg += Environment.NewLine
                msg += "Ook bij het importeren uit vorig jaar wordt dit gedaan mits de inhoudingen vorig jaar gekoppeld waren."

                MessKop = "LogiSal Pensioenaangifte"
                MessBody = msg
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                GeneralFunctions.quitingApplication = True
                GeneralFunctions.QuitApplication()
            End If

        Catch ex As Exception
            ErModule = "PaSaTkp - FrmWGKies - GeenWgsEruit"
            ErPres()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Needs a selected row. Stores the number and the full row text in WgNr and WgNaam, reads that
    ''' employer's data, and then adjusts UitvoerderKenmerk. The settings are written again before
    ''' the declaration form opens and this form closes.
    ''' </summary>
    Private Sub CmdOpen_Click(sender As Object, e As EventArgs) Handles CmdOpen.Click
        Try
            Fase = 0
            ErBnaam = ""
            If lst_Werkgevers.SelectedIndex < 0 Then Exit Sub
            ' Strings.Left returns the whole text when it is shorter than three characters.
            WgNr = Strings.Left(lst_Werkgevers.Text, 3)
            WgNaam = lst_Werkgevers.Text
            instellingen.werkGeverLaatstGeopend = WgNr
            instellingen.WriteFile(gebruiker)
            LeesWgStam()
            LeesReserveringen(WgNr)
            LeesLoonKode(WgNr)

            Fase = 2531
            ' A kenmerk with this three-character prefix is replaced by one of two fixed values,
            ' chosen only by whether SectorID is "053".
            If UitvoerderKenmerk.Substring(0, 3) = "TKP" Then
                If SectorID = "053" Then
                    UitvoerderKenmerk = "TKPBEV"
                Else
                    UitvoerderKenmerk = "TKPDET"
                End If
            End If
            instellingen.WriteFile(gebruiker)

            Dim CreateForm1 As New Frm1Tijdvak
            CreateForm1.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmWGKies - FrmWgKies_Load"
            ErPres()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the settings, stores menu choice "32", starts Instell.exe with the login name and
    ''' then quits this program. Shell does not wait by default, so the other program keeps running
    ''' after the quit.
    ''' </summary>
    Private Sub cmdChecklist_Click(sender As Object, e As EventArgs) Handles cmdChecklist.Click
        Try
            instellingen.ReadFile()
            instellingen.keuzeMenu = "32"
            instellingen.WriteFile(gebruiker)
            ErBnaam = "Instell.exe"
            Shell("Instell.exe " & gebruiker.loginNaam, AppWinStyle.NormalFocus)
            SchrijfOpenModuleFix(False, "PensioenAangifte" & gebruiker.loginNaam)
            GeneralFunctions.QuitApplication()
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmWGKies - cmdChecklist-Click"
            ErPres()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as Open but reads only the employer master data, then calls Indexeer
    ''' and opens the history form.
    ''' </summary>
    Private Sub CmdHist1_Click(sender As Object, e As EventArgs) Handles CmdHist1.Click
        Try
            WgNr = Strings.Left(lst_Werkgevers.Text, 3)
            WgNaam = lst_Werkgevers.Text
            instellingen.werkGeverLaatstGeopend = WgNr
            instellingen.WriteFile(gebruiker)
            LeesWgStam()
            If UitvoerderKenmerk.Substring(0, 3) = "TKP" Then
                If SectorID = "053" Then
                    UitvoerderKenmerk = "TKPBEV"
                Else
                    UitvoerderKenmerk = "TKPDET"
                End If
            End If
            Indexeer()
            Dim frm As New FrmHist
            frm.Show()
            Me.Close()

            Return
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmWGKies - cmdHist-Click"
            ErPres()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' List height depends on the cached employer count: under 11 gives 147; 30 or more gives 400;
    ''' in between gives 147 + 12 + (count − 9), so 20 employers give 170. The order frame sits 20
    ''' below the list, and the form is 125 taller than the frame top.
    ''' </summary>
    Private Sub SetFormHeightAndControls()
        Dim offset As Integer = 12
        Dim isBigList As Boolean = False
        Try
            Fase = 0
            ErBnaam = ""
            If listWerkGevers.Count < 11 Then
                lst_Werkgevers.Height = 147
                isBigList = False
            ElseIf (listWerkGevers.Count >= 30) Then
                lst_Werkgevers.Height = 400
                isBigList = True
            Else
                Dim extra As Integer
                extra = listWerkGevers.Count - 9
                lst_Werkgevers.Height = 147 + offset + extra
                isBigList = False
            End If
            FraWgVolg.Top = lst_Werkgevers.Top + lst_Werkgevers.Height + 20

            Me.Height = FraWgVolg.Top + 125
            If isBigList Then
                Dim currentScreen As Screen = Screen.FromControl(Me)
                If isBigList Then
                    ' Centres the tall form vertically in its screen's working area: top 0 and
                    ' height 1040 with form height 600 give Y = 0 + 520 − 300 = 220. X is kept.
                    Location = New Point(Location.X, CInt(currentScreen.WorkingArea.Top + currentScreen.WorkingArea.Height / 2 - Me.Height / 2))
                End If
            End If
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmWGKies - SetFormHeightAndControls"
            ErPres()
            Return
        End Try

    End Sub


    ''' <summary>
    ''' Sets tooltips only for the Open and History buttons, using a new ToolTip each call.
    ''' </summary>
    Private Sub SetToolTips()
        Dim ToolTip1 As New ToolTip()
        Try
            Fase = 0
            ErBnaam = ""
            ToolTip1.SetToolTip(CmdOpen, "Maak een pensioenaangifte voor de geselecteerde werkgever.")
            ToolTip1.SetToolTip(CmdHist1, "Zien/printen/verwijderen of opnieuw indienen van reeds gemaakte pensioenaangiften.")

        Catch ex As Exception
            ErModule = "PaSaTkp - FrmWGKies - SetToolTips"
            ErPres()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Stores the order as "0" or "1" in both the settings and the user object. It then reruns the
    ''' search handler so the list, filtered or not, is rebuilt in the new order.
    ''' </summary>
    Private Sub OptNr0_CheckedChanged(sender As Object, e As EventArgs) Handles OptNr0.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            If OptNr0.Checked Then
                instellingen.werkGeverVolgorde = "0"
                gebruiker.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
                gebruiker.werkGeverVolgorde = "1"
            End If
            txt_ZoekWg_TextChanged(sender, e)
        Catch ex As Exception
            ErModule = "PensioenAangifte - Frm0WgKies - OptNr0_CheckedChanged"
            ErPres()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Empty search text shows the full cache; otherwise FindAll runs FindWerkGevers on each cached
    ''' employer.
    ''' </summary>
    Private Sub txt_ZoekWg_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWg.TextChanged
        Try
            If txt_ZoekWg.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                Dim filterListWgForSearch As List(Of objListWerkGever) = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(filterListWgForSearch)
            End If
        Catch ex As Exception
            ErModule = "PensioenAangifte - Frm0WgKies - txt_ZoekWg_TextChanged"
            ErPres()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Filter predicate: case-insensitive substring match on number or name, so "12" matches number
    ''' "012" and a name containing "12".
    ''' </summary>
    Private Function FindWerkGevers(ByVal werkGever As objListWerkGever) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            ' In VB a string compared with = Nothing is also true for an empty string, so
            ' employers with an empty or missing name are left out even when their number matches.
            If werkGever.naam = Nothing Then
                Return False
            End If
            If werkGever.nummer.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            End If
            If werkGever.naam.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            ErModule = "PensioenAangifte - Frm0WgKies - FindWerkgevers"
            ErPres()
            Return False
        End Try
    End Function

End Class
