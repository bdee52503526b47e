' Collects a period number from 1 to 12 and a from/until range of day and month inside the year
' ditJaar, then stores the two full dates in row VolgNr of the shared TV array and opens Frm9Maak.
' The masked boxes MebDdVan and MebDdTm hold the values that cmd_Volgende reads. The date pickers
' and the period field only fill those boxes. Load sets the defaults first, and every handler
' reports errors by setting ErModule and calling ErPres, with Fase marking how far it got.
Imports SelnoDor.GeneralFunctions

Public Class Frm81TijdvakStipp

    Private Sub cmd_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
        Help.ShowHelp(Me, "https://support.example/kennisbank/" & Helpadres)
    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        QuitApplication()
    End Sub

    Private Sub CmdVorige_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdVorige.Click
        Frm7Overzicht.Show()
        Me.Hide()
    End Sub

    Private Sub cmd_Volgende_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Volgende.Click
        Try
            Dim ErOpgelost As Boolean = False
            Dim datum(5) As String

            ' The boxes hold only day and month, so "-" becomes "/" and the year is appended:
            ' "15-03" becomes "15/03/" & ditJaar before the check.
            If Not IsDatum(MebDdVan.Text.Replace("-", "/") + "/" + ditJaar.ToString()) Then ErOpgelost = True
            If Not IsDatum(MebDdTm.Text.Replace("-", "/") + "/" + ditJaar.ToString()) Then ErOpgelost = True


            ' Both boxes are checked before this point, so either bad date stops the handler
            ' before StipluPerNr or TV is touched.
            If ErOpgelost = True Then
                MsgBox("Datum fout")
                Exit Sub
            End If

            StipluPerNr = txtStipluPerNr.Text
            ' Val gives 0 for empty or non-numeric text, so such input fails the range test.
            ' StipluPerNr already holds the rejected text when the message shows.
            If Val(StipluPerNr) < 1 Or Val(StipluPerNr) > 12 Then


                MsgBox("Het periodenummer van Stiplu moet tussen 1 en 12 liggen.")
                Exit Sub
            End If

            Dim PerNr As Double = Val(StipluPerNr)
            ' Pads to two digits, so 3 becomes "03" and 11 stays "11".
            If PerNr < 10 Then
                StipluPerNr = "0" & PerNr.ToString
            Else
                StipluPerNr = PerNr.ToString
            End If


            Fase = 255
            Dim Jaar As String


            ' The date is parsed and rebuilt so that TV always gets a two-digit day and month,
            ' whatever padding the box had.
            Dim d As DateTime = CDatum(MebDdVan.Text.Replace("-", "/") + "/" + ditJaar.ToString(), "00/00/0000")
            Jaar = d.Year.ToString

            Dim Maand As String = d.Month.ToString
            If Len(Maand) = 1 Then Maand = "0" & Maand
            Dim Dag As String = d.Day.ToString
            If Len(Dag) = 1 Then Dag = "0" & Dag


            ' Column 2 of the TV row is the start date and column 3 is the end date. Nothing
            ' checks that the end comes after the start.
            TV(VolgNr, 2) = Dag & "/" & Maand & "/" & Jaar

            Fase = 265

            d = CDatum(MebDdTm.Text.Replace("-", "/") + "/" + ditJaar.ToString(), "00/00/0000")
            Jaar = d.Year.ToString

            Maand = d.Month.ToString
            If Len(Maand) = 1 Then Maand = "0" & Maand
            Dag = d.Day.ToString
            If Len(Dag) = 1 Then Dag = "0" & Dag

            TV(VolgNr, 3) = Dag & "/" & Maand & "/" & Jaar


            Frm9Maak.Show()
            Me.Hide()

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm81TijdvakStipp - CmdVolgende"
            ErPres()
        End Try

    End Sub


    Private Sub lblGrenzen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblGrenzen.Click

    End Sub


    Private Sub Frm81TijdvakStipp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            ' Enter moves focus like Tab. SuppressKeyPress keeps the key from reaching the focused
            ' control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True

            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/" & Helpadres)
                e.SuppressKeyPress = True

            End If

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm8TijdvakStipp - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub DtpDdTm_ValueChanged(sender As Object, e As EventArgs) Handles DtpDdTm.ValueChanged
        Try
            Fase = 0
            ErBnaam = ""

            Fase = 1
            ErBnaam = DtpDdTm.Text
            Fase = 3
            ' The picker value is written into the masked box as two-digit "dd/MM". The shared
            ' Oude also keeps this text.
            Dim d As Date = DtpDdTm.Value
            Fase = 5
            Dim Dag As String = Format(d.Day, "00")
            Dim Maand As String = Format(d.Month, "00")
            Oude = Dag & "/" & Maand
            Fase = 7

            MebDdTm.Text = Oude

        Catch ex As Exception
            ErModule = "PloDiv(dn) - FrmTijdvakStipp - DtpDdTm"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Same as DtpDdTm_ValueChanged, for the from date.
    ''' </summary>
    Private Sub DtpDdVan_ValueChanged(sender As Object, e As EventArgs) Handles DtpDdVan.ValueChanged
        Try
            Fase = 0
            ErBnaam = ""

            Fase = 1
            ErBnaam = DtpDdVan.Text
            Fase = 3
            Dim d As Date = DtpDdVan.Value
            Fase = 5
            Dim Dag As String = Format(d.Day, "00")
            Dim Maand As String = Format(d.Month, "00")
            Oude = Dag & "/" & Maand
            Fase = 7

            MebDdVan.Text = Oude

        Catch ex As Exception
            ErModule = "PloDiv(dn) - FrmTijdvakStipp - DtpDdVan"
            ErPres()
        End Try
    End Sub

    Private Sub txtStipluPerNr_LostFocus(sender As Object, e As EventArgs) Handles txtStipluPerNr.LostFocus
        Try
            ' WG(21) holds a 10-character block per period starting at index 1. The from text is
            ' the 5 characters at 1 + (PerNr - 1) * 10 and the until text is the next 5. Period 3
            ' reads from index 21 and index 26.
            Dim PerNr As Integer = ConvertToInt32(txtStipluPerNr.Text)
            Dim tvan As String = WG(21).Substring(1 + (PerNr - 1) * 10, 5)
            Dim tm As String = WG(21).Substring(6 + (PerNr - 1) * 10, 5)
            Fase = 100
            MebDdVan.Text = tvan
            MebDdTm.Text = tm
        Catch ex As Exception
            ' Any failure, such as Substring running past the end of WG(21), is dropped. The boxes
            ' then keep their previous values.
            Err.Clear()
        End Try
    End Sub

    Private Sub txtStipluPerNr_TextChanged(sender As Object, e As EventArgs) Handles txtStipluPerNr.TextChanged
    End Sub

    Private Sub MebDdVan_Enter(sender As Object, e As EventArgs) Handles MebDdVan.Enter
        Try
            ' BeginInvoke runs SelectAll after the Enter processing finishes. A selection made
            ' inside Enter can be lost when a mouse click places the caret.
            Me.BeginInvoke(New Action(Sub() MebDdVan.SelectAll()))
        Catch ex As Exception
            ErModule = "PloDiv(dn) - FrmTijdvakStipp - MebDdVanEnter"
            ErPres()
        End Try
    End Sub

    Private Sub MebDdVan_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles MebDdVan.MaskInputRejected
    End Sub
    Private Sub MebDdTm_Enter(sender As Object, e As EventArgs) Handles MebDdTm.Enter
        Try
            Me.BeginInvoke(New Action(Sub() MebDdTm.SelectAll()))
        Catch ex As Exception
            ErModule = "PloDiv(dn) - FrmTijdvakStipp - MebDdTmEnter"
            ErPres()
        End Try
    End Sub
    Private Sub MebDdTm_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles MebDdTm.MaskInputRejected
    End Sub

    Private Sub Frm81TijdvakStipp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim periodeText As String
            Me.BringToFront()
            Me.Text = "Periodieke loonopgaaf Stipp Uitzendpensioen"
            ' The form only accepts the menu choice "66". Any other value shows a message and
            ' calls QuitApplication.
            If instellingen.keuzeMenu <> "66" Then
                MsgBox("Onjuiste instelling ongelijk aan 66")
                QuitApplication()
            End If

            periodeText = "Tbv PVF-Achmea dient u op te geven voor welke periode (1 t/m 12) deze opgaaf is."
            periodeText &= vbCr
            periodeText &= "De boekingen die u in deze opgaaf wilt betrekken kunt u selecteren op periodenummers of tijdvakgrenzen."

            lbl_FormTitle.Text = periodeText

            ' The limits are set before any Value is assigned, because a Value outside MinDate and
            ' MaxDate throws. That exception would land in the outer catch.
            DtpDdVan.MaxDate = New Date(ditJaar, 12, 31)
            DtpDdVan.MinDate = New Date(ditJaar, 1, 1)
            DtpDdTm.MaxDate = New Date(ditJaar, 12, 31)
            DtpDdTm.MinDate = New Date(ditJaar, 1, 1)


            ' The dates chosen on this form go into row 1 of TV.
            VolgNr = 1
            MebDdVan.Text = "01/01"
            Dim d As Date
            Try
                d = CDatum("01/01/" + ditJaar.ToString(), "00/00/0000")
            Catch
                d = Now.Date
            End Try

            ' Assigning Value raises ValueChanged when the date differs, which rewrites MebDdVan
            ' in "dd/MM" form.
            DtpDdVan.Value = d


            ' The default until date is the first five characters of WG(28), read as "dd/MM".
            MebDdTm.Text = WG(28).Substring(0, 5)
            Try
                d = CDatum(WG(28).Substring(0, 5) & "/" & ditJaar.ToString(), "00/00/0000")
            Catch
                d = Now.Date
            End Try

            ' As with the from picker, a changed Value overwrites MebDdTm with the reformatted
            ' picker date.
            DtpDdTm.Value = d

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm81TijdvakStipp - Frm_load"
            ErPres()
        End Try
    End Sub
End Class
