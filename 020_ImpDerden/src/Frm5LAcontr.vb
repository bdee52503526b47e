' Screens a set of selected payroll-return XML messages before import, logging every finding to
' LstLog and enabling the Next button only when the checks finish. On load the form calls Actief,
' which works through the shared table LV, one row per message and counted by LASelectDexLaatste.
' When the Unit4 flag is set, Actief first rewrites each message as a copy with one tag per line.
' It then reads each message, rejects rows, and requires all messages to share one
' loonheffingnummer. After that it reports duplicate or missing sequence numbers, keeps one
' message per tijdvak and re-sorts the table. The buttons move between this step and Frm4Las or
' Frm6Opties, open help or quit, and every handler reports exceptions by setting ErModule and
' calling ErPres.
Imports SelnoDor.GeneralFunctions
Public Class Frm5LAcontr

    Private Sub cmd_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' Opens whatever the shared Localhelp value points to, handing it to the operating
            ' system through Process.Start.
            System.Diagnostics.Process.Start(Localhelp)
            Exit Sub
        Catch ex As Exception
            ErModule = "LS_Imp3en - frm5LAcontr - cmd_Help_Click"
            ErPres()
            Exit Sub
        End Try

    End Sub


    Private Sub cmd_Einde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            QuitApplication()
            Exit Sub
        Catch ex As Exception
            ErModule = "LS_Imp3en - frm5LAcontr - cmd_Einde_Click"
            ErPres()
            Exit Sub
        End Try
    End Sub
    Private Sub cmd_Volgende_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Frm6Opties is shown before this form hides, so the form stays loaded and the LV
            ' table it prepared remains in place for the next step.
            Frm6Opties.Show()
            Me.Hide()
            Exit Sub
        Catch ex As Exception
            ErModule = "LS_Imp3en - frm5LAcontr - cmd_Volgende_Click"
            ErPres()
            Exit Sub
        End Try
    End Sub
    Private Sub CmdVorige_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdVorige.Click
        Try
            ' Going back closes this form rather than hiding it, so returning later loads it again
            ' and reruns all the checks.
            Frm4Las.Show()
            Me.Close()
            Exit Sub
        Catch ex As Exception
            ErModule = "LS_Imp3en - frm5LAcontr - cmd_Vorige_Click"
            ErPres()
            Exit Sub
        End Try
    End Sub
    Private Sub Frm5LAcontr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter is turned into a Tab keystroke so it moves focus to the next control, and
            ' Handled stops the key from being processed further.
            If e.KeyCode = Keys.Enter Then
                'SendKeys
                System.Windows.Forms.SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf (e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2) Then
                'HELP keys(HTML help)
                Help.ShowHelp(Me, "https://support.example/kennisbank/Importeren_Werknemers.htm")
                e.Handled = True
            End If
            Exit Sub
        Catch ex As Exception
            ErModule = "Imp3en(DN) - Frm5LAcontr - Frm_KeyDown"
            ErPres()
            Exit Sub
        End Try
    End Sub

    Private Sub Frm5LAcontr_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Next stays disabled until Actief has finished its checks; Actief enables it only at
            ' the very end, so an early exit or an exception leaves it disabled.
            cmd_Volgende.Enabled = False
            Actief()
            Exit Sub

        Catch ex As Exception
            ErModule = "Imp3en(DN) - Frm5LAcontr - Frm_Load"
            ErPres()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Works in place on the shared LV table, where column 0 is the file name, 1 the sequence
    ''' number, 2 and 3 the period start and end, 4 the tijdvak index, 5 the creation date and 7 the
    ''' reject marker "X". Rows run from 1 to LASelectDexLaatste, and that count shrinks as rows are
    ''' rejected or dropped.
    ''' </summary>
    Sub Actief()
        Dim Wereldbevinding As Boolean
        ' Counts how many messages carry each sequence number, indexed directly by number from 0
        ' to 100.
        Dim XtelTvk(100) As Integer
        Dim Xn As Integer
        ' Scratch copy of LV used while dropping duplicate tijdvakken and reversing the row order.
        Dim LV1(7, 1000) As String
        Dim Iedereen As Boolean
        Dim L1, L2, L3, X As Integer
        Dim Xteller As Integer
        Try
            Fase = 0
            ErBnaam = ""

            ' Marks, by tijdvak index from 0 to 13, which tijdvakken already have a message kept
            ' during de-duplication.
            Dim Fase2(13) As Boolean
            Fase = 3


            '------------
            Fase = 5
            Oude = "LogiSal controleert nu of alle geselecteerde XML berichten van dezelfde werkgever zijn en of de volgnummering klopt."
            Oude = Oude & vbCr
            Oude = Oude & "Als dat klaar is klikt u op VOLGENDE."
            lbl_FormTitle.Text = Oude
            LstLog.Items.Clear()
            ' Forces the new instructions to be drawn before the long synchronous reading work
            ' starts inside the Load event.
            Me.Refresh()

            '------------------
            Fase = 7
            ' Starts each row from the selected file name in LASelectDex and clears columns 1 to 6
            ' so nothing is left from an earlier run; column 7 is not cleared here.
            For L1 = 1 To LASelectDexLaatste
                LV(0, L1) = LASelectDex(L1)
                For L2 = 1 To 6
                    LV(L2, L1) = ""
                Next
            Next
            '------------------------------------------------------
            Fase = 700
            If Unit4 = True Then 'Unit4 berichten
                For L1 = 1 To LASelectDexLaatste
                    Fase = 701
                    ' The full path is also kept in ErBnaam so that an error raised while reading
                    ' refers to this file.
                    ErBnaam = Bron & LV(0, L1)
                    LstLog.Items.Add("U4 Openen en lezen " & ErBnaam)
                    Fase = 8 'nieuwe manier
                    LeesXML(ErBnaam, False)
                    Fase = 702
                    ' LeesXML leaves the file's lines in Ber. They are copied to StrX and Ber is
                    ' emptied so the same array can be refilled with the split lines, starting
                    ' again from BerLaatste = 0.
                    Dim StrX(10000) As String
                    Fase = 703
                    For Xn = 1 To BerLaatste
                        StrX(Xn) = Ber(Xn)
                        Ber(Xn) = ""
                    Next
                    Dim BerLaatste2 As Integer = BerLaatste : BerLaatste = 0
                    Fase = 705
                    Dim Str As String
                    For X = 1 To BerLaatste2
                        Str = StrX(X)
                        Dim Terug As String
                        Dim PosEnd As Integer
                        Dim PosStart As Integer
                        Dim Strlen As Integer
                        Dim Xp As Integer
                        Strlen = Len(Str)
                        Xp = 1
                        '====================
                        Do
                            Fase = 707
                            Fase = 708
                            ErBnaam = Xp & "  =  "
                            ' Cuts the line into pieces, each ending at a closing tag's ">" or at
                            ' the first "><" boundary, whichever comes first. For
                            ' "<a><b>x</b></a>" the pieces are "<a>", "<b>", "x</b>" and "</a>",
                            ' each stored as a new Ber entry after TabsWeg.
                            PosStart = InStr(Xp, Str, "</")
                            Fase = 709
                            ' With no closing tag left, PosStart is set to Xp - 1 so the ">"
                            ' search still starts at Xp.
                            If PosStart = 0 Then PosStart = Xp - 1
                            Fase = 710
                            PosEnd = InStr(PosStart + 1, Str, ">")
                            If PosEnd = 0 Then PosEnd = Strlen
                            Fase = 711
                            If InStr(Xp, Str, "><") < PosEnd And InStr(Xp, Str, "><") <> 0 Then PosEnd = InStr(Xp, Str, "><")
                            Fase = 712
                            Terug = Mid(Str, Xp, PosEnd - Xp + 1)
                            Xp = PosEnd + 1
                            Fase = 713
                            BerLaatste = BerLaatste + 1
                            Ber(BerLaatste) = TabsWeg(Terug)
                        Loop Until Xp >= Strlen
                    Next
                    Fase = 777
                    ' The rewritten copy is saved under a "U4" prefix and the row is renamed to
                    ' it, so the validation pass below reads the split version instead of the
                    ' original.
                    LV(0, L1) = "U4" & LV(0, L1)
                    ErBnaam = Bron & LV(0, L1)

                    Dim obj As IO.StreamWriter
                    obj = IO.File.CreateText(ErBnaam)

                    For X = 1 To BerLaatste
                        obj.WriteLine(Ber(X))
                    Next
                    ' A closing Loonaangifte line is always appended after the split lines.
                    obj.WriteLine(" </Loonaangifte>")
                    obj.Close()
                Next
            End If


            '------------------------------------------------------
            Pause(2000 / 1000)
            Fase = 6
            Wereldbevinding = False
            ' Validation pass. Any row whose message lacks a required element gets "X" in column 7
            ' and is removed later by Xeruit, while a mismatched loonheffingnummer stops the whole
            ' check.
            For L1 = 1 To LASelectDexLaatste
                ErBnaam = Bron & LV(0, L1)
                LstLog.Items.Add("Openen en lezen " & ErBnaam)
                Fase = 8 'nieuwe manier
                ' After LeesXML, the code expects Ber and BerLaatste to hold the lines of this
                ' file, and ZoekInX searches those lines between the two bounds it is given.
                LeesXML(ErBnaam, False)

                'Loonaangifte

                Fase = 10
                TA1 = ZoekInX("<Loonaangifte", 1, BerLaatste)
                If TA1 = 0 Then

                    LstLog.Items.Add("FATAAL: Kenmerk <LOONAANGIFTE in bericht niet gevonden.")
                    LV(7, L1) = "X"
                Else

                    'LhNr Loonheffingnummer werkgever-inhoudingsplichtige

                    Fase = 12
                    TA1 = ZoekInX("<LhNr>", 1, BerLaatste)
                    If TA1 = 0 Then
                        LstLog.Items.Add("FATAAL: Kenmerk <LhNr> in bericht niet gevonden.")
                        LstLog.Items.Add("Dit bericht wordt niet verder gelezen.")
                        LV(7, L1) = "X"
                    Else
                        Fase = 14
                        ' Takes the element value as the part of the found line from P1 up to just
                        ' before P2, so it relies on ZoekInX leaving P1 and P2 set for that line.
                        Oude = Mid(Ber(TA1), P1, P2 - P1)
                        ' Iedereen starts False, so the first message that has an LhNr sets the
                        ' reference number in LALHnummer and every later message is compared with
                        ' it.
                        If Not Iedereen Then
                            LALHnummer = Oude
                            Iedereen = True
                            LstLog.Items.Add("Loonheffingnummer = " & Oude)
                        Else
                            Fase = 16
                            If Oude <> LALHnummer Then
                                LstLog.Items.Add("Loonheffingnummer = " & Oude)
                                LstLog.Items.Add("FATAAL: Dit loonheffingnummer is ongelijk aan die van ander bericht.")
                                LstLog.Items.Add("Ga terug en selecteer XML berichten van 1 inhoudingsplichtige.")
                                ' A mismatch sets Wereldbevinding and leaves the loop, and the
                                ' check after the loop then exits with Next still disabled.
                                Wereldbevinding = True
                                Exit For
                            End If
                        End If

                        'DatTdAanm   Datum aanmaak Tijdvak en rubriek

                        Fase = 20
                        TA1 = ZoekInX("<DatTdAanm>", 1, BerLaatste)
                        If TA1 = 0 Then
                            LstLog.Items.Add("OVERGESLAGEN: <DatTdAanm> in bericht niet gevonden.")
                            LstLog.Items.Add("Dit bericht wordt niet verder gelezen.")
                            LV(7, L1) = "X"
                        Else
                            LV(5, L1) = Mid(Ber(TA1), P1, P2 - P1)
                            LstLog.Items.Add("DatumAanmaak = " & LV(5, L1))
                        End If

                        'TijdVak (DatAanvTv DatumAanvang tijdvak en DatEindtv DatumEind tijdvak)

                        TA1 = ZoekInX("<TijdvakAangifte>", 1, BerLaatste)
                        TA2 = ZoekInX("</TijdvakAangifte>", 1, BerLaatste)
                        ' A row is rejected here only when both the opening and the closing
                        ' TijdvakAangifte tags are missing. Otherwise the start and end dates are
                        ' searched between the two positions found.
                        If TA1 = 0 And TA2 = 0 Then
                            LV(7, L1) = "X"
                        Else
                            Z1 = ZoekInX("<DatAanvTv>", TA1, TA2)
                            Z2 = ZoekInX("<DatEindTv>", TA1, TA2)
                            Oude = "Geen tijdvak gevonden."
                            ' If either date element is missing, columns 2 and 3 stay empty, so
                            ' the period matching below skips this row because IsDate fails.
                            If Z1 > 0 And Z2 > 0 Then
                                LV(2, L1) = Mid(Ber(Z1), P1, P2 - P1)
                                LV(3, L1) = Mid(Ber(Z2), P1, P2 - P1)
                                LstLog.Items.Add("Tijdvak " & LV(2, L1) & " - " & LV(3, L1))
                            End If
                        End If
                    End If
                End If
            Next

            If Wereldbevinding = True Then
                cmd_Volgende.Enabled = False
                Exit Sub
            End If


            ' Removes the rows marked "X" so that later steps see only usable messages.
            Xeruit()

            'Kijken of periode klopt bij tijdvak vanuit Tlijst.inf

            '----------------------------
            Fase = 344
            Fout = 0
            'LaTvPer(0 t/m 12 , 0 begindatum, 1 einddatum)

            For L1 = 1 To LASelectDexLaatste
                'LV(2, L1)  periode van
                'LV(3, L1)  periode tot
                If IsDate(LV(2, L1)) And IsDate(LV(3, L1)) Then
                    Xn = 99
                    ' Picks the first of the 13 tijdvak ranges in LaTv that fully contains the
                    ' message period, meaning the range starts on or before the message start and
                    ' ends on or after the message end. For example, a message running from 1
                    ' March to 31 March matches a range from 1 March to 31 March with index 3,
                    ' giving Xn = 3. Xn stays 99 when no range fits.
                    For L2 = 0 To 12
                        'LaTv(L2,0) begindatum, LaTv(L2,1) einddatum 

                        If IsDate(LaTv(L2, 0)) And IsDate(LaTv(L2, 1)) Then
                            Xteller = DateDiff("d", LaTv(L2, 0), LV(2, L1))
                            If DateDiff("d", LaTv(L2, 0), LV(2, L1)) >= 0 Then
                                Xteller = DateDiff("d", LV(3, L1), LaTv(L2, 1))
                                If DateDiff("d", LV(3, L1), LaTv(L2, 1)) >= 0 Then
                                    'periode gevonden
                                    ' Xn  = soort
                                    Xn = L2
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                    '------------------------Print gegevens
                    Fase = 44

                    Oude = ""

                    If Oude = "aap" Then

                        If Xn = 99 Then
                            LstLog.Items.Add("FOUT IN BERICHT " & LV(0, L1))
                            LstLog.Items.Add("PERIODE KLOPT NIET:  Van " & LV(2, L1) & " tot " & LV(3, L1))
                            LV(7, L1) = "X"

                            Fout = 1
                        Else
                            LV(4, L1) = Xn
                            LstLog.Items.Add(LV(0, L1) & " naar tijdvak " & LV(4, L1))
                        End If


                    End If
                    If Fout = 1 Then
                        LstLog.Items.Add("Kan dit bericht niet verwerken (Unit4 bericht??)")
                        Exit For
                    End If

                End If

            Next
            If Fout = 1 Then Xeruit()


            '------------
            Fase = 80
            For L1 = 1 To 100
                XtelTvk(L1) = 0
            Next
            ' Val turns each sequence number text into the array index, so equal numbers add up in
            ' one slot.
            For L1 = 1 To LASelectDexLaatste
                XtelTvk(Val(LV(1, L1))) = XtelTvk(Val(LV(1, L1))) + 1
            Next

            '------------------------------------------------
            Fase = 81
            LstLog.Items.Add("Controle volgnummers die meer dan 1 keer voorkomen.")
            For X = 1 To 100
                If XtelTvk(X) > 1 Then
                    LstLog.Items.Add("LET OP: Volgnr " & X & " komt " & XtelTvk(X) & " voor.")
                ElseIf XtelTvk(X) > 0 Then
                Else
                End If
            Next

            '-------------------------------------------------
            Fase = 82
            LstLog.Items.Add("Controle of tussenliggend nummers ontbreken.")
            Xn = 0
            ' Walks down from 100 and, once the highest used number has been passed, reports every
            ' lower number with no message. With messages 1, 2 and 5, numbers 4 and 3 are reported
            ' as missing.
            For X = 100 To 1 Step -1
                If XtelTvk(X) > 0 Then Xn = 1
                If Xn = 1 AndAlso XtelTvk(X) = 0 Then
                    LstLog.Items.Add("LET OP: Volgnr " & X & " ontbreekt.")
                End If
            Next

            '-------------------------------------------------
            Fase = 90
            'laatste moet bovenaan
            'Sorteer van groot naar klein
            LstLog.Items.Add("Sorteren")
            Fase = 120 'Sorteren
            ' Exchange sort on the sequence number in ascending numeric order, swapping all eight
            ' columns so that each row stays together.
            For L1 = 1 To LASelectDexLaatste - 1
                For L2 = L1 + 1 To LASelectDexLaatste
                    If Val(LV(1, L2)) < Val(LV(1, L1)) Then
                        Oude = LV(1, L1)
                        LV(1, L1) = LV(1, L2)
                        LV(1, L2) = Oude
                        Oude = LV(0, L1)
                        LV(0, L1) = LV(0, L2)
                        LV(0, L2) = Oude
                        Oude = LV(2, L1)
                        LV(2, L1) = LV(2, L2)
                        LV(2, L2) = Oude
                        Oude = LV(3, L1)
                        LV(3, L1) = LV(3, L2)
                        LV(3, L2) = Oude
                        Oude = LV(4, L1)
                        LV(4, L1) = LV(4, L2)
                        LV(4, L2) = Oude
                        Oude = LV(5, L1)
                        LV(5, L1) = LV(5, L2)
                        LV(5, L2) = Oude
                        Oude = LV(6, L1)
                        LV(6, L1) = LV(6, L2)
                        LV(6, L2) = Oude
                        Oude = LV(7, L1)
                        LV(7, L1) = LV(7, L2)
                        LV(7, L2) = Oude
                    End If
                Next
            Next

            LstLog.Items.Add("LA berichten op volgorde van volgnummer")
            For L1 = 1 To LASelectDexLaatste
                LstLog.Items.Add(LV(0, L1) & " - " & LV(1, L1))
            Next

            '------------------
            'Verwijdert dubbelen 
            '-----------------
            For L1 = 1 To LASelectDexLaatste
                For L2 = 0 To 7
                    LV1(L2, L1) = LV(L2, L1)
                Next
            Next
            'wist velden van 1 tot aantal == LASelectDexLaatste
            For L1 = 1 To LASelectDexLaatste
                For L2 = 0 To 7
                    LV(L2, L1) = ""
                Next
            Next
            ' Keeps one message per tijdvak index: the last row, which has the highest sequence
            ' number after the sort, is kept first, then earlier rows are kept only if their
            ' tijdvak is still unmarked in Fase2. For sequence numbers 1, 2 and 3 with tijdvakken
            ' 5, 5 and 6, rows 3 and 2 are kept and row 1 is dropped.
            If LASelectDexLaatste > 0 Then
                L2 = 1
                For L3 = 0 To 7
                    LV(L3, L2) = LV1(L3, LASelectDexLaatste)
                Next
                Fase2(Val(LV1(4, LASelectDexLaatste))) = True
                If LASelectDexLaatste > 1 Then
                    For L1 = LASelectDexLaatste - 1 To 1 Step -1
                        If Not Fase2(Val(LV1(4, L1))) Then
                            L2 = L2 + 1
                            For L3 = 0 To 7
                                LV(L3, L2) = LV1(L3, L1)
                            Next

                            Fase2(Val(LV1(4, L1))) = True
                        End If
                    Next
                End If
                ' The count now covers only the kept rows, which LV holds in descending sequence
                ' order.
                LASelectDexLaatste = L2
            End If
            For L1 = 1 To LASelectDexLaatste
                For L2 = 0 To 7
                    LV1(L2, L1) = LV(L2, L1)
                Next
            Next
            L2 = 0
            ' Reverses the kept rows, so LV runs in ascending sequence order before the tijdvak
            ' sort.
            For L1 = LASelectDexLaatste To 1 Step -1
                L2 = L2 + 1
                For L3 = 0 To 7
                    LV(L3, L2) = LV1(L3, L1)
                Next
            Next
            '0-----------------------------------------------------
            Fase = 90
            'laatste moet bovenaan
            'Sorteer op tijdvak
            LstLog.Items.Add("Sorteren")
            Fase = 120 'Sorteren
            ' Exchange sort that puts the highest tijdvak index at the top, again moving all eight
            ' columns together.
            For L1 = 1 To LASelectDexLaatste - 1
                For L2 = L1 + 1 To LASelectDexLaatste
                    If Val(LV(4, L2)) > Val(LV(4, L1)) Then
                        Oude = LV(1, L1)
                        LV(1, L1) = LV(1, L2)
                        LV(1, L2) = Oude
                        Oude = LV(0, L1)
                        LV(0, L1) = LV(0, L2)
                        LV(0, L2) = Oude
                        Oude = LV(2, L1)
                        LV(2, L1) = LV(2, L2)
                        LV(2, L2) = Oude
                        Oude = LV(3, L1)
                        LV(3, L1) = LV(3, L2)
                        LV(3, L2) = Oude
                        Oude = LV(4, L1)
                        LV(4, L1) = LV(4, L2)
                        LV(4, L2) = Oude
                        Oude = LV(5, L1)
                        LV(5, L1) = LV(5, L2)
                        LV(5, L2) = Oude
                        Oude = LV(6, L1)
                        LV(6, L1) = LV(6, L2)
                        LV(6, L2) = Oude
                        Oude = LV(7, L1)
                        LV(7, L1) = LV(7, L2)
                        LV(7, L2) = Oude
                    End If
                Next
            Next
            LstLog.Items.Add("LA berichten die geldig zijn en geimporteerd zullen worden.")
            For L1 = 1 To LASelectDexLaatste
                LstLog.Items.Add(LV(0, L1) & " - " & LV(1, L1) & " - " & LV(4, L1))
            Next

            '---------------------------------------------------------------------------------------------------------
            Fase = 100
            LstLog.Items.Add("Klaar. Klik op volgende om door te gaan.")
            Fase = 101
            ' Reaching this point means no loonheffingnummer mismatch was found, so Next is
            ' enabled and focused.
            If Wereldbevinding = True Then
                cmd_Volgende.Enabled = False
            Else
                cmd_Volgende.Enabled = True
                Fase = 801 'focus zetten op weergave
                cmd_Volgende.Focus()
                Fase = 102
            End If

            Exit Sub
        Catch ex As Exception
            ErModule = "Imp3en(DN) - Frm5LAcontr - Sub Actief"
            ErPres()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Compacts LV by copying every row not marked "X" into a temporary table, clearing the old
    ''' rows, and writing the kept rows back from row 1. LASelectDexLaatste becomes the number kept;
    ''' for example, with 3 rows where row 2 is marked, the old rows 1 and 3 become rows 1 and 2 and
    ''' the count becomes 2.
    ''' </summary>
    Private Sub Xeruit()
        Try
            Dim Str(7, 1000) As String
            Dim X2 As Integer = 0
            Dim L1 As Integer

            For L1 = 1 To LASelectDexLaatste
                If LV(7, L1) <> "X" Then
                    X2 = X2 + 1
                    Str(0, X2) = LV(0, L1)
                    Str(1, X2) = LV(1, L1)
                    Str(2, X2) = LV(2, L1)
                    Str(3, X2) = LV(3, L1)
                    Str(4, X2) = LV(4, L1)
                    Str(5, X2) = LV(5, L1)
                    Str(6, X2) = LV(6, L1)
                    Str(7, X2) = LV(7, L1)
                End If
            Next

            For L1 = 1 To LASelectDexLaatste
                LV(0, L1) = ""
                LV(1, L1) = ""
                LV(2, L1) = ""
                LV(3, L1) = ""
                LV(4, L1) = ""
                LV(5, L1) = ""
                LV(6, L1) = ""
                LV(7, L1) = ""
            Next

            LASelectDexLaatste = X2

            For L1 = 1 To LASelectDexLaatste
                LV(0, L1) = Str(0, L1)
                LV(1, L1) = Str(1, L1)
                LV(2, L1) = Str(2, L1)
                LV(3, L1) = Str(3, L1)
                LV(4, L1) = Str(4, L1)
                LV(5, L1) = Str(5, L1)
                LV(6, L1) = Str(6, L1)
                LV(7, L1) = Str(7, L1)
            Next

            Exit Sub

        Catch exc As Exception
            ErModule = "Imp3en(DN) - Frm5LAcontr - Sub Xeruit"
            ErPres()
            Exit Sub
        End Try
    End Sub

End Class
