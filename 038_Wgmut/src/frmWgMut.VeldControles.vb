' Validates and stores the form's edit fields as each loses focus, selects a field's text on
' entry, and shows tooltips when the mouse hovers over the two navigation buttons. The LostFocus
' and Leave handlers normalize the text and check it. They then either write it into shared
' indexed stores such as ResStam at row ResNr and Emp, or show a message and return focus to the
' field. Each handler with a Try first resets Fase and ErBnaam, and on an exception sets ErModule
' and calls ErPres. The hover handlers look up WgNr in WGdex and name the neighbouring entry,
' wrapping around at either end.
Imports SelnoDor.GeneralFunctions
Imports System.IO.Path

Partial Public Class frmWgMut
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Normalizes the masked number to its full 16-character form, then checks its first nine
    ''' digits with CheckBSNNummer; if the check fails, it shows a message and puts focus back on
    ''' the field.
    ''' </summary>
    Private Sub MebLBnr_LostFocus(sender As System.Object, e As System.EventArgs) Handles MebLBnr.LostFocus

        Dim TxtLBnr As String

        Try

            Fase = 0
            ErBnaam = ""

            Fase = 5

            ' The all-zero pattern is the value the error message offers as an alternative, so it
            ' is accepted without any check.
            If MebLBnr.Text = "0000.00.000.L.00" Then Exit Sub
            Fase = 10

            TxtLBnr = MebLBnr.Text
            ' A 14-character text gets two trailing spaces, which the next step turns into zeros.
            ' This keeps the fixed-position Substring calls below inside the 16-character length.
            If TxtLBnr.Length = 14 Then TxtLBnr &= "  "

            ' Unfilled mask positions can appear as spaces or underscores; both become digit zero
            ' before the digits are checked.
            TxtLBnr = TxtLBnr.Replace(" ", "0")
            TxtLBnr = TxtLBnr.Replace("_", "0")

            If TxtLBnr.Substring(13, 1) <> "L" Then TxtLBnr = TxtLBnr.Substring(0, 12) & "L" & TxtLBnr.Substring(13, 3)
            MebLBnr.Text = TxtLBnr
            Fase = 18


            Fase = 20
            Dim BSN As String

            ' Removes the dots and keeps the first nine characters, e.g. "1234.56.789.L.01"
            ' becomes "123456789L01", then "123456789".
            BSN = MebLBnr.Text.Replace(".", "").Substring(0, 9)
            Fout = 1

            If CheckBSNNummer(BSN, True) Then
                Fout = 0
            End If

            If Fout Then
                MessageBox.Show("Controle op Loonheffingenummer faalt. Voer een bestaand nummer in of 0000.00.000.L.00 ", "Controle")

                ' Putting focus back keeps the user in the field until a number passes the check
                ' or the zero pattern is entered.
                MebLBnr.Focus()
            End If

            Exit Sub

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - MebLbNr_Lostfocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the period text joined to BoekJaar, then refills the pension, WNV and social grids.
    ''' </summary>
    Private Sub MebPerDat_LostFocus(sender As System.Object, e As System.EventArgs) Handles MebPerDat.LostFocus
        Try

            Fase = 0
            ErBnaam = ""

            ' The stored value is the mask text plus "/" plus BoekJaar. It is written before the
            ' grid fills run, so any of them that reads WG(28) sees the new value.
            Fase = 8 : WG(28) = MebPerDat.Text & "/" & BoekJaar

            Fase = 9 : FlexGridPensioenVul()
            FlexGridWNVVul()
            FlexGridSociaalVul()

            Exit Sub

        Catch ex As Exception

            ErModule = "WG(dn) - FrmWgMut - MebPerDat_Lostfocus"
            ErPres()

        End Try

    End Sub


    ''' <summary>
    ''' Rejected keystrokes are left to the mask's default handling; nothing is reported here.
    ''' </summary>
    Private Sub MebPerDat_MaskInputRejected(sender As System.Object, e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles MebPerDat.MaskInputRejected

        Exit Sub

    End Sub
    Private Sub MebUvi_MaskInputRejected(sender As System.Object, e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles MebUvi.MaskInputRejected
        Exit Sub


    End Sub


    ''' <summary>
    ''' The value is stored uppercased in column 26 of the current ResStam row; the text box itself
    ''' keeps what was typed.
    ''' </summary>
    Private Sub txtBicRes_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtBicRes.LostFocus
        Try

            Fase = 0
            ErBnaam = ""

            ResStam(ResNr, 26) = UCase(txtBicRes.Text)

            Exit Sub

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtBicRes_Lostfocus"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' SelectAll is queued with BeginInvoke so it runs after focus handling is finished; a mouse
    ''' click that gives focus would otherwise reset the selection straight away.
    ''' </summary>
    Private Sub txtBestand_Enter(sender As System.Object, e As System.EventArgs) Handles txtBestand.Enter
        Try

            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub() txtBestand.SelectAll()))
            Exit Sub

        Catch
            ' Any error here is discarded without a message, unlike the LostFocus handlers.
            Err.Clear()
        End Try

    End Sub

    Private Sub txtBestand_Layout(sender As System.Object, e As System.Windows.Forms.LayoutEventArgs) Handles txtBestand.Layout
        Exit Sub

    End Sub


    ''' <summary>
    ''' Checks the file entry only when it is not blank, with two independent checks that can each
    ''' show a message and refocus.
    ''' </summary>
    Private Sub txtBestand_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtBestand.LostFocus

        Try

            Fase = 0
            ErBnaam = ""

            If txtBestand.Text.Trim = "" Then Exit Sub


            ' Applies only when the selected package in BHpakketten matches the compared name, and
            ' the text is longer than three characters without an ".XML" ending (any case). If
            ' LstBP has no selection, SelectedIndex is -1, and the lookup throws into the Catch.
            If UCase(BHpakketten(LstBP.SelectedIndex)) = "EXACT-ONLINE" And txtBestand.Text.Length > 3 AndAlso Strings.Right(txtBestand.Text.ToUpper, 4) <> ".XML" Then

                MessageBox.Show("Exact online heeft een XML bestand nodig. ", "Exact Online")
                txtBestand.Focus()

            End If
            ' A trailing backslash names a folder rather than a file, so the entry is refused.
            If Strings.Right(txtBestand.Text, 1) = "\" Then

                MessageBox.Show("Uw opgave moet zijn INCLUSIEF naam van het bestand met volledige extensie (en mag niet eindigen op \).")

                txtBestand.Focus()

            End If

            Exit Sub

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtBestand_Lostfocus"
            ErPres()
        End Try

    End Sub


    Private Sub txtPdfOpslag_Enter(sender As System.Object, e As System.EventArgs) Handles txtPdfOpslag.Enter
        Try

            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub() txtPdfOpslag.SelectAll()))
            Exit Sub

        Catch
            Err.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Trims the folder entry and stores it in Emp(36), adding a trailing backslash when needed.
    ''' </summary>
    Private Sub txtPdfOpslag_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtPdfOpslag.LostFocus

        Try

            Fase = 0
            ErBnaam = ""


            txtPdfOpslag.Text = Trim(txtPdfOpslag.Text)
            ' Only texts of two or more characters get a backslash, e.g. "C:\Pdf" becomes
            ' "C:\Pdf\". A blank entry or a single character is stored unchanged.
            If Len(txtPdfOpslag.Text) > 1 Then
                If Strings.Right(txtPdfOpslag.Text, 1) <> "\" Then

                    txtPdfOpslag.Text = txtPdfOpslag.Text & "\"

                End If
            End If

            ' schrijf opgave weg in Empfil
            Emp(36) = txtPdfOpslag.Text
            Exit Sub

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtPDFopslag_Lostfocus"
            ErPres()
        End Try

    End Sub

    Private Sub TxtProdCodePA_Enter(sender As System.Object, e As System.EventArgs) Handles TxtProdCodePA.Enter

        Try

            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub() TxtProdCodePA.SelectAll()))
            Exit Sub

        Catch
            Err.Clear()
        End Try


    End Sub



    Private Sub TxtProdCodePA_LostFocus(sender As System.Object, e As System.EventArgs) Handles TxtProdCodePA.LostFocus
        Try

            Fase = 0
            ErBnaam = ""

            ' Stored untrimmed and unchanged in column 25 of the current ResStam row.
            ResStam(ResNr, 25) = TxtProdCodePA.Text

            Exit Sub

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtProdCodePA_Lostfocus"
            ErPres()
        End Try

    End Sub

    Private Sub TxtProdCodePA_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtProdCodePA.TextChanged
        Exit Sub

    End Sub

    Private Sub txtPvfAchmea_Enter(sender As System.Object, e As System.EventArgs) Handles txtPvfAchmea.Enter

        Try

            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub() txtPvfAchmea.SelectAll()))
            Exit Sub

        Catch
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' The CmdPvfDigi button is shown only while the entry begins with "950" and is hidden
    ''' otherwise. The check runs again each time the field loses focus.
    ''' </summary>
    Private Sub txtPvfAchmea_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtPvfAchmea.LostFocus

        Try

            Fase = 0
            ErBnaam = ""

            If Strings.Left(txtPvfAchmea.Text, 3) = "950" Then
                CmdPvfDigi.Visible = True

            Else
                CmdPvfDigi.Visible = False

            End If
            Exit Sub

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtPvfAchmea_Lostfocus"
            ErPres()
        End Try
    End Sub

    Private Sub txtPvfAchmea_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtPvfAchmea.TextChanged

        Exit Sub
    End Sub

    Private Sub txtResNaam_Enter(sender As System.Object, e As System.EventArgs) Handles txtResNaam.Enter

        Try

            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub() txtResNaam.SelectAll()))
            Exit Sub

        Catch
            Err.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Saves the name into column 2 of the current ResStam row, then rebuilds ComRes from rows 1 to
    ''' 9 so the list shows the new name.
    ''' </summary>
    Private Sub txtResNaam_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtResNaam.LostFocus
        Try

            Fase = 0
            ErBnaam = ""

            Dim Nr As Integer
            ResStam(ResNr, 2) = txtResNaam.Text

            ComRes.Items.Clear()

            For Nr = 1 To 9
                ' Each item reads as the row number, a space, and the row's name, e.g. "3 "
                ' followed by ResStam(3, 2).
                ComRes.Items.Add(Nr & " " & ResStam(Nr, 2))
            Next
            ' ResStam rows are counted from 1 but list indexes from 0, so ResNr 3 selects index 2.
            ' A ResNr outside 1 to 9 makes this assignment throw into the Catch.
            ComRes.SelectedIndex = ResNr - 1

            Exit Sub

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtResNaam_Lostfocus"
            ErPres()
        End Try

    End Sub

    Private Sub txtResNaam_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtResNaam.TextChanged

        Exit Sub

    End Sub

    Private Sub txtContact_Enter(sender As System.Object, e As System.EventArgs) Handles txtContact.Enter
        Try

            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub() txtContact.SelectAll()))
            Exit Sub

        Catch
            Err.Clear()
        End Try

    End Sub

    Private Sub txtContact_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtContact.LostFocus

        Try

            Fase = 0
            ErBnaam = ""

            ' The text is replaced by TekstControle's result for a limit of 35; the street and
            ' place fields use 30, and the fax field uses 11.
            txtContact.Text = TekstControle(txtContact.Text, 35)
            Exit Sub
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtContact_Lostfocus"
            ErPres()
        End Try
    End Sub

    Private Sub txtContact_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtContact.TextChanged

        Exit Sub
    End Sub

    Private Sub txtEmail_Enter(sender As System.Object, e As System.EventArgs) Handles txtEmail.Enter

        Try

            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub() txtEmail.SelectAll()))
            Exit Sub

        Catch
            Err.Clear()
        End Try

    End Sub

    Private Sub txtEmail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.Leave

        Try
            Fase = 0
            ErBnaam = ""

            ' The text is reassigned only when trimming changes it. A blank address is allowed and
            ' skips the check.
            If txtEmail.Text.Trim <> txtEmail.Text Then txtEmail.Text = txtEmail.Text.Trim()
            If txtEmail.Text.Trim.Length = 0 Then Exit Sub
            ' When CheckEmail returns False, focus is sent back to the field.
            If Not CheckEmail(txtEmail.Text.Trim, True) Then txtEmail.Focus()
            Exit Sub
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtEmail_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub txtFaxnr_Enter(sender As System.Object, e As System.EventArgs) Handles txtFaxnr.Enter

        Try

            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub() txtFaxnr.SelectAll()))
            Exit Sub

        Catch
            Err.Clear()
        End Try


    End Sub

    Private Sub txtFaxnr_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtFaxnr.LostFocus
        Try

            Fase = 0
            ErBnaam = ""

            txtFaxnr.Text = TekstControle(txtFaxnr.Text, 11)
            Exit Sub
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtfaxnr_Lostfocus"
            ErPres()
        End Try

    End Sub

    Private Sub txtPlaats_Enter(sender As System.Object, e As System.EventArgs) Handles txtPlaats.Enter


        ' This Enter handler has no Try, so an error here is not caught by this handler.
        BeginInvoke(New Action(Sub() txtPlaats.SelectAll()))
        Exit Sub

    End Sub

    Private Sub txtPlaats_GotFocus(sender As System.Object, e As System.EventArgs) Handles txtPlaats.GotFocus

        Exit Sub
    End Sub

    Private Sub txtPlaats_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtPlaats.LostFocus

        Try

            Fase = 0
            ErBnaam = ""

            txtPlaats.Text = TekstControle(txtPlaats.Text, 30)
            Exit Sub
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtPlaats_Lostfocus"
            ErPres()
        End Try

    End Sub

    Private Sub txtPlaats_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtPlaats.TextChanged

        Exit Sub
    End Sub

    Private Sub txtStraat_Enter(sender As System.Object, e As System.EventArgs) Handles txtStraat.Enter

        Try

            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub() txtStraat.SelectAll()))
            Exit Sub

        Catch
            Err.Clear()
        End Try

    End Sub

    Private Sub txtStraat_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtStraat.LostFocus
        Try

            Fase = 0
            ErBnaam = ""

            txtStraat.Text = TekstControle(txtStraat.Text, 30)
            Exit Sub
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtStraat_Lostfocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Shows a tooltip naming the WGdex entry before the current WgNr, wrapping around to the last
    ''' entry.
    ''' </summary>
    Private Sub CmdVorige_MouseHover(sender As System.Object, e As System.EventArgs) Handles CmdVorige.MouseHover

        Try
            Fase = 0
            ErBnaam = ""


            Dim Curl As Point = Cursor.Position
            Dim Nu As Integer
            Dim Vorige As String

            ' bepaal volgorde
            Nu = 0
            ' Linear search from entry 1 for the first WGdex item whose first three characters
            ' equal WgNr numerically. If none matches, Nu ends at WGDexlaatste + 1.
            Do
                Nu += 1
            Loop Until Nu > WGDexlaatste OrElse Val(Microsoft.VisualBasic.Left(WGdex(Nu), 3)) = Val(WgNr)
            ' With WGDexlaatste = 5, a match at entry 3 gives entry 2, and a match at entry 1
            ' wraps to entry 5. When nothing matches, Nu is 6, so entry 5 is taken as well.
            If Nu <= 1 Then
                Vorige = WGdex(WGDexlaatste)
            Else
                Vorige = WGdex(Nu - 1)

            End If
            ' Oude keeps this text, and the next-button hover handler shows it.
            Oude = "Naar " & Vorige

            ' The tooltip is placed one and a half cursor heights below the pointer, converted to
            ' form coordinates, and shown for two seconds.
            Curl.Y += CInt(Cursor.Size.Height * 1.5)
            Dim p = "Naar " & Vorige
            ToolTip1.Show(p, Me, Me.PointToClient(Curl), 2000)
            Exit Sub

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - CmdVorige-MouseHover"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Shows a tooltip naming the WGdex entry after the current WgNr, wrapping around to the first
    ''' entry.
    ''' </summary>
    Private Sub CmdVolgnr_MouseHover(sender As System.Object, e As System.EventArgs) Handles CmdVolgnr.MouseHover
        Try
            Fase = 0
            ErBnaam = ""

            Dim Curl As Point = Cursor.Position
            Dim Nu As Integer
            Dim Volgende As String

            ' bepaal volgorde
            Nu = 0
            Do
                Nu += 1
            Loop Until Nu > WGDexlaatste OrElse Val(Microsoft.VisualBasic.Left(WGdex(Nu), 3)) = Val(WgNr)
            ' With WGDexlaatste = 5, a match at entry 2 gives entry 3, and a match at entry 5
            ' wraps to entry 1. When nothing matches, Nu is 6, so entry 1 is shown as well.
            If Nu >= WGDexlaatste Then
                Volgende = WGdex(1)
            Else
                Volgende = WGdex(Nu + 1)

            End If
            ' Shows the text last stored in Oude by the previous-button hover. Then the second
            ' Show call on the same ToolTip1 follows at once with the next-entry text.
            ToolTip1.Show(Oude, Me, MousePosition.X, MousePosition.Y, 3000)
            Curl.Y += CInt(Cursor.Size.Height * 1.5)
            Dim p = "Naar " & Volgende
            ToolTip1.Show(p, Me, Me.PointToClient(Curl), 2000)
            Exit Sub

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - CmdVolgnr-MouseHover"
            ErPres()
        End Try
    End Sub


End Class
