Imports SelnoDor.GeneralFunctions


''' <summary>
''' Last step of the wizard: changes the date in every booking of the chosen employer that
''' Frm2Param set in ModWijzigPerdat. A booking starts with a STARTSLIP row (field 2 period,
''' field 3 period date); its row 10, field 1 holds the begin date (date in service), which is
''' changed instead when BeginddDoen is set.
''' </summary>
Public Class Frm3Doen

    Private Sub Frm3Doen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/wijzigen-periodedatum")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "WijzigDatum - Frm3Doen - KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub Frm3Doen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lbl_FormTitle.Text = "U bent bezig met administratie " & WgNaam & vbCr
        lblUitleg.Text = If(BeginddDoen, "Begindatum ", "Periodedatum ") & DDoud & " wordt " & DDnw & vbCr &
            "in alle boekingen van periode " & PerNr & "." & vbCr & "Klik op Wijzigen om te beginnen."
    End Sub

    Private Sub cmd_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Start.Click
        cmd_Start.Enabled = False
        lblResultaat.Text = WijzigBoekingen() & " boeking(en) gewijzigd."
    End Sub

    ''' <summary>
    ''' Reads the slip file of each employee in emdex, replaces DDoud by DDnw in the bookings of
    ''' period PerNr and writes back the files that changed. Returns the number of bookings changed.
    ''' </summary>
    Friend Function WijzigBoekingen() As Integer
        Dim aantal As Integer = 0
        Try
            ' The date boxes may give "-" as separator; the slips hold dd/mm/yyyy.
            Dim oud As String = DDoud.Replace("-", "/")
            Dim nieuw As String = DDnw.Replace("-", "/")
            Dim rij, kolom As Integer
            Dim gewijzigd As Boolean
            Fase = 1
            LeesEmpDex()
            prgVoortgang.Maximum = Math.Max(EmpLaatste, 1)
            prgVoortgang.Value = 0
            For w As Integer = 1 To EmpLaatste
                Fase = 2
                EmpNr = Strings.Left(EmpDex(w), 4)
                lblVoortgang.Text = EmpDex(w)
                gewijzigd = False
                If LeesSlipFile(WgNr, EmpNr) Then
                    Fase = 3
                    For r As Integer = 1 To lsfLaatste
                        If lsf(r, 1) = "STARTSLIP" AndAlso Val(lsf(r, 2)) = Val(PerNr) Then
                            rij = If(BeginddDoen, r + 9, r)
                            kolom = If(BeginddDoen, 1, 3)
                            If lsf(rij, kolom) = oud Then
                                lsf(rij, kolom) = nieuw
                                aantal = aantal + 1
                                gewijzigd = True
                            End If
                        End If
                    Next
                    Fase = 4
                    If gewijzigd Then SchrijfSlipFile(WgNr, EmpNr)
                End If
                prgVoortgang.Value = w
                Application.DoEvents()
            Next
            lblVoortgang.Text = "Klaar"
        Catch ex As Exception
            ErModule = "WijzigDatum - Frm3Doen - WijzigBoekingen"
            ErPres()
        End Try
        Return aantal
    End Function

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        QuitApplication()
    End Sub

    Private Sub Cmd_Vorige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Vorige.Click
        Frm2Param.Show()
        Me.Close()
    End Sub

    Private Sub cmd_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
        SendKeys.Send("{F2}")
    End Sub
End Class
