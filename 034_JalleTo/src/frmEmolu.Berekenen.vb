' Runs the Bereken click of frmEmolu. It copies the form's inputs and the Wlk rows into shared
' state, then runs a chain of checks on the wage-code rows and employee settings; each check may
' show a message and then either continue or end the handler. After the checks it compacts Wlk by
' dropping zero-amount rows and calls ModBereek.A1VoorBereekSchema and then
' ModWijzig.GrondslagenOpslaanInSl. When WG(43) asks for it, it also runs a second
' ModBereek.A2Bereekschema pass on one synthetic Wlk row, saving the SL array first and putting it
' back afterwards. All data passes through shared arrays and flags in GeneralFunctions, JalleToBas
' and ModBereek, so the order of these calls matters. On success FrmSlipZien is shown and this
' form hides.
Imports System.Data.Odbc
Imports SelnoDor
Imports System.Math
Imports LogiSalClasses

Partial Public Class frmEmolu
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every exit taken after the button is disabled restores its caption and calls KnoppenAan,
    ''' except the leaveBereken exit, which calls GaTerug instead. The two exits before that point
    ''' leave the button as it is. GeneralFunctions.Fase is raised before each stage, so when the
    ''' Catch at the end sets ErModule and calls ErPres, Fase still holds the last stage reached.
    ''' Fout and Oude are shared scratch values that each check below reuses.
    ''' </summary>
    Private Sub CmdBereken_Click(sender As System.Object, e As System.EventArgs) Handles CmdBereken.Click

        Dim S As Integer
        Dim X As Integer
        Dim F As Integer
        Dim Hvm As Integer
        Dim Hvy As Boolean
        Dim Hvba As Integer
        Dim Hvce As Integer
        Dim Hvg As Boolean
        Dim Hvf As Integer
        Dim TotVerGrondslag As Double
        ' Starts False and becomes True only when the tenth character of WG(43) is "1"; this flag
        ' alone decides whether the second calculation pass runs.
        Dim CalculateAtvNormalLoonpercentage As Boolean

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            JalleToBas.CodIncLL = Me.lstIncLL.SelectedIndex
            ' Val reads only a leading number with a period as the decimal mark and gives 0 for
            ' empty or non-numeric text, so "12,5" becomes 12 and "abc" becomes 0; the hour check
            ' below reads Guren the same way.
            JalleToBas.UrenVanGuren = Val(Me.Guren.Text)
            '
            GeneralFunctions.Fase = 1
            JalleToBas.NetNul = False
            ModBereek.AfwijkendBrutoUurloon = Me.GAfwBUL.GetalAsDouble
            ' 
            GeneralFunctions.Fase = 2
            ' Snapshots rows 0 to 4 and columns 0 to 30 of Wlk, including index 0, into KopWlk
            ' before anything changes Wlk. Later steps remove zero-amount rows and the second pass
            ' overwrites row 1, so KopWlk keeps the rows as they were entered.
            For X = 0 To 4
                For S = 0 To 30
                    JalleToBas.KopWlk(X, S) = GeneralFunctions.Wlk(X, S)
                Next
            Next
            JalleToBas.KopWlkLaatste = GeneralFunctions.WlkLaatste
            '
            ' Drie vragen bij vakantiedagen
            ' @########################################################
            GeneralFunctions.Fout = 3
            GeneralFunctions.Fase = 5
            ' Fout starts at 3 and is cleared when there are no rows, when Guren reads as 0, or
            ' when any row's LK(4) entry has a "J" at character 11, 12, 13 or 14. It stays 3 for
            ' positive hours with no such row, and also for negative hours, which match neither
            ' branch and so also trigger the question.
            If GeneralFunctions.WlkLaatste = 0 Then
                GeneralFunctions.Fout = 0
            ElseIf Val(Me.Guren.Text) = 0 Then
                GeneralFunctions.Fout = 0
            ElseIf Val(Me.Guren.Text) > 0 Then
                For X = 1 To GeneralFunctions.WlkLaatste
                    ' A row's code in Wlk(1, X) minus 100 selects the LK column, so code 105 reads
                    ' LK(4, 5). Mid is 1-based and returns an empty string past the end, so a
                    ' short entry simply fails the test. Codes below 100 would give a negative
                    ' index.
                    If Mid(GeneralFunctions.LK(4, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100), 11, 1) = "J" Or Mid(GeneralFunctions.LK(4, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100), 13, 1) = "J" Or Mid(GeneralFunctions.LK(4, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100), 12, 1) = "J" Or Mid(GeneralFunctions.LK(4, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100), 14, 1) = "J" Then
                        GeneralFunctions.Fout = 0
                        Exit For
                    End If
                Next
            End If
            '
            GeneralFunctions.Fase = 7
            ' No ends the handler here, before the button is disabled, so nothing needs restoring;
            ' Yes continues.
            If GeneralFunctions.Fout = 3 Then
                GeneralFunctions.Oude = "U verloont geen loon-per-tijdvak."
                GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                GeneralFunctions.Oude = GeneralFunctions.Oude & "U rekent nu wel met gewone uren (linkerkant)!"
                GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                GeneralFunctions.Oude = GeneralFunctions.Oude & "Wilt u doorgaan met Bereken?"
                JalleToBas.MessKop = "LogiSal controle uren"
                JalleToBas.MessBody = GeneralFunctions.Oude
                JalleToBas.Antw = MessageBox.Show(JalleToBas.MessBody, JalleToBas.MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If JalleToBas.Antw = Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else
                    Try
                        ' BringToFront after the message box brings this form back in front; any
                        ' exception from it is ignored so the calculation goes on.
                        Me.BringToFront()
                    Catch ex As Exception
                        ' Doe maar even niets
                    End Try
                End If
            End If
            ' Deze tekst verschijnt alleen als er loon uit vroegere arbeid samen met gewoon loon wordt verloond
            GeneralFunctions.Fout = 0
            ' Marks Fout when any row's LK(3) entry reads as 7 through Val; the loop does not stop
            ' at the first hit, and Fout ends at 1 if at least one row matches.
            For X = 1 To GeneralFunctions.WlkLaatste
                If Val(GeneralFunctions.LK(3, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100)) = 7 Then
                    ' Met cursor op deze regel F9 om JalleTo_LogiSal te debuggen.
                    GeneralFunctions.Fout = 1
                End If
            Next
            If GeneralFunctions.Fout = 1 Then
                F = 0
                For X = 1 To GeneralFunctions.WlkLaatste
                    ' Looks for a row whose LK(3) value is 1 to 6, 8 or 9. For example, rows with
                    ' values 7 and 19 pass, because 19 is not in the list. Rows with 7 and 3 set F
                    ' and stop the calculation.
                    If Val(GeneralFunctions.LK(3, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100)) = 1 Or Val(GeneralFunctions.LK(3, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100)) = 2 Or Val(GeneralFunctions.LK(3, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100)) = 3 Or Val(GeneralFunctions.LK(3, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100)) = 4 Or Val(GeneralFunctions.LK(3, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100)) = 5 Or Val(GeneralFunctions.LK(3, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100)) = 6 Or Val(GeneralFunctions.LK(3, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100)) = 8 Or Val(GeneralFunctions.LK(3, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100)) = 9 Then
                        F = 1
                    End If
                Next
                If F = 1 Then
                    GeneralFunctions.Oude = "U verloont gewoon loon tezamen met loon uit vroegere arbeid."
                    GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                    GeneralFunctions.Oude = GeneralFunctions.Oude & "Dat mag niet in 1 inkomstenverhouding!"
                    GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                    GeneralFunctions.Oude = GeneralFunctions.Oude & "Haal de looncodes met tegenwoordige arbeid er uit of stop deze berekening."
                    GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                    JalleToBas.MessKop = "LogiSal Inkomstencontrole"
                    JalleToBas.MessBody = GeneralFunctions.Oude
                    JalleToBas.Antw = MessageBox.Show(JalleToBas.MessBody, JalleToBas.MessKop, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Try
                        Me.BringToFront()
                    Catch ex As Exception
                        ' Doe maar even niets
                    End Try
                    ' Exits after only an OK message; the button has not been disabled yet at this
                    ' point.
                    Exit Sub
                End If
            End If
            ' ###########################################################
            ' FASE 11 - FASE 11 - FASE 11
            GeneralFunctions.Fase = 11
            Hvy = False
            ' Hvy becomes True only when Emp(72), Emp(76), Emp(78) and Emp(79) all differ from 1,
            ' invloedVerzekeringsPlicht is not 4, and Emp(92) is neither 5 nor 0. When Hvy is
            ' True, the whole day-table block below is skipped.
            If Val(GeneralFunctions.Emp(72)) <> 1 And Val(GeneralFunctions.Emp(76)) <> 1 And Val(GeneralFunctions.Emp(78)) <> 1 And Val(GeneralFunctions.Emp(79)) <> 1 Then
                If GeneralFunctions.sociaalInformatie.invloedVerzekeringsPlicht <> 4 AndAlso Val(GeneralFunctions.Emp(92)) <> 5 And Not Val(GeneralFunctions.Emp(92)) = 0 Then
                    Hvy = True
                End If
            End If
            GeneralFunctions.Fase = 13
            ' Three separate paths may call StelDeDagtabelVraag, and TabelVraagGesteld makes sure
            ' the question is asked at most once. It is reset to False only on the successful path
            ' at the end, so a run that stops early does not ask again on the next click. A True
            ' answer sets TabelChange in the first and third paths; in the second path a False
            ' answer clears a TabelChange that was already True.
            If Hvy = False Then
                If JalleToBas.loonDagen = 1 And JalleToBas.loonDagenVoorVerandering = 1 Then
                    If JalleToBas.LdWasNul And Not JalleToBas.TabelChange Then
                        If Val(GeneralFunctions.Emp(90)) <> 4 Then
                            If Val(GeneralFunctions.Emp(77)) <> 1 Then
                                JalleToBas.TabelChange = False
                                If TabelVraagGesteld = False Then
                                    If ModBereek.StelDeDagtabelVraag() Then
                                        JalleToBas.TabelChange = True
                                    End If
                                    TabelVraagGesteld = True
                                End If

                                ' This BringToFront runs whenever the nested conditions hold, even
                                ' when the question was asked on an earlier click and is skipped
                                ' now.
                                Try
                                    Me.BringToFront()
                                Catch ex As Exception
                                    ' Doe maar even niets
                                End Try
                            End If
                        End If
                    End If
                End If
                ' Oktober 2017 nu nog niet helemaal goed uitgewerkt.

                If JalleToBas.VanForm = "Historie" And Not (Val(GeneralFunctions.Emp(77))) = 1 And JalleToBas.TabelChange = True Then
                    ' Second path, for VanForm "Historie" with TabelChange already True and
                    ' Emp(77) not 1: here the answer can only take TabelChange away.
                    If TabelVraagGesteld = False Then
                        If ModBereek.StelDeDagtabelVraag() = False Then
                            JalleToBas.TabelChange = False
                        End If
                        TabelVraagGesteld = True

                        Try
                            Me.BringToFront()
                        Catch ex As Exception
                            ' Doe maar even niets
                        End Try
                    End If
                End If

                ' Third path, for VanForm "Historie" when loonDagen differs from
                ' loonDagenVoorVerandering and TabelChange is still False; a True answer turns it
                ' on.
                If JalleToBas.VanForm = "Historie" And JalleToBas.loonDagenVoorVerandering <> JalleToBas.loonDagen Then
                    If Val(GeneralFunctions.Emp(77)) <> 1 And JalleToBas.TabelChange = False Then
                        If TabelVraagGesteld = False Then
                            If ModBereek.StelDeDagtabelVraag() Then
                                JalleToBas.TabelChange = True
                            End If
                            TabelVraagGesteld = True

                            Try
                                Me.BringToFront()
                            Catch ex As Exception
                                ' Doe maar even niets
                            End Try
                        End If
                    End If
                End If
            End If

            ' ##########################################################
            ' Gewoon verder gaan
            ' #########################################################

            ' FASE 15 - FASE 15 - FASE 15
            GeneralFunctions.Fase = 15
            JalleToBas.ByzVerm = Me.lblByz.Text
            ' #########################################################
            ' Kijken of er wijzigingen nodig zijn in de Wlk-array voor de beste Reserveringen-berekening
            GeneralFunctions.Fase = 17
            ModBereek.AutomatischeResvn()
            ' #########################################################
            ' variabele voor de reserveringen
            GeneralFunctions.Fase = 19
            ' Copies ResC entries 1 to 9 into ResCRes after AutomatischeResvn has run; index 0 is
            ' not copied.
            For X = 1 To 9
                JalleToBas.ResCRes(X) = JalleToBas.ResC(X)
            Next
            ' Knop Bereken wijzigen in Moment.
            GeneralFunctions.Fase = 21
            ' The caption change and Refresh repaint the button before the rest of the handler
            ' runs on the UI thread. From here on, every early exit must restore the caption and
            ' call KnoppenAan.
            Me.CmdBereken.Text = "Moment a.u.b."
            Me.CmdBereken.Enabled = False
            Me.Refresh()

            '
            GeneralFunctions.Fase = 25
            JalleToBas.BNNB = 0
            JalleToBas.DitIsEenUurloner = False
            ' DitIsEenUurloner is set when any row has "J" at character 12 or 14 of its LK(4)
            ' entry, a narrower test than the 11 to 14 check above; the loop stops at the first
            ' match.
            For X = 1 To GeneralFunctions.WlkLaatste
                If Mid(GeneralFunctions.LK(4, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100), 12, 1) = "J" Or Mid(GeneralFunctions.LK(4, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100), 14, 1) = "J" Then
                    JalleToBas.DitIsEenUurloner = True
                    Exit For
                End If
            Next
            GeneralFunctions.Fase = 33
            ' The two day fields are read with Val and added, so empty fields, "0" and "0", or "3"
            ' and "-3" all give 0 and raise the warning. OK continues; Cancel restores the button
            ' and moves focus to GLD.
            If Val(Me.GLD.Text) + Val(Me.GZD.Text) = 0 Then
                JalleToBas.MessKop = "Let op!"
                JalleToBas.MessBody = "U gaat berekenen met NUL loondagen."
                JalleToBas.Antw = MessageBox.Show(JalleToBas.MessBody, JalleToBas.MessKop, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                If JalleToBas.Antw = Windows.Forms.DialogResult.Cancel Then
                    Me.CmdBereken.Text = "&Bereken het loon"
                    KnoppenAan()
                    Try
                        Me.GLD.Focus()
                    Catch ex As Exception
                        ' Doe maar even niets
                        Err.Clear()
                    End Try
                    Exit Sub
                End If
            End If
            '
            ' ###########################################################
            ' Looncode 19 en Witte tabel en 61+ op 1 jan
            ' FASE 43 - FASE 43 - FASE 43
            GeneralFunctions.Fase = 43
            GeneralFunctions.Fout = 0
            ' Only rows with codes from 100 to 199 are looked at, which keeps the LK column index
            ' between 0 and 99. The LK(3) entry is compared as text, so only an exact "19" counts.
            For X = 1 To GeneralFunctions.WlkLaatste
                If Val(GeneralFunctions.Wlk(1, X)) >= 100 And Val(GeneralFunctions.Wlk(1, X)) < 200 Then
                    GeneralFunctions.Oude = GeneralFunctions.LK(3, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100)
                    If GeneralFunctions.LK(3, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100) = "19" Then
                        GeneralFunctions.Fout = 1
                    End If
                End If
            Next
            ' ###########################################################
            GeneralFunctions.Fase = 51
            ' This check only informs: after the message the calculation carries on. Fase is set
            ' to 220 just before Leeftijd0101, so a failure in that age lookup is reported under
            ' that stage.
            If GeneralFunctions.Fout = 1 Then
                ' Emp(68) = 0 is de witte tabel
                If Val(GeneralFunctions.Emp(68)) = 0 Then
                    GeneralFunctions.Fase = 220
                    If GeneralFunctions.Leeftijd0101(GeneralFunctions.Emp(10)) >= 61 Then
                        ' Er bestaat dan geen loonheffingskorting
                        GeneralFunctions.Oude = "Uitkering levensloop en witte tabel en 61+ op 1 januari mag niet samen."
                        GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                        GeneralFunctions.Oude = GeneralFunctions.Oude & "Maak een 2e dienstverband en verloon uitkering levensloop apart met groene tabel."
                        JalleToBas.MessKop = "Levensloop uitkering"
                        JalleToBas.MessBody = GeneralFunctions.Oude
                        JalleToBas.Antw = MessageBox.Show(JalleToBas.MessBody, JalleToBas.MessKop, _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Try
                            Me.BringToFront()
                        Catch ex As Exception
                            ' Doe maar even niets
                        End Try
                        Me.Refresh()
                    End If
                End If
                ' #########################################################
            End If
            ' ###########################################################
            ' Looncode 19 en Groene tabel en 61+ op 1 jan
            GeneralFunctions.Fase = 55
            ' LLVKgroen is cleared on every run and set again only when the user answers Yes
            ' below, so an answer from an earlier click never carries over.
            JalleToBas.LLVKgroen = False
            GeneralFunctions.Fout = 0
            For X = 1 To GeneralFunctions.WlkLaatste
                If Val(GeneralFunctions.Wlk(1, X)) >= 100 And Val(GeneralFunctions.Wlk(1, X)) < 200 Then
                    GeneralFunctions.Oude = GeneralFunctions.LK(3, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100)
                    If GeneralFunctions.LK(3, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100) = "19" Then
                        GeneralFunctions.Fout = 1
                    End If
                End If
            Next

            GeneralFunctions.Fase = 57
            If GeneralFunctions.Fout = 1 Then
                ' Emp(68) = 1 is de groene tabel
                If Val(GeneralFunctions.Emp(68)) = 1 Then
                    ' The question is asked only when Emp(68) is 1, LHkorting is 0 and
                    ' Leeftijd0101 of Emp(10) is at least 61. Yes sets LLVKgroen and No leaves it
                    ' False; either way the calculation continues.
                    If JalleToBas.LHkorting = 0 Then
                        ' Nu nog uitmaken of er LHkorting is toegepast
                        GeneralFunctions.Fase = 220
                        If GeneralFunctions.Leeftijd0101(GeneralFunctions.Emp(10)) >= 61 Then
                            GeneralFunctions.Oude = "Uitkering levensloop en groene tabel en 61+ en loonheffingskorting staat op Nee."
                            GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                            GeneralFunctions.Oude = GeneralFunctions.Oude & "Dit betekent dat LogiSal geen levensloopverlofkorting toepast."
                            GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                            GeneralFunctions.Oude = GeneralFunctions.Oude & "Maar als werknemer bij u in een andere inkomstenverhouding wel loonheffingskorting"
                            GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                            GeneralFunctions.Oude = GeneralFunctions.Oude & "heeft dan mag u het wel toepassen. "
                            GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                            GeneralFunctions.Oude = GeneralFunctions.Oude & "De beginstanden moeten zijn ingevuld bij Werknemer > Cumulatieven. "
                            GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                            GeneralFunctions.Oude = GeneralFunctions.Oude & "Wilt u levensloopverlofkorting toepassen?"

                            JalleToBas.MessKop = "Levensloopverlofkorting"
                            JalleToBas.MessBody = GeneralFunctions.Oude
                            JalleToBas.Antw = MessageBox.Show(JalleToBas.MessBody, JalleToBas.MessKop, _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Try
                                Me.BringToFront()
                            Catch ex As Exception
                                ' Doe maar even niets
                            End Try
                            Me.Refresh()
                            If JalleToBas.Antw = Windows.Forms.DialogResult.Yes Then
                                JalleToBas.LLVKgroen = True
                            End If
                        End If
                    End If
                End If
            End If

            ' ###########################################################
            ' Looncode 19 en 61+ op 1 jan en WAO-BASIS
            GeneralFunctions.Fout = 0
            For X = 1 To GeneralFunctions.WlkLaatste
                If Val(GeneralFunctions.Wlk(1, X)) >= 100 And Val(GeneralFunctions.Wlk(1, X)) < 200 Then
                    If GeneralFunctions.LK(3, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100) = "19" Then
                        GeneralFunctions.Fout = 1
                    End If
                End If
            Next
            If GeneralFunctions.Fout = 1 Then
                F = 0
                Hvba = 0
                ' Walks WG in blocks of 30 starting at index 50: Hvm takes 50, 80, ..., 920,
                ' thirty values, and F counts 1 to 30 as the matching character position in
                ' Emp(94). For example, Hvm = 110 is the third block, so F = 3. X is reused here
                ' for the InStr position, which is 0 when the marker is absent.
                For Hvm = 50 To 920 Step 30
                    F = F + 1
                    X = InStr(GeneralFunctions.WG(Hvm + 2), "WNSWAOBASIS*")
                    If X > 0 And GeneralFunctions.WG(Hvm + 1) = "J" Then
                        ' Controleer nu of het aan staat
                        If Mid(GeneralFunctions.Emp(94), F, 1) = "1" Then
                            Hvba = Hvba + 1
                        End If
                    End If
                Next

                ' This stop question uses GeneralFunctions.Leeftijd. Yes restores the button and
                ' ends the handler; No continues.
                If Hvba > 0 Then
                    If GeneralFunctions.Leeftijd >= 61 Then
                        GeneralFunctions.Oude = "Uitkering levensloop en 61+ en WAObasis staat aan."
                        GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                        GeneralFunctions.Oude = GeneralFunctions.Oude & "Dit lijkt niet goed. "
                        GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                        GeneralFunctions.Oude = GeneralFunctions.Oude & "Boven 61 moet via groene tabel en mogen de verzekeringen uit. "
                        GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                        GeneralFunctions.Oude = GeneralFunctions.Oude & "Wilt u stoppen met deze berekening?"
                        JalleToBas.MessKop = "Levensloop"
                        JalleToBas.MessBody = GeneralFunctions.Oude
                        JalleToBas.Antw = MessageBox.Show(JalleToBas.MessBody, JalleToBas.MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        Me.Refresh()
                        Try
                            Me.BringToFront()
                        Catch ex As Exception
                            ' Doe maar even niets
                        End Try
                        If JalleToBas.Antw = Windows.Forms.DialogResult.Yes Then
                            Me.CmdBereken.Text = "&Bereken het loon"
                            KnoppenAan()
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' ##########################################################
            ' Een AUTO_VD_ZAAK moet een POSITIEF (>0) bedrag hebben
            ' FASE 60 - FASE 60 - FASE 60
            Hvce = 0
            ' Finds the first row whose LK(4) entry has "A" at character 28 and keeps its row
            ' number in Hvce; 0 means there is no such row. Only that first row's amount in Wlk(2)
            ' is checked, and a zero amount passes.
            For Hvm = 1 To GeneralFunctions.WlkLaatste
                If Mid(GeneralFunctions.LK(4, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, Hvm)) - 100), 28, 1) = "A" Then
                    ' Deze Wlk-lijn is de auto van de zaak
                    Hvce = Hvm
                    Exit For
                End If
            Next
            If Hvce > 0 Then
                If Val(GeneralFunctions.Wlk(2, Hvce)) < 0 Then
                    GeneralFunctions.Oude = "Auto van de zaak heeft vrijwel altijd een POSITIEF bedrag want het is een bijtelpost."
                    GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                    GeneralFunctions.Oude = GeneralFunctions.Oude & "U heeft een negatief bedrag. "
                    GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                    GeneralFunctions.Oude = GeneralFunctions.Oude & "Wilt u stoppen met deze berekening?"
                    JalleToBas.MessKop = "Auto van de zaak"
                    JalleToBas.MessBody = GeneralFunctions.Oude
                    JalleToBas.Antw = MessageBox.Show(JalleToBas.MessBody, JalleToBas.MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Me.Refresh()
                    Try
                        Me.BringToFront()
                    Catch ex As Exception
                        ' Doe maar even niets
                    End Try
                    ' Yes means stop, because the question asks whether to stop.
                    If JalleToBas.Antw = Windows.Forms.DialogResult.Yes Then
                        Me.CmdBereken.Text = "&Bereken het loon"
                        KnoppenAan()
                        Exit Sub
                    End If
                End If
            End If
            ' #########################################################
            ' ##########################################################
            ' VOL handmatig invullen
            ' FASE 70 - FASE 70 - FASE 70
            Hvg = False

            Hvf = 0

            ' Same 30-block walk, with Hvf as the position in Emp(94) and Emp(95). Hvg becomes
            ' True when any active block whose WG(Hvm+23) is 40 is not "0" in both Emp(94) and
            ' Emp(95).
            Hvm = 50
            ' Do ... Loop Until runs the body before testing, so with Hvm from 50 to 920 it makes
            ' thirty passes and Hvf runs 1 to 30. Unlike the next loop, it does not stop at the
            ' first hit.
            Do
                Hvf = Hvf + 1

                ' Mid returns an empty string past the end of Emp(94) or Emp(95), and an empty
                ' string is not "0", so a position beyond either string counts as switched on. For
                ' example, with a 10-character Emp(94), Hvf = 12 gives "" and sets Hvg if the
                ' block qualifies.
                If GeneralFunctions.WG(Hvm + 1) = "J" And Val(GeneralFunctions.WG(Hvm + 23)) = 40 Then
                    If Not (Mid(GeneralFunctions.Emp(94), Hvf, 1) = "0" And Mid(GeneralFunctions.Emp(95), Hvf, 1) = "0") Then
                        Hvg = True
                    End If
                End If
                Hvm = Hvm + 30
            Loop Until Hvm > 920

            ' A qualifying block with Emp(57) reading as 0 always stops the calculation, with only
            ' an OK message.
            If Hvg = True And Val(GeneralFunctions.Emp(57)) = 0 Then
                GeneralFunctions.Oude = "In deze administratie zit een inhouding die een Vast Overeengekomen Loon vereist."
                GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                GeneralFunctions.Oude = GeneralFunctions.Oude & "Voor deze branche kan LogiSal dat niet berekenen. "
                GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                GeneralFunctions.Oude = GeneralFunctions.Oude & "Ga naar Werknemer tab LoonED (linksonder) en vul het Vast Overeengekomen Loon in."
                GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                GeneralFunctions.Oude = GeneralFunctions.Oude & "Deze berekening gaat nu niet verder."
                JalleToBas.MessKop = "Vast Overeengekomen Loon"
                JalleToBas.MessBody = GeneralFunctions.Oude
                JalleToBas.Antw = MessageBox.Show(JalleToBas.MessBody, JalleToBas.MessKop, _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Refresh()
                Try
                    Me.BringToFront()
                Catch ex As Exception
                    ' Doe maar even niets
                End Try

                Me.CmdBereken.Text = "&Bereken het loon"
                KnoppenAan()
                Exit Sub

            End If
            ' #########################################################
            ' #########################################################
            ' CONTROLE OP BRUTO/NETTO VAST LOON
            ' Als NettoVolNaarVcr True is dan wordt het vast loon NA de berekening afgesplitst
            ModBereek.NettoVolNaarVcr = False
            ' Hvg is reused. In the loop below it marks an active block whose WG(Hvm+17) exceeds
            ' 10 and whose position in Emp(94) or Emp(95) is "1". Here a position past the end
            ' yields "" and does not count, the opposite of the previous loop, and the loop leaves
            ' at the first match.
            Hvg = False

            Hvf = 0

            Hvm = 50
            Do
                Hvf = Hvf + 1

                If GeneralFunctions.WG(Hvm + 1) = "J" And Val(GeneralFunctions.WG(Hvm + 17)) > 10 Then
                    If Mid(GeneralFunctions.Emp(94), Hvf, 1) = "1" Or Mid(GeneralFunctions.Emp(95), Hvf, 1) = "1" Then
                        Hvg = True
                        Exit Do
                    End If
                End If
                Hvm = Hvm + 30
            Loop Until Hvm > 920

            ' A qualifying block, HistorieNettoVolNaarVcr and a positive Emp(57) together end the
            ' handler with an OK message.
            If Hvg = True And HistorieNettoVolNaarVcr = True And Val(GeneralFunctions.Emp(57)) > 0 Then
                GeneralFunctions.Oude = "Voor deze werknemer is eerder netto-bruto gerekend."
                GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                GeneralFunctions.Oude = GeneralFunctions.Oude & "Nu is er een vast overeengekomen loon ingevuld.  "
                GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                GeneralFunctions.Oude = GeneralFunctions.Oude & "Dat kan LogiSal niet samen in 1 werknemer doen."
                GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                GeneralFunctions.Oude = GeneralFunctions.Oude & "Maak een tweede dienstverband en ga daar dan verder."
                GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                GeneralFunctions.Oude = GeneralFunctions.Oude & "Deze berekening gaat nu niet verder."

                JalleToBas.MessKop = "Vast Overeengekomen Loon"
                JalleToBas.MessBody = GeneralFunctions.Oude

                JalleToBas.Antw = MessageBox.Show(JalleToBas.MessBody, JalleToBas.MessKop, _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Refresh()
                Try
                    Me.BringToFront()
                Catch ex As Exception
                    ' Doe maar even niets
                End Try
                Me.CmdBereken.Text = "&Bereken het loon"
                KnoppenAan()
                Exit Sub

            End If

            ' When BepaalOfErBrutoLoonIs returns False and a qualifying block exists without
            ' Emp(57), the handler stops if SectorPFZW is set, else if HistorieVoller is set;
            ' otherwise it sets NettoVolNaarVcr. When BepaalOfErBrutoLoonIs returns True,
            ' BepaalNettoLoner is always called, and NettoVolNaarVcr is set only if both it and
            ' HistorieNettoVolNaarVcr are True.
            If Not ModBereek.BepaalOfErBrutoLoonIs() Then
                If Hvg = True And Val(GeneralFunctions.Emp(57)) = 0 Then
                    If JalleToBas.SectorPFZW Then
                        GeneralFunctions.Oude = "In deze administratie zit een inhouding die een Vast Overeengekomen Loon vereist."
                        GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                        GeneralFunctions.Oude = GeneralFunctions.Oude & "Voor deze werknemer is dat niet ingevuld en LogiSal kan dat niet berekenen zonder bruto loon. "
                        GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                        GeneralFunctions.Oude = GeneralFunctions.Oude & "Ga naar Werknemer tab LoonED (linksonder) en vul het Vast Overeengekomen Loon in."
                        GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                        GeneralFunctions.Oude = GeneralFunctions.Oude & "Deze berekening gaat nu niet verder."
                        JalleToBas.MessKop = "Vast Overeengekomen Loon"
                        JalleToBas.MessBody = GeneralFunctions.Oude
                        JalleToBas.Antw = MessageBox.Show(JalleToBas.MessBody, JalleToBas.MessKop, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.Refresh()
                        Try
                            Me.BringToFront()
                        Catch ex As Exception
                            ' Doe maar even niets
                        End Try
                        Me.CmdBereken.Text = "&Bereken het loon"
                        KnoppenAan()
                        Exit Sub
                    ElseIf HistorieVoller Then
                        GeneralFunctions.Oude = "In deze administratie zit een inhouding die een Vast Overeengekomen Loon vereist."
                        GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                        GeneralFunctions.Oude = GeneralFunctions.Oude & "Voor deze werknemer is eerder ook gerekend met VOL en dat is nu niet ingevuld en LogiSal kan dat niet berekenen zonder bruto loon. "
                        GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                        GeneralFunctions.Oude = GeneralFunctions.Oude & "Ga naar Werknemer tab LoonED (linksonder) en vul het Vast Overeengekomen Loon in of maak een tweede werknemer."
                        GeneralFunctions.Oude = GeneralFunctions.Oude & Environment.NewLine
                        GeneralFunctions.Oude = GeneralFunctions.Oude & "Deze berekening gaat nu niet verder."
                        JalleToBas.MessKop = "Vast Overeengekomen Loon"
                        JalleToBas.MessBody = GeneralFunctions.Oude
                        JalleToBas.Antw = MessageBox.Show(JalleToBas.MessBody, JalleToBas.MessKop, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.Refresh()
                        Try
                            Me.BringToFront()
                        Catch ex As Exception
                            ' Doe maar even niets
                        End Try
                        Me.CmdBereken.Text = "&Bereken het loon"
                        KnoppenAan()
                        Exit Sub
                    Else
                        ModBereek.NettoVolNaarVcr = True
                    End If
                End If
            Else
                Dim isNettoLoner As Boolean = ModBereek.BepaalNettoLoner()
                If HistorieNettoVolNaarVcr = True And isNettoLoner Then
                    ModBereek.NettoVolNaarVcr = True
                End If
            End If

            '-----------------------------------------------------------------------
            ' Reserveringen
            '-----------------------------------------------------------------------
            ' FASE 71 - FASE 71 - FASE 71
            GeneralFunctions.Fase = 71
            TotVerGrondslag = 0

            ' TotVerGrondslag adds Wlk(3, X) for rows whose LK(4) entry has "J" at character 15 or
            ' 16. It skips rows where Wlk(3) reads as 0 and rows with "3" at character 30. For
            ' example, qualifying rows with Wlk(3) of "100", "0" and a character-30 "3" row of
            ' "50" total 100.
            For X = 1 To GeneralFunctions.WlkLaatste

                If Mid(GeneralFunctions.LK(4, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100), 15, 1) = "J" Or Mid(GeneralFunctions.LK(4, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100), 16, 1) = "J" Then
                    If Val(GeneralFunctions.Wlk(3, X)) = 0 Then
                    ElseIf Mid(GeneralFunctions.LK(4, GeneralFunctions.ConvertToInt32(GeneralFunctions.Wlk(1, X)) - 100), 30, 1) = "3" Then
                    Else
                        TotVerGrondslag = TotVerGrondslag + Val(GeneralFunctions.Wlk(3, X))
                    End If
                End If
            Next
            ' ########################################################################
            '   NU WERKELIJK UIT DE WLK DE NULBEDRAGEN GOOIEN
            ' ########################################################################
            ' FASE 75 - FASE 75 - FASE 75
            GeneralFunctions.Fase = 75
            ' HlpWlk has the same 0 to 4 by 0 to 30 shape as the KopWlk snapshot loops use.
            Dim HlpWlk(4, 30) As String
            Dim HlpWlkLaatste As Integer
            HlpWlkLaatste = 0
            ' Kept rows keep their order: each non-zero row is copied into the next HlpWlk slot
            ' and blanked in Wlk, then rows 1 to HlpWlkLaatste are written back. With amounts 0, 5
            ' and 7 in rows 1 to 3, the 5 and 7 rows become rows 1 and 2, row 3 is left blank and
            ' WlkLaatste becomes 2. Row 0 is never touched.
            For X = 1 To GeneralFunctions.WlkLaatste
                ' Een eventuele regel met een leeg bedrag weglaten
                If Val(GeneralFunctions.Wlk(2, X)) <> 0 Then
                    HlpWlkLaatste = HlpWlkLaatste + 1
                    For F = 0 To 4
                        HlpWlk(F, HlpWlkLaatste) = GeneralFunctions.Wlk(F, X)
                        GeneralFunctions.Wlk(F, X) = ""
                    Next
                End If
            Next
            For X = 1 To HlpWlkLaatste
                For F = 0 To 4
                    GeneralFunctions.Wlk(F, X) = HlpWlk(F, X)
                Next
            Next
            GeneralFunctions.WlkLaatste = HlpWlkLaatste

            ' ########################################################################
            Dim DitewordtnietgeprintD As Double
            If JalleToBas.BoekWyzSlipfile Then
                DitewordtnietgeprintD = Val(JalleToBas.BW(15, 3))
            End If

            ' Moet voorkomen worden dat deze variabele weer veranderd wordt in ModWijzig - GaBoeken-ROUTINE
            JalleToBas.DoeWetAanpakSchijnconstructies = False
            ' Runs after the zero rows are removed, so the schema sees only the compacted Wlk.
            ' DoeWetAanpakSchijnconstructies is False for this call and is switched on only during
            ' the second pass below.
            ModBereek.A1VoorBereekSchema()

            ' Oude doubles as a signal here. When it reads "leaveBereken" after
            ' A1VoorBereekSchema, it is cleared so the value does not linger for later messages,
            ' GaTerug is called and the handler ends without showing the slip.
            If GeneralFunctions.Oude = "leaveBereken" Then
                GeneralFunctions.Oude = ""
                GaTerug()
                Exit Sub
            End If

            GeneralFunctions.Fase = 3518

            ModWijzig.GrondslagenOpslaanInSl()

            GeneralFunctions.Fase = 23

            ' This caption is written into SL(17, 3) after GrondslagenOpslaanInSl has run, so it
            ' replaces whatever value is there.
            If JalleToBas.UurVerhogingVakDagenGedaan Then
                GeneralFunctions.SL(17, 3) = "Uren+Vakuren"
            End If

            '----------------------------------------------------------------------
            ' Berekenen ATV-Normaalloon
            '----------------------------------------------------------------------

            Dim BerekenAtvNormaalLoonpercentageVanuitWlk As String

            ' ATV-normaalloonpercentage, maar alleen als het in WG(43) aan staat
            BerekenAtvNormaalLoonpercentageVanuitWlk = GeneralFunctions.WG(43).Substring(9, 1)
            ' WG(43).Substring(9, 1) is zero-based and takes the tenth character. If WG(43) is
            ' shorter than ten characters, Substring throws, the outer Catch reports it and the
            ' slip is not shown. Any character other than "1" skips the second pass.
            If BerekenAtvNormaalLoonpercentageVanuitWlk = "1" Then
                CalculateAtvNormalLoonpercentage = True
            End If

            If CalculateAtvNormalLoonpercentage Then

                Dim PTfactNauwkeurigAfr As Double
                PTfactNauwkeurigAfr = JalleToBas.PTfactNauwkeurig
                ' The part-time factor is capped at 1, so 1.2 becomes 1 while 0.8 stays 0.8.
                If PTfactNauwkeurigAfr > 1 Then PTfactNauwkeurigAfr = 1

                Dim ATVNLn As Double
                ' The single amount for the second pass is SL(3, 1) times the capped factor times
                ' TVfactDP, passed through AfrondXDec with 2. For example, SL(3, 1) of "2000", a
                ' factor of 0.8 and a TVfactDP of 1 give 1600.
                ATVNLn = GeneralFunctions.AfrondXDec(Val(GeneralFunctions.SL(3, 1)) * PTfactNauwkeurigAfr * JalleToBas.TVfactDP, 2)

                GeneralFunctions.Fase = 191

                ' TempSL keeps rows 1 to SlLaatste, columns 0 to 15, of SL because
                ' LeegmakenSLarray and A2Bereekschema overwrite SL; row 0 is not copied.
                Dim TempSL(GeneralFunctions.SlLaatste, 15) As String
                Dim TempSLLaatste As Integer
                Dim AntwAtvNormaalLoonPercentage As String
                For X = 1 To GeneralFunctions.SlLaatste
                    For S = 0 To 15
                        TempSL(X, S) = GeneralFunctions.SL(X, S)
                    Next
                Next
                TempSLLaatste = GeneralFunctions.SlLaatste

                ' Set only for the duration of the second pass and cleared again after it.
                JalleToBas.DoeWetAanpakSchijnconstructies = True

                ' Waarden van Sl-array veranderen, dus eerst leegmaken
                ModBereek.LeegmakenSLarray()
                GeneralFunctions.SlLaatste = 0

                ' Wlk is reduced to one row with code 100 and the computed amount; only columns 1
                ' and 2 of row 1 are written. Wlk is not put back in this handler, so from here on
                ' it holds this single row, while KopWlk still holds the rows as entered.
                GeneralFunctions.Wlk(1, 1) = "100"
                GeneralFunctions.Wlk(2, 1) = GeneralFunctions.DoubleToString(ATVNLn)
                GeneralFunctions.WlkLaatste = 1

                JalleToBas.CumWordtPeriodeBereken = True

                ModBereek.A2Bereekschema()
                ' De nodige waarde uit de SL-array bewaren
                AntwAtvNormaalLoonPercentage = GeneralFunctions.SL(3, 5)

                JalleToBas.NettoMinLoonNietBoeken = False
                ' When LaatBerekeningNettoMinLoonZien is set, the flag is consumed,
                ' NettoMinLoonNietBoeken is set and SL keeps the second pass's results. Otherwise
                ' SL is emptied, refilled from TempSL, and SL(15, 1) then receives the saved SL(3,
                ' 5), overwriting the restored value in that cell.
                If JalleToBas.LaatBerekeningNettoMinLoonZien Then
                    JalleToBas.LaatBerekeningNettoMinLoonZien = False
                    JalleToBas.NettoMinLoonNietBoeken = True
                Else
                    ' De oude SL-array terugzetten
                    ModBereek.LeegmakenSLarray()
                    For X = 1 To TempSLLaatste
                        For S = 0 To 15
                            GeneralFunctions.SL(X, S) = TempSL(X, S)
                        Next
                    Next
                    GeneralFunctions.SlLaatste = TempSLLaatste
                    GeneralFunctions.SL(15, 1) = AntwAtvNormaalLoonPercentage
                End If

                JalleToBas.DoeWetAanpakSchijnconstructies = False
            End If
            '----------------------------------------------------------------------

            Dim bs As New FrmSlipZien
            ' Show is modeless and returns at once, so TabelVraagGesteld is reset and this form is
            ' hidden while the slip form stays open. The reset happens only on this path, so after
            ' an early exit the day-table question is not asked again.
            bs.Show()

            TabelVraagGesteld = False
            Me.Hide()

        Catch ex As Exception
            ' Doe maar even niets
            GeneralFunctions.ErModule = "JalleToN - FrmEmolu - CmdBereken_Click"
            ' ErModule is set first so that it holds this handler's name when ErPres runs.
            GeneralFunctions.ErPres()
        End Try
    End Sub
    ' #########################################################################
    ' #########################################################################
    ' #########################################################################

End Class
