' Loads one employer's record into the mutation form and prepares the form around it.
' LadenFormLoadDeel2 builds the employer file path, reads the master array WG, records the
' employer as last opened, derives the PFZW, Fentavio and upaTKP flags, normalises WG(40) and
' copies WG into OriWg. It then loads the ledger, wage codes, bases and reservations into combo
' boxes and shows or hides controls by SectorID. Fase is updated before each stage, so the Catch
' blocks, which set ErModule and call ErPres, run with the stage reached. VulInhoudingen fills the
' three deduction grids.
Imports SelnoDor.GeneralFunctions

Partial Public Class frmWgMut
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters: LeesWgStam must fill WG before the scans and padding below, and OriWg is
    ''' copied only after WG(40) and WG(21) are normalised, so those conversions are part of the
    ''' baseline.
    ''' </summary>
    Public Sub LadenFormLoadDeel2()
        Try
            Dim n As Integer
            Dim nn As Integer
            Fase = 0 : ErBnaam = ""

            Fase = 123
            ' With WgNr "123" this gives Pad & "123\123WG.dat"; Pad must already end with a
            ' separator.
            Bnaam = Pad & WgNr & "\" & WgNr & "WG.dat"

            Fase = 125
            Call SchrijfOpenBestandenFix(True, False)

            Fase = 127
            Call LeesWgStam()

            Fase = 1275
            instellingen.werkGeverLaatstGeopend = WgNr
            lcSchrijfGebruikerEnInstellingen()

            Fase = 1278 'nieuw
            PFZW = False : Fentavio = False : upaTKP = False
            ' Checks WG(52), WG(102) … WG(902). The Length > 5 test keeps Substring(0, 6) in
            ' range, and each match exits the loop, so at most one of the three flags ends up
            ' True.
            For n = 50 To 900 Step 50
                If WG(n + 2).Length > 5 Then
                    If WG(n + 2).Substring(0, 6) = "UPAPZW" Then PFZW = True : Exit For
                    If WG(n + 2).Substring(0, 6) = "UPACAP" Then Fentavio = True : Exit For
                    If WG(n + 2).Substring(0, 6) = "UPATKP" Then upaTKP = True : Exit For
                End If
            Next n
            If PFZW Then
                chk_VerhogenUren.Visible = False
            Else
                chk_VerhogenUren.Visible = True
            End If

            Fase = 1279
            ' WG(34) is always overwritten from the settings, whatever the file held.
            WG(34) = instellingen.leeg13
            Oude = SectorID
            Fase = 1271
            ' PFZW employers and sectors 035 and 054 get four decimals for weekly hours; all
            ' others get two.
            If SectorID = "035" Or SectorID = "054" Or PFZW = True Then
                GUren.AantalDecimalen = 4
                Label17.Text = "Normuren per week (4 decimalen)"
            Else
                GUren.AantalDecimalen = 2
                Label17.Text = "Standaard uren per week"
            End If

            Fase = 1272
            ' The Ifs cascade because each one sees the length left by the one before. A
            ' 5-character value gains "11" (length 7), then nine "0"s (length 16), then "111"
            ' (length 19), then "00" (length 21), and the loop pads it to 60. A value of length 20
            ' or more skips the cascade.
            If Len(WG(40)) = 5 Then WG(40) = WG(40) & "11"
            If Len(WG(40)) = 6 Then WG(40) = WG(40) & "1"
            If Len(WG(40)) = 7 Then WG(40) = WG(40) & "0"
            If Len(WG(40)) = 8 Then WG(40) = WG(40) & "0"
            If Len(WG(40)) = 9 Then WG(40) = WG(40) & "0"
            If Len(WG(40)) = 10 Then WG(40) = WG(40) & "0"
            If Len(WG(40)) = 11 Then WG(40) = WG(40) & "0"
            If Len(WG(40)) = 12 Then WG(40) = WG(40) & "0"
            If Len(WG(40)) = 13 Then WG(40) = WG(40) & "0"
            If Len(WG(40)) = 14 Then WG(40) = WG(40) & "0"
            If Len(WG(40)) = 15 Then WG(40) = WG(40) & "0"
            If Len(WG(40)) = 16 Then WG(40) = WG(40) & "1"
            If Len(WG(40)) = 17 Then WG(40) = WG(40) & "1"
            If Len(WG(40)) = 18 Then WG(40) = WG(40) & "1"
            If Len(WG(40)) = 19 Then WG(40) = WG(40) & "00"
            ' Only pads; a value longer than 60 characters is left as it is.
            Do While WG(40).Length < 60
                WG(40) = WG(40) & "0"
            Loop
            'conversie originele maandcombinaties
            If WG(21) = "101/0126/0127/0123/0224/0223/0324/0320/0421/0418/0519/0515/0616/0613/0714/0710/0811/1807/0908/0905/1006/1002/1103/1130/1101/1231/12" Then
                WG(21) = "101/0126/0127/0123/0224/0223/0324/0320/0421/0418/0519/0515/0616/0613/0714/0710/0811/0807/0908/0905/1006/1002/1103/1130/1101/1231/12"
            End If
            ' Copies entries 1 to 950 so later edits can be compared with what was loaded, so
            ' OriWg must allow index 950.
            For n = 1 To 950
                OriWg(n) = WG(n)
            Next n

            Call LeesWgAfd()
            Oude = BHP(1)
            Call LeesGrootboek(WgNr)

            Fase = 20
            ComResGrtDeb.Items.Clear()
            ComResGrtCred.Items.Clear()
            ' Entry n sits at list index n - 1. Str gives positive numbers a leading space, so the
            ' items read like " 1 = …".
            For n = 1 To 99
                ComResGrtDeb.Items.Add(Str(n) & " = " & grt(n))
                ComResGrtCred.Items.Add(Str(n) & " = " & grt(n))
            Next n

            Fase = 23
            Call LeesLoonKode(WgNr)
            Fase = 24
            ComResLkInh.Items.Clear() : ComResLkUitk.Items.Clear()
            ' Copies LK into lk1 and lk2 and shows each code offset by 100: lk1 "5" is listed as
            ' "105 …". A non-numeric code gives Val 0 and shows as 100.
            For n = 0 To 99
                lk1(n) = LK(1, n) : lk2(n) = LK(2, n)
                ComResLkInh.Items.Add(100 + Val(lk1(n)) & " " & lk2(n)) 'Mutaties Inhoudingen geordend op loonkode
                ComResLkUitk.Items.Add(100 + Val(lk1(n)) & " " & lk2(n)) 'Mutaties Uitkeringen geordend op loonkode
            Next n
            Fase = 26
            Call LeesGrondSlagen(WgNr)
            Fase = 27
            ComResOpbouw.Items.Clear()
            ' The ten bases fill list indexes 0 to 9, and the nine fixed entries that follow fill
            ' indexes 10 to 18, 19 items in all.
            For n = 1 To 10
                ComResOpbouw.Items.Add(Grondslagen(n))
            Next n
            ComResOpbouw.Items.Add("Lening/Loonbeslag")
            ComResOpbouw.Items.Add("Vrij")
            ComResOpbouw.Items.Add("Vrij")
            ComResOpbouw.Items.Add("Vrij")
            ComResOpbouw.Items.Add("Vrij")
            ComResOpbouw.Items.Add("Tijd: Normale uren")
            ComResOpbouw.Items.Add("Tijd: Norm+overuren")
            ComResOpbouw.Items.Add("Tijd: Loondagen")
            ComResOpbouw.Items.Add("Tijd: Dagen-ziektedagen")

            Fase = 31
            Call LeesReserveringen(WgNr)
            'Bewaar oorspronkelijke inhoud voor diff-vergelijk
            Fase = 33
            ' Keeps a 9 by 30 copy of the reservation table as the baseline for later comparison.
            For n = 1 To 9
                For nn = 1 To 30
                    OriResStam(n, nn) = ResStam(n, nn)
                Next nn
            Next n

            Fase = 35
            ComRes.Items.Clear()
            For n = 1 To 9
                ComRes.Items.Add(n.ToString & " " & ResStam(n, 2))
            Next n
            ' Safe to select index 0 because nine items were just added.
            ComRes.SelectedIndex = 0
            Fase = 39
            lblNr.Text = WgNr
            ' Space(0) is an empty string, so an empty name as well as an all-space name becomes a
            ' single space.
            n = Len(WG(1))
            If WG(1) = Space(n) Then WG(1) = " "
            txtNaam.Text = WG(1)

            Fase = 41
            InhNr = 0

            Fase = 49
            Call WgInvul()

            Fase = 71
            If SectorID = "035" Or SectorID = "054" Or PFZW = True Then
                GMaxUurlORT.Visible = True
                lblMaxORT.Visible = True
            Else
                GMaxUurlORT.Visible = False
                lblMaxORT.Visible = False
            End If

            Fase = 81

            txtCaoAgra.Visible = False
            lblCaoAgra.Visible = False
            ' Branches are tested in order, so sector 001 is handled before the WG(103) fund
            ' check.
            If SectorID = "052" Or SectorID = "044" Or SectorID = "043" Or SectorID = "045" Then 'ASR PVF en Achmea zorg
                lblPvfAchmea.Visible = True
                txtPvfAchmea.Visible = True
                txtPvfAchmea.Left = MebUvi.Left
                txtPvfAchmea.Width = MebUvi.Width
                CmdPvfDigi.Visible = True
            ElseIf SectorID = "001" Then
                txtCaoAgra.Visible = True
                lblCaoAgra.Visible = True
                txtPvfAchmea.Visible = False
                lblPvfAchmea.Visible = False
            ElseIf Val(WG(103)) = 130 Or Val(WG(103)) = 141 Then 'info PVF Cordares / Mood
                txtPvfAchmea.Visible = True
                txtPvfAchmea.Left = MebUvi.Left
                txtPvfAchmea.Width = MebUvi.Width
                CmdPvfDigi.Visible = True
            Else
                lblPvfAchmea.Visible = False
                txtPvfAchmea.Visible = False
                CmdPvfDigi.Visible = False
            End If
            ' When no branch above showed the field, an employer with any active UITZCN entry
            ' still gets it.
            If txtPvfAchmea.Visible = False Then
                'Fix 2023.10.22 uitgezonden medewerkers, ook andere PVF's
                If IsActiveUitzend() Then
                    lblPvfAchmea.Visible = True
                    txtPvfAchmea.Visible = True
                End If
            End If
            ' And binds tighter than Or, so this reads as (033 without Fentavio or upaTKP) or 001
            ' or 018. The next block shows some of these controls again for 018 and 001.
            If SectorID = "033" And Fentavio = False And upaTKP = False Or SectorID = "001" Or SectorID = "018" Then
                'info Pensioenuitvoerder / Polisnummer
                lblIntPolis.Visible = False : lblRelIntPol.Visible = False : GIntPolis.Visible = False : txt_RelIntPol.Visible = False
            End If
            If SectorID = "003" Or SectorID = "018" Or SectorID = "006" Or SectorID = "040" Or SectorID = "056" Or SectorID = "057" Or SectorID = "058" Or SectorID = "059" Or SectorID = "060" Or SectorID = "052" Then
                txt_RelIntPol.Visible = True : lblRelIntPol.Text = "RENLAVIO leveranciersnummer" : lblRelIntPol.Visible = True : lblUvi.Visible = True : MebUvi.Visible = True : CmdF1An.Visible = True : lblIntPolis.Visible = False : GIntPolis.Visible = False
            ElseIf SectorID = "035" Or SectorID = "054" Or PFZW = True Then
                lblRelIntPol.Visible = True : lblRelIntPol.Text = "Relatienummer PFZW" : txt_RelIntPol.Visible = True : MebUvi.Visible = False : lblUvi.Visible = False : CmdF1An.Visible = False : lblIntPolis.Visible = False : GIntPolis.Visible = False
            ElseIf SectorID = "042" Then
                lblRelIntPol.Visible = True : lblRelIntPol.Text = "Relatie ID Pensioenuitvoerder" : txt_RelIntPol.Visible = True : MebUvi.Visible = False : lblUvi.Visible = False : CmdF1An.Visible = False : lblIntPolis.Visible = False : GIntPolis.Visible = False
            ElseIf SectorID = "001" Then
                lblRelIntPol.Visible = True : lblRelIntPol.Text = "Relatie ID Pensioenuitvoerder" : txt_RelIntPol.Visible = True : MebUvi.Visible = False : lblUvi.Visible = False : CmdF1An.Visible = False : lblIntPolis.Visible = False : GIntPolis.Visible = False
            Else
                lblRelIntPol.Text = "Relatie ID Pensioenuitvoerder"
                'info Pensioenuitvoerder wordt beheerd op de tab Pensioen
            End If
            'info Grekening Bic
            Oude = SectorID
            ' Oude holds SectorID here, so the G-account controls appear only for the listed
            ' sectors.
            If Oude = "003" Or Oude = "056" Or Oude = "057" Or Oude = "058" Or Oude = "059" Or Oude = "060" Or Oude = "006" Then
                lblGRek.Visible = True : lblGSaldo.Visible = True : lgs_Grek.Visible = True : GGrek.Visible = True : txtGBic.Visible = True
            Else
                lblGRek.Visible = False : lblGSaldo.Visible = False : lgs_Grek.Visible = False : txtGBic.Visible = False : GGrek.Visible = False
            End If
            ' Writes a two-line notice to lblPicKop only when the two sector values differ;
            ' otherwise the label is left unchanged.
            If SectorID <> SectorWhk Then
                Oude = Environment.NewLine
                Oude = Oude & "De sector op tab Algemeen = " & SectorID & Environment.NewLine
                Oude = Oude & "De sector van de WHK premie op de tab Inhoudingen > Werknemersvezekeringen = " & SectorWhk
                lblPicKop.Text = Oude
            End If
            ' Runs last, so it overrides the MebUvi, lblUvi and CmdF1An visibility set by the
            ' sector branches. A non-numeric ditJaar makes Convert.ToInt32 throw, and the Catch
            ' handles it.
            Dim toonUvi As Boolean = Convert.ToInt32(ditJaar) < 2024
            MebUvi.Visible = toonUvi
            lblUvi.Visible = toonUvi
            CmdF1An.Visible = toonUvi

        Catch ex As Exception
            ' The label names the method for ErPres; Fase still holds the last stage reached.
            ErModule = "WG(dn) - FrmWgMut - LadenFormLoadDeel2"
            Call ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True as soon as an entry from index 50 upward starts with "UITZCN=" and the entry 27
    ''' places before it is "j" in any case. For example, WG(77) = "UITZCN=…" and WG(50) = "J" give
    ''' True. With no such pair it returns False.
    ''' </summary>
    Private Function IsActiveUitzend() As Boolean
        For i = 50 To UBound(WG)
            Dim activeStatus As Boolean = WG(i - 27).ToLower = "j"
            If WG(i).StartsWith("UITZCN=") Then
                If activeStatus Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Fills the pension, employee insurance and social grids in that order. An exception in any of
    ''' them skips the remaining grids and goes to ErPres.
    ''' </summary>
    Public Sub VulInhoudingen()
        Try
            Fase = 0 : ErBnaam = ""
            FlexGridPensioenVul()
            FlexGridWNVVul()
            FlexGridSociaalVul()

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - Sub VulInhoudingen"
            Call ErPres()
        End Try
    End Sub

End Class
