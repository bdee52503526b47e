' Loads one reservation record and the pension overview from shared arrays into the controls of
' the employer form. ReserveringDoen reads row ResNr of ResStam and calls ReservAan or ReservUit
' to enable or disable the reservation controls. It then sets visibility by build-up type, so its
' later visibility settings override those made by the two helpers. FlexGridPensioenVul copies ten
' fixed-size blocks of the WG array into a local table and shows them as ten grid rows. Each
' routine advances Fase as a step marker, and on any exception it sets ErModule and calls ErPres
' instead of rethrowing.
Option Strict Off
Option Explicit On
Imports SelnoDor.GeneralFunctions
Partial Public Class frmWgMut
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads each setting from a fixed column of row ResNr in ResStam, so ResNr must already point
    ''' at a loaded row. Flags count as set only for the exact letter tested, so an empty or
    ''' lowercase value counts as unset.
    ''' </summary>
    Public Sub ReserveringDoen()
        Try
            '============================    Deze sub vult de velden t.a.v. Reserveringen
            ' ====    WAARDEN UIT WG STAMMEN =====     
            Fase = 0
            ErBnaam = ""
            Oude = ResStam(ResNr, 14)
            Fase = 2
            txtResNaam.Text = ResStam(ResNr, 2)
            Fase = 4
            ' Only "J" marks the reservation active; any other value disables the controls. This
            ' call comes before the build-up branches below, so visibility set in those branches
            ' wins over what ReservAan or ReservUit set.
            If ResStam(ResNr, 1) = "J" Then
                Fase = 6
                ChkResAktief.Checked = True
                Call ReservAan()
            Else
                Fase = 8
                ChkResAktief.Checked = False
                Call ReservUit()
            End If

            Fase = 20
            ' Column 13 chooses the party. W shows the debit and credit combos, E shows the
            ' wage-type combo, and any other value only ticks the third option. The build-up
            ' branch further down may override these settings: the last branch shows all of these
            ' controls whatever this column holds.
            If ResStam(ResNr, 13) = "W" Then
                Fase = 22
                OptResWE0.Checked = True 'Werkgever
                lblResLkInh.Visible = False
                ComResLkInh.Visible = False
                ComResGrtDeb.Visible = True
                ComResGrtCred.Visible = True
                lblResGrtDeb.Visible = True
                lblResGrtCred.Visible = True
            ElseIf ResStam(ResNr, 13) = "E" Then
                Fase = 24
                OptResWE1.Checked = True 'Werknemer
                lblResLkInh.Visible = True
                ComResLkInh.Visible = True
                lblResGrtDeb.Visible = False
                lblResGrtCred.Visible = False
                ComResGrtDeb.Visible = False
                ComResGrtCred.Visible = False
            Else
                OptResWe2.Checked = True 'Anders
            End If
            ' Bank number and BIC are trimmed before display, unlike the other text fields, which
            ' are copied as stored.
            lgs_BankNrRes.Text = Trim(ResStam(ResNr, 24))
            txtBicRes.Text = Trim(ResStam(ResNr, 26))


            Fase = 16
            If ResStam(ResNr, 5) = "J" Then
                ChkResPrJN.Checked = True
            Else
                ChkResPrJN.Checked = False
            End If

            Fase = 18
            ' The payout-release box is ticked only when column 6 holds "V", not "J".
            If ResStam(ResNr, 6) = "V" Then
                ChkUitkVrijv.Checked = True
            Else
                ChkUitkVrijv.Checked = False
            End If

            GResProc.Text = ResStam(ResNr, 10)
            GResVrijPer.Text = ResStam(ResNr, 23) 'aangepast 10/12/2013
            GResBedrag.Text = ResStam(ResNr, 11)
            GResVloer.Text = ResStam(ResNr, 12)
            GResPlafond.Text = ResStam(ResNr, 18)

            Fase = 26
            ' Wage-type codes are stored offset by 100, so "103" selects index 3. Any value of 99
            ' or less means no selection.
            If Val(ResStam(ResNr, 14)) > 99 Then
                ComResLkInh.SelectedIndex = ConvertToInt32(ResStam(ResNr, 14)) - 100
            Else
                ' Selecting index 0 and then -1 leaves the combo with no selected item.
                ComResLkInh.SelectedIndex = 0
                ComResLkInh.SelectedIndex = -1
            End If

            Fase = 28
            If Val(ResStam(ResNr, 15)) > 99 Then
                ComResLkUitk.SelectedIndex = ConvertToInt32(ResStam(ResNr, 15)) - 100
            Else
                ComResLkUitk.SelectedIndex = 0
                ComResLkUitk.SelectedIndex = -1
            End If
            Fase = 30
            ' Debit and credit codes are 1-based, so a stored "1" selects the first item and "3"
            ' selects index 2.
            ComResGrtDeb.SelectedIndex = ConvertToInt32(ResStam(ResNr, 16)) - 1
            ComResGrtCred.SelectedIndex = ConvertToInt32(ResStam(ResNr, 17)) - 1
            Fase = 32
            If ResStam(ResNr, 22) = "J" Then
                ChkResByzL.Checked = True
            Else
                ChkResByzL.Checked = False
            End If

            Fase = 33
            If ResStam(ResNr, 27) = "J" Then
                ChkUitzend.Checked = True
            Else
                ChkUitzend.Checked = False
            End If

            Fase = 34
            If ResStam(ResNr, 28) = "J" Then
                ChkFranUren.Checked = True
            Else
                ChkFranUren.Checked = False
            End If

            Fase = 36
            If ResStam(ResNr, 29) = "J" Then
                ChkAutoVrijval.Checked = True
            Else
                ChkAutoVrijval.Checked = False
            End If

            Fase = 638
            ChkTellerRes.Checked = False
            ' The box is cleared first and column 30 is honoured only for sectors 035 and 054 or
            ' when PFZW is set. In every other sector it stays unticked, whatever the column
            ' holds.
            If SectorID = "035" Or SectorID = "054" Or PFZW Then
                If ResStam(ResNr, 30) = "J" Then ChkTellerRes.Checked = True
            End If

            ' A build-up value above 19 is reduced by 20 and written back into ResStam, so the
            ' shared array itself changes. For example, 23 becomes 3, and ComResOpbouw then
            ' selects index 2.
            Fase = 651
            'reset bjg06 calculatie:
            If ConvertToInt32(ResStam(ResNr, 9)) > 19 Then _
            ResStam(ResNr, 9) = (Val(ResStam(ResNr, 9)) - 20).ToString

            ComResOpbouw.SelectedIndex = ConvertToInt32(ResStam(ResNr, 9)) - 1

            '=====  SOORT VAN OPBOUW
            If Val(ResStam(ResNr, 9)) >= 16 And Val(ResStam(ResNr, 9)) <= 19 Then
                ' Build-up types 16 to 19 hide the amount, limit, combo and flag controls and the
                ' party frame. Bank fields reappear only in the construction sector.
                Fase = 653
                '< Geen: 0 >
                lblRes2.Visible = False
                LblRes5.Visible = False
                LblRes4.Visible = False
                ComResLkInh.Visible = False
                ComResGrtDeb.Visible = False
                ComResGrtCred.Visible = False
                lblResLkInh.Visible = False
                lblResGrtDeb.Visible = False
                lblResGrtCred.Visible = False
                GResVloer.Visible = False
                GResPlafond.Visible = False
                GResBedrag.Visible = False
                ChkCumJN.Visible = False
                ChkResByzL.Visible = False
                ChkUitzend.Visible = False
                ChkFranUren.Visible = False
                ChkAutoVrijval.Visible = False
                ChkUitkVrijv.Visible = False
                FraResWE.Visible = False
                lblBanknrResv.Visible = False
                lgs_BankNrRes.Visible = False
                txtBicRes.Visible = False
                lblRes6.Visible = False
                GResVrijPer.Visible = False
                ' The else part repeats the hiding already done above, so outside SectorBouw the
                ' bank fields stay hidden.
                If SectorBouw = True Then
                    lblBanknrResv.Visible = True
                    lgs_BankNrRes.Visible = True
                    txtBicRes.Visible = True
                Else
                    lblBanknrResv.Visible = False
                    txtBicRes.Visible = False
                    lgs_BankNrRes.Visible = False
                End If
            ElseIf Val(ResStam(ResNr, 9)) > 11 And Val(ResStam(ResNr, 9)) <= 15 Then
                ' Types 12 to 15 show the amount and four flags and hide percentage and
                ' release-period fields. Controls not named here keep the state left by the party
                ' choice and by ReservAan or ReservUit. For example, ChkUitzend becomes visible
                ' even for an inactive record, but stays disabled.
                Fase = 655
                'Per afgesproken tijdvak: 12, 14, 15
                GResProc.Visible = False
                GResVrijPer.Visible = False
                LblRes1.Visible = False
                lblRes6.Visible = False
                GResBedrag.Visible = True
                lblRes2.Visible = True
                ChkUitkVrijv.Visible = True
                ChkResByzL.Visible = True
                ChkUitzend.Visible = True
                ChkAutoVrijval.Visible = True

            ElseIf Val(ResStam(ResNr, 9)) = 11 Then
                'Per afgesproken tijdvak: 11 enkel bedrag
                Fase = 657
                ' Type 11 hides almost everything except the wage-type combo. GResBedrag is made
                ' visible and then hidden again further down, so it ends hidden.
                GResProc.Visible = False
                LblRes1.Visible = False
                GResVrijPer.Visible = False
                lblRes6.Visible = False
                lblRes2.Visible = False
                LblRes5.Visible = False
                GResVloer.Visible = False
                LblRes4.Visible = False
                GResBedrag.Visible = True
                ChkUitkVrijv.Visible = False
                ChkResByzL.Visible = False
                ChkUitzend.Visible = False
                ChkFranUren.Visible = False
                ChkAutoVrijval.Visible = False
                lgs_BankNrRes.Visible = False
                txtBicRes.Visible = False
                lblBanknrResv.Visible = False
                ComResLkInh.Visible = True
                lblResLkInh.Visible = True
                ComResLkUitk.Visible = False
                lblResLkUitk.Visible = False
                ChkCumJN.Visible = False
                GResPlafond.Visible = False
                GResBedrag.Visible = False
                ComResGrtDeb.Visible = False
                ComResGrtCred.Visible = False
                FraResWE.Visible = False
                OptResWE0.Visible = False
                OptResWE1.Visible = False
                lblResGrtDeb.Visible = False
                lblResGrtCred.Visible = False

            Else
                ' Reached for values of 10 or less, and for any value still above 19 after the
                ' single reduction, such as 45 becoming 25. Every reservation control is shown,
                ' which overrides the column-13 choice.
                Fase = 659
                'Enige optie: Per jaar, per maand of 26 x
                GResProc.Visible = True
                LblRes1.Visible = True
                lblRes2.Visible = True
                LblRes5.Visible = True
                LblRes4.Visible = True
                ComResLkInh.Visible = True
                ComResLkUitk.Visible = True
                ComResGrtDeb.Visible = True
                ComResGrtCred.Visible = True
                lblResLkInh.Visible = True
                lblResLkUitk.Visible = True
                lblResGrtDeb.Visible = True
                lblResGrtCred.Visible = True
                GResVloer.Visible = True
                GResPlafond.Visible = True
                GResBedrag.Visible = True
                ChkResByzL.Visible = True
                ChkUitzend.Visible = True
                ChkAutoVrijval.Visible = True
                ChkUitkVrijv.Visible = True
                FraResWE.Visible = True
                lblBanknrResv.Visible = True
                lgs_BankNrRes.Visible = True
                txtBicRes.Visible = True
                lblRes6.Visible = True
                GResVrijPer.Visible = True
                OptResWE0.Visible = True
                OptResWE1.Visible = True

                ' The bank fields were just made visible, and this test narrows them to the
                ' construction sector only.
                If SectorBouw = True Then
                    lblBanknrResv.Visible = True
                    lgs_BankNrRes.Visible = True
                    txtBicRes.Visible = True
                Else
                    lblBanknrResv.Visible = False
                    txtBicRes.Visible = False
                    lgs_BankNrRes.Visible = False
                End If
            End If

            ' Uses the same sector test as the check state above, so the box is visible only where
            ' its value can be set.
            If SectorID = "035" Or SectorID = "054" Or PFZW Then
                ChkTellerRes.Visible = True
            Else
                ChkTellerRes.Visible = False
            End If


            'invoer PA prodcode
            Fase = 660
            ' Column 25 is loaded into the product-code box, but the box and its label are hidden
            ' here.
            TxtProdCodePA.Text = ResStam(ResNr, 25)
            LblProdCodePA.Visible = False
            TxtProdCodePA.Visible = False

            Fase = 699
        Catch ex As Exception
            ' The module name set here, together with the current Fase value, identifies the
            ' failing step when ErPres is called.
            ErModule = "WG(dn) - FrmWgMut - Sub ReserveringDoen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Enables every reservation control and both employee buttons, and shows ChkUitzend and
    ''' ChkAutoVrijval. ChkFranUren's visibility is left as it was. The repeated lines have no
    ''' further effect.
    ''' </summary>
    Sub ReservAan()
        Try
            '============================    Deze sub om Reserveringen op aktief te zetten
            Fase = 0
            ErBnaam = ""

            LblRes1.Enabled = True
            lblRes2.Enabled = True
            lblRes3.Enabled = True
            LblRes4.Enabled = True
            LblRes5.Enabled = True
            lblRes6.Enabled = True
            txtResNaam.Enabled = True
            FraResWE.Enabled = True
            ComResOpbouw.Enabled = True
            lblResLkInh.Enabled = True
            lblResLkUitk.Enabled = True
            lblResGrtDeb.Enabled = True
            lblResGrtCred.Enabled = True
            ComResLkInh.Enabled = True
            ComResLkUitk.Enabled = True
            ComResGrtDeb.Enabled = True
            ComResGrtCred.Enabled = True
            ChkResPrJN.Enabled = True
            ChkUitzend.Enabled = True
            ChkAutoVrijval.Enabled = True
            ChkUitzend.Enabled = True
            ChkAutoVrijval.Enabled = True
            ChkResByzL.Enabled = True
            ChkUitzend.Visible = True
            ChkAutoVrijval.Visible = True


            GResProc.Enabled = True
            GResVrijPer.Enabled = True
            GResBedrag.Enabled = True
            GResVloer.Enabled = True
            GResPlafond.Enabled = True

            ChkUitkVrijv.Enabled = True
            lblBanknrResv.Enabled = True
            lgs_BankNrRes.Enabled = True
            txtBicRes.Enabled = True

            OptResWE0.Enabled = True
            OptResWE1.Enabled = True
            btn_ZetUitBijEmps.Enabled = True
            btn_ZetAanBijEmps.Enabled = True



        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - Sub ReservAan"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors ReservAan by disabling the same controls and buttons. It also hides ChkUitzend,
    ''' ChkFranUren and ChkAutoVrijval, although later branches in ReserveringDoen may show the
    ''' first and last again.
    ''' </summary>
    Sub ReservUit()
        Try
            '============================    Deze sub om Reserveringen op inaktief te zetten
            Fase = 0
            ErBnaam = ""

            LblRes1.Enabled = False
            lblRes2.Enabled = False
            lblRes3.Enabled = False
            LblRes4.Enabled = False
            LblRes5.Enabled = False
            lblRes6.Enabled = False
            txtResNaam.Enabled = False
            FraResWE.Enabled = False
            ComResOpbouw.Enabled = False
            lblResLkInh.Enabled = False
            lblResLkUitk.Enabled = False
            lblResGrtDeb.Enabled = False
            lblResGrtCred.Enabled = False
            ComResLkInh.Enabled = False
            ComResLkUitk.Enabled = False
            ComResGrtDeb.Enabled = False
            ComResGrtCred.Enabled = False
            ChkResPrJN.Enabled = False
            ChkUitzend.Enabled = False
            ChkAutoVrijval.Enabled = False
            ChkResByzL.Enabled = False
            ChkUitzend.Visible = False
            ChkFranUren.Visible = False
            ChkAutoVrijval.Visible = False
            GResProc.Enabled = False
            GResVrijPer.Enabled = False
            GResBedrag.Enabled = False
            GResVloer.Enabled = False
            GResPlafond.Enabled = False
            ChkUitkVrijv.Enabled = False
            lblBanknrResv.Enabled = False
            lgs_BankNrRes.Enabled = False
            txtBicRes.Enabled = False
            OptResWE0.Enabled = False
            OptResWE1.Enabled = False
            btn_ZetUitBijEmps.Enabled = False
            btn_ZetAanBijEmps.Enabled = False
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - Sub ReservUit"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the ten-row pension grid FgP from WG. Each pension i owns a block of WG entries at
    ''' offsets computed from 30 times i.
    ''' </summary>
    Public Sub FlexGridPensioenVul()

        Try
            Fase = 0
            ErBnaam = ""
            ' ====    WAARDEN UIT WG STAMMEN =====
            Dim Opk(10, 6) As String
            Dim i As Integer


            'Pensioen percentageinvulling:
            Fase = 314
            ' Opk is filled from index 1 to 10 in both dimensions, so its row 0 and column 0 stay
            ' unused.
            i = 1
            Do
                '   ==  > Celvelden
                Opk(i, 1) = WG((20 + (i * 30)))              'Opb Kol
                Opk(i, 2) = WG((21 + (i * 30)))              'Inhouding N/J
                '   ==  > Percentage bedrag
                Fase = 317
                ' A field starting with "N" yields "0". Otherwise the value is up to ten
                ' characters read from position 3, and a value Val reads as zero or less also
                ' yields "0".
                If Strings.Left(WG((23 + (i * 30))), 1) = "N" Then 'Percentage veld
                    Oude = "0"
                Else
                    If Val(Mid(WG((23 + (i * 30))), 3, 10)) > 0 Then
                        Oude = Mid(WG((23 + (i * 30))), 3, 10)
                        ' Removes every leading zero, so "00012.5" becomes "12.5" and "00.50"
                        ' becomes ".50".
                        Do While Strings.Left(Oude, 1) = "0"
                            Oude = Strings.Right(Oude, Len(Oude) - 1)
                        Loop
                    Else
                        Oude = "0"
                    End If
                End If
                Opk(i, 3) = Oude               'Bedrag percentage
                '   ==  > Minimum verdienste
                Fase = 327
                ' The minimum-earnings field is parsed exactly like the percentage, one entry
                ' further on.
                If Strings.Left(WG((24 + (i * 30))), 1) = "N" Then 'MinVerdnst veld
                    Oude = "0"
                Else
                    If Val(Mid(WG((24 + (i * 30))), 3, 10)) > 0 Then
                        Oude = Mid(WG((24 + (i * 30))), 3, 10)
                        Do While Strings.Left(Oude, 1) = "0"
                            Oude = Strings.Right(Oude, Len(Oude) - 1)
                        Loop
                    Else
                        Oude = "0"
                    End If
                End If
                Opk(i, 4) = Oude              'Bedrag MinVerdnst
                '   ==  > Datum Aanvang
                Fase = 337

                ' Default period bounds come from entries 25 and 26 of the block. They are
                ' replaced only when a period record below qualifies.
                Dim openaarvan As String = WG((25 + (i * 30)))
                Dim openaartot As String = WG((26 + (i * 30)))

                '      PER 01/01 TOT 31/05/BJ
                If Len(WG((46 + (i * 30)))) > 50 Then
                    ' A period record counts only when longer than 50 characters. Its first five
                    ' characters plus "/" and BoekJaar form a candidate date.
                    Oude = Strings.Left(WG((46 + (i * 30))), 5) & "/" & BoekJaar
                    If IsDatum(Oude) Then
                        ' DateDiff returns the second date minus the first in days, so the record
                        ' applies only when its date falls on or before the date in WG(28).
                        If DateDiff("d", CDatum(WG(28), "00/00/0000"), CDatum(Oude, "00/00/0000")) <= 0 Then
                            'Aanvang is groter dan begin boekjaar m.a.a.n. DatumVerloop van de PA
                            'PERIODE 1
                            Oude = Mid(WG((46 + (i * 30))), 9, 7)
                            ' The bounds are seven-character slices at positions 9 and 19. When a
                            ' slice starts with "0", the six characters after it are taken
                            ' instead, dropping one leading zero.
                            If Strings.Left(Oude, 1) = "0" Then
                                Oude = Mid(WG((46 + (i * 30))), 10, 6)
                            End If
                            openaarvan = Oude
                            Oude = Mid(WG((46 + (i * 30))), 19, 7)
                            If Strings.Left(Oude, 1) = "0" Then
                                Oude = Mid(WG((46 + (i * 30))), 20, 6)
                            End If
                            openaartot = Oude
                            ' The second period record is examined only after the first was
                            ' accepted. When it qualifies, it overwrites both bounds from the
                            ' first.
                            If Len(WG((47 + (i * 30)))) > 50 Then
                                Oude = Strings.Left(WG((47 + (i * 30))), 5) & "/" & BoekJaar
                                If IsDatum(Oude) Then
                                    If DateDiff("d", CDatum(WG(28), "00/00/0000"), CDatum(Oude, "00/00/0000")) <= 0 Then
                                        'Aanvang is groter dan begin boekjaar m.a.a.n. DatumVerloop van de PA
                                        'PERIODE 2
                                        Oude = Mid(WG((47 + (i * 30))), 9, 7)
                                        If Strings.Left(Oude, 1) = "0" Then
                                            Oude = Mid(WG((47 + (i * 30))), 10, 6)
                                        End If
                                        openaarvan = Oude
                                        Oude = Mid(WG((47 + (i * 30))), 19, 7)
                                        If Strings.Left(Oude, 1) = "0" Then
                                            Oude = Mid(WG((47 + (i * 30))), 20, 6)
                                        End If
                                        openaartot = Oude
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                Fase = 347
                Opk(i, 5) = openaarvan             'Periode van
                Opk(i, 6) = openaartot             'Periode tot


                '    ===  >  Volgende
                i = i + 1
            Loop Until i > 10

            'Overzicht volgens kolom uitkering
            '   == >  Vul flexgrid van het Pensioenoverzicht
            Fase = 357
            ' Rows are cleared first, so calling this routine again replaces the grid instead of
            ' appending to it.
            FgP.Rows.Clear()
            i = 1
            Do
                ' Grid row i-1 holds pension i, which the colouring loop below relies on.
                FgP.Rows.Add(New Object() {Opk(i, 1), Opk(i, 2), Opk(i, 3), Opk(i, 4), Opk(i, 5), Opk(i, 6)})
                i = i + 1
            Loop Until i > 10

            'Kleur aanpassing voor inactieve pensioenen:
            Fase = 367
            For i = 1 To 10
                ' Pensions whose entry 21 (shown in column 2) is exactly "N" are drawn in light
                ' grey; all others keep the default colour.
                If WG((21 + (i * 30))) = "N" Then
                    FgP.Rows(i - 1).DefaultCellStyle.ForeColor = Color.LightGray
                End If
            Next i
            Fase = 377


        Catch ex As Exception
            ' As in the other routines, the error is handled by ErPres rather than passed to the
            ' caller.
            ErModule = "WG(dn) - FrmWgMut - Sub FlexGridPensioenVul"
            ErPres()
        End Try
    End Sub


End Class
