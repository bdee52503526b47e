' Lets the user pick an employer from a list and then opens either the UPA period form or the
' history form for it. On first load it runs one-time startup through ModLA and GeneralFunctions,
' reads the employers once into listWerkGevers, and fills lst_Werkgevers with "nummer naam" items
' in the order chosen by OptNr0/OptNr1. Typing in txt_ZoekWg filters that cached list, and three
' or more digits typed in the list itself jump to a matching item. Selecting, opening or viewing
' history takes the first three characters of the item as WgNr and stores it as
' werkGeverLaatstGeopend. Closing the form always runs SluitUPA, which writes the settings back.
Option Explicit On

Public Class Frm0WgKies
    ''' <summary>
    ''' Cache of all employers. It is read from file only when FillListWerkgevers runs without an
    ''' argument while the cache is empty. Search results are always taken from this full list, and
    ''' its count sets the list height.
    ''' </summary>
    Dim listWerkGevers As New List(Of SelnoDor.objListWerkGever)
    ''' <summary>
    ''' Digits typed while the list has focus. It is cleared only on GotFocus, so the digits keep
    ''' adding up until focus leaves and returns.
    ''' </summary>
    Dim searchFor As String
    ''' <summary>
    ''' Set by List1_KeyDown: False after a navigation key, True after any other key. List1_KeyUp
    ''' only searches while it is True.
    ''' </summary>
    Dim useSearch As Boolean = False

    ''' <summary>
    ''' With no argument, shows the cached list and reads the file only if the cache is empty. With
    ''' an argument, shows that search result. Sorteer is called with OptNr0.Checked before the
    ''' items are added. The last-opened employer is preselected; if it is missing, index 0 stays
    ''' selected. Example: the last-opened number is third in the list, so nummerInList is 3 and
    ''' listIndex is 2.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of SelnoDor.objListWerkGever) = Nothing)

        Dim objList = New SelnoDor.objListWerkGever
        Dim listOfWerkGevers As List(Of SelnoDor.objListWerkGever)
        Dim nummerInList As Integer
        Dim listIndex As Integer

        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            lst_Werkgevers.Items.Clear()

            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    ' If ReadFile returns Nothing, an empty list is cached instead. An empty cache
                    ' makes the next call without an argument read the file again.
                    listWerkGevers = If(objList.ReadFile(SelnoDor.GeneralFunctions.instellingen, SelnoDor.GeneralFunctions.gebruiker, ModLA.UitvoerderFondscode), New List(Of SelnoDor.objListWerkGever))
                    listOfWerkGevers = listWerkGevers
                Else
                    listOfWerkGevers = listWerkGevers
                End If
            Else
                listOfWerkGevers = listWerkGeversFromSearch
            End If

            objList.Sorteer(listOfWerkGevers, OptNr0.Checked)

            For Each wg As SelnoDor.objListWerkGever In listOfWerkGevers
                nummerInList += 1
                lst_Werkgevers.Items.Add(wg.nummer & " " & wg.naam)
                'bepaal index van laatste geopende werkgever
                If wg.nummer = SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend Then
                    listIndex = nummerInList - 1
                End If
            Next

            ' Setting SelectedIndex raises List1_SelectedIndexChanged, which copies the selected
            ' number into WgNr and werkGeverLaatstGeopend.
            If lst_Werkgevers.Items.Count > 0 Then lst_Werkgevers.SelectedIndex = listIndex

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "UPA - frm0WgKies - FillListWerkgevers"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lst_Werkgevers_DoubleClick(sender As Object, e As EventArgs) Handles lst_Werkgevers.DoubleClick
        Try
            ' A double-click goes through the same path as the Open button.
            CmdOpen_Click(sender, e)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub List1_GotFocus(sender As Object, e As EventArgs) Handles lst_Werkgevers.GotFocus

        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            ' Clearing the buffer here means each return to the list starts a new number search.
            searchFor = ""

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Pa - FrmWgKies - List1-gotfocus"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub List1_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_Werkgevers.KeyDown
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' Arrow, page, Home and End keys turn the search off, so KeyUp does not jump back to
            ' the typed number after the user moves through the list.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or
                e.KeyCode = Keys.Next Or e.KeyCode = Keys.Prior Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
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
            ' Digits go into searchFor and are marked handled, so the ListBox does not apply its
            ' own keystroke selection to them. All other characters reach the list unchanged.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor &= e.KeyChar
                e.Handled = True
                'key numeric will be ignored
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Pa - FrmWgKies - List1-Keypress"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub List1_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_Werkgevers.KeyUp
        Try
            ' Searching starts at three digits and repeats on every later key while the buffer
            ' grows. Example: typing 0, 1, 2 calls SelectItem with "012" on the third key up, and
            ' a fourth digit calls it again with "0123".
            If searchFor.Length >= 3 And useSearch Then
                SelnoDor.GeneralFunctions.SelectItem(lst_Werkgevers, searchFor, 3)
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Pa - FrmWgKies - List1-KeyUp"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub List1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Werkgevers.SelectedIndexChanged

        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            If lst_Werkgevers.SelectedIndex < 0 Then Exit Sub
            ' Items are built as nummer & " " & naam, so the first three characters are taken as
            ' the employer number. Item text shorter than three characters throws here and goes to
            ' ErPres.
            SelnoDor.GeneralFunctions.WgNr = lst_Werkgevers.Items(lst_Werkgevers.SelectedIndex).ToString.Substring(0, 3)
            SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend = SelnoDor.GeneralFunctions.WgNr

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Pa - frmWgKies - list1_SelectedIndexChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' The flag is set first, so it is already True while QuitApplication runs.
            SelnoDor.GeneralFunctions.quitingApplication = True
            SelnoDor.GeneralFunctions.QuitApplication()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Pa - frmWgKies - cmdExit_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub Frm0WgKies_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            ' Runs on every close, including when CmdOpen or CmdHist1 close this form after
            ' showing the next one, so settings are written each time.
            SluitUPA()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Pa - frmWgKies - Frm0WgKies_FormClosed"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub FrmWgKies_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        SelnoDor.GeneralFunctions.Fase = 0
        SelnoDor.GeneralFunctions.ErBnaam = ""

        Try

            ' F1 and F2 both open Helpadres. SuppressKeyPress stops the key from also reaching the
            ' focused control.
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                System.Diagnostics.Process.Start(ModLA.Helpadres)
                e.SuppressKeyPress = True
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "UPA - - FrmWGKies - FrmWgKies_KeyDown"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub FrmWgKies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Fase gets a different value between the startup steps, so its value shows how far
            ' startup got.
            SelnoDor.GeneralFunctions.Fase = 5123

            ' One-time startup. StartAlGedaan is set True only after every step has run. If a step
            ' throws, control jumps to the outer Catch, so the flag stays False and the next load
            ' repeats the whole sequence.
            If Not ModLA.StartAlGedaan Then
                SelnoDor.GeneralFunctions.StartAltijd()
                SelnoDor.GeneralFunctions.Fase = 5125

                ' Kept as "000" if upa.exe's file version cannot be read.
                ModLA.Versie = "000"

                Try
                    ModLA.Versie = FileVersionInfo.GetVersionInfo(SelnoDor.GeneralFunctions.Pad & "upa.exe").ProductVersion.ToString
                    ' Joins the characters at positions 5, 7 and 9 of ProductVersion. Example:
                    ' "1234.5.6.7" gives "5" + "6" + "7" = "567".
                    ModLA.Versie = ModLA.Versie.Substring(5, 1) + ModLA.Versie.Substring(7, 1) + ModLA.Versie.Substring(9, 1)
                Catch ex As Exception
                    SelnoDor.GeneralFunctions.Oude = ""
                End Try

                SelnoDor.GeneralFunctions.Fase = 5129

                ModLA.StartDezeModule()
                SelnoDor.GeneralFunctions.Fase = 5131

                ModLA.LeesBeroepCodes()

                SelnoDor.GeneralFunctions.Fase = 5132
                ModLA.BepaalTijdvakken()

                SelnoDor.GeneralFunctions.Fase = 5133
                ModLA.StartAlGedaan = True
            End If
            SetToolTips()

            ' The form is made visible and repainted during Load, so it appears before the
            ' employer list is read.
            Me.Visible = True
            Me.Refresh()
            ' This title holds only until ModLA.FormKop replaces it further down.
            Me.Text = "UPA " & ModLA.UitvoerderKorteNaam & " " & ModLA.Jaar
            SelnoDor.GeneralFunctions.Fase = 200

            SelnoDor.GeneralFunctions.emailGemaakt = False
            SelnoDor.GeneralFunctions.Fase = 7

            ' Val gives 0 for "0", an empty string and non-numeric text, so all of these select
            ' OptNr0; any other number selects OptNr1. A change in OptNr0's state raises its
            ' CheckedChanged handler, which already refills the list.
            If Val(SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde) = 0 Then
                OptNr0.Checked = True
            Else
                OptNr1.Checked = True
            End If
            ' Called explicitly because the radio button may not change state, and then no event
            ' fills the list.
            FillListWerkgevers()

            ' Has to run after the list is filled, because the height depends on
            ' listWerkGevers.Count.
            SetFormHeightAndControls()
            Me.Refresh()
            SelnoDor.GeneralFunctions.Fout = 0

            'mogelijk nieuwe versie van LogiSal runnen voor de technische omzetting
            SelnoDor.GeneralFunctions.Oude = SelnoDor.GeneralFunctions.instellingen.naamKantoor
            ' Oude is reused as scratch space: the first eight characters of naamKantoor,
            ' uppercased, for the comparison below.
            If Len(SelnoDor.GeneralFunctions.Oude) > 8 Then
                SelnoDor.GeneralFunctions.Oude = Microsoft.VisualBasic.Left(SelnoDor.GeneralFunctions.Oude, 8)
            End If
            SelnoDor.GeneralFunctions.Oude = UCase(SelnoDor.GeneralFunctions.Oude)
            ' NULversie is set only when the sixth character of versieNummer is "0" and the office
            ' name prefix differs from the listed value. Nothing here sets it back to False.
            If Mid(SelnoDor.GeneralFunctions.instellingen.versieNummer, 6, 1) = "0" And Not SelnoDor.GeneralFunctions.Oude = "RENVOFEN" Then
                ModLA.NULversie = True
            End If
            ' The message is informational only; Load carries on after OK.
            If ModLA.NULversie = True Then
                SelnoDor.GeneralFunctions.Oude = "Met de NULversie kunt u geen UPA indienen."
                SelnoDor.GeneralFunctions.Oude &= vbCr
                SelnoDor.GeneralFunctions.Oude &= "Wel samenstellen maar niet indienen"
                ModLA.MessKop = "LogiSal VersieControle"
                ModLA.MessBody = SelnoDor.GeneralFunctions.Oude
                ModLA.Antw = MessageBox.Show(ModLA.MessBody, ModLA.MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            SelnoDor.GeneralFunctions.Oude = ""

            CmdOpen.Enabled = True
            cmdChecklist.Enabled = True
            Me.Text = ModLA.FormKop

            ' Helpadres is set only at the end of Load, so F1/F2 pressed before this point use
            ' whatever value it already had.
            ModLA.Helpadres = ModLA.HelpLink
            ' Runs last so it can disable CmdOpen and cmdChecklist, which were enabled just above.
            GeenWgsEruit()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "UPA - - FrmWGKies - FrmWgKies_Load"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' When no employer made it into the list, shows a fixed explanation in lblGeenWgs and disables
    ''' every control that needs an employer, including the search box. It checks the ListBox items,
    ''' and at load time no filter is applied yet.
    ''' </summary>
    Private Sub GeenWgsEruit()
        Try
            If lst_Werkgevers.Items.Count = 0 Then

                Dim s As String = "LogiSal Pensioenaangifte" & Environment.NewLine & Environment.NewLine

                s &= "Er zijn geen werkgevers die geschikt zijn voor de pensioenaangifte " & ModLA.UitvoerderKorteNaam
                s &= Environment.NewLine

                s &= "De selectie wordt gedaan op basis van het veld Behoort tot bij Werkgever > Inhoudingen > Dubbelklik pensioen."
                s &= Environment.NewLine
                s &= "Daar vindt u een zogenaamd productkenmerk."
                s &= Environment.NewLine
                s &= "De eerste 5 letters bepalen de uitvoerder "

                s &= Environment.NewLine
                s &= "Als u de administraties (op de normale manier) met de branchemasters van LogiSal maakt dan staan die codes daar."
                s &= Environment.NewLine
                s &= "Ook bij het importeren uit vorig jaar wordt dit gedaan mits de inhoudingen vorig jaar gekoppeld waren."

                ' AutoSize is off so the label keeps the fixed size set below and the long text
                ' wraps inside it.
                lblGeenWgs.AutoSize = False
                lblGeenWgs.Height = 167
                lblGeenWgs.Width = 321
                lblGeenWgs.Text = s
                lblGeenWgs.Visible = True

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

    ''' <summary>
    ''' Stores the selection, reads the employer through ModLA, warns about the relation number,
    ''' narrows the product codes and reads more employer data. It then opens Frm1Tijdvak and closes
    ''' this form, which triggers SluitUPA.
    ''' </summary>
    Private Sub CmdOpen_Click(sender As Object, e As EventArgs) Handles CmdOpen.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            If lst_Werkgevers.SelectedIndex < 0 Then Exit Sub
            SelnoDor.GeneralFunctions.WgNr = Microsoft.VisualBasic.Left(lst_Werkgevers.Text, 3)
            ModLA.WgNaam = lst_Werkgevers.Text
            SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend = SelnoDor.GeneralFunctions.WgNr
            ModLA.LeesWgVoorUpa()

            'checks relatienummer werkgever
            'geeft alleen een melding, voorlopig

            If UpaVoorZW Then
                ' For UpaVoorZW the number must not be zero by Val and must be at most nine
                ' characters after trimming. Example: "1234567890" fails on length, "000" fails on
                ' Val, and "12345" passes. Either way the user is only warned and opening
                ' continues.
                If Val(RelatienummerInWg) = 0 Or RelatienummerInWg.Trim.Length > 9 Then
                    MessKop = "Relatienummer voor " & UitvoerderKorteNaam
                    MessBody = "Het relatienummer is niet correct. " & Environment.NewLine
                    MessBody &= "Toegestaan zijn maximaal 9 cijfers." & Environment.NewLine
                    MessBody &= "Ga naar Werkgever > Algemeen en vul het juiste nummer in." & Environment.NewLine
                    MessBody &= "Wilt u naar de online-help voor meer informatie over dit onderwerp?"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                    If Antw = DialogResult.Yes Then
                        System.Diagnostics.Process.Start(Helpadres)
                    End If
                End If
            Else
                ' Outside UpaVoorZW, only an empty or all-space number triggers the warning.
                If RelatienummerInWg.Trim = "" Then
                    MessKop = "Relatienummer voor " & UitvoerderKorteNaam
                    MessBody = "Het relatienummer is niet correct. " & Environment.NewLine
                    MessBody &= "Ga naar Werkgever > Algemeen en vul het juiste nummer in. " & Environment.NewLine
                    MessBody &= "Wilt u naar de online-help voor meer informatie over dit onderwerp?"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                    If Antw = DialogResult.Yes Then
                        System.Diagnostics.Process.Start(Helpadres)
                    End If
                End If
            End If

            ProductcodesBeperken()

            SelnoDor.GeneralFunctions.LeesReserveringen(SelnoDor.GeneralFunctions.WgNr)
            SelnoDor.GeneralFunctions.LeesWgDex()

            SelnoDor.GeneralFunctions.LeesLoonKode(SelnoDor.GeneralFunctions.WgNr)

            ' SectorGrafi becomes True for SectorID "009" or when any of WG(73) to WG(923) holds
            ' "605" or "79". It is never set to False here, so an earlier True stays.
            If SelnoDor.GeneralFunctions.SectorID = "009" Then
                ModLA.SectorGrafi = True
            Else
                For i = 50 To 900
                    If SelnoDor.GeneralFunctions.WG(i + 23) = "605" Or SelnoDor.GeneralFunctions.WG(i + 23) = "79" Then
                        ModLA.SectorGrafi = True
                        Exit For
                    End If
                Next
            End If

            ' The next form is shown before Close, so the application keeps an open form while
            ' this one closes.
            Dim U = New Frm1Tijdvak
            U.Show()
            Me.Close()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "UPA - - FrmWGKies - CmdOpen_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Keeps only the branch product codes that also occur in the employer's WG slots j*30+22 for j
    ''' 1 to 10 and 20 to 30, which are indexes 52 to 322 and 622 to 922. Kept codes are packed from
    ''' index 1 in their original order, and PCodelaatste becomes their count. Example: codes A, B,
    ''' C with only C found gives ProductCode(1) = C and PCodelaatste = 1. The copy holds at most
    ''' indexes 0 to 1000.
    ''' </summary>
    Public Sub ProductcodesBeperken()

        Try
            Dim tempCodesInBranche(1000) As String
            Dim lastCodeInBranche As Integer = PCodelaatste

            'bewaar alle codes van de branche
            For i As Integer = 1 To PCodelaatste Step 1
                tempCodesInBranche(i) = ProductCode(i)
                ' Slots are cleared first, so entries above the new PCodelaatste end up empty.
                ProductCode(i) = ""
            Next
            PCodelaatste = 0

            'vergelijk met werkgever. alleen codes opnemen die voorkomen
            SelnoDor.GeneralFunctions.Fase = 50
            For k As Integer = 1 To lastCodeInBranche Step 1
                For j As Integer = 1 To 30 Step 1
                    If (j < 11 Or j > 19) Then
                        If SelnoDor.GeneralFunctions.WG(j * 30 + 22) = tempCodesInBranche(k) Then
                            PCodelaatste = PCodelaatste + 1
                            ProductCode(PCodelaatste) = tempCodesInBranche(k)
                            ' Stops at the first matching slot, so one branch entry is added at
                            ' most once.
                            Exit For
                        End If
                    End If
                Next j
            Next k

            SelnoDor.GeneralFunctions.Fase = 99


        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "UPA - - FrmWGKies - ProductcodesBeperken"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Re-reads the settings, sets keuzeMenu to "32" and writes them for the current user. It then
    ''' starts Instell.exe with the login name, clears this module's open record and quits. The
    ''' write happens before the Shell call, so Instell.exe starts with the saved value.
    ''' </summary>
    Private Sub cmdChecklist_Click(sender As Object, e As EventArgs) Handles cmdChecklist.Click
        Try
            SelnoDor.GeneralFunctions.instellingen.ReadFile()
            SelnoDor.GeneralFunctions.instellingen.keuzeMenu = "32"
            SelnoDor.GeneralFunctions.instellingen.WriteFile(SelnoDor.GeneralFunctions.gebruiker)

            SelnoDor.GeneralFunctions.ErBnaam = "Instell.exe"
            Shell("Instell.exe " & SelnoDor.GeneralFunctions.gebruiker.loginNaam, vbNormalFocus)
            SelnoDor.GeneralFunctions.SchrijfOpenModuleFix(False, "UPA" & SelnoDor.GeneralFunctions.gebruiker.loginNaam)
            SelnoDor.GeneralFunctions.QuitApplication()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "UPA - - FrmWGKies - cmdChecklist-Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the selection the same way as CmdOpen_Click, then runs Indexeer and opens FrmHist. It
    ''' does not run the relation-number check or the product-code step.
    ''' </summary>
    Private Sub CmdHist1_Click(sender As Object, e As EventArgs) Handles CmdHist1.Click
        Try
            If lst_Werkgevers.SelectedIndex < 0 Then Exit Sub
            SelnoDor.GeneralFunctions.WgNr = Microsoft.VisualBasic.Left(lst_Werkgevers.Text, 3)
            ModLA.WgNaam = lst_Werkgevers.Text
            SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend = SelnoDor.GeneralFunctions.WgNr
            ModLA.LeesWgVoorUpa()

            ModLA.Indexeer()

            Dim U = New FrmHist()
            U.Show()
            Me.Close()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "UPA - - FrmWGKies - cmdHist-Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Called only from Load and based on the full cached count, so filtering does not resize the
    ''' form.
    ''' </summary>
    Private Sub SetFormHeightAndControls()
        ' if listWerkGevers.Count < 11: listbox height is 147
        ' from 30 records nr onwards, listbox height is 400
        Dim extraSpaceNeeded As Integer
        Dim baseListHeight As Integer = 12
        Dim addScrollBar As Boolean = False

        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            If listWerkGevers.Count < 11 Then
                lst_Werkgevers.Height = 147
                addScrollBar = False

            ElseIf listWerkGevers.Count >= 30 Then
                lst_Werkgevers.Height = 400
                addScrollBar = True

            Else
                ' Between 11 and 29 employers the list grows by one pixel per employer. Example:
                ' 20 employers give 147 + 12 + 11 = 170.
                extraSpaceNeeded = listWerkGevers.Count - 9
                lst_Werkgevers.Height = 147 + baseListHeight + extraSpaceNeeded
                addScrollBar = False
            End If

            ' The order frame sits 20 pixels below the list, and the form ends 125 pixels below
            ' the frame's top.
            FraWgVolg.Top = lst_Werkgevers.Top + lst_Werkgevers.Height + 20
            Me.Height = FraWgVolg.Top + 125

            If addScrollBar Then
                Dim currentScreen As Screen = Screen.FromControl(Me)

                If addScrollBar Then
                    ' With 30 or more employers the form is centered vertically in the current
                    ' screen's working area; X stays the same. Example: working area top 0, height
                    ' 1000 and form height 600 give Y = 500 - 300 = 200.
                    Me.Location = New Point(Me.Location.X, CInt((currentScreen.WorkingArea.Top + currentScreen.WorkingArea.Height / 2) - (Me.Height / 2)))
                End If
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "UPA - - FrmWGKies - SetFormHeightAndControls"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub SetToolTips()

        ' A new ToolTip is created on each call; Load is the only caller.
        Dim ToolTip1 = New ToolTip()
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ToolTip1.SetToolTip(CmdOpen, "Maak een UPA voor de geselecteerde werkgever.")
            ToolTip1.SetToolTip(CmdHist1, "Zien/printen/verwijderen of opnieuw indienen van reeds gemaakte UPAn.")

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "UPA - - FrmWGKies - SetToolTips"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub OptNr0_CheckedChanged(sender As Object, e As EventArgs) Handles OptNr0.CheckedChanged
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' Raised both when OptNr0 is checked and when it is unchecked, so this one handler
            ' covers both options. The refill keeps the search in txt_ZoekWg.
            If OptNr0.Checked Then
                ' The chosen order is stored both in instellingen and in gebruiker, so SluitUPA
                ' writes it no matter which branch it takes.
                SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde = "0"
                SelnoDor.GeneralFunctions.gebruiker.werkGeverVolgorde = "0"
            Else
                SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde = "1"
                SelnoDor.GeneralFunctions.gebruiker.werkGeverVolgorde = "1"
            End If

            txt_ZoekWg_TextChanged(sender, e)

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "UPA - Frm0WgKies - OptNr0_CheckedChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub txt_ZoekWg_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWg.TextChanged
        Try
            ' An empty search shows the full cache. Otherwise the filter always starts from the
            ' full cache, so deleting characters widens the result again.
            If txt_ZoekWg.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                Dim gevondenWgLijst = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(gevondenWgLijst)
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "UPA - Frm0WgKies - txt_ZoekWg_TextChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Case-insensitive substring match on number or name. Example: search "ab" matches naam "Abc".
    ''' Entries whose naam is empty are rejected before either test, even when the number would
    ''' match.
    ''' </summary>
    Private Function FindWerkGevers(werkGever As SelnoDor.objListWerkGever) As Boolean

        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            If werkGever.naam = vbNullString Then
                Return False
            End If

            If werkGever.nummer.ToUpper().IndexOf(txt_ZoekWg.Text.ToUpper()) <> -1 Then
                Return True
            End If

            If werkGever.naam.ToUpper().IndexOf(txt_ZoekWg.Text.ToUpper()) <> -1 Then
                Return True
            End If

            Return False

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "UPA - Frm0WgKies - FindWerkGevers"
            SelnoDor.GeneralFunctions.ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears this module's open record for the login name. When multiUser equals the listed value,
    ''' it first copies the last-opened and order fields from instellingen to gebruiker. It then
    ''' writes the settings with gebruiker.
    ''' </summary>
    Public Sub SluitUPA()
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            SelnoDor.GeneralFunctions.SchrijfOpenModuleFix(False, "UPA" & SelnoDor.GeneralFunctions.gebruiker.loginNaam)

            'voor multigebruik bijwerken gebruiker
            If SelnoDor.GeneralFunctions.instellingen.multiUser = "199959" Then
                SelnoDor.GeneralFunctions.gebruiker.werkGeverLaatstGeopend = SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend
                SelnoDor.GeneralFunctions.gebruiker.werkGeverVolgorde = SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde
                SelnoDor.GeneralFunctions.gebruiker.werkNemerLaatstGeopend = SelnoDor.GeneralFunctions.instellingen.werkNemerLaatstGeopend
                SelnoDor.GeneralFunctions.gebruiker.werkNemerVolgorde = SelnoDor.GeneralFunctions.instellingen.werkNemerVolgorde
                SelnoDor.GeneralFunctions.gebruiker.startschermInstelling = SelnoDor.GeneralFunctions.instellingen.StartSchermInstelling
            End If
            SelnoDor.GeneralFunctions.instellingen.WriteFile(SelnoDor.GeneralFunctions.gebruiker)

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "UPAolp - ModLA - SluitUpa"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub Frm0WgKies_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub

End Class
