' Lets the user pick which administrations (employers) to import from a list, then hands the
' shared administration list to the next wizard form. SetData must be called before the form
' loads, because Load fills the list box from that list. Each list item reads "nummer naam", and
' later code matches items back to administrations by their first three characters. On Next, the
' userSelected and nieuw flags are written onto the same objects. The flow then branches on how
' many items are selected and whether a folder for the chosen number already exists.
Imports System.IO
Imports SelnoDor.GeneralFunctions

Public Class frm_03KiesWerkGever
    ''' <summary>
    ''' Stores the caller's list itself, not a copy, so the flags set in cmd_Volgende_Click travel
    ''' with it to the next form.
    ''' </summary>
    Public WriteOnly Property SetData() As List(Of objAdministratie)
        Set(ByVal value As List(Of objAdministratie))
            listAdministraties = value
        End Set
    End Property

    ''' <summary>
    ''' Re-evaluates the Next button each time the form is activated, so the button matches whatever
    ''' selection the list already holds.
    ''' </summary>
    Private Sub frm_03KiesWerkGever_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            Fase = 864
            ErBnaam = ""

            If lst_Werkgevers.SelectedItems.Count = 0 Then
                cmd_Volgende.Enabled = False
            Else
                cmd_Volgende.Enabled = True
            End If

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_03KiesWerkGever - frm_03KiesWerkGever_Activated"
            ErPres()
        End Try
    End Sub

    Private Sub frm_03KiesWerkGever_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 865
            ErBnaam = ""

            ' Enter is turned into Tab so that it moves focus to the next control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' F1 and F2 open the help page built from localHelp in the default browser.
                System.Diagnostics.Process.Start("https://support.helpdesk.example/kennisbank/" + localHelp)
            End If

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_03KiesWerkGever - frm_03KiesWerkGever_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_03KiesWerkGever_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 866
            ErBnaam = ""

            Me.Text = "Importeren administraties uit " + CStr(importSettings.importJaar) + "."
            lbl_FormTitle.Text = "U kunt de administraties (werkgevers) selecteren." + Environment.NewLine _
                + "Gebruik Ctrl-Klik voor meervoudigde selectie." + Environment.NewLine _
                + "Als u alle werkgevers wenst dan klikt u hieronder op SELECTIE OMDRAAIEN." + Environment.NewLine _
                + "Eventueel verkeerd weergegeven leestekens en letters worden tijdens het importeren gecorrigeerd."

            ' Rejected administrations (geweigerd) are left out, so they can never be selected or
            ' matched in cmd_Volgende_Click.
            For Each administratie In listAdministraties
                If administratie.geweigerd = False Then
                    lst_Werkgevers.Items.Add(administratie.nummer + " " + administratie.naam)
                End If
            Next

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_03KiesWerkGever - frm_03KiesWerkGever_Load"
            ErPres()
        End Try
    End Sub

    Private Sub frm_03KiesWerkGever_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Try
            Fase = 867
            ErBnaam = ""

            ' The line's position comes from the form's outer Height and Width: 10 pixels from the
            ' left and 85 from the bottom.
            e.Graphics.DrawLine(Pens.Black, 10, Me.Height - 85, Me.Width - 20, Me.Height - 85)

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_03KiesWerkGever - frm_03KiesWerkGever_Paint"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 868
            ErBnaam = ""

            Me.Close()
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_03KiesWerkGever - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Vorige_Click(sender As Object, e As EventArgs) Handles cmd_Vorige.Click
        Try
            Fase = 869
            ErBnaam = ""

            ' The previous step is shown before this form closes, so the program runs on.
            frm_02WerkGevers.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_03KiesWerkGever - cmd_Vorige_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Inverts the selection by comparing texts: an item whose text equals a selected item's text
    ''' is deselected, and any other item is selected. With A, B, C and only B selected, the result
    ''' is A and C.
    ''' </summary>
    Private Sub cmd_Change_Click(sender As Object, e As EventArgs) Handles cmd_Change.Click
        Dim isSelected As Boolean = False
        Try
            Fase = 870
            ErBnaam = ""

            For i = 0 To lst_Werkgevers.Items.Count - 1
                For j = 0 To lst_Werkgevers.SelectedItems.Count - 1
                    If lst_Werkgevers.SelectedItems(j).ToString = lst_Werkgevers.Items(i).ToString Then
                        lst_Werkgevers.SetSelected(i, False)
                        isSelected = True
                        Exit For
                    End If
                Next
                If isSelected = False Then lst_Werkgevers.SetSelected(i, True)
                ' Reset the flag for the next item, otherwise one match would stop all later items
                ' from being selected.
                isSelected = False
            Next

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_03KiesWerkGever - cmd_Change_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 871
            ErBnaam = ""

            ' Guards an empty selection, since this handler can also be reached through
            ' PerformClick.
            If lst_Werkgevers.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer één of meerdere administraties die gecopiëerd moeten worden.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' administratietnummers mogen later nog veranderen
            For Each administratie In listAdministraties
                ' Flags are cleared first so that choices from an earlier pass through this form
                ' don't stay marked.
                administratie.userSelected = False
            Next

            For Each werkgeverSelected In lst_Werkgevers.SelectedItems
                For Each administratie In listAdministraties
                    ' Matches on the first three characters of the item text, so an item "012 ..."
                    ' selects the administration whose nummer is "012"; this relies on
                    ' three-character numbers.
                    If administratie.nummer = CType(werkgeverSelected, String).Substring(0, 3) Then
                        administratie.userSelected = True
                        ' nieuw is True only when no folder exists yet for this number.
                        administratie.nieuw = ControleerAdministratieNummer(administratie)
                        Exit For
                    End If
                Next
            Next

            ' One selection goes to frm_041EenWerkGever when new and to frm_04ControleEenWerkGever
            ' when it already exists; several selections always go to frm_04ControleWerkGevers.
            If lst_Werkgevers.SelectedItems.Count = 1 Then
                importSettings.importEenWerkgever = True
                For Each administratie In listAdministraties
                    ' With exactly one item selected, SelectedItem is that item.
                    If administratie.nummer = lst_Werkgevers.SelectedItem.ToString.Substring(0, 3) Then
                        If administratie.nieuw Then
                            frm_041EenWerkGever.SetData = listAdministraties
                            frm_041EenWerkGever.Show()
                            Me.Close()
                        Else
                            frm_04ControleEenWerkGever.SetData = listAdministraties
                            frm_04ControleEenWerkGever.Show()
                            Me.Close()
                        End If
                        Exit For
                    End If
                Next
            Else
                importSettings.importEenWerkgever = False
                frm_04ControleWerkGevers.SetData = listAdministraties
                frm_04ControleWerkGevers.Show()
                Me.Close()
            End If

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_03KiesWerkGever - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Joins Pad and nummer without a separator, so Pad must already end with one. An exception
    ''' returns False, so the number is then treated as already existing.
    ''' </summary>
    Private Function ControleerAdministratieNummer(administratie As objAdministratie) As Boolean
        Try
            ' ControleerAdministratieNummer = waar als het administratienummer nog niet bestaat
            Fase = 872
            ErBnaam = ""

            If Directory.Exists(Pad + administratie.nummer) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_03KiesWerkGever - ControleerAdministratieNummer"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A double click on a selected item acts like pressing Next.
    ''' </summary>
    Private Sub lst_Werkgevers_DoubleClick(sender As Object, e As EventArgs) Handles lst_Werkgevers.DoubleClick
        Try
            Fase = 873
            ErBnaam = ""

            If lst_Werkgevers.SelectedIndex <> -1 Then
                cmd_Volgende.PerformClick()
            End If

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_03KiesWerkGever - lst_Werkgevers_DoubleClick"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Werkgevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Werkgevers.SelectedIndexChanged
        Try
            Fase = 8744
            ErBnaam = ""

            If lst_Werkgevers.SelectedItems.Count = 0 Then
                cmd_Volgende.Enabled = False
            Else
                cmd_Volgende.Enabled = True
                ' Focus moves to Next as soon as something is selected.
                cmd_Volgende.Focus()
            End If

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_03KiesWerkGever - lst_Werkgevers_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub


    Private Sub cmd_Help_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Help.Click
        Try
            Fase = 875
            ErBnaam = ""

            ' Opens the same help page as the F1/F2 keys.
            Help.ShowHelp(Me, "https://support.helpdesk.example/kennisbank/" + localHelp)

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_03KiesWerkGever - cmd_Help_Click"
            ErPres()
        End Try
    End Sub

    ''======= Modelib code =======

    Private listAdministraties As List(Of objAdministratie)

    ''======= Extra functies =======

    Private Sub txtZoek_Enter(sender As System.Object, e As System.EventArgs) Handles txtZoek.Enter
    End Sub

    ''' <summary>
    ''' Case-insensitive substring search that starts just after the current selection, so repeated
    ''' clicks step through the matches; it does not wrap around. Example: item 2 selected means the
    ''' search starts at 3, and no selection means it starts at 0.
    ''' </summary>
    Private Sub btn_Zoek_Click(sender As System.Object, e As System.EventArgs) Handles btn_Zoek.Click
        Try
            Dim StartFrom As Integer
            Dim vulWaarde As String = txtZoek.Text.ToUpper

            StartFrom = lst_Werkgevers.SelectedIndex
            If StartFrom < 0 Then
                StartFrom = 0
            Else
                StartFrom = StartFrom + 1
            End If

            Try
                ' With nothing selected, SelectedIndex is -1 and SetSelected throws; the empty
                ' Catch swallows that. If no later match is found, the old selection stays
                ' cleared.
                lst_Werkgevers.SetSelected(lst_Werkgevers.SelectedIndex, False)
            Catch err As Exception
            End Try

            For j As Integer = StartFrom To lst_Werkgevers.Items.Count - 1
                ' InStr is 1-based and returns 0 when the text is absent, so > 0 means a match.
                If InStr(CType(lst_Werkgevers.Items(j), String).ToUpper, vulWaarde) > 0 Then
                    lst_Werkgevers.SetSelected(j, True)
                    Fase = 991
                    Exit For
                End If
                Fase = 3
            Next
        Catch err As Exception
        End Try
    End Sub
End Class
