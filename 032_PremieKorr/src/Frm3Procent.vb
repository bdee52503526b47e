' Shows, for one chosen contribution, its old and new percentage so the user can enter a
' correction. On load, the choice in InhKeuze picks a block index q. The percentage, name and
' sector values are then read from the shared WG or Reser arrays at fixed offsets plus q times 30.
' For InhKeuze 1 the text boxes give way to two combo boxes offering the low and high rates from
' AP(41) and AP(42). The Next button writes the old and new percentages (and sectors) into shared
' module fields, then hands over to Frm4Periode. Previous goes back to Frm2Inhoud.
Imports SelnoDor.GeneralFunctions
Imports PremieKorr.ModPremieKorr

Public Class Frm3Procent
    Dim _isAof As Boolean = False
    Private Sub Frm3Procent_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        '13Aug2020 Nieuw formulier toegevoegd (LogiSal 12.4)
        Try

            Fase = 0 'Form active, non equal to zero
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus to the next control like Tab, and suppressing the key keeps it
                ' from also reaching the focused control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/corrigeren-werkgeverspremies")
                e.SuppressKeyPress = True
            End If

        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm0Start - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub Frm3Procent_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim q As Integer
            Dim s As String = "U bent bezig met administratie " & WgNaam
            s &= vbCr
            lbl_FormTitle.Text = s
            If InhKeuze = 0 Then
                q = NrWa
            ElseIf InhKeuze = 1 Then
                q = NrAof
            ElseIf InhKeuze = 2 Then
                q = NrWaoDiff
            ElseIf InhKeuze = 3 Then
                ' ChInhNr is treated as one-based, so ChInhNr 1 gives q 0, the first 30-entry
                ' block.
                q = ChInhNr - 1
            ElseIf InhKeuze = 4 Then
                q = ChInhNr - 1
            End If

            If InhKeuze = 4 Then
                ' Choice 4 takes its values from Reser rather than WG, with the percentage at
                ' offset 10 instead of 55; for q 2 that is Reser(70).
                GProcOud.Text = Reser(10 + q * 30)
                GProcNw.Text = Reser(10 + q * 30)
            Else
                GProcOud.Text = WG(55 + q * 30)
                GProcNw.Text = WG(55 + q * 30)
            End If

            If InhKeuze = 4 Then
                lblNaamInh.Text = Reser(2 + q * 30)
            Else
                lblNaamInh.Text = WG(50 + q * 30)
            End If

            ' The first five characters of WG(76+q*30), joined with a slash to the whole-number
            ' part of AP(33), are tested as a date. If they form one, characters 9 to 15 replace
            ' the new percentage. WG(77+q*30) is checked only after that and, when valid,
            ' overrides it again.
            If IsDatum(Strings.Left(WG(76 + q * 30), 5) & "/" & Int(AP(33)).ToString) Then
                GProcNw.Text = Mid(WG(76 + q * 30), 9, 7)
                If IsDatum(Strings.Left(WG(77 + q * 30), 5) & "/" & Int(AP(33)).ToString) Then
                    GProcNw.Text = Mid(WG(77 + q * 30), 9, 7)
                End If
            End If
            If GaatOmSector Then
                GSectOud.Visible = True
                GSectNw.Visible = True
                lblSectOud.Visible = True
                LblSectNw.Visible = True
                ' The last five characters of WG(78+q*30) prefill both sector boxes, so old and
                ' new start out equal.
                Oude = Strings.Right(WG(78 + q * 30), 5)
                GSectOud.Text = Oude
                GSectNw.Text = Oude
            Else
                GSectOud.Visible = False
                GSectNw.Visible = False
                lblSectOud.Visible = False
                LblSectNw.Visible = False
            End If
            ' This depends on the choice, so only InhKeuze 1 uses the Aof combos.
            _isAof = (InhKeuze = 1)
            If _isAof Then
                PopulateAofControls()
            End If
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm3Percent - FormLoad"
            ErPres()
        End Try
    End Sub

    Private Sub PopulateAofControls()
        'Hide the original textboxes and labels for percentages
        LblOud.Visible = False
        GProcOud.Visible = False

        lblNw.Visible = False
        GProcNw.Visible = False

        'Show appropriate comboboxes and labels
        LblAofOld.Visible = True
        CmbAofOld.Visible = True
        LblAofNew.Visible = True
        CmbAofNew.Visible = True

        'Populate comboboxes with the Aof percentages
        '-------------------------------
        Dim ZvwInd As String = WG(415)
        Dim DefaultIndex As Integer = 0
        ' The comparison ignores case, so "Hoog" or "HOOG" preselects the second entry, the high
        ' rate; anything else keeps the low rate.
        If ZvwInd.ToLower = "hoog" Then
            DefaultIndex = 1
        End If

        Dim dict As New Dictionary(Of Double, String)()
        Dim s1 As String = String.Format("Laag ({0}%)", AP(41))
        Dim s2 As String = String.Format("Hoog ({0}%)", AP(42))
        ' Dictionary.Add throws when AP(41) equals AP(42). That exception lands in the Load
        ' handler's Catch and ErPres.
        dict.Add(AP(41), s1)
        dict.Add(AP(42), s2)

        ' Each combo gets its own BindingSource over the same dictionary, so changing one
        ' selection does not move the other.
        CmbAofOld.DataSource = New BindingSource(dict, Nothing)
        CmbAofOld.DisplayMember = "Value"
        CmbAofOld.ValueMember = "Key"
        CmbAofOld.SelectedIndex = DefaultIndex

        CmbAofNew.DataSource = New BindingSource(dict, Nothing)
        CmbAofNew.DisplayMember = "Value"
        CmbAofNew.ValueMember = "Key"
        CmbAofNew.SelectedIndex = DefaultIndex
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        QuitApplication()
    End Sub

    Private Sub Cmd_Vorige_Click(sender As Object, e As EventArgs) Handles Cmd_Vorige.Click
        '13Aug2020 Nieuw formulier toegevoegd (LogiSal 12.4)
        Try
            Frm2Inhoud.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm3Percent - Cmd_VorigeKlik"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        '13Aug2020 Nieuw formulier toegevoegd (LogiSal 12.4)
        Try
            If _isAof Then
                ' Items bound from a Dictionary are KeyValuePair values, so the Key is the numeric
                ' rate and the Value is the display text.
                Dim selectedOld As KeyValuePair(Of Double, String) = CType(CmbAofOld.SelectedItem, KeyValuePair(Of Double, String))
                ProcOud = selectedOld.Key
                ' The text forms of the rates are produced with four decimals here, whereas the
                ' text-box path keeps the text exactly as typed.
                ProcOudTx = DoubleToDecs(ProcOud, 4)

                Dim selectedNew As KeyValuePair(Of Double, String) = CType(CmbAofNew.SelectedItem, KeyValuePair(Of Double, String))
                ProcNw = selectedNew.Key
                ProcNwTx = DoubleToDecs(ProcNw, 4)
            Else
                ' Val reads only a leading number, so empty or non-numeric text becomes 0 and is
                ' then stopped by the zero check below.
                ProcOud = Val(GProcOud.Text)
                ProcNw = Val(GProcNw.Text)
                ProcOudTx = GProcOud.Text
                ProcNwTx = GProcNw.Text
            End If

            ' The user stays on this form in both of these checks, and no shared sector values are
            ' written.
            If ProcOud = ProcNw Then
                Resp = MsgBox("Als de percentages aan elkaar gelijk zijn, valt er niets te veranderen.", vbOKOnly, "Corrigeren premies")
                Exit Sub
            End If
            If ProcOud = 0 Then
                Oude = "LogiSal kan niet corrigeren als eerder geen premie is ingehouden."
                Oude &= vbCr
                Oude &= "U zult de boekingen moeten wijzigen via Bereken > Historie."
                Oude &= vbCr
                Oude &= "Kies voor einde."
                Resp = MsgBox(Oude)
                Exit Sub
            End If
            If GaatOmSector Then
                SectOud = GSectOud.Text
                SectNieuw = GSectNw.Text
            End If
            ' The form is hidden, not closed, so its entered values remain on this instance.
            Me.Hide()
            Frm4Periode.Show()
        Catch ex As Exception
            ErModule = "PremieKorr(DN) - Frm3Percent - Cmd_VolgendeKlik"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        ' F2 is one of the keys the KeyDown handler answers by opening the help page.
        SendKeys.Send("{F2}")
    End Sub

    Private Sub lblNaamInh_Click(sender As Object, e As EventArgs) Handles lblNaamInh.Click

    End Sub

End Class
