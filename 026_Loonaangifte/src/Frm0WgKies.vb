' Lists the employers (werkgevers) read through objListWerkGever.ReadFile, lets the user filter
' and sort them, and hands the chosen one on to the next form by setting shared globals such as
' WgNr and WgNaam and loading that employer's data. Load runs one-time startup, reads the
' FOUTENLA.FIX signal file into FoutLA, copies per-user settings in multi-user mode and shows or
' enables buttons according to instellingen.keuzeMenu. While JopBel is set, each new Load advances
' JopT and re-enters cmdJop_Click instead of showing the list. The list box's key handlers build a
' digit search string that KeyUp uses to jump to an entry. Every handler reports exceptions by
' setting ErModule and calling ErPres, and most update Fase first, so Fase holds the last step
' reached when an exception occurs.
Imports System.IO
Imports System.Diagnostics.Process
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Public Class Frm0WgKies
    ''' <summary>
    ''' Full cache of employers. It is read from file only on the first FillListWerkgevers call that
    ''' finds it empty. Filtering builds new lists from it with FindAll, so the cache itself always
    ''' stays complete.
    ''' </summary>
    Private listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Digits typed while the list has focus. Only GotFocus clears it, so further digits keep
    ''' extending the string.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' Set by KeyDown: False for navigation keys, so that KeyUp does not undo a selection moved
    ''' with the arrow or page keys.
    ''' </summary>
    Private useSearch As Boolean = False
    ''' <summary>
    ''' These values are stored in instellingen.werkGeverVolgorde. Load treats Val = 0 as number
    ''' order and any other value as name order.
    ''' </summary>
    Private Const sorteerOpNummer As String = "0"
    Private Const sorteerOpNaam As String = "1"

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Rebuilds the list box. With no argument it shows the cache, reading it from file when empty;
    ''' with an argument it shows those search results. After sorting by the checked radio button,
    ''' it selects the last opened employer, or index 0 when that employer is not in the list.
    ''' Example: entries 001, 005, 012 with 012 last opened gives Tel = 3 and eerste = 2.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Dim werkGeverDetail As New objListWerkGever
        Dim value As List(Of objListWerkGever)
        Dim Tel As Integer
        Dim eerste As Integer

        Try
            Fase = 0
            ErBnaam = ""

            'zet listbox leeg
            lst_Werkgevers.Items.Clear()

            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    'Load list of objects with WG and Naam (not Stamgegegevens) and store in class variable 
                    listWerkGevers = If(werkGeverDetail.ReadFile(instellingen, gebruiker, ""), New List(Of objListWerkGever))
                    value = listWerkGevers
                Else
                    value = listWerkGevers
                End If
            Else
                'Results of search sheet
                value = listWerkGeversFromSearch
            End If

            ' Without a search list, value is the cache object itself, so this sort reorders the
            ' cache in place.
            werkGeverDetail.Sorteer(value, rdb_WerkGeverNummer.Checked)

            For Each work As objListWerkGever In value
                Tel = Tel + 1
                'Add each item to the list box on FormWerkgeverKies
                lst_Werkgevers.Items.Add(work.nummer + " " + work.naam)
                ' If several entries match, the last one found wins.
                If work.nummer = instellingen.werkGeverLaatstGeopend Then
                    eerste = Tel - 1
                End If
            Next
            'select laatst geopende werkgever
            If lst_Werkgevers.Items.Count > 0 Then

                ' After Clear the index is -1, so this assignment changes it and raises
                ' SelectedIndexChanged. That handler then loads the selected employer's data.
                lst_Werkgevers.SelectedIndex = eerste

            End If

        Catch ex As Exception
            ErModule = "La - Frm0WgKies - FillListWerkgevers"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' A double-click behaves exactly like the Open button.
    ''' </summary>
    Private Sub lst_Werkgevers_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lst_Werkgevers.DoubleClick

        Try
            CmdOpen_Click(sender, e)
        Catch ex As Exception
            ErModule = "La - Frm0WgKies - lst_Werkgevers_DoubleClick"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Each return of focus to the list starts a fresh digit search.
    ''' </summary>
    Private Sub List1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Werkgevers.GotFocus

        Try
            Fase = 0
            ErBnaam = ""
            searchFor = ""
        Catch ex As Exception
            ErModule = "La - Frm0WgKies - List1_Gotfocus"
            ErPres()
        End Try

    End Sub

    Private Sub List1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_Werkgevers.KeyDown

        Try
            Fase = 0
            ErBnaam = ""

            ' Arrow, page, Home and End keys switch the digit search off. Every other key switches
            ' it on for the following KeyUp.
            If e.KeyCode = Windows.Forms.Keys.Up Or e.KeyCode = Windows.Forms.Keys.Down Or e.KeyCode = Windows.Forms.Keys.Left Or e.KeyCode = Windows.Forms.Keys.Right Or e.KeyCode = Windows.Forms.Keys.PageDown Or e.KeyCode = Windows.Forms.Keys.PageUp Or e.KeyCode = Windows.Forms.Keys.Home Or e.KeyCode = Windows.Forms.Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If

        Catch ex As Exception
            ErModule = "La - Frm0WgKies - List1_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub List1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_Werkgevers.KeyPress

        Try
            Fase = 0
            ErBnaam = ""

            ' Only digits are collected. Handled = True keeps the list box from doing its own
            ' jump-by-character for them, while other characters keep the default behaviour.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor += e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "La - Frm0WgKies - List1_KeyUp"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Once at least three digits are collected and the last key was not a navigation key,
    ''' SelectItem runs with the whole string. For example, typing 0, 1, 2 first searches for "012",
    ''' and a fourth digit searches for "0123".
    ''' </summary>
    Private Sub List1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_Werkgevers.KeyUp

        Try
            Fase = 0
            ErBnaam = ""

            'only start when more  than 2 digits
            If searchFor.Length >= 3 And useSearch = True Then
                'select first item starting with searchstring
                SelectItem(lst_Werkgevers, searchFor, 3)
            End If

        Catch ex As Exception
            ErModule = "La - Frm0WgKies - List1_KeyUp"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' In multi-user mode the first three characters are compared with the user's four blocked
    ''' administration numbers. On a match a message is shown and the handler leaves without loading
    ''' anything. Otherwise the employer becomes WgNr and the last opened one. Its data is reloaded
    ''' only when it differs from VorigeWG, which caches the previous choice.
    ''' </summary>
    Private Sub List1_SelectedIndexChanged() Handles lst_Werkgevers.SelectedIndexChanged

        Try
            If instellingen.multiUser = "199959" Then
                Dim B As Boolean
                B = True
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then B = False
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then B = False
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then B = False
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then B = False
                If Not (B) Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Refresh()
                    Exit Sub
                End If
            End If
            ' The number is taken from the selected item, then read again from the list's Text
            ' below; both give the first three characters of the same entry.
            WgNr = lst_Werkgevers.Items.Item(lst_Werkgevers.SelectedIndex).ToString.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr
            Fase = 7

            WgNr = lst_Werkgevers.Text.Substring(0, 3)

            ' Selecting the same employer again skips the five reads. VorigeWG is updated only
            ' after all of them have run.
            If VorigeWG <> WgNr Then
                LeesWgStam()
                ReserveSRcodeVaststellen()
                LeesReserveringen(WgNr)
                LeesWgDex()
                LeesLoonKode(WgNr)
                VorigeWG = WgNr
            End If

            Fase = 6
            'Naamswijziging eenmanszaak:
            Oude = "VanList1Click"

        Catch ex As Exception
            ErModule = "LA - Frm0WgKies - selectedindex_Changed"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' QuitApplication ends the program from this form.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        Try
            Fase = 0
            ErBnaam = ""

            'Ends application
            QuitApplication()

        Catch ex As Exception
            ErModule = "LA - Frm0WgKies - cmdExit_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every activation, so L1906WwwGetoond is reset each time the form comes to the front.
    ''' Any error here is cleared without being reported.
    ''' </summary>
    Private Sub Frm0WgKies_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        Try
            L1906WwwGetoond = False
        Catch ex As Exception
            Err.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Other handlers close this form right after showing the next one, so SluitLoonAangifte runs
    ''' on those paths as well, not only on exit.
    ''' </summary>
    Private Sub Frm0WgKies_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try
            Fase = 0
            ErBnaam = ""
            SluitLoonAangifte()

        Catch ex As Exception
            ErModule = "LA - Frm0WgKies - Frm0WgKies_FormClosed"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Enter is turned into Tab to move focus to the next control. F1 or F2 opens help at Helplink.
    ''' </summary>
    Private Sub FrmWgKies_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        Dim tabEvent As KeyEventArgs
        tabEvent = e
        Fase = 0
        ErBnaam = ""

        Try
            If tabEvent.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                ' Suppressing the key stops the Enter itself from reaching the focused control
                ' after the Tab is sent.
                e.SuppressKeyPress = True
                Exit Sub
            End If
            If tabEvent.KeyCode = Windows.Forms.Keys.F2 Or tabEvent.KeyCode = Keys.F1 Or tabEvent.KeyCode = Windows.Forms.Keys.F1 Then
                Help.ShowHelp(Me, Helplink)
            End If

        Catch ex As Exception
            ErModule = "LA(dn) - FrmWGKies - FrmWgKies_KeyDown"
            ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' Prepares the form in a fixed order. It runs startup once, reads the signal file and applies
    ''' per-user settings. It handles the annual-statement loop, then fills the list and sizes it.
    ''' Finally it shows the limited-version notice and applies the menu choice that was passed in.
    ''' </summary>
    Private Sub FrmWgKies_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try
            Fase = 3
            ErBnaam = ""

            ' The flag keeps StartAltijd and StartDezeModule from running again when this form is
            ' loaded a second time in the same session.
            If Not StartAltijdAlGedaan Then
                StartAltijd()
                StartDezeModule()
                StartAltijdAlGedaan = True
            End If

            Fase = 9
            ' Each line is split on ";" and fields 0 to 2 go into FoutLA rows 1 and up; row 0 is
            ' left empty. FoutLaLaatste holds the number of rows read. A line with fewer than
            ' three fields throws, and the catch block then ends the whole Load.
            If File.Exists(Pad & "FOUTENLA.FIX") Then
                Fase = 11
                Dim Boog As Integer = 0
                Dim Lijn() As String
                ErBnaam = Pad & "FOUTENLA.FIX"
                Using Rreader As New StreamReader(ErBnaam)
                    While Rreader.EndOfStream = False
                        Lijn = Rreader.ReadLine.Split(";")
                        ' The check comes before the increment, so at most rows 1 to 500 are
                        ' filled and any further lines are ignored.
                        If Boog >= 500 Then Exit While
                        Boog = Boog + 1
                        FoutLA(Boog, 0) = Lijn(0)
                        FoutLA(Boog, 1) = Lijn(1)
                        FoutLA(Boog, 2) = Lijn(2)
                    End While
                End Using
                FoutLaLaatste = Boog
            End If

            Fase = 29

            ' In multi-user mode the user's own order, last opened employer and employee, and menu
            ' and start screen settings replace the shared ones.
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If


            Fase = 31
            LaSerie = False

            ' Batch annual-statement mode. Each Load moves JopT to the next employer in JopWgs.
            ' Past JopWgLaatste it ends the batch, closes the form and stops the program with End.
            ' Otherwise the form stays hidden and cmdJop_Click handles the next employer. Example:
            ' cmdJop_Click sets JopT = 1 and JopWgLaatste = 1, so the next Load makes JopT = 2,
            ' which ends the batch without a message.
            If JopBel Then
                VermoedFout = False
                FataalFout = False
                JaarCorr = False
                JopT = JopT + 1
                If JopT > JopWgLaatste Then
                    JopBel = False
                    If JopWgLaatste > 1 Then
                        ' JopT is already one past the last employer, so JopT - 1 is the number
                        ' processed.
                        Oude = "Proces doorlopen voor " & DoubleToString(JopT - 1) & " werkgevers."
                        MessageBox.Show(Oude)
                    End If
                    Me.Close()
                    End
                Else
                    Visible = False
                    Hide()
                    Refresh()
                    cmdJop_Click(sender, e)
                    Exit Sub
                End If
            Else
                Visible = True
                Refresh()
            End If

            Text = "Loonaangifte " & Jaar


            Fase = 200
            emailGemaakt = False
            Fase = 7
            ' Val of an empty or non-numeric setting is 0, which selects number order. Setting
            ' Checked here does not raise the radio buttons' Click handlers, so the list is filled
            ' explicitly below.
            If Val(instellingen.werkGeverVolgorde) = 0 Then
                rdb_WerkGeverNummer.Checked = True
            Else
                rdb_WerkGeverNaam.Checked = True
            End If

            ' Must come before SetFormHeightControls, which sizes the form from the number of
            ' cached employers.
            FillListWerkgevers()

            Fase = 71
            SetFormHeightControls()

            Fase = 8
            ErBnaam = Pad & "\" & "SYTEREXLA" & gebruiker.loginNaam & ".TMP"
            ' The mail list button is shown only when this user's temporary file exists in Pad.
            If File.Exists(ErBnaam) Then
                cmdMailLijst.Visible = True
            Else
                cmdMailLijst.Visible = False
            End If

            Fase = 9
            Refresh()

            Fase = 20
            'Vaststellen of er aangepaste versie is of dat het een NULversie is
            Fout = 0
            Oude = instellingen.naamKantoor
            ' Up to eight characters of the office name, upper-cased, are compared with the
            ' literal below.
            If Len(Oude) > 8 Then Oude = Strings.Left(Oude, 8)
            Oude = UCase(Oude)
            ' Mid$ is 1-based, so this reads the sixth character: "12345067" yields "0". NULversie
            ' is only ever set to True here, never reset.
            If Mid$(instellingen.versieNummer, 6, 1) = "0" And Oude <> "RENVOFEN" Then
                NULversie = True
            End If
            If NULversie Then
                Oude = "Met de NULversie kunt u geen loonaangiften indienen."
                Oude = Oude & vbCr
                Oude = Oude & "Wel samenstellen maar niet indienen"
                MessKop = "LogiSal VersieControle"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            Fase = 30
            Oude = ""
            'Een keuzemenu is menu achter een hoofdmenuknop 
            'vb: start instellingen, lijst editeren
            LaPaKeuze = instellingen.keuzeMenu

            'Zet de instelling KeuzeMenu weer zeker naar 0 dit houdt de mogelijkheid om
            'in het onderhoudsmenu door te kunnen gaan.
            instellingen.keuzeMenu = ""
            ' The choice is copied to LaPaKeuze, then cleared and saved straight away, so it
            ' applies to this start only.
            instellingen.WriteFile(gebruiker)

            ' Choice "31" disables the six working buttons; cmdJop and Exit stay usable.
            If LaPaKeuze = "31" Then
                Fase = 32
                CmdOpen.Enabled = False
                CumLA.Enabled = False
                CmdLaSerie.Enabled = False
                cmdMailLijst.Enabled = False
                CmdHist1.Enabled = False
                cmdChecklist.Enabled = False
            ElseIf Val(LaPaKeuze) >= 72 Then
                Fase = 34
                Me.Text = "Loonaangifte naar "
                CmdOpen.Visible = False
                CumLA.Visible = False
                CmdLaSerie.Visible = False
                cmdMailLijst.Visible = False
                cmdJop.Visible = False
                cmdChecklist.Visible = False
                CmdHist1.Text = "&Start"
                CmdHist1.Top = lst_Werkgevers.Top
                cmdExit.Top = CmdHist1.Top + 29
                If LaPaKeuze = "72" Then
                    Me.Text = "Loonaangifte naar pensioenfonds Recreatie"
                ElseIf LaPaKeuze = "73" Then
                    Me.Text = "Loonaangifte naar Bakkerspensioen"
                ElseIf LaPaKeuze = "77" Then
                    Me.Text = "Loonaangifte voor Horeca"
                End If
            Else
                ' Any other choice, including an empty one (Val = 0), re-enables the buttons.
                Fase = 40
                CmdOpen.Enabled = True
                cmdMailLijst.Enabled = True
                CmdHist1.Enabled = True
                CmdLaSerie.Enabled = True
                CumLA.Enabled = True
                cmdChecklist.Enabled = True
            End If

            Fase = 99

        Catch ex As Exception
            ErModule = "LA(dn) - FrmWGKies - FrmWgKies_Load"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Sets up an annual statement for the selected employer only, as a one-entry batch in JopWgs.
    ''' It fixes the period to the whole of Jaar, works out the next storage sequence number, reads
    ''' the employer data and opens Frm2Log1. When this form loads again, its JopBel branch
    ''' continues or ends the batch.
    ''' </summary>
    Private Sub cmdJop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdJop.Click

        Dim SdexnNaamDeel As String
        Dim Tel As Integer
        Dim MaxVg As Integer

        Try
            Fase = 0
            Fase = 3
            Oude = "U heeft gekozen voor een JAARLOONOPGAAF."
            Oude = Oude & vbCr
            Oude = Oude & "Dit is niet hetzelfde als een loonaangifte voor 1 jaar of een correctie achteraf."
            Oude = Oude & vbCr
            Oude = Oude & "Die kunt u terugvinden bij Maak LA. "
            Oude = Oude & vbCr
            Oude = Oude & vbCr
            Oude = Oude & "De belastingdienst heeft gemeld over 2016 geen jaarloonopgaaf meer uit te vragen. U kunt wel doorgaan."
            Oude = Oude & vbCr
            Oude = Oude & "Wilt u doorgaan?"
            MessKop = "Jaarloonopgaaf"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Fase = 5
            ' Answering No leaves every batch flag unchanged.
            If Antw = vbNo Then Exit Sub

            'Filter werkgevers die om een jaarloonopgaaf gevraagd hebben
            Fase = 7
            JopWgs(1) = lst_Werkgevers.Text
            JopWgLaatste = 1

            'bepalen jaarperiode
            Fase = 9
            JopBel = True
            JaarCorr = False
            XmlAangTijdvak = "98"
            LaTV(0, 0) = "01/01/" & Jaar
            LaTV(0, 1) = "31/12/" & Jaar
            AangifteTijdvak = 0
            XMLBapi = True
            XMLmaken = True
            Officieel = True

            Fase = 11
            ' JopT stays as it is when nonzero, so within a batch the current entry of JopWgs is
            ' used.
            If JopT = 0 Then JopT = 1
            WgNr = Strings.Left(JopWgs(JopT), 3)
            WgNaam = JopWgs(JopT)

            'Index maken
            Fase = 13
            Indexeer()
            'Even selecteren wat de laatste opgeslagen loonaangifte is geweest.
            Fase = 16
            MaxVg = 0
            ' Characters 23 to 26 of each stored entry hold its sequence number; the highest one
            ' is kept.
            For Tel = 1 To XLHlaatste
                SdexnNaamDeel = Mid(XLHs(Tel), 23, 4)
                If Val(SdexnNaamDeel) > MaxVg Then
                    MaxVg = ConvertToInt32(SdexnNaamDeel)
                End If
            Next
            Fase = 19
            ' Adding 10000 and keeping four characters gives a zero-padded number. For example, a
            ' maximum of 7 gives 10008 and then "0008", while 9999 gives 20000 and then "0000".
            MaxVg = 10000 + MaxVg + 1
            Oude = IntegerToString(MaxVg)
            XOpslagVolgNr = Strings.Right(Oude, 4)

            Fase = 21
            LeesWgStam()

            Fase = 23
            ReserveSRcodeVaststellen()

            Fase = 25
            LeesLoonKode(WgNr)

            Fase = 27
            Frm2Log1.Show()

        Catch ex As Exception
            ErModule = "LA(dn) - FrmWGKies - cmdJop_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Opens the tijdvak form for the selected employer. It first applies the multi-user block
    ''' check and, when enough signal rows are loaded, offers the stored signal for this employer's
    ''' payroll tax number.
    ''' </summary>
    Private Sub CmdOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOpen.Click
        Dim BC As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            If lst_Werkgevers.SelectedIndex < 0 Then Exit Sub

            Fase = 5
            If instellingen.multiUser = "199959" Then
                BC = True
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then BC = False
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then BC = False
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then BC = False
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then BC = False
                If Not (BC) Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Refresh()
                    Exit Sub
                End If

            End If

            Fase = 19
            ' Requires at least two rows read from FOUTENLA.FIX.
            If FoutLaLaatste > 1 Then
                ' Padding with 34 spaces lets Substring(32, 1) work on a short WG(40). A short
                ' record reads as a space, so the notice stays active until the user switches it
                ' off.
                If (WG(40) & Space(34)).Substring(32, 1) <> "2" Then
                    Dim Tel As Integer = 0
                    Oude = LBnrZonderPunten(WG(12))
                    ' Only numbers longer than ten characters after LBnrZonderPunten are looked
                    ' up. The first matching row is used.
                    If Oude.Length > 10 Then
                        For T = 1 To FoutLaLaatste
                            If FoutLA(T, 0) = Oude Then
                                Tel = T
                                Exit For
                            End If
                        Next
                    End If
                    Fase = 21
                    If Tel > 0 Then
                        MessKop = "Melding van de belastingdienst:"
                        MessBody = "De belastingdienst geeft een signaal op dit loonheffingenummer. " & Environment.NewLine
                        MessBody = MessBody &
                        "Loonheffingennummer: " & FoutLA(Tel, 0) & Environment.NewLine
                        MessBody = MessBody & FoutLA(Tel, 2) & Environment.NewLine
                        MessBody = MessBody &
                        "Aantal: " & FoutLA(Tel, 1) & Environment.NewLine
                        MessBody = MessBody & "Negeer dit niet want binnenkort krijgt u een terugkoppeling van de belastingdienst en wordt u alsnog verplicht alles te corrigeren." & Environment.NewLine
                        MessBody = MessBody & "Meer informatie heeft de belastingdienst niet verstrekt. U kunt ze bellen op 0800-0543." & Environment.NewLine
                        MessBody = MessBody & "Wilt u deze melding voor deze werkgever uit zetten?" & Environment.NewLine
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                        ' On Yes, WG(40) is padded with "0" to 34 characters, "2" is written at
                        ' position 33 and the master record is saved. The check above then skips
                        ' this employer from now on.
                        If Antw = System.Windows.Forms.DialogResult.Yes Then
                            While WG(40).Length < 34
                                WG(40) = WG(40) & "0"
                            End While
                            WG(40) = VervangDeelString(WG(40), 33, "2")
                            SchrijfWgStam()
                        End If
                    End If
                End If
            End If
            Fase = 39
            ' In batch mode the current batch employer is used and the last opened employer is not
            ' changed.
            If JopBel Then
                WgNr = Strings.Left(JopWgs(JopT), 3)
                WgNaam = JopWgs(JopT)
            Else
                WgNr = Strings.Left(lst_Werkgevers.Text, 3)
                WgNaam = lst_Werkgevers.Text
                instellingen.werkGeverLaatstGeopend = WgNr
            End If

            ' The next form is shown before this one closes; closing runs FormClosed and so
            ' SluitLoonAangifte.
            Frm1Tijdvak.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmWGKies - FrmWgKies_Load"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Saves choice "28" to the settings first, then starts Instell.exe with the login name, closes
    ''' the form and stops this program with End.
    ''' </summary>
    Private Sub cmdChecklist_Click(sender As Object, e As EventArgs) Handles cmdChecklist.Click
        Try
            instellingen.keuzeMenu = "28"
            instellingen.WriteFile(gebruiker)
            ErBnaam = "Instell.exe"
            Shell("Instell.exe " & gebruiker.loginNaam, vbNormalFocus)
            Me.Close()
            End

        Catch ex As Exception
            ErModule = "LA(dn) - FrmWGKies - cmdChecklist-Click"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Same block check as Open. It then loads the selected employer's master data, codes, index
    ''' and wage codes before opening FrmHist. When the menu choice is 72 or higher, this is the
    ''' relabelled Start button.
    ''' </summary>
    Private Sub CmdHist1_Click(sender As Object, e As EventArgs) Handles CmdHist1.Click
        Dim BC As Boolean
        Try
            If lst_Werkgevers.SelectedIndex < 0 Then Exit Sub
            If instellingen.multiUser = "199959" Then
                BC = True
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then BC = False
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then BC = False
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then BC = False
                If lst_Werkgevers.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then BC = False
                If Not (BC) Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Refresh()
                    Exit Sub
                End If

            End If
            WgNr = Strings.Left(lst_Werkgevers.Text, 3)
            WgNaam = lst_Werkgevers.Text
            instellingen.werkGeverLaatstGeopend = WgNr

            LeesWgStam()

            ReserveSRcodeVaststellen()

            Indexeer()


            LeesLoonKode(WgNr)

            FrmHist.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmWGKies - cmdHist-Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Start comes from the imported Process class. Trim removes the leading space when loginNaam
    ''' is empty.
    ''' </summary>
    Private Sub cmdMailLijst_Click(sender As Object, e As EventArgs) Handles cmdMailLijst.Click

        Try
            Fase = 0
            ErBnaam = ""
            ErBnaam = Pad & "SyteRex.exe"
            Start(ErBnaam, (gebruiker.loginNaam & " SerieLa").Trim())
            Me.Close()

        Catch ex As Exception
            ErModule = "LA(dn) - FrmWGKies - cmdMailLijst-Click"
            ErPres()
        End Try


    End Sub


    ''' <summary>
    ''' Builds a cumulative return for the employer in the list's Text. The button stays disabled
    ''' while this runs. Variables are cleared, employer and employee data are read, periods are
    ''' filled and flags set before Frm3Log2 opens.
    ''' </summary>
    Private Sub CumLA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CumLA.Click

        Dim WwwVg As Integer

        Try

            CumLA.Enabled = False
            Refresh()

            'Array's leegmaken
            AlleVarLeeg()

            Fase = 2
            WgNr = Strings.Left(lst_Werkgevers.Text, 3)
            WgNaam = lst_Werkgevers.Text
            instellingen.werkGeverLaatstGeopend = WgNr

            LeesWgStam()

            'Werknemers inlezen
            Fase = 3
            LeesEmpDex()
            ' Naamdex keeps each full index entry, while EmpDex is cut to its four-character
            ' employee number.
            For WwwVg = 1 To EmpLaatste
                Naamdex(WwwVg) = EmpDex(WwwVg)
                EmpDex(WwwVg) = Strings.Left(EmpDex(WwwVg), 4)
            Next
            ' Runs after the first loop, so EmpDex entries are already four characters long.
            For WwwVg = 1 To EmpLaatste

                wNemrTeller = WwwVg
                EmpNr = Strings.Left(EmpDex(wNemrTeller), 4)
                wNemerNr = ConvertToInt32(EmpNr)

                Fase = 300

                Fase = 302
                'De bestanden openen
                'De Bsn-directory Lezen
                LeesEmpStam()
                Fase = 3021

                ' SofiDex is indexed by employee number. Each entry is Emp(9) without dots, then "
                ' E", then the four-character number.
                Fase = 304
                'Een sofinummerarray opbouwen
                SofiDex(wNemerNr) = PuntenWeg(Emp(9)) & " E" & EmpDex(wNemrTeller)
            Next
            Fase = 4
            VulTijdvakken()
            Fase = 5
            JaarCorr = True
            CumulatiefLA = True
            Fase = 8
            Indexeer()

            ' The choice depends only on the first character of WG(21): "1" gives 13, anything
            ' else gives 12.
            If WG(21).Substring(0, 1) = "1" Then
                AangifteTijdvak = 13
            Else
                AangifteTijdvak = 12
            End If

            Fase = 12
            CumLA.Enabled = True
            Frm3Log2.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "LA(dn) - FrmWGKies - cmdOmdraai-Click"
            ErPres()
        End Try


    End Sub

    Private Sub CmdLaSerie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdLaSerie.Click
        Try
            ' Uses the first entry of WGdex, not the list selection.
            WgNr = Strings.Left(WGdex(1), 3)
            FrmLaSerie.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmWGKies - cmdLaSerie-Click"
            ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' Sizes the list from the number of cached employers, not from the filtered list. Under 11 the
    ''' height is 147; 30 or more gives 400 and centres the form vertically. In between, 12 pixels
    ''' are added for each employer above 9. For example, 20 employers give 147 + 12 × 11 = 279, and
    ''' 29 give 387.
    ''' </summary>
    Private Sub SetFormHeightControls()

        Dim extraItems As Integer
        Dim defItemHeight As Integer = 12
        Dim listLargerThanScreen As Boolean = False

        Try
            Fase = 0
            ErBnaam = ""

            If listWerkGevers.Count < 11 Then
                lst_Werkgevers.Height = 147
                listLargerThanScreen = False
            ElseIf listWerkGevers.Count >= 30 Then
                lst_Werkgevers.Height = 400
                'Form will be centered
                listLargerThanScreen = True
            Else
                'variable height from 11 to 29 items
                extraItems = listWerkGevers.Count - 9
                lst_Werkgevers.Height = 147 + (defItemHeight * extraItems)
                listLargerThanScreen = False
            End If

            'arrange buttons
            FraWgVolg.Top = lst_Werkgevers.Top + lst_Werkgevers.Height + 20
            Me.Height = FraWgVolg.Top + 125

            'center form if listheight larger than workingarea
            If listLargerThanScreen Then
                Dim myScreen As System.Windows.Forms.Screen = System.Windows.Forms.Screen.FromControl(Me)
                ' The new top is the working area's vertical middle minus half the form height; X
                ' is kept unchanged.
                If listLargerThanScreen Then Me.Location = New Point(Me.Location.X, CInt(myScreen.WorkingArea.Top + myScreen.WorkingArea.Height / 2 - Me.Height / 2))
            End If

        Catch ex As Exception
            ErModule = "LA(dn) - FrmWGKies - SetFormHeightControls"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Attaches hint texts to five buttons; cmdJop, cmdMailLijst and Exit get none.
    ''' </summary>
    Private Sub SetToolTips()

        Dim toolTip As New ToolTip

        Try
            Fase = 0
            ErBnaam = ""

            toolTip.SetToolTip(CmdOpen, "Maak een loonaangifte voor de geselecteerde werkgever.")

            toolTip.SetToolTip(CmdLaSerie, "Via scripts tegelijk maken van loonaangiften van meer werkgevers.")

            toolTip.SetToolTip(CmdHist1, "Zien/printen/verwijderen of opnieuw indienen van reeds gemaakte loonaangiften.")

            toolTip.SetToolTip(CumLA, "Cumulatieve loonaangifte voor eigen gebruik. Niet om in te dienen.")

            toolTip.SetToolTip(cmdChecklist, "Checklist waarop u kunt zien voor welke werkgevers welke perioden zijn aangegeven.")

        Catch ex As Exception
            ErModule = "LA(dn) - FrmWGKies - SetToolTips"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Refills the list through the search handler, so the current filter stays applied, then
    ''' stores name or number order in the settings.
    ''' </summary>
    Private Sub rdb_WerkGeverNaam_Click(sender As System.Object, e As System.EventArgs) Handles rdb_WerkGeverNaam.Click

        Try
            Fase = 0
            ErBnaam = ""
            txt_Zoek_TextChanged(sender, e)
            instellingen.werkGeverVolgorde = If(rdb_WerkGeverNaam.Checked, sorteerOpNaam, sorteerOpNummer)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmWGKies - rdb_WerkGeverNaam_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Same as the name handler; both store "0" when the number button ends up checked.
    ''' </summary>
    Private Sub rdb_WerkGeverNummer_Click(sender As System.Object, e As System.EventArgs) Handles rdb_WerkGeverNummer.Click

        Try
            Fase = 0
            ErBnaam = ""
            txt_Zoek_TextChanged(sender, e)
            instellingen.werkGeverVolgorde = If(rdb_WerkGeverNummer.Checked, sorteerOpNummer, sorteerOpNaam)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmWGKies - rdb_WerkGeverNummer_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' An empty search shows the whole cache. Any other text shows a new list of matches, so
    ''' sorting it leaves the cache order untouched.
    ''' </summary>
    Private Sub txt_Zoek_TextChanged(sender As Object, e As EventArgs) Handles txt_Zoek.TextChanged

        Try

            If txt_Zoek.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                Dim values As List(Of objListWerkGever) = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(values)
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmWGKies - txt_Zoek_TextChanged"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Case-insensitive substring match on number or name. For example, "12" matches number 012 and
    ''' any name containing 12.
    ''' </summary>
    Private Function FindWerkGevers(werkGever As objListWerkGever) As Boolean

        Try
            Fase = 0
            ErBnaam = ""
            ' In VB a String compared with Nothing using = is also equal when empty, so employers
            ' with an empty or missing name never match, even by number.
            If werkGever.naam = Nothing Then Return False
            If werkGever.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return True
            If werkGever.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return True
            Return False
        Catch ex As Exception
            ErModule = "LA(dn) - FrmWGKies - FindWerkgevers"
            ErPres()
            Return False
        End Try

    End Function

    Public Function MyDoubleToString(myNumber As Double, numOfDecimals As Integer) As String
        Dim h = String.Format("1,1").Substring(1, 1)
        Dim k = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Return ""
    End Function

End Class
