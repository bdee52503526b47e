' Loading this form prepares the screen shown just before the payroll return XML is put together:
' it sets a title with the year and employer name and shows a fixed explanation. Cancel resets the
' shared phase and error fields, writes a module record and ends the program. OK locks the
' buttons, shows a busy state and hands over to Frm6PrLA.
Imports SelnoDor.GeneralFunctions


Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form


    Private Sub FrmLog3_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load


        Try
            ' BringToFront and showing the progress bar each have their own empty Try, so a
            ' failure there does not skip setting the title and message.
            Try
                Me.BringToFront()
            Catch ex As Exception
            End Try

            Try
                PB1.Visible = True    'ProgressBar
            Catch ex As Exception
            End Try

            Me.Text = "Samenstellen XML bestand loonaangifte " & Jaar & "  " & WgNaam

            ' The text is built in the shared Oude variable, with Chr(13) between sentences, and
            ' then copied to label3.
            Oude = "Nu wordt de aangifte werkelijk samengesteld."
            Oude += Chr(13)
            Oude += "Als er fouten worden geconstateerd dan wordt dat gemeld en worden die fouten meegeprint op de volgende print."
            Oude += Chr(13)
            Oude += "U kunt in het volgende scherm printen en al dan niet de werkelijke aangifte maken."
            Oude += Chr(13)
            Oude += "Bovenaan het volgende scherm vindt u ook knoppen voor het opslaan en/of verzenden van de aangifte."

            label3.Text = Oude
        Catch ex As Exception
            ' Each handler stores its own location in ErModule before calling ErPres, so a
            ' reported error names where it happened.
            ErModule = "LA(dn) - FrmLog3 - FrmLog3_Load"
            ErPres()
        End Try

    End Sub
    Private Sub cmdX_Click(sender As Object, e As System.EventArgs) Handles cmdX.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' The record is keyed by "LoonAangifte" plus the login name.
            SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
            Close()
            QuitApplication()

        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog3 - CmdX_click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As System.EventArgs) Handles cmdOK.Click
        Try
            ErBnaam = ""
            Fase = 0
            PB1.Visible = False
            ToolStripStatusLabel1.Visible = True
            Cursor = Cursors.WaitCursor
            cmdOK.Enabled = False
            cmdX.Enabled = False
            cmdTerug.Enabled = False
            ' Refresh repaints at once, so the disabled buttons and wait cursor appear before the
            ' next form opens.
            Refresh()
            VanHist = False
            My.Forms.Frm6PrLA.Show()
            Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog3 - CmdOK_click"
            ErPres()
        End Try
    End Sub

End Class
