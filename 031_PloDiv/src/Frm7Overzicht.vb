' Shows a summary step of a multi-form wizard and leads on to the period step. On load, the menu
' code in the settings and the delivery kind in LevSrt choose the window title, the picture and a
' heading. The form then builds a text from shared values (year, target file, sender identity
' numbers and address) and lists the selected employers. The buttons and keys move between forms,
' open help or quit. Every handler that catches errors first writes its own location into ErModule
' and then calls ErPres.
Imports SelnoDor

Public Class Frm7Overzicht
    ''' <summary>
    ''' Opens the same help page as F1 and F2 in the KeyDown handler, based on the current Helpadres
    ''' value.
    ''' </summary>
    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Help.ShowHelp(Me, "https://support.helpdesk.example/kennisbank/" & Helpadres)
    End Sub


    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        QuitApplication()
    End Sub

    ''' <summary>
    ''' The previous form is shown before this one is hidden, so a window stays visible while the
    ''' forms switch.
    ''' </summary>
    Private Sub CmdVorige_Click(sender As Object, e As EventArgs) Handles CmdVorige.Click
        Frm6Bestem.Show()
        Me.Hide()
    End Sub

    Private Sub Frm7Overzicht_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Fase and ErBnaam are cleared at the start of the handler, as in Load, so an error
            ' report does not carry values left over from an earlier step.
            Fase = 0
            ErBnaam = ""
            ' Enter is turned into a Tab so it moves focus to the next control. Suppressing the
            ' key stops the focused control from also handling the Enter.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.helpdesk.example/kennisbank/" & Helpadres)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm7Overzicht - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub Frm7Overzicht_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            Me.BringToFront()
            Dim S As String = ""
            Dim j As Integer = 0
            Fase = 2
            ' Codes 61 to 63 and 67 depend on LevSrt: 1 gives the periodic wage report title and
            ' any other value gives the employment notice title. Codes 65 and 66 ignore LevSrt.
            ' Codes 61 to 63 keep the picture already on the form.
            If instellingen.keuzeMenu = "61" Then
                If LevSrt = 1 Then
                    Me.Text = "Periodieke loonopgaaf Colland/GUO-Agrarisch"
                Else
                    Me.Text = "Melding dienstverband Colland/GUO-Agrarisch"
                End If
            ElseIf instellingen.keuzeMenu = "62" Then
                If LevSrt = 1 Then
                    Me.Text = "Periodieke loonopgaaf Colland/GUO-Vlees"
                Else
                    Me.Text = "Melding dienstverband Colland/GUO-Vlees."
                End If
            ElseIf instellingen.keuzeMenu = "63" Then
                If LevSrt = 1 Then
                    Me.Text = "Periodieke loonopgaaf Colland/GUO-Tabak"
                Else
                    Me.Text = "Melding dienstverband Colland/GUO-Tabak"
                End If
            ElseIf instellingen.keuzeMenu = "65" Then
                Me.Text = "Periodieke loonopgaaf Recreatie"
                PictureBox1.Image = PicRecreatie.Image
            ElseIf instellingen.keuzeMenu = "66" Then
                Me.Text = "Periodieke loonopgaaf Stipp Uitzendpensioen"
                PictureBox1.Image = PicStipp.Image
            ElseIf instellingen.keuzeMenu = "67" Then
                ' The LevSrt test below always replaces this title.
                Me.Text = "Periodieke loonopgaaf Schilders"
                If LevSrt = 1 Then
                    Me.Text = "Periodieke loonopgaaf Schilders"
                Else
                    Me.Text = "Melding dienstverband Schilders"
                End If
                PictureBox1.Image = PicAO.Image
            Else
                ' Any code other than 61 to 63 or 65 to 67 shows the code in a message and calls
                ' QuitApplication.
                MsgBox("Geen juiste aanstuurcode " & instellingen.keuzeMenu)
                QuitApplication()
            End If
            If instellingen.keuzeMenu = "61" Then
                If LevSrt = 1 Then
                    Oude = "Periodieke Loonopgave GUO-Agrarisch."
                Else
                    Oude = "Melding Dienstverband GUO-Agrarisch."
                End If
            ElseIf instellingen.keuzeMenu = "62" Then
                If LevSrt = 1 Then
                    Oude = "Periodieke Loonopgave GUO-Vlees."
                Else
                    Oude = "Melding Dienstverband GUO-Vlees."
                End If
            ElseIf instellingen.keuzeMenu = "63" Then
                If LevSrt = 1 Then
                    Oude = "Periodieke Loonopgave GUO-Tabak"
                Else
                    Oude = "Melding Dienstverband GUO-Tabak"
                End If
            ElseIf instellingen.keuzeMenu = "65" Then
                Oude = "PLO Recreatie"
            ElseIf instellingen.keuzeMenu = "66" Then
                Oude = "Periodieke loonopgaaf Stipp Uitzendpensioen"
            ElseIf instellingen.keuzeMenu = "67" Then
                If LevSrt = 1 Then
                    Oude = "Periodieke loonopgaaf Schilders"
                Else
                    Oude = "Melding dienstverband Schilders"
                End If
            Else
                Oude = "fout"
            End If
            ' Lines are joined with vbCr. The summary starts with the heading, the year and the
            ' target path, then the identity lines and the sender block.
            S = S & Oude
            S = S & vbCr
            S = S & "Boekjaar = " & ditJaar.ToString
            S = S & vbCr
            S = S & "Naam en adres van het bestand = " & DoelPadNaam
            S = S & vbCr
            Oude = "Inzender van het bestand = "
            Dim Goed As String
            ' Inzender 0 means the licence holder sends the file. Three of its own numbers are
            ' listed, each marked " (Goed)" when its flag is True and " (Fout)" otherwise. Goed is
            ' reset before each test because the previous result would otherwise carry over.
            If Inzender = 0 Then
                Oude = Oude & "licentiehouder"
                Goed = " (Goed)"
                If Not EigenLBnr Then Goed = " (Fout)"
                S = S & "Uw LBnummer = " & EigenLB & Goed
                S = S & vbCr
                Goed = " (Goed)"
                If Not EigenUVInr Then Goed = " (Fout)"
                S = S & "Uw UVInummer = " & EigenUVI & Goed
                S = S & vbCr
                Goed = " (Goed)"
                If Not EigenGuoInzNr Then Goed = " (Fout)"
                ' Only the label text depends on the code; GuoInzNr and EigenGuoInzNr are used
                ' either way.
                If instellingen.keuzeMenu = "64" Then
                    S = S & "Uw Cordares relatienr = " & GuoInzNr & Goed
                Else
                    S = S & "Uw inzendernr = " & GuoInzNr & Goed
                End If
            Else
                Oude = Oude & "werkgever"
            End If
            ' For code 66 the sender line, the sender address and the employer count are left out,
            ' so the sender line built in Oude is not shown for that code.
            If instellingen.keuzeMenu <> "66" Then
                S = S & vbCr
                S = S & Oude
                S = S & vbCr
                S = S & "Afzender naam: " & AfzNaam
                S = S & vbCr
                S = S & "Afzender straat: " & AfzStraat
                S = S & vbCr
                S = S & "Afzender woonplaats: " & AfzWpl
                S = S & vbCr
                S = S & "Aantal werkgevers = " & CStr(WgSelectDexLaatste)
                S = S & vbCr
            End If
            lblOz.Text = S
            List1.Items.Clear()
            ' The list reads WgSelectDex from index 1 up to WgSelectDexLaatste, the same count
            ' shown above. For example, a count of 3 adds entries 1, 2 and 3. A count of 0 adds
            ' nothing.
            For j = 1 To WgSelectDexLaatste
                List1.Items.Add(WgSelectDex(j))
            Next
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm7Overzicht - FrmLoad"
            ErPres()
        End Try
    End Sub


    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            ' Code 66 goes on to its own period form. Every other code goes to the shared period
            ' form.
            If instellingen.keuzeMenu = "66" Then
                Frm81TijdvakStipp.Show()
            Else
                Frm8Tijdvak.Show()
            End If
            Me.Hide()
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm7Overzicht - CmdVolgende"
            ErPres()
        End Try
    End Sub

    Private Sub lblOz_Click(sender As Object, e As EventArgs) Handles lblOz.Click

    End Sub
End Class
