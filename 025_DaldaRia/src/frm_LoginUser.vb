''' <summary>
''' The login of the multi-user version: a name from the user list (SUP and Users) and the
''' password kept in user&lt;name&gt;.kop, read the way frm_Gebruiker reads it.
''' </summary>
Public Class frm_LoginUser

    Private Sub frm_LoginUser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            Me.Text = "Login " & applicationTitle
            ' The supervisor file is written once, on the first multi-user start.
            If Not File.Exists(Pad & "usersup.kop") Then LogiSalStartGeneral.SchrijfUserSupervisor()
            For Each naam As String In LogiSalStartGeneral.Users
                If If(naam, "").Trim.Length <> 0 Then cbo_Gebruiker.Items.Add(naam)
            Next
        Catch ex As Exception
            ErModule = "SelnoDorStart - frm_LoginUser - frm_LoginUser_Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' True when the name is in the user list and the password matches its user file; the user is
    ''' then read into gebruiker and becomes the current user that StartAltijd reads.
    ''' </summary>
    Public Function CheckLogin(naam As String, wachtWoord As String) As Boolean
        Try
            Fase = 0
            naam = naam.Trim
            naam = Array.Find(LogiSalStartGeneral.Users, Function(x) If(x, "").Trim.ToUpper = naam.ToUpper AndAlso naam.Length <> 0)
            If naam Is Nothing Then Return False
            ErBnaam = Pad & "user" & naam & ".kop"
            If Not File.Exists(ErBnaam) Then Return False
            gebruiker.ReadFile(instellingen, naam)
            If gebruiker.wachtWoord.Length = 0 OrElse frm_Gebruiker.GetWachtWoord(gebruiker.wachtWoord) <> wachtWoord Then Return False
            instellingen.currentUser = naam
            gebruiker.ingelogdLaatst = Date.Today.ToShortDateString
            gebruiker.WriteFile()
            Return True
        Catch ex As Exception
            ErModule = "SelnoDorStart - frm_LoginUser - CheckLogin"
            ErPres()
            Return False
        End Try
    End Function

    Private Sub cmd_Ok_Click(sender As Object, e As EventArgs) Handles cmd_Ok.Click
        If CheckLogin(cbo_Gebruiker.Text, txt_Wachtwoord.Text) Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("Gebruiker of wachtwoord is niet juist.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txt_Wachtwoord.Text = ""
            txt_Wachtwoord.Focus()
        End If
    End Sub
End Class
