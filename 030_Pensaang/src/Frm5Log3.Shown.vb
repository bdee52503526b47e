' Runs the final processing step of a pension return once, when the form is first shown, and sets
' the user's next options from the result. The Shown handler calls Log3Actief, sets Fase to 512
' and then checks shared flags in order: LaSerie, FataalFout, VermoedFout, and finally AllTheWay
' or JopBel. Depending on these flags it shows a warning, continues automatically or moves on to
' Frm6PrLA. The back button resets Fase and ErBnaam, calls AlleVarLeeg and returns to Frm0WgKies.
Imports SelnoDor
Imports LHC

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

#Region "Terug"
    ''' <summary>
    ''' Resets the shared state before showing the other form, so Frm0WgKies starts with Fase 0 and
    ''' an empty ErBnaam. Me.Close comes last, after the next form is already shown.
    ''' </summary>
    Private Sub CmdTerug_Click(sender As Object, e As EventArgs) Handles CmdTerug.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            AlleVarLeeg()

            Frm0WgKies.Show()
            Me.Close()

        Catch ex As Exception
            ' ErModule is set before ErPres so the error report names this handler.
            SelnoDor.GeneralFunctions.ErModule = "PaSaTkp - FrmLog3 - CmdTerug_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
#End Region

    Private Sub Frm5Log3_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            PB1.Visible = True
            ToolStripStatusLabel1.Visible = False

            If AllTheWay Then
                cmdX.Enabled = False
                CmdTerug.Enabled = False
            Else
                cmdOK.Enabled = True
                cmdX.Enabled = True
                CmdTerug.Enabled = True
            End If


            ' Act2Gedaan lets the processing run only once. Any later showing of the form skips
            ' everything below and leaves the buttons as set above.
            If Act2Gedaan Then
            Else
                Act2Gedaan = True

                Log3Actief()
                ' Fase is set to 512 only after Log3Actief has returned without throwing.
                SelnoDor.GeneralFunctions.Fase = 512

                ' Outside a series, a completion line is added to LL and selected so the list
                ' scrolls to it, and the progress bar is filled.
                If LaSerie Then
                Else
                    LTe = "Klaar. Klik op volgende voor een print op scherm."
                    LL.Items.Add(LTe)
                    LL.SelectedIndex = LL.Items.Count - 1
                    PB1.Value = PB1.Maximum
                    Refresh()
                End If

                cmdOK.Enabled = True
                cmdX.Enabled = True

                ' LaSerie is checked first, so a series run shows no warnings. FataalFout takes
                ' precedence over VermoedFout.
                If LaSerie Then

                ElseIf FataalFout Then
                    Refresh()

                    ' With JopBel the message also says that later employers continue unless the
                    ' process is aborted.
                    If JopBel Then
                        SelnoDor.GeneralFunctions.Oude = "Er zijn fatale fouten geconstateerd bij Werkgever " & WgNaam
                        SelnoDor.GeneralFunctions.Oude += vbCr
                        SelnoDor.GeneralFunctions.Oude += "Het bestand met de jaarloonopgaaf wordt NIET gemaakt."
                        SelnoDor.GeneralFunctions.Oude += vbCr
                        SelnoDor.GeneralFunctions.Oude += "Klik op VOLGENDE. Onderaan de print vindt u de foutmeldingen."
                        SelnoDor.GeneralFunctions.Oude += vbCr
                        SelnoDor.GeneralFunctions.Oude += "Sluit daarna met X het printscherm en LogiSal gaat verder met dit proces."
                        SelnoDor.GeneralFunctions.Oude += vbCr
                        SelnoDor.GeneralFunctions.Oude += "Als u op EINDE klikt wordt het proces afgebroken en worden eventuele volgende werkgevers niet meer gedaan."
                        MessKop = "Aangifte niet goed"
                        MessBody = SelnoDor.GeneralFunctions.Oude
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        cmdX.Enabled = True
                        Refresh()
                    Else
                        SelnoDor.GeneralFunctions.Oude = "Er zijn fatale fouten geconstateerd. Het xml-bestand kan NIET worden gemaakt."
                        SelnoDor.GeneralFunctions.Oude += vbCr
                        SelnoDor.GeneralFunctions.Oude += "Klik op volgende en u ziet wel de print met daaronder de foutmeldingen."
                        SelnoDor.GeneralFunctions.Oude += vbCr
                        SelnoDor.GeneralFunctions.Oude += "Verbeter de fouten en doe de Pensioenaangifte nogmaals."
                        cmdX.Enabled = True
                        cmdOK.Enabled = True
                        CmdTerug.Enabled = True
                        Refresh()

                        MessKop = "Pensioenaangifte niet goed"""
                        MessBody = SelnoDor.GeneralFunctions.Oude
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                ElseIf VermoedFout And Not JopBel Then
                    ' This branch is reached only without JopBel. With JopBel, suspected errors
                    ' fall through to the final Else.
                    Refresh()

                    SelnoDor.GeneralFunctions.Oude = "Er zijn vermoedelijke fouten geconstateerd."
                    SelnoDor.GeneralFunctions.Oude += vbCr
                    SelnoDor.GeneralFunctions.Oude += "Klik op volgende en u ziet de print met daarop de foutmeldingen."
                    SelnoDor.GeneralFunctions.Oude += vbCr
                    SelnoDor.GeneralFunctions.Oude += "U kunt daar wel op VOLGENDE klikken en dan het bestand maken."
                    SelnoDor.GeneralFunctions.Oude += vbCr
                    SelnoDor.GeneralFunctions.Oude += "Advies is evenwel: fouten verbeteren en overdoen."

                    MessKop = "Pensioenaangifte vermoedelijk niet goed"
                    MessBody = SelnoDor.GeneralFunctions.Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    cmdOK.Enabled = True
                    cmdX.Enabled = True
                Else
                    ' On a clean result, AllTheWay calls cmdOK_Click directly with the same
                    ' arguments. Otherwise JopBel moves on to Frm6PrLA with VanHist False. Without
                    ' either flag, the form waits for the user.
                    If AllTheWay Then
                        cmdOK_Click(sender, e)
                    Else
                        If JopBel Then
                            VanHist = False
                            Frm6PrLA.Show()
                            Me.Close()
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' The error tag names this Shown handler for ErPres.
            SelnoDor.GeneralFunctions.ErModule = "PaSaTkp - FrmLog3 - FrmLog3_Shown"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub
End Class
