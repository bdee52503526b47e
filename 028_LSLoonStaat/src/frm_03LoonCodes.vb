' Lets the user choose up to ten codes by moving entries between an available list box and a
' selected list box, and on OK copies the chosen entries into the ten column headers of the print
' object. The shared LoonStaatGeneral.listLoonCodesSelected holds the selection: the add, remove,
' ORT and clear actions each edit that list and then call FillListBoxes, which rebuilds both boxes
' from it and from LK. On load the shared list is set up before the boxes are filled, and the
' sector code decides whether the ORT button is offered. Every handler resets Fase and ErBnaam
' first and, on failure, records its location in ErModule before calling ErPres.
Imports SelnoDor

Public Class frm_03LoonCodes
    ''' <summary>
    ''' Print object supplied by the caller; cmd_Ok_Click writes the selected entries into its
    ''' loonCodeHeaders, so it must be set before OK is pressed or that handler's catch block takes
    ''' over.
    ''' </summary>
    Private _loonStaatPrint As objLoonStaatPrint

    Public Property LoonStaatPrint() As objLoonStaatPrint
        Get
            Return Me._loonStaatPrint
        End Get
        Set(ByVal Value As objLoonStaatPrint)
            Me._loonStaatPrint = Value
        End Set
    End Property

#Region "Rutines op Form"

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' The quitting flag is raised before the sibling forms are closed, so that any code
            ' reacting to their closing can see it.
            LoonStaatGeneral.quitingApplication = True
            CloseForm("frm_03KeuzePeriode")
            CloseForm("frm_03KiesWerkNemer")
            Me.Close()
        Catch ex As Exception
            ErModule = "LoonStaat - frm_03LoonCodes - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Terug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Cancel tells the caller that no headers were filled; the period form is then shown
            ' again, and if it is no longer open the lookup returns Nothing and the catch block
            ' reports it.
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
            Application.OpenForms.Item("frm_03KeuzePeriode").Visible = True
        Catch ex As Exception
            ErModule = "LoonStaat - frm_03LoonCodes - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_03LoonCodes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter is turned into Tab so it moves focus to the next control, and the key is
                ' marked handled so the form does not process Enter itself.
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://help.example/kennisbank/loonstaat")
            End If
        Catch ex As Exception
            ErModule = "LoonStaat - frm_03LoonCodes - frm_Keydown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_03LoonCodes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            lbl_FormTitle.Text = "U kunt 10 looncodes benoemen. Van deze looncodes worden de verloonde bedragen" + System.Environment.NewLine + "op de loonstaat weergegeven."
            If Val(LoonStaatGeneral.OnthoudArgument) = 74 Then
                Me.Text = "Loonstaat boekingen per looncode"
            End If
            ' The shared selection has to be initialised first, because FillListBoxes reads
            ' listLoonCodesSelected to decide which entries belong in which box.
            LoonStaatGeneral.SetLoonCodesSelected()
            FillListBoxes()
            SetControls(SectorID)
        Catch ex As Exception
            ErModule = "LoonStaat-frm_03LoonCodes-frm_03LoonCodes_Load"
            ErPres()
        End Try
    End Sub

    Private Sub SetControls(ByVal sectorCode As String)
        Try
            Fase = 0
            ErBnaam = ""

            If sectorCode = "035" Then
                cmd_Ort.Visible = True
            Else
                cmd_Ort.Visible = False
                ' The hidden ORT button would leave a gap, so the two buttons move up one slot.
                ' The order matters: Einde takes Terug's old top before Terug takes Ort's, so both
                ' positions are read before they are overwritten.
                cmd_Einde.Top = cmd_Terug.Top
                cmd_Terug.Top = cmd_Ort.Top
            End If

        Catch ex As Exception
            ErModule = "LoonStaat-frm_03LoonCodes-SetControls"
            ErPres()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds both list boxes from scratch. The left box gets every non-blank LK entry not
    ''' already selected, and the right box gets the shared list in its stored order. It also shows
    ''' chkInclAant only when at least one selected entry has one of the four listed LK(3, i)
    ''' values.
    ''' </summary>
    Private Sub FillListBoxes()
        Dim bFound As Boolean

        Try
            Fase = 0
            ErBnaam = ""
            lst_LoonCodes.Items.Clear()
            lst_LoonCodesGeselecteerd.Items.Clear()
            Dim inclAantallen As Boolean = False
            For i As Integer = 0 To 99
                ' A non-zero trimmed length converts to True, so entries whose LK(2, i) text is
                ' blank or only spaces are skipped entirely.
                If LK(2, i).Trim().Length Then
                    For Each bestaand As String In LoonStaatGeneral.listLoonCodesSelected
                        ' Entries are matched by their display text: index i plus 100, a space,
                        ' then the LK(2, i) text. For example, i = 5 gives "105 " followed by that
                        ' text, so the shared list must hold exactly this format for a match.
                        If CStr(i + 100) + " " + LK(2, i) = bestaand Then
                            bFound = True
                            If LK(3, i) = "02" Or LK(3, i) = "04" Or LK(3, i) = "05" Or LK(3, i) = "06" Then
                                inclAantallen = True
                            End If
                            Exit For
                        End If
                    Next bestaand
                    If bFound = False Then
                        lst_LoonCodes.Items.Add(CStr(i + 100) + " " + LK(2, i))
                    End If
                    ' bFound is reset after each entry because it is declared outside the loop and
                    ' would otherwise keep a True from an earlier match.
                    bFound = False
                End If
            Next i
            For Each looncodeSelected As String In LoonStaatGeneral.listLoonCodesSelected
                ' Voeg toe aan de rechterkant
                lst_LoonCodesGeselecteerd.Items.Add(looncodeSelected)
            Next
            If inclAantallen = True Then
                chkInclAant.Visible = True
            Else
                chkInclAant.Visible = False
            End If
        Catch ex As Exception
            ErModule = "LoonStaat - frm_03LoonCodes - FillListBoxes"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Ok.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' The checkbox value is saved before the empty-selection check, so it is stored even
            ' when the method exits early.
            LoonStaatGeneral.InclAant = chkInclAant.Checked
            If lst_LoonCodesGeselecteerd.Items.Count = 0 Then
                MessageBox.Show("Selecteer links minimaal een looncode en klik op > waarmee hij in de rechterkolom komt. ", "Geen selectie")
                Exit Sub
            End If
            Dim looncodeHeaders As obj10LoonCodesHeaders = Me.LoonStaatPrint.loonCodeHeaders
            looncodeHeaders.periodeHeader = "Per"
            ' List position i fills header i + 1. The add paths cap the selection at ten, so Case
            ' 9 is the last one reachable, and headers for unused positions keep whatever value
            ' they already had.
            For i As Integer = 0 To lst_LoonCodesGeselecteerd.Items.Count - 1
                Select Case i
                    Case 0 : looncodeHeaders.loonCode1Header = lst_LoonCodesGeselecteerd.Items.Item(i).ToString.Trim()
                    Case 1 : looncodeHeaders.loonCode2Header = lst_LoonCodesGeselecteerd.Items.Item(i).ToString.Trim()
                    Case 2 : looncodeHeaders.loonCode3Header = lst_LoonCodesGeselecteerd.Items.Item(i).ToString.Trim()
                    Case 3 : looncodeHeaders.loonCode4Header = lst_LoonCodesGeselecteerd.Items.Item(i).ToString.Trim()
                    Case 4 : looncodeHeaders.loonCode5Header = lst_LoonCodesGeselecteerd.Items.Item(i).ToString.Trim()
                    Case 5 : looncodeHeaders.loonCode6Header = lst_LoonCodesGeselecteerd.Items.Item(i).ToString.Trim()
                    Case 6 : looncodeHeaders.loonCode7Header = lst_LoonCodesGeselecteerd.Items.Item(i).ToString.Trim()
                    Case 7 : looncodeHeaders.loonCode8Header = lst_LoonCodesGeselecteerd.Items.Item(i).ToString.Trim()
                    Case 8 : looncodeHeaders.loonCode9Header = lst_LoonCodesGeselecteerd.Items.Item(i).ToString.Trim()
                    Case 9
                        Fase = 667
                        looncodeHeaders.loonCode10Header = lst_LoonCodesGeselecteerd.Items.Item(i).ToString.Trim()
                End Select
            Next
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ErModule = "LoonStaat - frm_03LoonCodes - cmd_Ok_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_VoegToe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_VoegToe.Click
        Dim listCount As Integer

        Try
            Fase = 0
            ErBnaam = ""
            If lst_LoonCodesGeselecteerd.Items.Count = 10 Then
                MessageBox.Show("U kunt maximaal 10 looncodes selecteren. Verwijder er eerst een.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                ' The remaining room is taken from the shared list, which FillListBoxes keeps
                ' equal to the right box. With 7 already selected, listCount is 3, so selecting 4
                ' entries on the left shows the message and adds nothing.
                listCount = 10 - LoonStaatGeneral.listLoonCodesSelected.Count
            End If
            If lst_LoonCodes.SelectedItems.Count > listCount Then
                MessageBox.Show("U kunt maximaal " & listCount & " looncodes toevoegen.")
                Exit Sub
            End If
            For Each objItem As String In lst_LoonCodes.SelectedItems
                LoonStaatGeneral.listLoonCodesSelected.Add(objItem)
            Next
            ' Sorting keeps the right box ordered by the leading number, because entries built by
            ' FillListBoxes all start with a three-digit value from 100 to 199.
            LoonStaatGeneral.listLoonCodesSelected.Sort()
            FillListBoxes()
            ' FillListBoxes clears the selection, so the first remaining entry is reselected to
            ' keep the add button usable for repeated adds; when the left box is empty, the button
            ' is disabled instead.
            If lst_LoonCodes.Items.Count > 0 Then
                lst_LoonCodes.SetSelected(0, True)
                cmd_VoegToe.Enabled = True
            Else
                cmd_VoegToe.Enabled = False
            End If

        Catch ex As Exception
            ErModule = "LoonStaat-frm_03LoonCodes-cmd_VoegToe_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lst_LoonCodes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_LoonCodes.Click
        Try
            Fase = 0
            ErBnaam = ""
            If lst_LoonCodes.SelectedItems.Count = 0 Then
                cmd_VoegToe.Enabled = False
            Else
                cmd_VoegToe.Enabled = True
            End If
        Catch ex As Exception
            ErModule = "LoonStaat-frm_03LoonCodes-lst_LoonCodes_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lst_LoonCodesGeselecteerd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_LoonCodesGeselecteerd.Click
        Try
            Fase = 0
            ErBnaam = ""
            If lst_LoonCodesGeselecteerd.SelectedItems.Count = 0 Then
                cmd_Verwijder.Enabled = False
            Else
                cmd_Verwijder.Enabled = True
            End If
        Catch ex As Exception
            ErModule = "LoonStaat-frm_03LoonCodes-lst_LoonCodesGeselecteerd_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Verwijder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Verwijder.Click
        Dim looncodesString As String
        Dim removed As Integer
        Try
            Fase = 0
            ErBnaam = ""
            For Each objItem As Object In lst_LoonCodesGeselecteerd.SelectedItems
                looncodesString = objItem.ToString.Trim()
                ' Matching on trimmed text mirrors the Trim applied to the list box item, and only
                ' the first matching entry is removed. The loop walks the box's SelectedItems
                ' rather than the list being modified, so removing entries does not disturb the
                ' enumeration.
                removed = LoonStaatGeneral.listLoonCodesSelected.FindIndex(Function(x) x.Trim() = looncodesString)
                If Not removed = -1 Then
                    LoonStaatGeneral.listLoonCodesSelected.RemoveAt(removed)
                End If
            Next
            FillListBoxes()
            ' Rebuilding the boxes drops the selection, so the first remaining entry is selected
            ' again and the remove button stays enabled while anything is left.
            If lst_LoonCodesGeselecteerd.Items.Count > 0 Then
                ' Activeer cmd_Verwijder
                lst_LoonCodesGeselecteerd.SetSelected(0, True)
                cmd_Verwijder.Enabled = True
            Else
                cmd_Verwijder.Enabled = False
            End If
        Catch ex As Exception
            ErModule = "LoonStaat-frm_03LoonCodes-cmd_Verwijder_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lst_LoonCodesGeselecteerd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_LoonCodesGeselecteerd.DoubleClick
        Try
            Fase = 0
            ErBnaam = ""
            ' A double-click on empty space leaves SelectedIndex at -1, and this check stops that
            ' from triggering the remove logic.
            If lst_LoonCodesGeselecteerd.SelectedIndex <> -1 Then
                cmd_Verwijder_Click(sender, e)
            End If

        Catch ex As Exception
            ErModule = "LoonStaat-frm_03LoonCodes-lst_LoonCodesGeselecteerd_DoubleClick"
            ErPres()
        End Try
    End Sub

    Private Sub lst_LoonCodes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_LoonCodes.DoubleClick
        Try
            Fase = 0
            ErBnaam = ""
            ' Same pattern as the right box: a double-click on an entry reuses the add handler,
            ' including its ten-code limit.
            If lst_LoonCodes.SelectedIndex <> -1 Then
                cmd_VoegToe_Click(sender, e)
            End If

        Catch ex As Exception
            ErModule = "LoonStaat-frm_03LoonCodes-lst_LoonCodes_DoubleClick"
            ErPres()
        End Try
    End Sub

    Private Sub SetToolTipTeksten()
        ' A new ToolTip instance is created on each call and holds only the ORT button text.
        Dim ttcMain As New ToolTip()

        Try
            Fase = 0
            ErBnaam = ""
            ttcMain.SetToolTip(cmd_Ort, "Hiermee selecteert u alle loonkodes waarbij ORT aan staat op tab Geavanceerd")
        Catch ex As Exception
            ErModule = "LoonStaat-frm_03LoonCodes-SetToolTipTeksten"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Ort_Click(sender As Object, e As EventArgs) Handles cmd_Ort.Click
        Dim selected As New List(Of Integer)
        Dim i As Integer
        Try
            Fase = 0
            ErBnaam = ""
            For i = 0 To 99
                ' Tests the single character at zero-based offset 22 of LK(4, i). A string shorter
                ' than 23 characters throws here, and the catch block then reports it.
                If LK(4, i).Substring(22, 1) = "T" Then
                    ' The number read from LK(1, i) is later used both as the code offset and as
                    ' the index into LK, so it must fall inside LK's second dimension.
                    selected.Add(ConvertToInt32(LK(1, i)))
                End If
            Next
            For Each x As Integer In selected
                ' Toevoegen aan listLoonCodesSelected
                Dim ortCode As String = CStr(x + 100) & " " & LK(2, x)
                ' Codes that are already selected are skipped without counting against the limit,
                ' so pressing the button twice adds nothing new.
                If Not LoonStaatGeneral.listLoonCodesSelected.Contains(ortCode) Then
                    ' The limit is checked before each new code is added. The first code that
                    ' would exceed ten stops the loop, but the codes added before it stay, and the
                    ' list is still sorted and the boxes refilled.
                    If LoonStaatGeneral.listLoonCodesSelected.Count >= 10 Then
                        MessageBox.Show("U kunt maximaal 10 looncodes selecteren. Verwijder er eerst een.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit For
                    End If
                    LoonStaatGeneral.listLoonCodesSelected.Add(ortCode)
                End If
            Next
            LoonStaatGeneral.listLoonCodesSelected.Sort()
            FillListBoxes()
        Catch ex As Exception
            ErModule = "LoonStaat - frm_03LoonCodes - cmd_Ort_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_VerwijderAll_Click(sender As Object, e As EventArgs) Handles cmd_VerwijderAll.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Clearing the shared list and refilling moves every code back to the left box; the
            ' remove button is disabled because nothing is left to remove.
            LoonStaatGeneral.listLoonCodesSelected.Clear()
            FillListBoxes()
            cmd_Verwijder.Enabled = False
        Catch ex As Exception
            ErModule = "LoonStaat - frm_03LoonCodes - cmd_VerwijderAll_Click"
            ErPres()
        End Try
    End Sub

End Class
