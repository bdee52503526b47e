' Lists the XML files found in the folder held in Bron, lets the user pick one or more, and passes
' the picks on to the next form. Load fills the 1-based Best array and the list box in the same
' order, so list index i always corresponds to Best(i + 1). The Next button copies the selected
' names into the shared LASelectDex array and its count LASelectDexLaatste, then shows
' Frm5LAcontr. The Back button, also used when the folder has no XML files, empties both arrays
' and returns to Frm3MapLA.
Imports LogiSal.CustomComboClass
Imports SelnoDor.GeneralFunctions

Public Class Frm4Las
    ''' <summary>
    ''' Filled from index 1 upward and index 0 stays unused, so up to 10000 names fit.
    ''' </summary>
    Dim Best(10000) As String 'tijdelijk voorraad plek
    ''' <summary>
    ''' Count of names in Best, which is also the highest filled index.
    ''' </summary>
    Dim BestLaatste As Integer

    Private Sub Frm4Las_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus to the next control, as Tab would.
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, Localhelp)
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "Imp3en(DN) - Frm4LAS - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub Frm4Las_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            Dim bestnR As Integer = 0 'teller
            LstLas.Items.Clear() 'leegmaken en opvullen
            lblBron.Text = "XML-bestanden in de map: " + Bron
            ' The trailing backslash is added only after the label has been set, and it changes
            ' the shared Bron itself.
            If Strings.Right(Bron, 1) <> "\" Then Bron = Bron + "\"
            Fase = 1
            ' Dir returns the first matching name, and each later Dir() call returns the next one;
            ' an empty string ends the loop.
            Dim bestaand As String = Dir(Bron, FileAttribute.Normal)
            While (bestaand <> "")
                If bestaand <> "." And bestaand <> ".." Then
                    ' Only the last three characters are compared, without regard to case; for
                    ' example "loon.Xml" gives "XML" and is stored as "LOON.XML".
                    If UCase(Strings.Right(bestaand, 3)) = "XML" Then
                        bestnR += 1 'bestandsvoorraad bijwerken
                        Best(bestnR) = UCase(bestaand)
                    End If
                End If
                bestaand = Dir()
            End While
            BestLaatste = bestnR 'voorraad bijwerken
            For bestnR = 1 To BestLaatste
                LstLas.Items.Add(Best(bestnR)) 'listok vullen (multiselect)
            Next bestnR
            Oude = "U kunt de XML files (loonaangiften) selecteren. "
            Oude += "Gebruik Ctrl-Klik voor meervoudigde selectie. "
            Oude += "Als u alle files wenst dan klikt u hieronder op SELECTIE OMDRAAIEN."
            lblkop.Text = Oude
            ' With no XML files the user is told so and sent back through the Back handler, which
            ' closes this form.
            If BestLaatste = 0 Then
                MessKop = "LogiSal Import Derden"
                MessBody = "Er zijn geen XML-bestanden in deze map aangetroffen." +
                            " Selecteer een andere map."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK,
                          MessageBoxIcon.Exclamation)
                CmdVorige_Click(Me, e)
                Exit Sub
            End If 'het is leeg
        Catch ex As Exception
            ErModule = "Imp3en(DN) - Frm4LAS - FormLoad"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Try
            Fase = 0 : ErBnaam = ""
            Process.Start("http://www.helpdesk.example/html/helpdesk/Importeren_Werknemers.htm")
        Catch ex As Exception
            ErModule = "LS_Imp3en - frm_4LAS - cmd_Help_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "LS_Imp3en - frm4LAS - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdVorige_Click(sender As Object, e As EventArgs) Handles CmdVorige.Click
        Try
            Fase = 0 : ErBnaam = ""
            Fase = 3
            Dim laskR As Integer = 0 'teller
            Fase = 5
            LstLas.Items.Clear()
            Fase = 7
            ' Clears the previous selection so that a later pass through this form starts with an
            ' empty list.
            For laskR = 1 To LASelectDexLaatste
                LASelectDex(laskR) = ""
            Next laskR
            LASelectDexLaatste = 0 'voorraad legmaken
            Fase = 9
            For laskR = 1 To BestLaatste
                Best(laskR) = ""
            Next laskR
            BestLaatste = 0 'voorraad legmaken
            Fase = 15
            Frm3MapLA.Show() : Me.Close() 'form4 sluit
        Catch ex As Exception
            ErModule = "LS_Imp3en - frm4Las- cmd_Vorige_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 0 : ErBnaam = ""
            Fase = 3
            Dim bestnR As Integer = 0 'geslecteerde
            Dim wnR As Integer = 0 'teller
            ' List index is 0-based and Best is 1-based: with items 0 and 2 selected,
            ' LASelectDex(1) = Best(1), LASelectDex(2) = Best(3), and the count becomes 2.
            For bestnR = 0 To LstLas.Items.Count - 1
                If LstLas.GetSelected(bestnR) = True Then
                    wnR += 1
                    LASelectDex(wnR) = Best(bestnR + 1)
                End If
            Next bestnR
            Fase = 14 'evt LA bestanden naar form5
            LASelectDexLaatste = wnR
            Fase = 17
            ' With nothing selected the user stays on this form, and focus goes back to the list.
            If LASelectDexLaatste = 0 Then
                MessKop = "LogiSal Import Derden"
                MessBody = "Wilt u eerst bestanden selecteren?"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK,
                        MessageBoxIcon.Question)
                LstLas.Focus() : Exit Sub
            End If
            Fase = 19
            Frm5LAcontr.Show() 'form5 tonen
            ' This form is hidden rather than closed, unlike with the Back button.
            Me.Hide() 'form4 verbergen
        Catch ex As Exception
            ErModule = "LS_Imp3en - frm4Las - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdSelectOm_Click(sender As Object, e As EventArgs) Handles CmdSelectOm.Click
        Try
            Fase = 0 : ErBnaam = ""
            Dim i As Integer
            For i = 0 To LstLas.Items.Count - 1
                ' Flips each item's selection; with nothing selected this selects all files, as
                ' the heading text tells the user.
                LstLas.SetSelected(i, Not LstLas.GetSelected(i)) 'selectie omdraaien
            Next i
        Catch ex As Exception
            ErModule = "LS_Imp3en - frm4Las- cmd_SelectOm_Click"
            ErPres()
        End Try
    End Sub

End Class
