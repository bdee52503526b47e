' Writes a withdrawal block of XML lines for one income relationship, and decides what happens
' once the form is first shown after the logging step. DoeIntrekking builds each line in the
' shared X, writes it to myStreamWriter, then calls CheckIso8859. The Shown handler runs
' Log3Actief only once. Outside series mode it then warns about fatal or suspected errors,
' continues automatically through cmdOK_Click, or moves on to Frm6PrLA. Every handler reports
' exceptions by setting ErModule and calling ErPres.
Imports System.IO
Imports SelnoDor.GeneralFunctions
Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caller must already have opened myStreamWriter. After this returns, X holds the last
    ''' line written.
    ''' </summary>
    Private Sub DoeIntrekking(ffNumIv As String, ffBsn As String, ffPersnr As String)
        Try
            Fase = 92

            X = vbTab & vbTab & vbTab
            X &= "<InkomstenverhoudingIntrekking>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            X = vbTab & vbTab & vbTab & vbTab
            X &= "<NumIV>" & ffNumIv & "</NumIV>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            ' SofiNr is written only when the value is longer than 7 characters. An empty value or
            ' "1234567" is left out, while an 8- or 9-character number is written.
            If ffBsn.Length > 7 Then
                X = vbTab & vbTab & vbTab & vbTab
                X &= "<SofiNr>" & ffBsn & "</SofiNr>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If
            ' PersNr is written only when the value is longer than 4 characters. So "1234" is
            ' skipped and "12345" is written.
            If ffPersnr.Length > 4 Then
                X = vbTab & vbTab & vbTab & vbTab
                X &= "<PersNr>" & ffPersnr & "</PersNr>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            X = vbTab & vbTab & vbTab
            X &= "</InkomstenverhoudingIntrekking>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

        Catch ex As Exception
            ' An exception stops writing partway through, so the lines already written stay in the
            ' stream.
            ErModule = "LA(dn) - FrmLog3 - Sub DoeIntrekking"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fase, ErBnaam and the variables cleared by AlleVarLeeg are reset before the form closes.
    ''' Frm0WgKies is shown before Close, so the application still has an open form.
    ''' </summary>
    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmdTerug.Click
        Try
            Fase = 0
            ErBnaam = ""
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog3 - cmdTerug_Click"
            ErPres()
        End Try
    End Sub
    Private Sub Frm5Log3_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ToolStripStatusLabel1.Visible = False

            cmdOK.Enabled = True
            cmdX.Enabled = True
            cmdTerug.Enabled = True

            ' The flag is set before Log3Actief runs, so a later Shown event skips the whole
            ' processing block.
            If Not Act2Gedaan Then

                Act2Gedaan = True
                Log3Actief()


                Fase = 512

                ' The final message is selected in LL so the list scrolls to it, and the progress
                ' bar is filled.
                If Not LaSerie Then
                    LTe = "Klaar. Klik op volgende voor een print op scherm."
                    LL.Items.Add(LTe)
                    LL.SelectedIndex = LL.Items.Count - 1
                    PB1.Value = PB1.Maximum
                    Me.Refresh()

                    cmdOK.Enabled = True

                    cmdX.Enabled = True
                    cmdTerug.Enabled = True
                End If

                ' In series mode the handler stops here, with no messages and no automatic
                ' continuation.
                If LaSerie Then Return

                ' With JopBel the message says processing will continue with the next employer.
                ' Otherwise the user is told to correct the errors and run the return again.
                If FataalFout Then
                    If JopBel Then
                        Oude = "Er zijn fatale fouten geconstateerd bij Werkgever " & WgNaam
                        Oude &= ChrW(13)
                        Oude &= "Het bestand met de jaarloonopgaaf wordt NIET gemaakt."
                        Oude &= ChrW(13)
                        Oude &= "Klik op VOLGENDE. Onderaan de print vindt u de foutmeldingen."
                        Oude &= ChrW(13)
                        Oude &= "Sluit daarna met X het printscherm en LogiSal gaat verder met dit proces."
                        Oude &= ChrW(13)
                        Oude &= "Als u op EINDE klikt wordt het proces afgebroken en worden eventuele volgende werkgevers niet meer gedaan."
                        MessKop = "Aangifte niet goed"
                        MessBody = Oude
                        Antw = MessageBox.Show(MessBody, MessKop,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Information)
                    Else
                        Oude = "Er zijn fatale fouten geconstateerd. Het xml-bestand kan NIET worden gemaakt."
                        Oude &= ChrW(13)
                        Oude &= "Klik op volgende en u ziet wel de print met daaronder de foutmeldingen."
                        Oude &= ChrW(13)
                        Oude &= "Verbeter de fouten en doe de loonaangifte nogmaals."
                        MessKop = "Loonaangifte niet goed"
                        MessBody = Oude
                        Antw = MessageBox.Show(MessBody, MessKop,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Information)
                    End If
                Else  ' Niet fataal
                    ' Suspected errors are only reported when JopBel is off. With JopBel they fall
                    ' through to the branch below as if there were none.
                    If VermoedFout And Not JopBel Then
                        Oude = "Er zijn vermoedelijke fouten geconstateerd."
                        Oude &= ChrW(13)
                        Oude &= "Klik op volgende en u ziet de print met daarop de foutmeldingen."
                        Oude &= ChrW(13)
                        Oude &= "U kunt daar wel op VOLGENDE klikken en dan het bestand maken."
                        Oude &= ChrW(13)
                        Oude &= "Advies is evenwel: fouten verbeteren en overdoen."
                        MessKop = "Loonaangifte vermoedelijk niet goed"
                        MessBody = Oude
                        Antw = MessageBox.Show(MessBody, MessKop,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Information)

                    Else
                        ' The buttons are disabled and cmdOK_Click is called directly, as if the
                        ' user had clicked OK. The Return skips the JopBel step below.
                        If AllTheWay Then
                            cmdOK.Text = "Moment"
                            cmdOK.Enabled = False
                            cmdX.Enabled = False
                            cmdTerug.Enabled = False
                            cmdOK_Click(sender, e)
                            Return
                        End If


                        ' This is reached only without fatal errors and without AllTheWay. VanHist
                        ' is cleared before Frm6PrLA opens.
                        If JopBel Then
                            VanHist = False
                            Frm6PrLA.Show()
                            Me.Close()
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog3 - FrmLog3_Shown"
            ErPres()
        End Try
    End Sub
End Class
