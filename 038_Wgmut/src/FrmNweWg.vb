''' <summary>
''' Makes administration WgNr (chosen in frmWgKies.cmdMaak) from a name and a sector template
''' (*.BRA, listed by Fase1). The folder Pad\WgNr\ gets WG, LK, RESER, GRT and GRT2 the way
''' frmHerstel restores them, plus empty departments and an empty employee index; the number goes
''' into DEXWG.KOP and frmWgMut opens on the new employer.
''' </summary>
Public Class FrmNweWg

    Private Sub FrmNweWg_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            lblNr.Text = "Nieuwe werkgever " & WgNr
            Fase1()
            LstBra.Items.Clear()
            For I As Integer = 1 To Bralaatste
                LstBra.Items.Add(BraList(I, 2))
            Next
        Catch ex As Exception
            ErModule = "WG(dn) - FrmNweWg - Load"
            ErPres()
        End Try
    End Sub

    Private Sub CmdMaak_Click(sender As Object, e As EventArgs) Handles CmdMaak.Click
        Try
            Fase = 0 : ErBnaam = ""
            If TxtNaam.Text.Trim = "" Then
                MessageBox.Show("Geef de naam van de werkgever.", "Nieuwe werkgever", MessageBoxButtons.OK)
                TxtNaam.Focus()
                Exit Sub
            End If
            If LstBra.SelectedIndex < 0 Then
                MessageBox.Show("Kies een branche.", "Nieuwe werkgever", MessageBoxButtons.OK)
                Exit Sub
            End If

            'Branchemaster lezen: regel I wordt WG(I)
            Fase = 10
            ErBnaam = Pad & BraList(LstBra.SelectedIndex + 1, 1)
            Array.Clear(WG, 0, WG.Length)
            Dim I As Integer = 0
            Using SR As New StreamReader(ErBnaam)
                Do While Not SR.EndOfStream And I < 950
                    I += 1
                    WG(I) = AanhalingstekensWeg(SR.ReadLine)
                Loop
            End Using
            For I = 1 To 950
                If WG(I) Is Nothing Then WG(I) = ""
            Next I
            ' As in frmHerstel: "LKB<file>" and "REV<file>" name the template's wage codes and
            ' reservations; without them the masters are taken.
            Dim Lknaam As String = "maslk.fix"
            Dim Resvnaam As String = "masreser.fix"
            If Strings.Left(WG(7), 3) = "LKB" Then Lknaam = Mid(WG(7), 4) : WG(7) = ""
            If Strings.Left(WG(9), 3) = "REV" Then Resvnaam = Mid(WG(9), 4) : WG(9) = ""
            WG(1) = TxtNaam.Text.Trim
            KoppelLVPalles()

            Fase = 20
            Dim Map As String = Pad & WgNr & "\" & WgNr
            ErBnaam = Pad & WgNr
            Directory.CreateDirectory(ErBnaam)
            SchrijfWgStam()
            Fase = 30 : ErBnaam = Pad & Lknaam
            FileCopy(ErBnaam, Map & "LK.DAT")
            Fase = 31 : ErBnaam = Pad & Resvnaam
            FileCopy(ErBnaam, Map & "RESER.DAT")
            Fase = 36 : ErBnaam = Pad & "Masgrt.fix"
            FileCopy(ErBnaam, Map & "GRT.DAT")
            Fase = 361 : ErBnaam = Pad & "Masgrt2.fix"
            FileCopy(ErBnaam, Map & "GRT2.DAT")
            Array.Clear(Afd, 0, Afd.Length)
            Array.Clear(BHP, 0, BHP.Length)
            ' As frm_Reorg starts a department file: no export package, account length 4, the rest 0.
            BHP(1) = "Geen" : BHP(3) = "4"
            For I = 4 To 50 : BHP(I) = "0" : Next I
            SchrijfAfd()
            Fase = 40 : ErBnaam = Map & "emdex.dat"
            File.WriteAllText(ErBnaam, "")

            'Index: nummer spatie naam
            Fase = 50
            WGDexlaatste += 1
            WGdex(WGDexlaatste) = WgNr & " " & WG(1)
            WerkGeverSorteer(Val(instellingen.werkGeverVolgorde) = 0)
            SchrijfWgDex()

            NweWgNaamNogNaarIndex = True
            instellingen.werkGeverLaatstGeopend = WgNr
            frmWgKies.Hide()
            frmWgMut.Show()
            Close()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmNweWg - CmdMaak_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        Close()
    End Sub

End Class
