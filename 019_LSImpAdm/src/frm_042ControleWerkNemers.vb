' A wizard step in the administration import lets the user give one selected employee a new
' employee number. On load it finds the first administration and the first employee flagged
' userSelected. It then calls LeesEmpDex, lists the EmpDex entries and proposes the highest
' existing number plus one. Next checks the entered number against those same entries, stores it
' on the employee and passes the shared administration list on to the confirmation form or the
' import options form. Previous passes the list back to the employer selection form. SetData must
' be called before Load runs, because Load reads listAdministraties.
Imports SelnoDor.GeneralFunctions
Imports LogiSal.SelnoDorNumberBox
Imports LogiSal.strEmp
Public Class frm_042ControleWerkNemers
    Dim listAdministraties As List(Of objAdministratie)
    ''' <summary>
    ''' Position of the first administration with userSelected set; it stays 0 when none is flagged,
    ''' so the first administration is then used.
    ''' </summary>
    Dim indexAdministratie As Integer
    ''' <summary>
    ''' Position of the first selected employee within that administration, with the same fallback
    ''' to 0.
    ''' </summary>
    Dim indexWerkNemer As Integer

    Public WriteOnly Property SetData As List(Of objAdministratie)
        Set(value As List(Of objAdministratie))
            listAdministraties = value
        End Set
    End Property

    Private Sub frm_042ControleWerkNemers_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            Fase = 887
            ErBnaam = ""

            ' Enter is turned into Tab so it moves focus to the next control; F1 and F2 open the
            ' help page named by localHelp.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Process.Start("https://support.renvofen.nl/kennisbank/" & localHelp)
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_042ControleWerkNemers - frm_042ControleWerkNemers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_042ControleWerkNemers_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim maxNr As Integer = 0
        Dim werkNemerNr As Integer = 0
        Try
            Fase = 888
            ErBnaam = ""

            Text = "Importeren administraties uit " & importSettings.importJaar & "."

            For i = 0 To listAdministraties.Count - 1
                If listAdministraties(i).userSelected Then
                    indexAdministratie = i
                    Exit For
                End If
            Next

            lbl_FormTitle.Text = "Importeren " & listAdministraties(indexAdministratie).nummer

            For i = 0 To listAdministraties(indexAdministratie).listWerknemers.Count - 1
                If listAdministraties(indexAdministratie).listWerknemers(i).userSelected Then
                    indexWerkNemer = i
                    Exit For
                End If
            Next

            ' WgNr is set to the chosen administration's number before LeesEmpDex is called;
            ' EmpDex and EmpLaatste are read right after that call.
            WgNr = listAdministraties(indexAdministratie).nummer

            LeesEmpDex()

            ' EmpDex is read from index 1 to EmpLaatste, and the first four characters of each
            ' entry are the employee number. For entries starting "0003" and "0017", maxNr becomes
            ' 17 and 18 is proposed; with no entries, 1 is proposed. A prefix that is not a
            ' number, or one above 32767, throws in Convert.ToInt16, and the catch then leaves the
            ' list only partly filled.
            For i = 1 To EmpLaatste
                werkNemerNr = Convert.ToInt16(EmpDex(i).Substring(0, 4))
                If werkNemerNr > maxNr Then
                    maxNr = werkNemerNr
                End If
                lst_BestaandeWerknemers.Items.Add(EmpDex(i))
            Next
            lgs_WerkNemerNummer.AddValue((maxNr + 1).ToString)


        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_042ControleWerkNemers - frm_042ControleWerkNemers_Load"
            ErPres()
        End Try
    End Sub

    Private Sub frm_042ControleWerkNemers_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Try
            Fase = 889
            ErBnaam = ""
            e.Graphics.DrawLine(Pens.Black, 10, Me.Height - 85, Me.Width - 20, Me.Height - 85)
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_042ControleWerkNemers - frm_042ControleWerkNemers_Paint"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 890
            ErBnaam = ""

            Close()
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_042ControleWerkNemers - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Vorige_Click(sender As Object, e As EventArgs) Handles cmd_Vorige.Click
        Try
            Fase = 8891
            ErBnaam = ""

            frm_03KiesWerkGever.SetData = listAdministraties
            frm_03KiesWerkGever.Show()
            Close()
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_042ControleWerkNemers - cmd_Vorige_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click

        Try
            Fase = 892
            ErBnaam = ""

            If lgs_WerkNemerNummer.IsEmpty Then
                MessageBox.Show("U dient een nieuw nummer in te voeren of te kiezen voor Vorige of Annuleren.", "logiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_WerkNemerNummer.Focus()
                Exit Sub
            End If

            ' ChecknieuwNummer shows its own message and clears the field, so this only stops.
            If Not ChecknieuwNummer() Then
                Exit Sub
            End If

            ' The number is stored as formatted text, the same form that ChecknieuwNummer
            ' compares.
            listAdministraties(indexAdministratie).listWerknemers(indexWerkNemer).nieuw = False
            listAdministraties(indexAdministratie).listWerknemers(indexWerkNemer).nieuwNummer = lgs_WerkNemerNummer.GetalAsFormatted

            Me.Visible = False
            ' Routing checks dotNetVersie on the first administration in the list, not on the
            ' selected one: for a current-year import without it, the confirmation form follows;
            ' otherwise, the import options form follows.
            If importSettings.importJaar = importSettings.huidigJaar And Not listAdministraties(0).dotNetVersie Then
                frm_06Confirm.SetData = listAdministraties
                frm_06Confirm.Show()
                Close()
            Else
                frm_05ImportOptions.SetData = listAdministraties
                frm_05ImportOptions.Show()
                Close()
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_042ControleWerkNemers - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub

    Private Function ChecknieuwNummer() As Boolean
        Try
            Fase = 893
            ErBnaam = ""

            For i = 1 To EmpLaatste
                ' This is a text comparison, so it matches only when GetalAsFormatted gives
                ' exactly the four characters stored in the prefix.
                If EmpDex(i).Substring(0, 4) = lgs_WerkNemerNummer.GetalAsFormatted Then
                    MessageBox.Show("Dit nummer is al in gebruik.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_WerkNemerNummer.Reset()
                    lgs_WerkNemerNummer.Focus()
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_042ControleWerkNemers - ChecknieuwNummer"
            ErPres()
            ' An error counts as a failed check, so Next does not move on.
            Return False
        End Try
    End Function

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Try
            Fase = 894
            ErBnaam = ""
            ' Opens the same help page as F1 and F2, but through Help.ShowHelp with this form as
            ' parent.
            Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/" & localHelp)
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_042ControleWerkNemers - cmd_Help_Click"
            ErPres()
        End Try
    End Sub
End Class
