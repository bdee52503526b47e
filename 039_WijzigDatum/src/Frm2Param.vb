' Collects the old and new period date for the chosen administration and hands them on to the next
' step. On load it reads the employer master data and fills the period number and both date boxes.
' The Next button warns the user, checks both dates, copies the values into shared module
' variables and opens Frm3Doen. Back returns to Frm1Wg, and every handler's errors go through
' ErModule and ErPres.
Imports System.Windows.Forms.MaskInputRejectedEventArgs
Imports SelnoDor.GeneralFunctions


Public Class Frm2Param


    ''' <summary>
    ''' Enter is turned into Tab so Enter moves focus to the next field. F1 and F2 both open the
    ''' help page, and cmd_Help relies on this branch. Fase and ErBnaam are cleared first so an
    ''' error report does not carry over a step from earlier.
    ''' </summary>
    Private Sub Frm3Procent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""


            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/wijzigen-periodedatum")
                e.SuppressKeyPress = True
            End If
            Exit Sub

        Catch ex As Exception
            ErModule = "WijzigDatum - Frm_KeyDown"
            ErPres()
            Exit Sub

        End Try

    End Sub

    Private Sub Frm3Procent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Dim TxA As String = "U bent bezig met administratie " & WgNaam
            TxA = TxA & vbCr

            lbl_FormTitle.Text = TxA


            ' LeesWgStam has to run before WG is read, because WG(27) and WG(28) are filled from
            ' it.
            LeesWgStam()
            Oude = WgNr

            GPeriode.Text = WG(27)
            PDoud.Text = WG(28)
            PDnieuw.Text = WG(28)
            ' Takes the last four characters of the period date, which is the year when the date
            ' is in dd-mm-yyyy form.
            Boekjaar = (Microsoft.VisualBasic.Right(WG(28), 4))

            ' The start-date option is shown for only one office name, compared in upper case.
            ' Otherwise BeginddDoen stays False.
            If instellingen.naamKantoor.ToUpper = "RENVOFEN" Then chk_Begindatum.Visible = True

        Catch ex As Exception
            ErModule = "WijzigDatum(DN) - Frm3Percent - FormLoad"
            ErPres()
            Exit Sub

        End Try

    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        ' Class for closing of application
        QuitApplication()

    End Sub

    Private Sub Cmd_Vorige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Vorige.Click
        Try
            Frm1Wg.Show()
            Me.Close()

            Exit Sub
        Catch ex As Exception
            ErModule = "WijzigDatum(DN) - Frm3Percent - Cmd_VorigeKlik"
            ErPres()
            Exit Sub

        End Try

    End Sub

    Private Sub cmd_Volgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Volgende.Click
        Try


            Dim SD(2) As String
            Dim i As Integer
            Dim Err As Integer

            '*** waarschuwing
            Oude = "LET OP: Periodedatums zijn van belang voor het bepalen van leeftijden (Aow) e.d. "
            Oude = Oude & vbCr
            Oude = Oude & "Daaraan kunnen consequenties verbonden zijn (tabellen e.d.)."
            Oude = Oude & vbCr
            Oude = Oude & "Dit wordt NIET gecorrigeerd door deze module."
            Oude = Oude & vbCr
            Oude = Oude & "Wilt u doorgaan?"

            ' Choosing No ends here, before any validation.
            Resp = MsgBox(Oude, vbYesNo, "Periodedatum en leeftijd")
            If Resp = vbNo Then
                Exit Sub
            End If

            '*** controleer datum
            SD(1) = PDoud.Text
            ' Hyphens become slashes so either separator is accepted. Mid is 1-based, so the
            ' checks at positions 3 and 6 require a two-digit day and month: "1/07/yyyy" fails
            ' because character 3 is "0".
            SD(1) = SD(1).Replace("-", "/")
            SD(2) = PDnieuw.Text
            SD(2) = SD(2).Replace("-", "/")
            For i = 1 To 2
                Err = 0

                If IsDatum(SD(i)) = False Then Err = 1   ' ongeldige datum

                If Mid(SD(i), 3, 1) <> "/" Then Err = 1


                If Mid(SD(i), 6, 1) <> "/" Then Err = 1

                If Err = 1 Then
                    MsgBox("Datum(formaat) niet goed." & " Nr. " & CStr(i), , "Wijzigen periodedatum")
                    ' Leaving the loop keeps Err at 1, so the check after the loop exits. When
                    ' date 1 is wrong, date 2 is not checked.
                    Exit For
                End If

            Next

            If Err = 1 Then Exit Sub

            Err = 0

            ' The comparison uses the normalised text, so "dd-mm-yyyy" and "dd/mm/yyyy" for the
            ' same day count as equal.
            If SD(1) = SD(2) Then
                MsgBox("Datums zijn gelijk aan elkaar", , "Wijzigen periodedatum")
                Exit Sub

            End If

            ' The raw box text, with its original separators, is what gets stored, not the
            ' normalised SD values.
            DDoud = PDoud.Text
            DDnw = PDnieuw.Text
            PerNr = GPeriode.Text

            Fase = 1

            Bron = Pad

            Fase = 7

            ErBnaam = Bron

            ' Adds a trailing backslash so a file name can be appended straight on, e.g. "C:\data"
            ' becomes "C:\data\".
            If Microsoft.VisualBasic.Right(ErBnaam, 1) <> "\" Then ErBnaam = ErBnaam & "\"

            Fase = 8
            BeginddDoen = chk_Begindatum.Checked
            Fase = 9
            ' Frm3Doen reads the shared variables set above.
            Me.Close()
            Frm3Doen.Show()

            Exit Sub

        Catch ex As Exception
            ErModule = "WijzigDatum(DN) - Frm3Percent - Cmd_VolgendeKlik"
            ErPres()
            Exit Sub

        End Try
    End Sub

    Private Sub cmd_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
        SendKeys.Send("{F2}")

    End Sub

    Private Sub lblNaamInh_Click(sender As Object, e As EventArgs)

    End Sub


    Private Sub PDnieuw_MaskInputRejected(sender As Object, e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles PDnieuw.MaskInputRejected

    End Sub
End Class
