' Edits two rich-text notes, one for the current employee and one for the employer, kept in the
' folder Pad + WgNr. Load builds both file paths into the form's fields and fills each box through
' LaadNotitie. FormClosed writes both boxes back to those same paths, so it depends on Load having
' set them. Closing also stores the employee text field in Emp(20) and sets Status to "VanRTB".
Imports SelnoDor.GeneralFunctions
Imports LogiSal.SharedData
Public Class FrmRTB
    Dim Rtbnaam As String = ""
    Dim RtbWgnaam As String = ""
    Private Sub FrmRTB_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Fase = 0 : ErBnaam = ""
            Fase = 0
            ' Fase and ErBnaam are updated before each file step to mark which step and file were
            ' in progress.
            Fase = 111 : ErBnaam = Rtbnaam
            ' SaveFile without a stream type writes RTF, so a note that was loaded as plain text
            ' is saved back as RTF.
            RTB.SaveFile(Rtbnaam)
            Fase = 125 : ErBnaam = RtbWgnaam
            RtbWg.SaveFile(RtbWgnaam)
            Fase = 135
            ' The employee record is written only when the field differs from Emp(20), which
            ' avoids a needless write.
            If Emp(20) <> txtMeldEmp20.Text Then
                Emp(20) = txtMeldEmp20.Text
                SchrijfEmpStam()
            End If
            Fase = 148 : Status = "VanRTB"
        Catch ex As Exception
            ErModule = "JalleToN - FrmRTB - FormClosed"
            ErPres()
        End Try
    End Sub

    Private Sub FrmRTB_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If (e.KeyCode = Keys.F1) Or (e.KeyCode = Keys.F2) Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/berekenen-algemeen-logisal")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "PelsalixW dn Keydown"
            ErPres()
        End Try
    End Sub

    Private Sub FrmRTB_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            Fase = 0 : ErBnaam = ""
            ' No separator is added after Pad, so Pad must end with one: Pad "C:\D\", WgNr "12",
            ' EmpNr "7" gives "C:\D\12\12TE.DAT" and "C:\D\12\12te7.dat".
            RtbWgnaam = Pad + WgNr + "\" + WgNr + "TE.DAT"
            Rtbnaam = Pad + WgNr + "\" + WgNr + "te" + EmpNr + ".dat"

            ' NotitieStatus only chooses the position and caption; both branches load the same
            ' employee note.
            If NotitieStatus = False Then
                Me.Text = "Notities " + WgNr + " " + WG(1) + "."
                Me.Left = frmKies.Left + 100
                Me.Top = frmKies.Top + 50

                ErBnaam = Rtbnaam : Fase = 801
                LaadNotitie(RTB, Rtbnaam)
            Else
                Me.Left = frmEmolu.Left + 500
                Me.Top = frmEmolu.Top + 500
                Label1.Text = "Notities voor werknemer " + EmpNr + " " + Trim(Emp(1))

                Fase = 801 : ErBnaam = Rtbnaam
                LaadNotitie(RTB, Rtbnaam)

            End If

            txtMeldEmp20.Text = Emp(20)

            Label2.Text = "Notities voor werkgever " + WgNr + " " + WG(1).Trim()
            ' The inner Try ignores any failure loading the employer note, so the rest of Load is
            ' unaffected.
            Try

                Fase = 806 : ErBnaam = RtbWgnaam
                LaadNotitie(RtbWg, RtbWgnaam)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ErModule = "JalleToN - FrmRTB - FrmRTB_Load"
            Err.Clear()
        End Try

    End Sub

    Private Sub LaadNotitie(Box As RichTextBox, Naam As String)
        ' A note file that is not RTF is loaded as plain text, so closing saves its text back
        ' instead of an empty box.
        Try
            Box.LoadFile(Naam)
        Catch ex As Exception
            If IO.File.Exists(Naam) Then Box.LoadFile(Naam, RichTextBoxStreamType.PlainText)
        End Try
    End Sub

End Class
