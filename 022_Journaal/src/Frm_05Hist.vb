' Shows the journal entries already booked for the current WgNr as a list, built from the files
' ending in JRN in the folder Pad & WgNr, and lets the user open one entry for viewing and
' printing, or delete one or more. IndexeerEnPresenteerJN fills the shared index array in sorted
' order and adds the list rows in that same order, so list row n corresponds to index(n + 1); both
' delete and print rely on that mapping. PrintKLik loads the chosen entry, sets shared flags such
' as KomtVan and OudListIndexNr, opens the print form and hides this one. Each handler sets
' ErModule before calling ErPres when an exception occurs.
Imports SelnoDor.GeneralFunctions

Public Class frm_05Hist

    Private Sub frmHist_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Each activation, including a return after PrintKLik hid the form with its buttons
        ' disabled, puts the cursor and buttons back through KnoppenTerug.
        ToolStripStatusLabel2.Visible = False
        KnoppenTerug()
    End Sub

    Private Sub frm_05Hist_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Clears the shared Fase marker and ErBnaam file name so they do not carry over to the
            ' next form.
            Fase = 0
            ErBnaam = ""
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmHist - frm_05Hist_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frmHist_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Fase = 0
        ErBnaam = ""
        Try
            ' Enter acts like Tab, moving focus to the next control; suppressing the key stops the
            ' focused control from also handling Enter.
            If (e.KeyCode = Keys.Enter) Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True

            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, Localhelp)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmHist - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frmHist_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 3

            ' Oude is only scratch space for the three-line caption and is cleared afterwards.
            Oude = "Hieronder ziet u de reeds geboekte journaalposten van " & WgNr
            Oude = Oude + Environment.NewLine
            Oude = Oude + "U kunt er 1 tegelijk printen."
            Oude = Oude + Environment.NewLine
            Oude = Oude + "U kunt er meer selecteren om te verwijderen: Ctrl-Click en Shift-Click"
            Oude = Oude + Environment.NewLine
            lblPicKop.Text = Oude
            Oude = ""

            IndexeerEnPresenteerJN()

            Fase = 51
            ' KomtVan is "HISTORIE" after PrintKLik ran, so the previously chosen row
            ' OudListIndexNr is reselected; a failure, such as an index beyond the rebuilt list,
            ' is ignored, and KomtVan is cleared so this happens once.
            If KomtVan = "HISTORIE" Then
                'DoubleClick is nu ineens niet meer nodig. Kan toch niet gebruikt worden voor
                'een printopdracht.
                Try
                    LstHist.SelectedIndex = OudListIndexNr
                Catch ex As Exception

                End Try

                KomtVan = ""
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmHist - FrmLoad"
            ErPres()
        End Try
    End Sub

    Public Sub IndexeerEnPresenteerJN()
        Try
            Dim File As String, HistLine(10) As String

            LstHist.Items.Clear()
            'Indexeer alle bestanden

            Fase = 7
            Dim lp As Integer = 0
            JRNlaatste = 0
            ' Dir$ with the folder returns the first file name and Dir$() without arguments the
            ' next, until it returns an empty string; only names whose last three characters are
            ' JRN in any case are stored, from index(1) onward.
            File = Dir$(Pad & WgNr & "\", FileAttribute.Normal)
            Do While File <> ""
                If File <> "." And File <> ".." Then
                    If UCase(Microsoft.VisualBasic.Right(File, 3)) = "JRN" Then
                        lp = lp + 1
                        index(lp) = File
                    End If
                End If
                File = Dir$()
            Loop
            ' JRNlaatste holds the count; with no JRN files it is 0, both loops below are skipped
            ' and the list stays empty.
            JRNlaatste = lp

            'Sorteer de Index in Oplopende volgorde

            Fase = 27
            Dim i As Integer, j As Integer

            ' Each pass i swaps in any smaller later name, so position i ends with the smallest
            ' remaining one, compared as strings; for example B, A, C becomes A, B, C when pass 1
            ' swaps index(1) and index(2).
            For i = 1 To JRNlaatste - 1
                For j = i To JRNlaatste
                    If index(j) < index(i) Then
                        Oude = index(i)
                        index(i) = index(j)
                        index(j) = Oude
                    End If
                Next
            Next

            Fase = 33
            Dim lpj As Integer
            lpj = 0
            For i = 1 To JRNlaatste

                'Lees en presenteer Historie - Start met de eerste

                FN = FreeFile()

                Bnaam = Pad & WgNr & "\" & index(i)
                ErBnaam = Bnaam
                ' lpj restarts for each file, so HistLine(1) to HistLine(3) hold the first three
                ' rows of JournaalHistRij1 as filled by LeesJournaalKort, shown as the period and
                ' the date.
                lpj = 0
                LeesJournaalKort(Bnaam)

                Fase = 1322
                For Each regel As String In JournaalHistRij1
                    lpj = lpj + 1
                    HistLine(lpj) = regel
                Next
                ' Characters 4 to 6 of the file name become the displayed number, e.g. "012" shows
                ' as "Nr. 012".
                LstHist.Items.Add("Nr. " & Mid(index(i), 4, 3) & " Periode " & HistLine(1) & " " & HistLine(2) & "    Maakdd: " & HistLine(3))
            Next
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmHist - Sub IndexeerEnPresenteerJN"
            ErPres()
        End Try
    End Sub

    Private Sub CmdTerug_Click(sender As Object, e As EventArgs) Handles CmdTerug.Click
        Try
            Me.Close()
            Frm_05WgKies.Show()
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmHist - CmdTerug-Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdDel_Click(sender As Object, e As EventArgs) Handles CmdDel.Click
        Try
            '"Er is iets geselecteerd"
            Fase = 4
            If LstHist.SelectedIndex = -1 Then
                MessKop = "Journaalpost zien/printen."
                MessBody = "Wilt u eerst een journaalpost selecteren door er op te klikken?"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                LstHist.Focus()

                Exit Sub
            End If

            '"Verwijder de historie(s)"
            Fase = 5
            Frm_05KeuzePer.Close()

            ' List rows are 0-based while index is 1-based, so row i is file index(i + 1); index
            ' is not changed inside this loop, so every selected file is deleted before
            ' IndexeerEnPresenteerJN rebuilds index and the list from the folder.
            For i = 0 To LstHist.Items.Count - 1
                If LstHist.GetSelected(i) = True Then
                    ErBnaam = Pad & WgNr & "\" & index(i + 1)
                    Bnaam = ErBnaam
                    JRNlaatste = JRNlaatste - 1
                    Kill(Bnaam)
                End If
            Next
            IndexeerEnPresenteerJN()
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmHist - CmdDel-Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        Try
            ' Marks the application as quitting, closes the selection form by name, then closes
            ' this form.
            quitingApplication = True
            CloseForm("frm_05WgKies")

            Me.Close()
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmHist - CmdExit-Click"
            ErPres()
        End Try
    End Sub

    Private Sub LstHist_DoubleClick(sender As Object, e As EventArgs) Handles LstHist.DoubleClick
        PrintKLik()
    End Sub

    Private Sub CmdPrint_Click(sender As Object, e As EventArgs) Handles CmdPrint.Click
        PrintKLik()
    End Sub

    Public Sub KnoppenTerug()

        Cursor = Cursors.Default
        CmdPrint.Enabled = True
        CmdDel.Enabled = True
        CmdTerug.Enabled = True
        CmdExit.Enabled = True
        ToolStripStatusLabel2.Visible = False

        Refresh()

    End Sub

    Private Sub PrintKLik()
        Try
            'Zien/Printen

            If LstHist.SelectedIndex = -1 Then
                MessKop = "Journaalpost zien/printen."
                MessBody = "Wilt u eerst een journaalpost selecteren door er op te klikken?"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                LstHist.Focus()

                Exit Sub
            End If

            ' All buttons are disabled and the status label shown while the entry loads;
            ' KnoppenTerug undoes this, on Activated or in the Catch below.
            Cursor = Cursors.WaitCursor
            ToolStripStatusLabel2.Visible = True
            CmdPrint.Enabled = False
            CmdDel.Enabled = False
            CmdTerug.Enabled = False
            CmdExit.Enabled = False
            Refresh()

            Dim j As Integer, k As Integer
            Dim i As Integer = LstHist.SelectedIndex + 1

            Bnaam = Pad & WgNr & "\" & index(i)
            ' Characters 7 and 8 of the file name give the period, used as both start and end so
            ' only that period is read; e.g. "03" gives 3. HistNr comes from characters 4 to 6
            ' through Val, so "012" becomes 12 before DoubleToString.
            Per = Convert.ToInt32(Mid(index(i), 7, 2))
            Pvan = Per
            Ptm = Per
            HistNr = DoubleToString(Val(Mid(index(i), 4, 3)))
            Spec = False    'Niet in formaat 1000 bedragen
            LeesJournaalBoeking(Bnaam, 0)


            'Omdat de oude journalen in APTTOT zijn geschreven en Prol numeriek zijn
            'Zet aa 0 op 1 bezet in plaats van -1 zoals Prol dit doet

            For j = 1 To 100
                For k = 1 To 100
                    For i = 1 To 100
                        ' For each k and i, any nonzero Aa(j, k, i) with j from 1 to 100 sets the
                        ' flags Aa(0, k, 0) and Aa(0, k, i) to 1; e.g. Aa(5, 2, 7) = 12.5 sets
                        ' Aa(0, 2, 0) and Aa(0, 2, 7), and flags already set are left as they are.
                        If Aa(j, k, i) <> 0 Then
                            Aa(0, k, 0) = 1
                            Aa(0, k, i) = 1
                        End If
                    Next
                Next
            Next

            '======================================================

            Oude = "vanreedsgeboektejps"
            '====================================================
            '

            KomtVanHist = True
            VanOude = True
            KomtVanOude = True  'Indicatief voor het tonen van de JournaalLijst 
            KomtVan = "HISTORIE"
            PrintIsGeboekt = True
            ' OudListIndexNr and KomtVan let the Load handler reselect this row when the form
            ' loads again.
            OudListIndexNr = LstHist.SelectedIndex
            VanForm = "JournaalHistorie"    'wordt gebruikt in MsgBox's

            ' A new print form instance is shown while this form is only hidden, not closed, so
            ' its list and index array stay as they are.
            Dim FormPrJournaal As New Frm_05PrJourn
            FormPrJournaal.Show()
            Visible = False
            ToolStripStatusLabel2.Visible = False
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmHist - Sub PrintKLik"
            ' Buttons and cursor are restored before the error is presented, so the form stays
            ' usable after a failed load.
            KnoppenTerug()
            ErPres()
        End Try
    End Sub

    Private Sub LstHist_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstHist.SelectedIndexChanged

    End Sub

End Class
