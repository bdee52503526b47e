' A form that resets one employer's administration back to the defaults of a chosen branch master,
' for any mix of four parts: deductions, wage codes, reservations and general ledger. Load lists
' the branch masters from BraList, reads the employer's current data into the shared WG array,
' pads WG(40) and snapshots WG into OriWg. CmdDoeHerstel_Click validates the choices, reads the
' chosen master into a local array and may refuse to go on. After a confirmation it overwrites WG
' slots, rewrites the employer files and copies template files into the employer folder. All state
' passes through shared module variables such as Pad, WgNr, Bnaam, WG, BraList and BraNr.
Imports System.IO
Imports SelnoDor.GeneralFunctions
Public Class frmHerstel

    ''' <summary>
    ''' SchrijfOpenBestandenFix is called with True on Load and with False here, for the same WG.dat
    ''' path, so the two calls bracket the form's lifetime.
    ''' </summary>
    Private Sub frmHerstel_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 661
            Bnaam = Pad & WgNr & "\" & WgNr & "WG.dat"
            SchrijfOpenBestandenFix(False, False)
        Catch ex As Exception
            ErModule = "WG(dn) - FrmHerstel - FormClosing"
            ErPres()
        End Try
    End Sub


    Private Sub frmHerstel_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter is turned into a Tab so it moves focus to the next control instead of acting
            ' on it; suppressing the key stops the original Enter from also being handled.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/werkgever-herstellen")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "WgMut - FormKeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frmHerstel_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Fase = 661
            Bnaam = Pad & WgNr & "\" & WgNr & "WG.dat"
            ' Bnaam must already name this employer's WG.dat, because the call reads the shared
            ' variable set on the line above.
            SchrijfOpenBestandenFix(True, False)
            Fase1() 'openen @BR.dat
            'Branchemaster wordt in LstBra getoond.
            Fase = 20
            LstBra.Items.Clear()
            ' BraList is 1-based up to Bralaatste, so list index i shows BraList(i + 1, 2);
            ' LstBra_SelectedIndexChanged relies on that offset.
            For I = 1 To Bralaatste
                LstBra.Items.Add(BraList(I, 2))
            Next I
            Fase = 346

            'Uitleg wat er gebeurt.
            Oude = "Kies aan de linkerkant welke onderdelen u wilt herstellen."
            Oude &= Chr(13)
            Oude &= "Hersteld wordt naar de gegevens zoals die in de demo standaard aangemaakt worden."
            Oude &= Chr(13)
            Oude &= "Alle inhoudingen worden aangepast c.q. gereset."
            Oude &= Chr(13)
            Oude &= "Maak altijd eerst een kopie. Dit proces is niet omkeerbaar."

            lblWacht.Text = Oude
            Bnaam = Pad & WgNr & "\" & WgNr & "WG.dat"
            LeesWgStam()
            LeesReserveringen(WgNr)
            LeesLoonKode(WgNr)
            LeesGrootboek(WgNr)
            ' WG(40) is padded with "0" to five characters, and the following Ifs then run in
            ' order, each seeing the length left by the one before. Any shorter value therefore
            ' cascades to 17 characters. For example, an empty value becomes "00000", then
            ' "0000011", then nine "0"s and a final "1", giving "00000110000000001". A value of 17
            ' or more characters is left as is.
            While Len(WG(40)) < 5
                WG(40) = WG(40) & "0"
            End While
            If Len(WG(40)) = 5 Then
                WG(40) = WG(40) & "11"
            End If
            If Len(WG(40)) = 6 Then
                WG(40) = WG(40) & "1"
            End If
            If Len(WG(40)) = 7 Then
                WG(40) = WG(40) & "0"
            End If
            If Len(WG(40)) = 8 Then
                WG(40) = WG(40) & "0" 'Secondant
            End If
            If Len(WG(40)) = 9 Then
                WG(40) = WG(40) & "0"
            End If
            If Len(WG(40)) = 10 Then
                WG(40) = WG(40) & "0"
            End If
            If Len(WG(40)) = 11 Then
                WG(40) = WG(40) & "0"
            End If
            If Len(WG(40)) = 12 Then
                WG(40) = WG(40) & "0" 'Bij Bmhk achter ZAM “:1”
            End If
            If Len(WG(40)) = 13 Then
                WG(40) = WG(40) & "0"
            End If
            If Len(WG(40)) = 14 Then
                WG(40) = WG(40) & "0"
            End If
            If Len(WG(40)) = 15 Then
                WG(40) = WG(40) & "0"
            End If
            If Len(WG(40)) = 16 Then
                WG(40) = WG(40) & "1" 'Bij PL codes achter ZAM "::1"
            End If
            ' Slots 1 to 950 are copied into OriWg after the padding, so OriWg holds the loaded
            ' state including the filled-in WG(40).
            For I = 1 To 950
                OriWg(I) = WG(I)
            Next I
            LblNr.Text = WgNr
            TxtNaam.Text = WG(1)
        Catch
        End Try

    End Sub

    Private Sub chkInh_CheckedChanged(sender As Object, e As EventArgs) Handles chkInh.CheckedChanged
        Try
            ' The branch list only matters when deductions are restored, and CmdDoeHerstel_Click
            ' only demands a selection in that case.
            If chkInh.Checked Then
                LstBra.Enabled = True
            Else
                LstBra.Enabled = False
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmHerstel - ChkInh-CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub CmdDoeHerstel_Click(sender As Object, e As EventArgs) Handles CmdDoeHerstel.Click
        Try
            Dim Deel(1000) As String
            Dim LetterIn As Char
            Dim Tab As String = ""
            Dim Merk As Integer
            Dim I As Integer
            Dim Gelukt As Boolean
            Dim SlFile(5000) As String
            Dim Aantal As Integer
            Dim Jablok As Boolean
            Gelukt = False
            ' At least one of the four parts must be ticked, or nothing is done.
            If Not chkInh.Checked And Not ChkLK.Checked And Not ChkGrt.Checked And Not ChkResv.Checked Then
                MessageBox.Show("Vink ten minste 1 van de onderdelen links aan om die te herstellen.", "Herstellen", MessageBoxButtons.OK)
                Exit Sub
            End If
            If chkInh.Checked And LstBra.SelectedIndex < 0 Then
                MessageBox.Show("Kies een branche.", "Herstellen", MessageBoxButtons.OK)
                Exit Sub
            End If
            If chkInh.Checked Then
                ' BraList(BraNr, 1) holds the master's file name, and any name containing "DGA" in
                ' any case is refused before anything is read.
                If InStr(Trim(UCase(BraList(BraNr, 1))), "DGA") > 0 Then
                    MessageBox.Show("U kunt niet herstellen naar DGA. Maak een nieuwe administratie en kopieer de werknemer. ", "DGA")
                    Exit Sub
                End If
                'Branchemaster lezen
                Fase = 510
                Bnaam = Pad & BraList(BraNr, 1)
                ErBnaam = Bnaam
                ' Lines are stored from Deel(1) upward because Merk is incremented before each
                ' store, so Deel(n) is line n of the master file.
                Using SR As StreamReader = New StreamReader(ErBnaam)
                    Do While Not SR.EndOfStream
                        Merk += 1
                        Deel(Merk) = AanhalingstekensWeg(SR.ReadLine)
                    Loop
                End Using

                'Check Zvwl
                'In Branche
                HsZvwBrM = 0
                ' Both searches record the first slot holding "WNSZVW*", ignoring case, or leave 0
                ' when there is none. A mismatch means the marker would move once slots are copied
                ' from the master.
                For I = 1 To 950
                    If UCase(Deel(I)) = "WNSZVW*" Then
                        HsZvwBrM = I
                        Exit For
                    End If
                Next I
                'In werkgever
                HsZvwBest = 0
                For I = 1 To 950
                    If UCase(WG(I)) = "WNSZVW*" Then
                        HsZvwBest = I
                        Exit For
                    End If
                Next I
                'Check Zvwl - #3088 Mochten branche en werknemer niet (meer) overeenkomen.
                If HsZvwBrM <> HsZvwBest Then
                    Fout = 0
                    I = 0
                    ' Dir with a path starts the listing and each Dir() without arguments returns
                    ' the next name, until "" ends the loop. Only names with "SL" as their fourth
                    ' and fifth characters are collected.
                    Tab = Dir(Pad & WgNr & "\") 'SL's op rijtje zetten
                    Do Until Tab = ""
                        If Tab <> "." And Tab <> ".." Then
                            Tab = UCase(Tab)
                            If Mid(Tab, 4, 2) = "SL" Then 'SL in 4 en 5
                                I += 1
                                SlFile(I) = Tab
                            End If
                        End If
                        Tab = Dir()
                    Loop
                    Aantal = I
                    For Merk = 1 To Aantal
                        Fase = 888
                        Jablok = True
                        Bnaam = Pad & WgNr & "\" & SlFile(Merk)
                        I = 0
                        ' If any collected SL file can be opened and read to its end, the employer
                        ' counts as having postings and the restore is stopped. Files that fail to
                        ' open are skipped through the empty Catch.
                        Try
                            Using SR As StreamReader = New StreamReader(Bnaam)
                                Do While Not SR.EndOfStream
                                    I += 1
                                    Oude = AanhalingstekensWeg(SR.ReadLine)
                                Loop
                            End Using
                        Catch
                            Jablok = False
                        End Try
                        If Jablok Then
                            Fout = 1
                            Exit For
                        End If
                    Next Merk
                    If Fout = 1 Then
                        Oude = "Deze administratie kan niet zonder meer hersteld worden omdat er al boekingen zijn "
                        Oude &= "en omdat de Inhouding Zvw niet op dezelfde plek terecht blijkt te komen."
                        Oude &= Chr(13)
                        Oude &= "Dit proces wordt afgebroken."
                        Oude &= Chr(13)
                        Oude &= "Raadpleeg de helpdesk. Mogelijk kunnen zij deze werkgever wel voor u herstellen."
                        MessageBox.Show(Oude, "Herstellen niet toegestaan", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        frmWgKies.Show()
                        Me.Close()
                        Exit Sub
                    End If 'Fout=1
                End If 'HsZvwBrm <> HsZvwBest 
            End If 'chkInh.Checked
            Oude = "Dit proces is niet omkeerbaar."
            Oude &= Chr(13)
            Oude &= "Heeft u een kopie van de administratie gemaakt?"

            ' Answering No returns to frmWgKies before any file or WG slot has been changed.
            If MessageBox.Show(Oude, "Herstellen", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                frmWgKies.Show()
                Me.Close()
                Exit Sub
            End If
            'Branchemaster zetten
            Dim Resvnaam As String = "leeg"
            Dim Lknaam As String = "leeg"
            If chkInh.Checked Then
                Fase = 508
                ZvwlaagAan = False
                'Eerst zoeken naar looncodebestand
                Fase = 512
                Lknaam = "leeg"
                ' Deel(7) names the master's wage-code file when it starts with "LKB", and the
                ' remainder is the file name under Pad, so "LKBx.dat" gives "x.dat". "leeg" marks
                ' that none was found and makes the copy below fall back to maslk.fix. Both names
                ' keep "leeg" when deductions are not restored.
                If Strings.Left(Deel(7), 3) = "LKB" Then
                    Lknaam = Strings.Right(Deel(7), Len(Deel(7)) - 3)
                End If

                '15-10-2012 Ook Reservering pakken: dit was niet geimplementeerd
                Fase = 513
                Resvnaam = "leeg"
                ' The same rule applies to Deel(9) with the prefix "REV", for the reservations
                ' file.
                If Strings.Left(Deel(9), 3) = "REV" Then
                    Resvnaam = Strings.Right(Deel(9), Len(Deel(9)) - 3)
                End If
                Oude = Resvnaam
                ' Only slots 50 to 950 are taken from the master, so the employer's slots 1 to 49
                ' survive, apart from slot 14 which is restored below.
                For I = 50 To 950
                    WG(I) = Deel(I)
                Next I
                ' The slot just before the first "WNSZVWV*" marker is set from ZvwlaagAan. Because
                ' that flag is cleared above, this writes "N".
                For I = 50 To 950
                    If WG(I) = "WNSZVWV*" Then
                        If ZvwlaagAan Then
                            WG(I - 1) = "J"
                        Else
                            WG(I - 1) = "N"
                        End If
                        Exit For
                    End If
                Next I
                'Naam terughalen
                WG(14) = Deel(14)

                'PL's koppelen
                KoppelLVPalles()
                ' WG is written out only after KoppelLVPalles has run, and OriWg is refreshed to
                ' match what was saved.
                SchrijfWgStam()
                SchrijfWgReserv()
                For I = 1 To 950
                    OriWg(I) = WG(I)
                Next I
            End If 'chkHbm

            If ChkLK.Checked Then
                'Looncodes
                Fase = 30
                ' The employer's LK.DAT is replaced by a copy of the master's wage-code file, or
                ' of maslk.fix when no name was found.
                If Lknaam <> "leeg" Then
                    ErBnaam = Pad & Lknaam
                Else
                    ErBnaam = Pad & "maslk.fix"
                End If
                FileCopy(ErBnaam, Pad & WgNr & "\" & WgNr & "LK.DAT")
            End If
            If ChkResv.Checked Then
                'reserveringen
                Fase = 31
                If Resvnaam <> "leeg" Then
                    ErBnaam = Pad & Resvnaam
                Else
                    ErBnaam = Pad & "masreser.fix"
                End If
                FileCopy(ErBnaam, Pad & WgNr & "\" & WgNr & "RESER.DAT")
                'zorgen dat ook in het geheugen leeg wordt gezet.
                For I = 1 To 9
                    For J = 1 To 30
                        OriResStam(I, J) = ""
                    Next J
                Next I
            End If
            If ChkGrt.Checked Then
                'al ingepast
                'grootboek herstellen
                Fase = 36
                '#3214 Grootboek per branche!
                ' - vervalt masgrt.fix moet eigenlijk weg
                ' - masgrt2.fix wordt door branchemaster op schijf gezet.
                ErBnaam = Pad & "Masgrt.fix"
                ' Both ledger templates are copied, Masgrt.fix to GRT.DAT and Masgrt2.fix to
                ' GRT2.DAT.
                FileCopy(ErBnaam, Pad & WgNr & "\" & WgNr & "GRT.DAT")

                Fase = 361
                ErBnaam = Pad & "Masgrt2.fix"
                FileCopy(ErBnaam, Pad & WgNr & "\" & WgNr & "GRT2.DAT")
            End If

            Fase = 369
            If chkInh.Checked Then
                '#3371 CAO ook herstellen.  
                If WG(25).Trim <> Deel(25).Trim Then
                    Fase = 39
                    Oude = "De CAO van deze werkgever is " & System.Environment.NewLine
                    Oude &= WG(25)
                    Oude &= System.Environment.NewLine
                    Oude &= System.Environment.NewLine
                    Oude &= "De Cao van de branchemaster is " & System.Environment.NewLine
                    Oude &= Deel(25)
                    Oude &= System.Environment.NewLine
                    Oude &= System.Environment.NewLine
                    Oude &= "Wilt u die van de werkgever overschrijven met die van de branchemaster?"
                    Oude &= System.Environment.NewLine
                    Antw = MessageBox.Show(Oude, "Cao", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If Antw = Windows.Forms.DialogResult.Yes Then
                        WG(25) = Deel(25)
                        SchrijfWgStam()
                    End If
                End If
            End If
            Fase = 412
            Oude = "Deze werkgever is hersteld op de aangegeven onderdelen."
            Oude &= Chr(13)
            Oude &= "Het kan zijn dat de looncodes van de werknemers aangepast moeten worden."
            Oude &= Chr(13)
            Oude &= "U dient bij Werknemer tab Instelling te controleren of de instellingen veranderd moeten worden."
            ' The form closes and the employer selection form returns whichever parts were
            ' restored.
            Antw = MessageBox.Show(Oude, "Werkgever hersteld")
            Me.Close()
            frmWgKies.Show()

        Catch ex As Exception
            ErModule = "WG(dn) - FrmHerstel - CmdDoeHerstel_Click"
            ErPres()
        End Try

    End Sub

    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        Try
            ' Leaving without restoring only returns to the employer selection form.
            frmWgKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmHerstel - CmdExit_Click"
            ErPres()
        End Try
    End Sub


    Private Sub CmdSort_Click(sender As Object, e As EventArgs) Handles CmdSort.Click
        Try
            If Not Brasort Then
                Fase = 4
                For I = 1 To Bralaatste - 1
                    For J = I To Bralaatste
                        If BraList(J, 2) < BraList(I, 2) Then
                            Oude = BraList(I, 2)
                            BraList(I, 2) = BraList(J, 2)
                            BraList(J, 2) = Oude
                            Oude = BraList(I, 1)
                            BraList(I, 1) = BraList(J, 1)
                            BraList(J, 1) = Oude

                        End If
                    Next J
                Next I
                Brasort = True
                CmdSort.Text = "Sorteer op naam"
            Else
                Fase = 8
                For I = 1 To Bralaatste - 1
                    For J = I To Bralaatste
                        ' This order compares the display text from its fifth character onward, so
                        ' the first four characters are ignored.
                        If Mid(BraList(J, 2), 5, Len(BraList(J, 2)) - 4) < Mid(BraList(I, 2), 5, Len(BraList(I, 2)) - 4) Then
                            Oude = BraList(I, 2)
                            BraList(I, 2) = BraList(J, 2)
                            BraList(J, 2) = Oude
                            Oude = BraList(I, 1)
                            BraList(I, 1) = BraList(J, 1)
                            BraList(J, 1) = Oude

                        End If
                    Next J
                Next I
                Brasort = False
                CmdSort.Text = "Sorteer op sectornummer"
            End If
            'Startprocedeure levert branchemaster op in BraList()
            Fase = 20
            ' The list is rebuilt from the reordered BraList so that position i + 1 again matches
            ' BraNr. Because the rebuild clears the selection, a branch must be picked again
            ' before a deduction restore.
            LstBra.Items.Clear()
            For I = 1 To Bralaatste
                LstBra.Items.Add(BraList(I, 2))
            Next I
        Catch ex As Exception
            ErModule = "WG(dn) - FrmHerstel - CmdSort_Click"
            ErPres()
        End Try
    End Sub

    Private Sub LstBra_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstBra.SelectedIndexChanged
        Try
            ' The + 1 converts the zero-based list index to BraList's 1-based row.
            BraNr = LstBra.SelectedIndex + 1
        Catch ex As Exception
            ErModule = "WG(dn) - FrmHerstel - LstBra_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub CmdHelp_Click(sender As Object, e As EventArgs) Handles CmdHelp.Click
        Try
            ErBnaam = "https://support.example/kennisbank/werkgever-herstellen"
            ' The help page is opened by the system's default handler, and any failure is ignored
            ' by the empty Catch.
            Process.Start(ErBnaam)
        Catch
        End Try
    End Sub

End Class
