' Manages a list of up to ten user names kept in the shared Users array, slots 1 to 10, with a
' fixed "SUP" entry always shown first in the list box. Adding prompts for a three-character name
' without digits, rejects duplicates, writes the user's file, stores the name in the first free
' slot, saves the list through LogiSalStartGeneral and opens frm_Gebruiker for it. Deleting
' removes the user's .kop file and its list entry, then saves the list again. After a change,
' FillListBox rebuilds the list box from Users and SetControls sets the buttons for the current
' selection. Each method first resets the shared Fase and ErBnaam values and, on an exception,
' sets ErModule and calls ErPres.
Imports System.IO

Imports SelnoDor
Imports LogiSalDataClasses


Public Class frm_LijstGebruikers

    ''' <summary>
    ''' Closes the form without saving anything; the list is only written by the add and delete
    ''' handlers.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""

            Me.Close()

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_LijstGebruikers - cmd_Einde_Click"
            ErPres()

        End Try

    End Sub

    Private Sub cmd_Toevoegen_Click(sender As Object, e As EventArgs) Handles cmd_Toevoegen.Click
        Dim myUser As New objUser
        Dim nTeller As Integer
        Dim FrmInputBox As New InputBox
        Dim NieuwNMR As String = ""

        Try
            Fase = 0
            ErBnaam = ""


            Fase = 2
            ' Finds the first empty slot in Users(1..10). When Exit For fires, nTeller is that
            ' slot (slots 1 to 3 filled gives 4); if all ten are filled, the loop ends with
            ' nTeller at 11.
            For nTeller = 1 To 10
                If Users(nTeller) = "" Then
                    Exit For
                End If
            Next

            If nTeller > 10 Then
                MessageBox.Show("Er zijn al 10 users. Meer kan niet.", "LogiSal",
                                MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If


            FrmInputBox.SpatiesToegestaan = False

            ' The loop only ends once NieuwNMR holds exactly three characters, or on Cancel.
            While NieuwNMR.Length <> 3
                If FrmInputBox.ShowDialog("Nieuwe gebruiker",
                                "Geef unieke naam van 3 posities (geen cijfers).", "", NieuwNMR, False, 0, 0) = vbCancel Then
                    Exit Sub
                End If
                ' A name with a digit, such as "AB1", is cleared to "" so it fails the length test
                ' and the prompt is shown again.
                If Not CheckOpNummer(NieuwNMR) Then
                    NieuwNMR = ""
                End If
            End While

            Fase = 8

            myUser.loginNaam = NieuwNMR

            SetControls()
            ' Mutatie 2020-08-18
            For nZoek = 0 To 10
                ' The comparison ignores case and covers slots 0 to 10, so "abc" matches an
                ' existing "ABC". It runs before anything is written, so a rejected name leaves
                ' the file and the list unchanged.
                If LogiSalStartGeneral.Users(nZoek).ToUpper = myUser.loginNaam.ToUpper Then
                    MessageBox.Show("Gebruikersnaam bestaat al. Verzoek niet gehonoreerd.", "LogiSal",
                                    MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Exit Sub
                End If
            Next
            ' The user's file is written, the name goes into the free slot found above, and the
            ' list is saved before the edit form opens, so the form is opened for a user already
            ' recorded in Users.
            myUser.WriteFile(True)
            Users(nTeller) = myUser.loginNaam
            LogiSalStartGeneral.SchrijfUserList()

            Dim frmUser As New frm_Gebruiker
            frmUser.SetGebruikersNaam = myUser.loginNaam
            frmUser.ShowDialog()

            ' Rebuilds the list box so the new name appears.
            FillListBox()

        Catch ex As Exception

            ErModule = "LS_LogiSalStart - frm_LijstGebruikers - cmd_Toevoegen_Click"
            ErPres()

        End Try


    End Sub

    Private Sub frm_LijstGebruikers_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        Try

            Fase = 0
            ErBnaam = ""

            ' Enter moves focus to the next control as Tab would, and F1 or F2 opens the help
            ' page; either key is marked as handled.
            If e.KeyCode = Keys.Return Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://helpdesk.example/kennisbank/categorie/logisal")
                e.Handled = True
            End If

        Catch ex As Exception
            ErModule = "FrmLijstsGebruikers - FormKeyDown"
            ErPres()

        End Try

    End Sub

    Private Sub frm_LijstGebruikers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""

            Me.Text = "Beheer gebruikers " + ditJaar.ToString

            FillListBox()
            ' Index 0 always exists because FillListBox adds "SUP" first, even when Users is
            ' empty.
            lst_Users.SelectedIndex = 0
            SetControls()


        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_LijstGebruikers - frm_LijstGebruikers_Load"
            ErPres()

        End Try
    End Sub

    Private Sub SetControls()
        Try
            Fase = 0
            ErBnaam = ""

            If lst_Users.SelectedIndex = -1 Then
                cmd_Bewerken.Enabled = False
                cmd_Verwijderen.Enabled = False
            Else
                cmd_Bewerken.Enabled = True
                ' The first entry, "SUP", can be edited but never deleted.
                cmd_Verwijderen.Enabled = (lst_Users.SelectedIndex <> 0)
            End If

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_LijstGebruikers - SetControls"
            ErPres()

        End Try

    End Sub

    Private Sub cmd_Verwijderen_Click(sender As Object, e As EventArgs) Handles cmd_Verwijderen.Click
        Try
            Fase = 0
            ErBnaam = ""


            If MessageBox.Show("Weet u zeker dat u '" + lst_Users.SelectedItem.ToString.ToUpper + "' wilt verwijderen",
                             "LogiSal", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) = DialogResult.Yes Then

                ' Builds the user's file path, for example Pad + "userABC.kop" for "ABC". It is
                ' kept in ErBnaam, so it is already set if File.Delete throws into the catch.
                ErBnaam = Pad + "user" + lst_Users.SelectedItem.ToString + ".kop"

                File.Delete(ErBnaam)

                ' Removes the name from Users and saves the list. FillListBox then clears the
                ' selection, so SetControls disables edit and delete until another item is picked.
                LogiSalStartGeneral.DeleteFromUserList(lst_Users.SelectedItem.ToString)
                LogiSalStartGeneral.SchrijfUserList()

                FillListBox()
                SetControls()

            End If

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_LijstGebruikers - cmd_Verwijderen_Click"
            ErPres()

        End Try

    End Sub

    Private Sub FillListBox()

        Try

            Dim teller As Integer

            Fase = 0
            ErBnaam = ""

            ' "SUP" is added at index 0 and only non-blank slots follow, so list positions differ
            ' from Users indices when a slot is empty.
            lst_Users.Items.Clear()
            lst_Users.Items.Add("SUP")


            For teller = 1 To 10
                ' Fase records the slot being read when an error is reported.
                Fase = teller
                If Users(teller).Trim.Length <> 0 Then
                    lst_Users.Items.Add(Users(teller))
                End If
            Next

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_LijstGebruikers - FillListBox"
            ErPres()

        End Try

    End Sub

    Private Sub lst_Users_DoubleClick(sender As Object, e As EventArgs) Handles lst_Users.DoubleClick

        Try

            Fase = 0
            ErBnaam = ""

            ' A double-click only edits when an item is selected.
            Select Case lst_Users.SelectedItems.Count
                Case 0
                    Exit Sub

                Case Else
                    cmd_Bewerken.PerformClick()

            End Select

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_LijstGebruikers - lst_Users_DoubleClick"
            ErPres()

        End Try

    End Sub

    Private Sub lst_Users_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Users.SelectedIndexChanged

        Try

            Fase = 0
            ErBnaam = ""

            SetControls()

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_LijstGebruikers - lst_Users_SelectedIndexChanged"
            ErPres()

        End Try

    End Sub

    Private Sub cmd_Bewerken_Click(sender As Object, e As EventArgs) Handles cmd_Bewerken.Click
        Try

            Fase = 0
            ErBnaam = ""

            Dim frmUser As New frm_Gebruiker

            ' Edits the selected name; the list box is not refilled afterwards.
            frmUser.SetGebruikersNaam = lst_Users.SelectedItem.ToString

            frmUser.ShowDialog()

        Catch ex As Exception

            ErModule = "LS_LogiSalStart - frm_LijstGebruikers - cmd_Bewerken_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when no single character of response parses as an integer: "ABC" gives True and
    ''' "A1C" gives False. An empty string also gives True, since the loop never runs.
    ''' </summary>
    Private Function CheckOpNummer(ByVal response As String) As Boolean

        Try

            Dim tmpInt As Integer

            Fase = 0
            ErBnaam = ""


            For zi = 0 To response.Length - 1
                If Integer.TryParse(response.Substring(zi, 1), tmpInt) Then
                    Return False
                End If
            Next

            Return True

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_LijstGebruikers - cmd_Bewerken_Click"
            ErPres()
            Return False

        End Try


    End Function

End Class
