' A user control for composing up to five named scripts, each a list of employers drawn from the
' employer index file DEXWG.KOP in the scripts folder. Each script lives in scriptN.kop: a quoted
' name, a quoted description, two empty quoted lines, then one quoted three-character employer
' number per line. Choosing a radio button first offers to save the script being edited, then
' loads the chosen file. It fills the script list and removes those employers from the available
' list. Edits set the shared changed flag, and GegevensOpslaan rebuilds scriptGegevens from the
' screen and rewrites the file.
Option Explicit On
Public Class SelnoDorScripts

    ''' <summary>
    ''' throughCode starts True so that text set by code before the user focuses a textbox does not
    ''' count as an edit. Both arrays are 1-based line buffers of 501 slots, so a file can hold at
    ''' most 500 lines. In scriptGegevens, slots 1 and 2 hold name and description and slots 5
    ''' onward hold employers.
    ''' </summary>
    Private changed As Boolean = False,
            throughCode As Boolean = True,
            wgDex(500) As String,
            wgDexLaatste As Integer,
            scriptGegevens(500) As String,
            scriptLaatste As Integer = 0,
            currentScriptIndex As Integer,
            scriptsPad As String = Application.StartupPath & "\",
            searchFor As String,
            useSearch As Boolean = False

    ''' <summary>
    ''' Replaces the default startup folder and must end with a path separator, because file names
    ''' are appended directly. It has to be set before Load, which does the first reads.
    ''' </summary>
    WriteOnly Property Pad As String
        Set(value As String)
            scriptsPad = value
        End Set
    End Property

    Private Sub Scripts_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try

            Me.lbl_FormTitle.Text = "U kunt hier 5 scripts samenstellen." & Environment.NewLine &
                                    "De werkgevers in een script kunnen via Serieverwerking tegelijk geboekt worden." & Environment.NewLine &
                                    "Een script heeft een naam. Voorbeelden kunnen zijn: Holdings of 20ste vd Maand of Sanne." & Environment.NewLine &
                                    "Het wel/niet boeken van de werknemers gebeurt zoals in het vorige scherm uitgelegd."
            ' Order matters: the index must be read before the available list can be filled.
            LeesWgDex()
            FillListWerkgevers()
            SetScriptNamen()

            ' Clears any edit flag raised while the form was being filled.
            changed = False

        Catch ex As Exception
            GeneralFunctions.ErModule = "CustomControls - SelnoDorScripts - Scripts_Load"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Sets each of the five radio button captions from the first line of its script file, with
    ''' quotes stripped, or to "Script i" when the file is absent. It is called again after every
    ''' save so renamed scripts show up.
    ''' </summary>
    Private Sub SetScriptNamen()


        Dim sScriptpad As String,
            sControlName As String

        For i As Integer = 1 To 5
            sScriptpad = scriptsPad & "script" & i & ".kop"
            sControlName = "rdb_Script" & i
            If System.IO.File.Exists(sScriptpad) Then
                Using Scriptfile As New System.IO.StreamReader(sScriptpad)
                    ' Controls is looked up by name, so the radio buttons must be named
                    ' rdb_Script1 to rdb_Script5 inside grp_Scripts.
                    Me.grp_Scripts.Controls(sControlName).Text = Scriptfile.ReadLine.Replace("""", "")
                End Using

            Else
                Me.grp_Scripts.Controls(sControlName).Text = "Script " & i
            End If
        Next i

    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        GegevensOpslaan(True)
        Me.ParentForm.Close()
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        GeneralFunctions.Fase = 0
        GeneralFunctions.ErBnaam = ""
        GegevensOpslaan(True)
        GeneralFunctions.quitingApplication = True
        Me.ParentForm.Close()
    End Sub

    Private Sub rdb_Script1_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_Script1.CheckedChanged
        If Me.rdb_Script1.Checked Then
            SetScriptGegevens(1)
        End If
    End Sub

    ''' <summary>
    ''' Loads script index into the buffers and lists. It saves or discards the current script
    ''' first, because the buffers are shared and overwritten here.
    ''' </summary>
    Private Sub SetScriptGegevens(ByVal index As Integer)

        Dim sScriptpad As String,
            Count As Integer = 1

        GegevensOpslaan(True)
        ' Set before the textboxes are filled so their TextChanged handlers do not mark the
        ' freshly loaded script as changed.
        throughCode = True
        currentScriptIndex = index
        scriptLaatste = 0
        System.Array.Clear(scriptGegevens, 0, 501)
        Me.lst_Werkgevers.Items.Clear()
        Me.lst_Scripts.Items.Clear()
        ' Rebuilds the full available list; FillListScript then removes the employers that are
        ' already in the script.
        FillListWerkgevers()

        sScriptpad = scriptsPad & "script" & index & ".kop"
        If System.IO.File.Exists(sScriptpad) Then
            Using Scriptfile As New System.IO.StreamReader(sScriptpad)
                Do While Not Scriptfile.EndOfStream
                    scriptGegevens(Count) = Scriptfile.ReadLine.Replace("""", "")
                    Count += 1
                Loop
            End Using
            ' For a file with name, description, two blank lines and three employers, Count ends
            ' at 8 and scriptLaatste becomes 7.
            scriptLaatste = Count - 1
        End If

        ' If the file does not exist, both slots are Nothing and the textboxes end up empty.
        Me.txt_Naam.Text = scriptGegevens(1)
        Me.txt_Omschrijving.Text = scriptGegevens(2)
        FillListScript()
    End Sub

    Private Sub rdb_Script2_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_Script2.CheckedChanged

        Try
            If Me.rdb_Script2.Checked Then
                SetScriptGegevens(2)
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "CustomControls - SelnoDorScripts - rdb_Script2_CheckedChanged"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub rdb_Script3_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_Script3.CheckedChanged
        If Me.rdb_Script3.Checked Then
            SetScriptGegevens(3)
        End If
    End Sub

    Private Sub rdb_Script4_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_Script4.CheckedChanged
        If Me.rdb_Script4.Checked Then
            SetScriptGegevens(4)
        End If
    End Sub

    Private Sub rdb_Script5_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_Script5.CheckedChanged
        If Me.rdb_Script5.Checked Then
            SetScriptGegevens(5)
        End If
    End Sub

    ''' <summary>
    ''' Only after the user enters a textbox do its text changes count as edits.
    ''' </summary>
    Private Sub txt_Naam_GotFocus(sender As Object, e As EventArgs) Handles txt_Naam.GotFocus
        throughCode = False
    End Sub

    Private Sub txt_Naam_LostFocus(sender As Object, e As EventArgs) Handles txt_Naam.LostFocus
        Dim sControlName As String
        ' Shows the edited name on the selected radio button right away, before any save.
        If changed Then
            sControlName = "rdb_Script" & currentScriptIndex
            Me.grp_Scripts.Controls(sControlName).Text = txt_Naam.Text
        End If
    End Sub

    Private Sub txt_Naam_TextChanged(sender As Object, e As EventArgs) Handles txt_Naam.TextChanged
        If Not throughCode Then changed = True
    End Sub

    Private Sub txt_Omschrijving_GotFocus(sender As Object, e As EventArgs) Handles txt_Omschrijving.GotFocus
        throughCode = False
    End Sub

    Private Sub txt_Omschrijving_TextChanged(sender As Object, e As EventArgs) Handles txt_Omschrijving.TextChanged
        If Not throughCode Then changed = True
    End Sub

    ''' <summary>
    ''' Reads the employer index into wgDex from slot 1. Each line is expected to start with a
    ''' three-character employer number, followed by one separator character and the name.
    ''' </summary>
    Private Sub LeesWgDex()
        Dim sScriptpad As String,
            Count As Integer = 1

        System.Array.Clear(wgDex, 0, 501)
        sScriptpad = scriptsPad & "DEXWG.KOP"
        If System.IO.File.Exists(sScriptpad) Then
            Using Scriptfile As New System.IO.StreamReader(sScriptpad)
                Do While Not Scriptfile.EndOfStream
                    wgDex(Count) = Scriptfile.ReadLine.Replace("""", "")
                    Count += 1
                Loop
            End Using
            wgDexLaatste = Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Removes at most the first available entry whose first three characters equal wgNummer. Every
    ''' item must be at least three characters long.
    ''' </summary>
    Private Sub CheckInListWerkgevers(ByVal wgNummer As String)
        For i As Integer = 0 To Me.lst_Werkgevers.Items.Count - 1
            If Me.lst_Werkgevers.Items(i).ToString.Substring(0, 3) = wgNummer Then
                Me.lst_Werkgevers.Items.RemoveAt(i)
                Exit For
            End If
        Next
    End Sub

    Private Sub FillListWerkgevers()
        For i As Integer = 1 To wgDexLaatste
            Me.lst_Werkgevers.Items.Add(wgDex(i))
        Next
    End Sub

    ''' <summary>
    ''' Employer entries start at slot 5. Each list line is the stored number plus the looked-up
    ''' name, e.g. "012" with index line "012 Naam" shows as "012 Naam".
    ''' </summary>
    Private Sub FillListScript()
        For i As Integer = 5 To scriptLaatste
            Me.lst_Scripts.Items.Add(scriptGegevens(i) & GetNameWerkgever(scriptGegevens(i)))
            CheckInListWerkgevers(scriptGegevens(i))
        Next
    End Sub

    Private Sub cmd_Opslaan_Click(sender As Object, e As EventArgs) Handles cmd_Opslaan.Click
        ' Saves without asking, unlike the navigation paths.
        GegevensOpslaan(False)
    End Sub

    ''' <summary>
    ''' Deletes and rewrites the current script's file. Only the first three characters of each
    ''' entry are stored, so the appended names are dropped.
    ''' </summary>
    Private Sub SchrijfScriptGegevens()
        Dim sScriptpad As String = scriptsPad & "script" & currentScriptIndex & ".kop"

        If System.IO.File.Exists(sScriptpad) Then System.IO.File.Delete(sScriptpad)
        Using scriptfile As New System.IO.StreamWriter(sScriptpad)
            scriptfile.WriteLine("""" & scriptGegevens(1) & """")
            scriptfile.WriteLine("""" & scriptGegevens(2) & """")
            scriptfile.WriteLine("""""")
            scriptfile.WriteLine("""""")

            For i As Integer = 5 To scriptLaatste
                ' The Nothing check matters because GegevensOpslaan clears the buffer but leaves
                ' scriptLaatste unchanged when the script list is empty. Those stale slots are
                ' then skipped.
                If Not IsNothing(scriptGegevens(i)) Then
                    scriptfile.WriteLine("""" & scriptGegevens(i).Substring(0, 3) & """")
                End If
            Next i
        End Using

    End Sub

    Private Sub cmd_VoegToe_Click(sender As Object, e As EventArgs) Handles cmd_VoegToe.Click

        If Not (Me.lst_Werkgevers.SelectedIndex = -1) Then
            For Each index As Integer In lst_Werkgevers.SelectedIndices
                lst_Scripts.Items.Add(lst_Werkgevers.Items(index).ToString)
            Next
            ' Removal runs backwards so removing an item does not shift the indices of selected
            ' items not yet visited.
            For i As Integer = lst_Werkgevers.Items.Count - 1 To 0 Step -1
                If lst_Werkgevers.GetSelected(i) Then lst_Werkgevers.Items.RemoveAt(i)
            Next
            changed = True
        End If

    End Sub

    Private Sub lst_Werkgevers_DoubleClick(sender As Object, e As EventArgs) Handles lst_Werkgevers.DoubleClick
        If Not (lst_Werkgevers.SelectedIndex = -1) Then
            cmd_VoegToe_Click(Me, e)
        End If
    End Sub

    Private Sub cmd_Verwijder_Click(sender As Object, e As EventArgs) Handles cmd_Verwijder.Click

        Dim sWerkgeverNr As String

        If Not (Me.lst_Scripts.SelectedIndex = -1) Then
            For Each index As Integer In lst_Scripts.SelectedIndices
                ' The employer number is recovered from the first three characters of the list
                ' text and matched against the index. The matching index entry is appended at the
                ' end of the available list.
                sWerkgeverNr = lst_Scripts.Items(index).ToString.Substring(0, 3)
                For i As Integer = 1 To wgDexLaatste
                    If wgDex(i).Substring(0, 3) = sWerkgeverNr Then
                        lst_Werkgevers.Items.Add(wgDex(i))
                        Exit For
                    End If
                Next
            Next
            ' Runs backwards for the same reason as in cmd_VoegToe_Click. scriptLaatste is
            ' recomputed from the list on save.
            For i As Integer = lst_Scripts.Items.Count - 1 To 0 Step -1
                If lst_Scripts.GetSelected(i) Then lst_Scripts.Items.RemoveAt(i)
                scriptLaatste -= 1
            Next
            changed = True
        End If

    End Sub

    Private Sub lst_Scripts_DoubleClick(sender As Object, e As EventArgs) Handles lst_Scripts.DoubleClick
        If Not (lst_Scripts.SelectedIndex = -1) Then
            cmd_Verwijder_Click(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' When showMessagebox is True and there are edits, answering No discards them by clearing
    ''' changed. Otherwise the buffer is rebuilt from the screen, written to disk and the captions
    ''' refreshed.
    ''' </summary>
    Private Sub GegevensOpslaan(Optional ByVal showMessagebox As Boolean = True)

        If changed And showMessagebox Then
            If MessageBox.Show("Scriptgegevens zijn gewijzigd, opslaan?", "SelnoDor", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) = DialogResult.No Then
                changed = False
                Exit Sub
            End If
        End If
        If changed Then
            System.Array.Clear(scriptGegevens, 0, 501)
            ' An empty name falls back to "Script n" and an empty description to a fixed text, so
            ' the file always has both header lines.
            scriptGegevens(1) = If(txt_Naam.Text.Length = 0, "Script " & currentScriptIndex, txt_Naam.Text.Trim)
            scriptGegevens(2) = If(txt_Omschrijving.Text.Length = 0,
                                   "Nog geen omschrijving", txt_Omschrijving.Text.Trim)
            ' List item i goes to slot i+5, so three list items fill slots 5 to 7 and set
            ' scriptLaatste to 7.
            For i As Integer = 0 To lst_Scripts.Items.Count - 1
                scriptGegevens(i + 5) = CStr(lst_Scripts.Items(i))
                scriptLaatste = i + 5
            Next
            SchrijfScriptGegevens()
            changed = False
            SetScriptNamen()

        End If
    End Sub

    ''' <summary>
    ''' Returns a leading space plus the index text after position 3. It returns an empty string
    ''' when the number is not in the index, so the list then shows the bare number.
    ''' </summary>
    Private Function GetNameWerkgever(ByVal werkGeverNr As String) As String

        For i As Integer = 1 To wgDexLaatste
            If wgDex(i).Substring(0, 3) = werkGeverNr Then
                Return " " & wgDex(i).Substring(4)
            End If
        Next

        Return ""

    End Function

    Private Sub lst_Werkgevers_GotFocus(sender As Object, e As EventArgs) Handles lst_Werkgevers.GotFocus
        Try
            ' Each visit to the list starts a new typed number.
            searchFor = ""
        Catch ex As Exception
            GeneralFunctions.ErModule = "CustomControls - SelnoDorScripts - lst_Werkgevers_GotFocus"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub lst_Werkgevers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_Werkgevers.KeyDown
        Try
            ' Navigation keys turn off the number search so arrow or page movement does not
            ' reselect by the typed digits.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or
                e.KeyCode = Keys.Next Or e.KeyCode = Keys.Prior Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "CustomControls - SelnoDorScripts - lst_Werkgevers_KeyDown"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub lst_Werkgevers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_Werkgevers.KeyPress

        Try
            ' Digits are collected and marked handled so the list box does not act on them itself.
            ' Other characters are not added.
            If CStr(e.KeyChar) >= "0" And CStr(e.KeyChar) <= "9" Then
                searchFor &= e.KeyChar
                e.Handled = True
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "CustomControls - SelnoDorScripts - lst_Werkgevers_KeyPress"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub lst_Werkgevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_Werkgevers.KeyUp
        Try
            ' The search runs once at least three digits are collected and keeps running as more
            ' are typed, since searchFor is cleared only when the list gets focus.
            If searchFor.Length >= 3 And useSearch Then
                Me.lst_Werkgevers.SelectedItems.Clear()
                GeneralFunctions.SelectItem(lst_Werkgevers, searchFor, 3)
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "CustomControls - SelnoDorScripts - lst_Werkgevers_KeyUp"
            GeneralFunctions.ErPres()
        End Try

    End Sub

End Class
