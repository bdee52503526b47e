' Lets the user choose a debit and a credit ledger account for each of nine payroll topics, and
' saves the choices to the fixed-link file. It works on the shared arrays in GrootBoekGeneral,
' which LeesGrootBoek must have filled first. grootBoek supplies the 100 account names shown in
' both lists, and grootBoek2 holds the chosen account numbers. Choosing a topic moves both list
' selections to that topic's stored accounts. Clicking or keying in a list stores the new account
' for the current topic and marks the form as changed, and the back button checks that mark before
' offering to save.
Imports SelnoDor

Public Class frm_VasteKoppelingen

    Private throughCode As Boolean = True
    ''' <summary>
    ''' Set by the debit and credit handlers; checked on leaving the form.
    ''' </summary>
    Private gewijzigd As Boolean = False

    Private Sub frm_VasteKoppelingen_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Try
            Fase = 0
            ErBnaam = ""
            Me.Text = "Vaste koppelingen " & wgNaam

            lst_Debet.Items.Clear()
            For nn As Integer = 1 To 100
                lst_Debet.Items.Add(nn & " = " & grootBoek(nn))
            Next
            ' Stored numbers start at 1 and list indexes at 0, so the value "40" selects index 39,
            ' which is shown as "40 = ...". Setting SelectedIndex in code raises no Click or
            ' KeyUp, so loading leaves gewijzigd unchanged.
            lst_Debet.SelectedIndex = ConvertToInt32(ConvertToInt32(grootBoek2(1)) - 1)
            lst_Credit.Items.Clear()
            For nn As Integer = 1 To 100
                lst_Credit.Items.Add(nn & " = " & grootBoek(nn))
            Next
            lst_Credit.SelectedIndex = ConvertToInt32(ConvertToInt32(grootBoek2(2)) - 1)


            lst_Onderwerpen.Items.Clear()
            lst_Onderwerpen.Items.Add("Niet in gebruik")
            lst_Onderwerpen.Items.Add("Niet in gebruik")
            lst_Onderwerpen.Items.Add("Loonheffing gewoon")
            lst_Onderwerpen.Items.Add("Loonheffing bijzonder")
            lst_Onderwerpen.Items.Add("Niet in gebruik")
            lst_Onderwerpen.Items.Add("Eindheffing")
            lst_Onderwerpen.Items.Add("Verschillen netto-bruto")
            lst_Onderwerpen.Items.Add("Niet in gebruik")
            lst_Onderwerpen.Items.Add("Subsidie")
            ' Raises SelectedIndexChanged, which reselects both lists from topic 1's pair, entries
            ' 1 and 2.
            lst_Onderwerpen.SelectedIndex = 0


        Catch ex As Exception
            ErModule = "GrootBoek-frm_VasteKoppelingen-frm_VasteKoppelingen_Load"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click


        Try
            Fase = 0
            ErBnaam = ""
            ' Only a debit or credit click or key sets gewijzigd; the save goes to the master or employer
            ' file as masterMuteer decides.
            If gewijzigd Then
                If MessageBox.Show("Gegevens zijn gewijzigd. Opslaan?", "LogiSal", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    SchrijfGrootBoek2()
                End If
            End If
            Me.Close()
        Catch ex As Exception
            ErModule = "GrootBoek-frm_VasteKoppelingen-cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Onderwerpen_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Onderwerpen.SelectedIndexChanged

        Try
            Fase = 0
            ErBnaam = ""
            ' Topic p owns the pair grootBoek2(2p-1) for debit and grootBoek2(2p) for credit. For
            ' example, "Eindheffing" is at list index 5, so p is 6 and its pair is entries 11 and
            ' 12. The nine topics together use entries 1 to 18.
            Dim p As Integer = (lst_Onderwerpen.SelectedIndex + 1)
            lst_Debet.SelectedIndex = ConvertToInt32(ConvertToInt32(grootBoek2((p * 2) - 1)) - 1)
            lst_Credit.SelectedIndex = ConvertToInt32(ConvertToInt32(grootBoek2(p * 2)) - 1)

        Catch ex As Exception
            ErModule = "GrootBoek-frm_VasteKoppelingen-lst_Onderwerpen_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Handles KeyUp as well as Click, so a selection changed with the arrow keys is also stored.
    ''' </summary>
    Private Sub lst_Debet_Click(sender As Object, e As EventArgs) Handles lst_Debet.Click, lst_Debet.KeyUp

        Try
            Fase = 0
            ErBnaam = ""
            If lst_Debet.SelectedIndex <> -1 Then
                ' Stores the account number, counted from 1, in the odd slot of the current
                ' topic's pair, which is its debit slot.
                grootBoek2(((lst_Onderwerpen.SelectedIndex + 1) * 2) - 1) = (lst_Debet.SelectedIndex + 1).ToString
                gewijzigd = True
            End If

        Catch ex As Exception
            ErModule = "GrootBoek-frm_VasteKoppelingen-lst_Debet_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lst_Credit_Click(sender As Object, e As EventArgs) Handles lst_Credit.Click, lst_Credit.KeyUp


        Try
            Fase = 0
            ErBnaam = ""
            If lst_Credit.SelectedIndex <> -1 Then
                Getal = lst_Credit.SelectedIndex + 1
                ' Stores the credit account in the even slot of the pair, for example entry 12
                ' when p is 6.
                grootBoek2((lst_Onderwerpen.SelectedIndex + 1) * 2) = Getal.ToString
                gewijzigd = True
            End If


        Catch ex As Exception
            ErModule = "GrootBoek-frm_VasteKoppelingen-lst_Credit_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Herstellen_Click(sender As Object, e As EventArgs) Handles cmd_Herstellen.Click

        Try
            Fase = 0
            ErBnaam = ""
            If MessageBox.Show("Als u hiervoor kiest worden de instellingen van deze onderwerpen gelijk gesteld aan die van een nieuwe werkgever." & Environment.NewLine & _
            "Wilt u de standaard instellingen terug halen?", "LogiSal", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                ' Always restores the employer's file from the master file, whatever masterMuteer
                ' holds, overwriting the existing file.
                IO.File.Copy(Pad & "masgrt2.fix", Pad & WgNr & "\" & WgNr & "grt2.dat", True)


                ' LeesGrootBoek rereads both files, so grootBoek is refreshed as well, and
                ' rerunning Load then rebuilds all three lists from the restored values.
                LeesGrootBoek(False)
                Call frm_VasteKoppelingen_Load(Me, e)
            End If

        Catch ex As Exception
            ErModule = "GrootBoek-frm_VasteKoppelingen-cmd_Herstellen_Click"
            ErPres()
        End Try
    End Sub
End Class
