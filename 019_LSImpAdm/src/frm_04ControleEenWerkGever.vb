' Form in an import wizard that handles one selected employer whose number already exists, letting
' the user keep that number or enter a new one. The caller hands over the shared administration
' list through SetData before showing the form, and Load uses it to find the selected entry and
' fill the title label. Next checks any new number against existing folders, stores it on the
' selected entry and passes the same list on, while Previous passes it back. Every handler sets
' Fase and clears ErBnaam first, and on an exception sets ErModule and calls ErPres.
Imports SelnoDor.GeneralFunctions

Public Class frm_04ControleEenWerkGever
    Dim Hier(1000) As String
    Dim Hierlaatste As Integer
    ''' <summary>
    ''' Shared wizard list passed by reference between forms, so a nieuwNummer written here is
    ''' visible to the next form.
    ''' </summary>
    Private listAdministraties As List(Of objAdministratie)
    ''' <summary>
    ''' Position of the selected entry, set in Load; it stays 0 when no entry is flagged as
    ''' selected.
    ''' </summary>
    Private indexAdministratie As Integer

    ''' <summary>
    ''' Must be assigned before the form loads, because Load reads the list straight away and a
    ''' missing list ends in the Catch block.
    ''' </summary>
    Public WriteOnly Property SetData As List(Of objAdministratie)
        Set(value As List(Of objAdministratie))
            listAdministraties = value
        End Set
    End Property

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 894
            ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleEenWerkGever - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_04ControleEenWerkGever_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 895
            ErBnaam = ""
            ' Makes Enter move focus to the next control, as Tab does.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Process.Start("https://help.example/kennisbank/" & ImpAdmGeneral.localHelp)
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleEenWerkGever - frm_04ControleEenWerkGever_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_04ControleEenWerkGever_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Try
            Fase = 896
            ErBnaam = ""
            e.Graphics.DrawLine(Pens.Black, 10, Me.Height - 85, Me.Width - 20, Me.Height - 85)
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleEenWerkGever - frm_04ControleEenWerkGever_Paint"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Vorige_Click(sender As Object, e As EventArgs) Handles cmd_Vorige.Click
        Try
            Fase = 897
            ErBnaam = ""
            ' Hands the unchanged list back so the previous form keeps the current selections.
            frm_03KiesWerkGever.SetData = listAdministraties
            frm_03KiesWerkGever.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleEenWerkGever - cmd_Vorige_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 898
            ErBnaam = ""

            ' An empty field leaves nieuwNummer untouched, so the import goes into the existing
            ' administration, as the label explains.
            If lgs_AdministratieNummer.IsEmpty = False Then
                ' A number counts as taken when a folder named Pad followed by the formatted
                ' number already exists; in that case the field is cleared and the form stays
                ' open.
                If IO.Directory.Exists(Pad & lgs_AdministratieNummer.GetalAsFormatted) Then
                    MessageBox.Show("Dit nummer bestaat al. Kies een ander nummer.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    lgs_AdministratieNummer.Reset()
                    lgs_AdministratieNummer.Focus()
                    Exit Sub
                Else
                    ' Stored only on the selected entry; nothing is written to disk here.
                    listAdministraties(indexAdministratie).nieuwNummer = lgs_AdministratieNummer.GetalAsFormatted
                End If
            End If

            frm_041EenWerkGever.SetData = listAdministraties
            frm_041EenWerkGever.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleEenWerkGever - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_04ControleEenWerkGever_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 898
            ErBnaam = ""

            Me.Text = "Importeren administraties uit " & ImpAdmGeneral.importSettings.importJaar & "."

            ' Takes the first entry flagged userSelected and ignores any later flagged ones.
            For index As Integer = 0 To listAdministraties.Count - 1
                If listAdministraties(index).userSelected = True Then
                    indexAdministratie = index
                    Exit For
                End If
            Next
            lbl_FormTitle.Text = "Het nummer bestaat al. U heeft de volgende mogelijkheden:" & Environment.NewLine &
                                 "Klik direct op volgende en u kunt 1 werknemer importeren (toevoegen) in deze administratie." & Environment.NewLine &
                                 "Voer hieronder een nieuw nummer in en klik dan op volgende en de administratie wordt" & Environment.NewLine &
                                 "geïmporteerd onder het nieuwe nummer." & Environment.NewLine &
                                 "Geselecteerde werkgever: " & listAdministraties(indexAdministratie).nummer & " " & listAdministraties(indexAdministratie).naam

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleEenWerkGever - frm_04ControleEenWerkGever_Load"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_AdministratieNummer_Leave(sender As Object, e As EventArgs) Handles lgs_AdministratieNummer.Leave
        Try
            Fase = 899
            ErBnaam = ""
            ' Jumps to Next only once a number is filled in; an empty field lets focus move
            ' normally.
            If lgs_AdministratieNummer.IsEmpty = False Then
                cmd_Volgende.Focus()
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleEenWerkGever - lgs_AdministratieNummer_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Try
            Fase = 900
            ErBnaam = ""
            ' Opens the same help page as F1 and F2, but through Help.ShowHelp with this form as
            ' parent.
            Help.ShowHelp(Me, "https://help.example/kennisbank/" & ImpAdmGeneral.localHelp)
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleEenWerkGever - cmd_Help_Click"
            ErPres()
        End Try
    End Sub
End Class
