''' <summary>
''' Lets the user pick an employer from a list and then open either its pension filing or its filing
''' history. On load it runs one-time startup, which asks for the branch when the office name is
''' "RENVOFEN". It then sets the sort option, fills the list and sizes the form, and an empty list
''' disables the controls and shows an explanation. The employer index is read once into
''' listWerkGevers and reused: the search box filters that cache, and FillListWerkgevers redraws the
''' list box from whichever list it is handed. Opening or viewing history takes the first three
''' characters of the chosen entry as the shared WgNr, loads that employer's data and replaces this
''' form with the next one.
''' </summary>
Public Class Frm0WgKies
    ''' <summary>
    ''' Cache of the employer index, filled by the first unfiltered FillListWerkgevers call and
    ''' reused by later refills and by the search filter. If the index comes back empty, the count
    ''' stays zero, so every unfiltered refill reads the file again.
    ''' </summary>
    Private listWerkGevers As New List(Of SelnoDor.objListWerkGever)
    ''' <summary>
    ''' Digits typed into the list since it last received focus. KeyPress appends to it, GotFocus
    ''' clears it and KeyUp searches with it.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' Set by List1_KeyDown to False for navigation keys, so that moving through the list with
    ''' arrows or paging keys does not start the digit search in KeyUp.
    ''' </summary>
    Private useSearch As Boolean = False
    ''' <summary>
    ''' Redraws lst_Werkgevers from a search result when one is passed, otherwise from the cache. A
    ''' passed search result never replaces the cache.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of SelnoDor.objListWerkGever) = Nothing)
        ' Used only to call ReadFile and Sorteer; its own fields are not listed.
        Dim objListWerkGever As New SelnoDor.objListWerkGever
        Try
            SelnoDor.GeneralFunctions.Fase = 0 : SelnoDor.GeneralFunctions.ErBnaam = ""
            lst_Werkgevers.Items.Clear()
            Dim useList As List(Of SelnoDor.objListWerkGever)

            If listWerkGeversFromSearch Is Nothing Then
                ' The index is read only while the cache is empty, so sort changes and cleared
                ' searches reuse the rows already read.
                If listWerkGevers.Count = 0 Then
                    ' keuzeMenu "64" is the cleaning choice and reads with the "RENLAVIO-BPFSGB" key.
                    ' Every other choice reads with "RENLAVIO". An empty employer index gives Nothing,
                    ' which is kept as an empty list.
                    If SelnoDor.GeneralFunctions.instellingen.keuzeMenu = "64" Then
                        listWerkGevers = If(objListWerkGever.ReadFile(SelnoDor.GeneralFunctions.instellingen, SelnoDor.GeneralFunctions.gebruiker, "RENLAVIO-BPFSGB"), New List(Of SelnoDor.objListWerkGever))
                    Else
                        listWerkGevers = If(objListWerkGever.ReadFile(SelnoDor.GeneralFunctions.instellingen, SelnoDor.GeneralFunctions.gebruiker, "RENLAVIO"), New List(Of SelnoDor.objListWerkGever))
                    End If
                    useList = listWerkGevers
                Else
                    useList = listWerkGevers
                End If
            Else
                useList = listWerkGeversFromSearch
            End If

            ' OptNr0.Checked is passed as the sort choice, so the rows follow the option button
            ' state at the moment of drawing.
            objListWerkGever.Sorteer(useList, OptNr0.Checked)

            Dim nr As Integer
            Dim checkIndex As Integer
            For Each item As SelnoDor.objListWerkGever In useList

                ' nr counts rows from 1, so checkIndex becomes the zero-based row of the last
                ' opened employer; for example, a match on the third entry gives nr 3 and
                ' checkIndex 2. With no match, checkIndex stays 0 and the first row is selected.
                nr = nr + 1
                lst_Werkgevers.Items.Add(item.nummer + " " + item.naam)
                If item.nummer = SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend Then
                    checkIndex = nr - 1
                End If

            Next

            ' Setting SelectedIndex raises SelectedIndexChanged, which writes the selected number
            ' back into WgNr and werkGeverLaatstGeopend.
            If lst_Werkgevers.Items.Count > 0 Then lst_Werkgevers.SelectedIndex = checkIndex

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "RENLAVIO - frm0WgKies - FillListWerkgevers"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Double-clicking an entry does exactly what the Open button does.
    ''' </summary>
    Private Sub lst_Werkgevers_DoubleClick(sender As Object, e As EventArgs) Handles lst_Werkgevers.DoubleClick
        Try
            CmdOpen_Click(sender, e)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Clearing the buffer on each focus makes every visit to the list start a fresh number search.
    ''' </summary>
    Private Sub List1_GotFocus(sender As Object, e As EventArgs) Handles lst_Werkgevers.GotFocus
        Try
            SelnoDor.GeneralFunctions.Fase = 0 : SelnoDor.GeneralFunctions.ErBnaam = ""
            searchFor = ""
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Pa - FrmWgKies - List1-gotfocus"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub List1_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_Werkgevers.KeyDown
        Try
            SelnoDor.GeneralFunctions.Fase = 0 : SelnoDor.GeneralFunctions.ErBnaam = ""
            ' Up, Down, Left, Right, PageUp, PageDown, Home and End switch the digit search off;
            ' any other key switches it on for the following KeyUp.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or
                    e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or
                    e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or
                    e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Pa - FrmWgKies - List1-KeyDown"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub List1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_Werkgevers.KeyPress
        Try
            ' Only digits 0 to 9 are collected. Marking them handled keeps the list box from
            ' applying them to its own built-in typing search.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor += e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Pa - FrmWgKies - List1-Keypress"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub List1_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_Werkgevers.KeyUp
        Try
            ' The search starts once at least three digits are buffered; typing 0, 1, 2 searches
            ' with "012" on the third KeyUp. Further digits keep lengthening the buffer until the
            ' list gets focus again.
            If searchFor.Length >= 3 And useSearch = True Then
                SelnoDor.GeneralFunctions.SelectItem(lst_Werkgevers, searchFor, 3)
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Pa - FrmWgKies - List1-KeyUp"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub List1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Werkgevers.SelectedIndexChanged
        Try
            SelnoDor.GeneralFunctions.Fase = 0 : SelnoDor.GeneralFunctions.ErBnaam = ""
            ' SelectedIndex is -1 while the list is cleared or empty, and Substring would fail on
            ' a missing item.
            If lst_Werkgevers.SelectedIndex < 0 Then Return
            ' Entries are "nummer naam", so the first three characters are the employer number;
            ' "012 Alpha" gives "012".
            SelnoDor.GeneralFunctions.WgNr = lst_Werkgevers.Items(lst_Werkgevers.SelectedIndex).ToString.Substring(0, 3)
            SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend = SelnoDor.GeneralFunctions.WgNr

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Pa - frmWgKies - list1_SelectedIndexChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0 : SelnoDor.GeneralFunctions.ErBnaam = ""
            ' The quitting flag is raised before QuitApplication is called.
            SelnoDor.GeneralFunctions.quitingApplication = True
            SelnoDor.GeneralFunctions.QuitApplication()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Pa - frmWgKies - cmdExit_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub Frm0WgKies_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            SelnoDor.GeneralFunctions.Fase = 0 : SelnoDor.GeneralFunctions.ErBnaam = ""
            ' FormClosed runs on every close, including the closes in CmdOpen_Click and
            ' CmdHist1_Click that hand over to the next form, so SluitRENLAVIO runs on those paths
            ' too.
            SluitRENLAVIO()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Pa - frmWgKies - Frm0WgKies_FormClosed"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub FrmWgKies_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        SelnoDor.GeneralFunctions.Fase = 0 : SelnoDor.GeneralFunctions.ErBnaam = ""

        Try
            ' F1 and F2 both open helplink, which is set near the end of FrmWgKies_Load.
            ' SuppressKeyPress keeps the key from reaching the focused control.
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                System.Diagnostics.Process.Start(helplink)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "APGdn - FrmWGKies - FrmWgKies_KeyDown"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub FrmWgKies_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            SelnoDor.GeneralFunctions.Fase = 5123
            ' StartAlGedaan guards the one-time startup, so when this form is shown again later,
            ' StartAltijd, the branch question and the startup reads are skipped.
            If StartAlGedaan = False Then
                SelnoDor.GeneralFunctions.StartAltijd()
                SelnoDor.GeneralFunctions.Fase = 5125

                SelnoDor.GeneralFunctions.Fase = 5127
                'RENLAVIO-opmaak
                'Bij eerste installatie (kantoor leeg) 
                'vragen welk programma (schoonmaak, bouw, architecten gekozen moet worden)
                If SelnoDor.GeneralFunctions.instellingen.naamKantoor.ToUpper = "RENVOFEN" Then
                    MessKop = "Programmeer keuze"
                    MessBody = "Bouw, Schoonmaak, Architect ( 1 2 3)"
                    InpBoxDefault = "1"
                    InpBoxAntw = Interaction.InputBox(MessBody, MessKop, InpBoxDefault)
                    If InpBoxAntw Is "" Then InpBoxAntw = InpBoxDefault

                    If InpBoxAntw = "1" Then
                        SelnoDor.GeneralFunctions.instellingen.keuzeMenu = "70"
                    ElseIf InpBoxAntw = "2" Then
                        SelnoDor.GeneralFunctions.instellingen.keuzeMenu = "64"
                    ElseIf InpBoxAntw = "3" Then
                        SelnoDor.GeneralFunctions.instellingen.keuzeMenu = "81"
                    Else
                        MsgBox("Fout keuze. Wordt ingesteld op bouw")
                        SelnoDor.GeneralFunctions.instellingen.keuzeMenu = "70"
                    End If
                End If
                SelnoDor.GeneralFunctions.Fase = 5129
                ' StartDezeModule runs before LeesBeroepCodes. The done flag is set only after
                ' both, so an exception in either leaves it False.
                StartDezeModule()

                SelnoDor.GeneralFunctions.Fase = 5131
                LeesBeroepCodes()

                SelnoDor.GeneralFunctions.Fase = 5133
                StartAlGedaan = True
            End If

            SetToolTips()

            Me.Visible = True
            Me.Refresh()
            ' This title is replaced further below when keuzeMenu is "64", "70" or "81".
            Me.Text = "RENLAVIO " + Jaar

            SelnoDor.GeneralFunctions.Fase = 200
            SelnoDor.GeneralFunctions.emailGemaakt = False
            SelnoDor.GeneralFunctions.Fase = 7
            'Menukeuze bepalen op naam of nummer sorteren
            If Val(SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde) = 0 Then
                OptNr0.Checked = True
            Else
                OptNr1.Checked = True
            End If

            FillListWerkgevers()
            ' Sizing runs after the fill because it uses the cache count.
            SetFormHeightAndControls()


            Me.Refresh()

            SelnoDor.GeneralFunctions.Fout = 0
            ' Oude is used as scratch text: the first eight characters of the office name,
            ' upper-cased. For example, "renvofen-x" becomes "RENVOFEN", which does not set the
            ' flag.
            SelnoDor.GeneralFunctions.Oude = SelnoDor.GeneralFunctions.instellingen.naamKantoor
            If Len(SelnoDor.GeneralFunctions.Oude) > 8 Then SelnoDor.GeneralFunctions.Oude = Microsoft.VisualBasic.Left(SelnoDor.GeneralFunctions.Oude, 8)
            SelnoDor.GeneralFunctions.Oude = UCase(SelnoDor.GeneralFunctions.Oude)
            ' NULversie is only ever set to True here, when the sixth character of versieNummer is
            ' "0" and the office is not "RENVOFEN".
            If Mid(SelnoDor.GeneralFunctions.instellingen.versieNummer, 6, 1) = "0" And SelnoDor.GeneralFunctions.Oude <> "RENVOFEN" Then NULversie = True
            If NULversie = True Then
                SelnoDor.GeneralFunctions.Oude = "Met de NULversie kunt u geen APGn indienen."
                SelnoDor.GeneralFunctions.Oude += vbCr
                SelnoDor.GeneralFunctions.Oude += "Wel samenstellen maar niet indienen"
                MessKop = "SelnoDor VersieControle"
                MessBody = SelnoDor.GeneralFunctions.Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK,
                                      MessageBoxIcon.Information)
            End If
            ' The scratch value is cleared so the office name or message text is not left in the
            ' shared field.
            SelnoDor.GeneralFunctions.Oude = ""

            CmdOpen.Enabled = True
            cmdChecklist.Enabled = True

            ' Help page opened by F1 and F2 in FrmWgKies_KeyDown.
            helplink = "https://www.salarishulp.example/html/helpdesk/renlavio__bouw_schoonmaak_architecten_.htm"

            ' Each known menu code gets its own title; any other code keeps "RENLAVIO " plus the
            ' year.
            If SelnoDor.GeneralFunctions.instellingen.keuzeMenu = "64" Then
                Me.Text = "RENLAVIO Schoonmaak"
            ElseIf SelnoDor.GeneralFunctions.instellingen.keuzeMenu = "70" Then
                Me.Text = "RENLAVIO Bouw"
            ElseIf SelnoDor.GeneralFunctions.instellingen.keuzeMenu = "81" Then
                Me.Text = "RENLAVIO Architecten"
            End If

            ' This runs last, so its disabling of controls wins over the enabling of CmdOpen and
            ' cmdChecklist above.
            GeenWgsEruit()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "APGdn - FrmWGKies - FrmWgKies_Load"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub GeenWgsEruit()
        Try


            ' An empty list means no employer was listed, either because the index is empty or
            ' because a search matched nothing.
            If lst_Werkgevers.Items.Count = 0 Then

                Dim msg As String = "SelnoDor Pensioenaangifte" + System.Environment.NewLine + System.Environment.NewLine
                msg = msg + "Er zijn geen werkgevers die geschikt zijn voor de pensioenaangifte RENLAVIO"
                msg = msg + System.Environment.NewLine
                msg = msg + "De selectie wordt gedaan op basis van het veld Behoort tot bij Werkgever > Inhoudingen > Dubbelklik pensioen."
                msg = msg + System.Environment.NewLine
                msg = msg + "Daar vindt u een zogenaamd productkenmerk."
                msg = msg + System.Environment.NewLine
                msg = msg + "De eerste 3 letters bepalen de uitvoerder "
                msg = msg + System.Environment.NewLine
                msg = msg + "Als u de administraties (op de normale manier) met de branchemasters van SelnoDor maakt dan staan die codes daar."
                msg = msg + System.Environment.NewLine
                msg = msg + "Ook bij het importeren uit vorig jaar wordt dit gedaan mits de inhoudingen vorig jaar gekoppeld waren."

                ' AutoSize is turned off so the label keeps this fixed size and wraps the long
                ' message inside it.
                lblGeenWgs.AutoSize = False
                lblGeenWgs.Height = 167
                lblGeenWgs.Width = 321
                lblGeenWgs.Text = msg
                lblGeenWgs.Visible = True

                ' Of the controls handled in this form, only exit and the sort options stay
                ' enabled.
                CmdOpen.Enabled = False
                CmdHist1.Enabled = False
                cmdChecklist.Enabled = False
                lst_Werkgevers.Enabled = False
                txt_ZoekWg.Enabled = False
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "PaSaTkp - FrmWGKies - GeenWgsEruit"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub CmdOpen_Click(sender As Object, e As EventArgs) Handles CmdOpen.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0 : SelnoDor.GeneralFunctions.ErBnaam = ""
            ' With nothing selected, the click does nothing.
            If lst_Werkgevers.SelectedIndex < 0 Then Exit Sub
            ' The list box Text is the selected entry, so its first three characters are the
            ' employer number, as in List1_SelectedIndexChanged.
            SelnoDor.GeneralFunctions.WgNr = Microsoft.VisualBasic.Left(lst_Werkgevers.Text, 3)
            WgNaam = lst_Werkgevers.Text
            SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend = SelnoDor.GeneralFunctions.WgNr
            ' The settings, including the last opened employer, are saved before any employer data
            ' is read, so the choice is kept even if a later step fails.
            SelnoDor.GeneralFunctions.instellingen.WriteFile(SelnoDor.GeneralFunctions.gebruiker)

            ' The employer data is loaded into shared state, and the WG(13) check below reads what
            ' these calls filled in.
            SelnoDor.GeneralFunctions.LeesWgStam()
            SelnoDor.GeneralFunctions.LeesReserveringen(SelnoDor.GeneralFunctions.WgNr)
            SelnoDor.GeneralFunctions.LeesWgDex()
            SelnoDor.GeneralFunctions.LeesLoonKode(SelnoDor.GeneralFunctions.WgNr)

            ' A valid affiliation number has 16 characters: a three-digit prefix, a dash and
            ' twelve digits, which is 3 + 1 + 12. Any other length shows the format message.
            If SelnoDor.GeneralFunctions.WG(13).Length <> 16 Then
                MessKop = "Aansluitnummer voor RENLAVIO"
                MessBody = "Het aansluitnummer is niet correct. " + System.Environment.NewLine
                MessBody = MessBody + "Het formaat bouw is 003-12 cijfers" + System.Environment.NewLine
                MessBody = MessBody + "Het formaat schoonmaak is 018-12 cijfers" + System.Environment.NewLine
                MessBody = MessBody + "Het formaat architecten is 044-12 cijfers" + System.Environment.NewLine
                MessBody = MessBody + "http://www.salarishulp.example/html/helpdesk/Aansluitnummer.htm" + System.Environment.NewLine + System.Environment.NewLine
                MessBody += "Wilt u naar de webpagina voor help?"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNoCancel,
                                      MessageBoxIcon.Error)
                ' No and Yes both leave this form open; Yes also opens the help page. Only Cancel
                ' falls through to closing the form and ending the program.
                If Antw = vbNo Then
                    Exit Sub
                ElseIf Antw = vbYes Then
                    System.Diagnostics.Process.Start("http://www.salarishulp.example/html/helpdesk/Aansluitnummer.htm")
                    Exit Sub
                End If

                Me.Close()
                End
            End If


            ' The next form is shown before this one closes, so the application keeps an open
            ' form.
            Dim frm As New Frm1Tijdvak
            ' Closing this form raises FormClosed, which calls SluitRENLAVIO, also on the way to the
            ' next form.
            frm.Show()
            Me.Close()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "APGdn - FrmWGKies - CmdOpen_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub cmdChecklist_Click(sender As Object, e As EventArgs) Handles cmdChecklist.Click
        Try
            ' Settings are reread, given menu code "32" and saved before Instell.exe is started
            ' with the user's login name.
            SelnoDor.GeneralFunctions.instellingen.ReadFile()
            SelnoDor.GeneralFunctions.instellingen.keuzeMenu = "32"
            SelnoDor.GeneralFunctions.instellingen.WriteFile(SelnoDor.GeneralFunctions.gebruiker)

            SelnoDor.GeneralFunctions.ErBnaam = "Instell.exe"
            Shell("Instell.exe " + SelnoDor.GeneralFunctions.gebruiker.loginNaam, vbNormalFocus)
            ' The open-module mark for this module and user is written with False before the
            ' application quits.
            SelnoDor.GeneralFunctions.SchrijfOpenModuleFix(False, "RENLAVIO" + SelnoDor.GeneralFunctions.gebruiker.loginNaam)
            SelnoDor.GeneralFunctions.QuitApplication()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "APGdn - FrmWGKies - cmdChecklist-Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub CmdHist1_Click(sender As Object, e As EventArgs) Handles CmdHist1.Click
        Try


            ' This follows the same selection steps as CmdOpen_Click, but it does not save
            ' settings, load reservations or codes, or check the affiliation number.
            If lst_Werkgevers.SelectedIndex < 0 Then Exit Sub
            SelnoDor.GeneralFunctions.WgNr = Microsoft.VisualBasic.Left(lst_Werkgevers.Text, 3)
            WgNaam = lst_Werkgevers.Text
            SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend = SelnoDor.GeneralFunctions.WgNr
            SelnoDor.GeneralFunctions.LeesWgStam()

            ' The index is rebuilt for the chosen employer before FrmHist opens.
            IndexeerRENLAVIO()

            Dim frm As New FrmHist
            frm.Show()
            Me.Close()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "APGdn - FrmWGKies - cmdHist-Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Sets the list height from the number of employers and moves the sort frame and form bottom
    ''' to match.
    ''' </summary>
    Private Sub SetFormHeightAndControls()

        '%Hlist=147

        Dim heightListPerWerkgever As Integer = 12
        Dim offset As Integer = 9
        Dim centerScreen As Boolean = False

        Dim addHeight As Integer

        Try
            SelnoDor.GeneralFunctions.Fase = 0 : SelnoDor.GeneralFunctions.ErBnaam = ""
            ' Fewer than 11 employers keep the default height of 147, and 30 or more use 400 with
            ' vertical centring. In between, the height is 147 + 12 × (count − 9); for example, 20
            ' employers give 147 + 132 = 279, and 29 give 147 + 240 = 387.
            If listWerkGevers.Count < 11 Then
                'Default List
                lst_Werkgevers.Height = 147
                centerScreen = False
            ElseIf listWerkGevers.Count >= 30 Then
                'Grote lijst, to fill desktop
                lst_Werkgevers.Height = 400
                centerScreen = True
            Else
                addHeight = listWerkGevers.Count - offset
                lst_Werkgevers.Height = 147 + heightListPerWerkgever * addHeight
                centerScreen = False
            End If
            ' The sort frame sits 20 pixels below the list, and the form ends 125 pixels below the
            ' frame's top.
            FraWgVolg.Top = lst_Werkgevers.Top + lst_Werkgevers.Height + 20
            Me.Height = FraWgVolg.Top + 125

            If centerScreen = True Then
                Dim currentScreen As Screen = Screen.FromControl(Me)

                If centerScreen = True Then
                    ' X is kept, and the form is centred vertically in the working area of the
                    ' screen it is on.
                    Me.Location = New Point(Me.Location.X, currentScreen.WorkingArea.Top + currentScreen.WorkingArea.Height / 2 - Me.Height / 2)
                End If

            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "APGdn - FrmWGKies - SetFormHeightAndControls"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' A new ToolTip is created on every call, and it covers only the Open and History buttons.
    ''' </summary>
    Private Sub SetToolTips()
        Dim ToolTip1 As New ToolTip()

        Try
            SelnoDor.GeneralFunctions.Fase = 0 : SelnoDor.GeneralFunctions.ErBnaam = ""

            ToolTip1.SetToolTip(Me.CmdOpen, "Maak een RENLAVIO voor de geselecteerde werkgever.")
            ToolTip1.SetToolTip(Me.CmdHist1, "Zien/printen/verwijderen of opnieuw indienen van reeds gemaakte APGn.")

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "APGdn - FrmWGKies - SetToolTips"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Only OptNr0's event is handled, and its Checked value alone decides the order.
    ''' </summary>
    Private Sub OptNr0_CheckedChanged(sender As Object, e As EventArgs) Handles OptNr0.CheckedChanged
        Try
            SelnoDor.GeneralFunctions.Fase = 0 : SelnoDor.GeneralFunctions.ErBnaam = ""
            'Menukeuze bepalen op naam of nummer sorteren
            If OptNr0.Checked Then
                ' The order is stored in both the settings and the user record, as "0" or "1".
                SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde = "0"
                SelnoDor.GeneralFunctions.gebruiker.werkGeverVolgorde = "0"
            Else
                SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde = "1"
                SelnoDor.GeneralFunctions.gebruiker.werkGeverVolgorde = "1"
            End If


            ' Running the search handler re-sorts the list while keeping any active search filter.
            txt_ZoekWg_TextChanged(sender, e)
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "RENLAVIO - Frm0WgKies - OptNr0_CheckedChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub txt_ZoekWg_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWg.TextChanged
        Try


            ' An empty search box shows the whole cache again.
            If txt_ZoekWg.Text.Length = 0 Then
                FillListWerkgevers()
                Exit Sub
            End If

            ' FindAll builds a new list, so filtering never shrinks the cache itself.
            Dim filteredList As List(Of SelnoDor.objListWerkGever) = listWerkGevers.FindAll(AddressOf FindWerkGevers)

            FillListWerkgevers(filteredList)
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "RENLAVIO - Frm0WgKies - txt_ZoekWg_TextChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Case-insensitive substring match of the search text against the number or the name; for
    ''' example, "01" matches number "012".
    ''' </summary>
    Private Function FindWerkGevers(ByVal werkGever As SelnoDor.objListWerkGever) As Boolean
        Try
            SelnoDor.GeneralFunctions.Fase = 0 : SelnoDor.GeneralFunctions.ErBnaam = ""
            ' In Visual Basic, comparing a string with Nothing by = is also True for an empty
            ' string, so entries with a missing or empty name are never listed in a search.
            If werkGever.naam = Nothing Then Return False

            If werkGever.nummer.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then Return True
            If werkGever.naam.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then Return True

            Return False
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "RENLAVIO - Frm0WgKies - FindWerkGevers"
            SelnoDor.GeneralFunctions.ErPres()
            Return False
        End Try
    End Function

    Private Sub Frm0WgKies_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub
End Class
