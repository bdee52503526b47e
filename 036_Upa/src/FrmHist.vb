Imports SelnoDor.GeneralFunctions

''' <summary>
''' The employer's earlier returns (the .XLH files Indexeer lists): reopen one in Frm6PrLA or
''' delete one.
''' </summary>
Public Class FrmHist

    Private Sub FrmHist_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Fase holds the step about to run, so an error passed to ErPres shows whether setting
            ' the caption or filling the list failed.
            Fase = 2
            Me.Text = "Historie UPA " & UitvoerderKorteNaam & " " & Jaar & "  " & WgNaam
            Fase = 4
            HistListVullen()
            ' The last row of the list is preselected. With no returns, Count - 1 is -1, which
            ' leaves nothing selected.
            lstHist.SelectedIndex = lstHist.Items.Count - 1
        Catch ex As Exception
            ' ErModule names the handler, so the ErPres report shows where the error was raised.
            ErModule = "UPA - FrmHist - Form_Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' One line per XLHs entry, in the same order, with the creation time from DatTdAanm.
    ''' </summary>
    Sub HistListVullen()
        Try
            lstHist.Items.Clear()
            ' XLHs is read from index 1, so list row I - 1 shows XLHs(I). The handlers below add 1
            ' to SelectedIndex to get back to the file.
            For I As Integer = 1 To XLHlaatste
                ErBnaam = Pad & WgNr & "\" & XLHs(I)
                Fase = 4
                LeesXML(ErBnaam, True, False)
                ' Oude is cleared for each file, so a return without DatTdAanm shows an empty time
                ' instead of the previous file's time.
                Oude = ""
                Dim iB As Integer = ZoekInX("<DatTdAanm>", 1, BerLaatste)
                ' Mid takes P2 - P1 characters from position P1 of the found line. For example, P1
                ' 12 and P2 22 give the 10 characters at positions 12 to 21.
                If iB > 0 Then Oude = Mid(Ber(iB), P1, P2 - P1)
                lstHist.Items.Add(XLHs(I) & " - Gemaakt " & Oude)
            Next
        Catch ex As Exception
            ErModule = "UPA - FrmHist - HistListVullen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on a row opens that return the same way as the button.
    ''' </summary>
    Private Sub cmdZien_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZien.Click, lstHist.DoubleClick
        Try
            Fase = 2
            If lstHist.SelectedIndex = -1 Then
                MessageBox.Show("Selecteer eerst een aangifte")
                Exit Sub
            End If
            Dim I As Integer = lstHist.SelectedIndex + 1
            AangifteZien = Pad & WgNr & "\" & XLHs(I)
            ' Dropping the last 4 characters removes the extension with its dot, so "K1234.XLH"
            ' gives "K1234".
            XKenmerk = Strings.Left(XLHs(I), Len(XLHs(I)) - 4)
            VanHist = True
            Xom = LicGeg(18)
            Frm6PrLA.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "UPA - FrmHist - cmdZien_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdWeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdWeg.Click
        Try
            Fase = 2
            If lstHist.SelectedIndex = -1 Then
                MessageBox.Show("Selecteer eerst een aangifte")
                Exit Sub
            End If
            ErBnaam = Pad & WgNr & "\" & XLHs(lstHist.SelectedIndex + 1)
            Oude = "Aangiften die eenmaal zijn ingediend mag u NIET verwijderen. LogiSal kan dat niet controleren."
            Oude &= vbCr & "U mag aangiften die ECHT NIET zijn ingediend dus wel verwijderen."
            Oude &= vbCr & vbCr & "Weet u zeker dat u deze UPA wilt verwijderen?"
            MessKop = "GEVAARLIJK"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Only Yes deletes. Any other answer leaves the file and the list as they were.
            If Antw = DialogResult.Yes Then
                Fase = 36
                ' Fase 36 marks the delete step for the error report.
                Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(ErBnaam)
                ' Indexeer rebuilds XLHs once the file is gone, and the list is refilled from it
                ' so row positions match XLHs again. With a stale list, a later click would map to
                ' the wrong file.
                Indexeer()
                HistListVullen()
            End If
        Catch ex As Exception
            ErModule = "UPA - FrmHist - CmdWeg_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTerug.Click
        Try
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "UPA - FrmHist - CmdTerug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdX.Click
        Try
            SchrijfOpenModuleFix(False, "UPA" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "UPA - FrmHist - CmdX_Click"
            ErPres()
        End Try
    End Sub
End Class
