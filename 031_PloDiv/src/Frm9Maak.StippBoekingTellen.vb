' Tallies booking amounts from the SL slip table into per-number totals for Frm9Maak.
' StippBoekingTellen walks the slip rows. It matches each row's code against the A codes (LkA,
' Lk2A, Lk3A, Lk4A), the B codes (LkB, Lk2B, Lk3B, Lk4B) and each of those plus 100. On a match it
' adds the row amount to GrPens for A codes or GrPensWG for B codes, filed under a two-character
' number read from a WG entry. All of this state belongs to the form, not the method, and errors
' are handed to ErPres with ErModule set.
Imports System.Math
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window


Imports SelnoDor


Partial Public Class Frm9Maak
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The ...gedaan flags are set here but never cleared, so whatever they hold on entry decides
    ''' whether the plus-100 variants are counted at all.
    ''' </summary>
    Sub StippBoekingTellen()
        Try
            ' ErBnaam and Fase are reset first so that an exception reports only codes and phases
            ' reached in this run.
            ErBnaam = ""
            Fase = 0
            Dim Zn, Zk As Integer
            ' Clears the whole Tot table, indices 0 to 400 by 0 to 8, even though the loop below
            ' never writes to Tot.
            For Zn = 0 To 400
                For Zk = 0 To 8
                    Tot(Zn, Zk) = Nothing
                Next
            Next
            ' If the slip date SL(1,3) is later than EmpDdPerTm, the day count is negative and
            ' EmpDdPerTm is moved forward to the slip date. Both values are read with the
            ' "00/00/0000" pattern.
            If DateDiff("d", CDatum(SL(1, 3), "00/00/0000"), CDatum(EmpDdPerTm, "00/00/0000")) < 0 Then EmpDdPerTm = SL(1, 3)

            ' The test looks one row ahead before incrementing, so processing starts at row 20.
            ' The row marked EINDESLIP is never processed, and if row 20 is that row, no rows are
            ' processed.
            Dim i As Integer = 19
            Do Until SL(i + 1, 1) = "EINDESLIP"
                i = i + 1
                ' Column 1 holds the booking code and column 2 the amount. Val turns non-numeric
                ' text into 0.
                If Val(SL(i, 1)) = Val(LkA) Then 'Wel op LkA geboekt . Altijd TRUE LKA 1006
                    Getal = Nothing
                    Getal = Val(SL(i, 2))
                    Fase = 602

                    ' A codes find their WG entry at (code - 200) * 30 + 48. For example, LkA 205
                    ' gives WG(198). If that entry has no "UITZCN=", the amount is dropped and the
                    ' flag stays False.
                    Zn = InStr(WG((Val(LkA) - 200) * 30 + 48), "UITZCN=")
                    If Zn > 0 Then
                        ' "UITZCN=" is 7 characters, so Zn + 7 points at the first character after
                        ' it. From "...UITZCN=07..." this takes "07".
                        CNnr = Mid(WG((Val(LkA) - 200) * 30 + 48), Zn + 7, 2) ' Niet altijd TRinsterft LKA 1006
                        GrPens(CNnr) = GrPens(CNnr) + Getal
                        LKAgedaan = True
                    End If

                End If

                ' The base code is tested before the plus-100 code within the same row. So once
                ' the base code has been booked, later plus-100 rows are skipped. If a plus-100
                ' row comes first, the base code is still booked afterwards, because the base test
                ' ignores the flag.
                If LKAgedaan = False And Val(SL(i, 1)) = Val(LkA) + 100 Then 'Wel op LkA + 100 geboekt
                    Getal = Nothing
                    Getal = Val(SL(i, 2))
                    Fase = 602
                    Zn = InStr(WG((Val(LkA) - 200) * 30 + 48), "UITZCN=")
                    If Zn > 0 Then
                        CNnr = Mid(WG((Val(LkA) - 200) * 30 + 48), Zn + 7, 2) ' Niet altijd TRinsterft LKA 1006
                        GrPens(CNnr) = GrPens(CNnr) + Getal
                        LKAgedaan = True
                    End If

                End If

                ' B codes use offset 700 instead of 200. For example, LkB 710 gives WG(10 * 30 +
                ' 48), which is WG(348). Their amounts go to GrPensWG rather than GrPens.
                If Val(SL(i, 1)) = Val(LkB) Then 'Wel op LkB geboekt
                    Getal = Nothing
                    Getal = Val(SL(i, 2))
                    Fase = 603
                    Zn = InStr(WG((Val(LkB) - 700) * 30 + 48), "UITZCN=")
                    If Zn > 0 Then
                        CNnr = Mid(WG((Val(LkB) - 700) * 30 + 48), Zn + 7, 2) ' Niet altijd TRinsterft LKA 1006
                        GrPensWG(CNnr) = GrPensWG(CNnr) + Getal
                        LKBgedaan = True
                    End If
                End If

                ' Same guard as for LkA + 100: only counted while LKBgedaan is still False.
                If LKBgedaan = False And Val(SL(i, 1)) = Val(LkB) + 100 Then 'Wel op LkB geboekt
                    Getal = Nothing
                    Getal = Val(SL(i, 2))
                    Fase = 603
                    Zn = InStr(WG((Val(LkB) - 700) * 30 + 48), "UITZCN=")
                    If Zn > 0 Then
                        CNnr = Mid(WG((Val(LkB) - 700) * 30 + 48), Zn + 7, 2) ' Niet altijd TRinsterft LKA 1006
                        GrPensWG(CNnr) = GrPensWG(CNnr) + Getal
                        LKBgedaan = True
                    End If
                End If

                ' Lk2A, Lk3A and Lk4A all share Fase 604, so an error report cannot tell these
                ' three apart.
                If Val(SL(i, 1)) = Val(Lk2A) Then 'Wel op Lk2A geboekt
                    Getal = Nothing
                    Getal = Val(SL(i, 2))
                    Fase = 604
                    Zn = InStr(WG((Val(Lk2A) - 200) * 30 + 48), "UITZCN=")
                    If Zn > 0 Then
                        CNnr = Mid(WG((Val(Lk2A) - 200) * 30 + 48), Zn + 7, 2) ' Niet altijd TRinsterft LKA 1006
                        GrPens(CNnr) = GrPens(CNnr) + Getal
                        LK2Agedaan = True
                    End If
                End If

                If LK2Agedaan = False And Val(SL(i, 1)) = Val(Lk2A) + 100 Then 'Wel op Lk2A geboekt
                    Getal = Nothing
                    Getal = Val(SL(i, 2))
                    Fase = 604
                    Zn = InStr(WG((Val(Lk2A) - 200) * 30 + 48), "UITZCN=")
                    If Zn > 0 Then
                        CNnr = Mid(WG((Val(Lk2A) - 200) * 30 + 48), Zn + 7, 2) ' Niet altijd TRinsterft LKA 1006
                        GrPens(CNnr) = GrPens(CNnr) + Getal
                        LK2Agedaan = True
                    End If
                End If


                ' Each B variant has its own Fase value (6051 to 6056), which stays set if an
                ' exception is caught.
                If Val(SL(i, 1)) = Val(Lk2B) Then 'Wel op Lk2B geboekt
                    Getal = Nothing
                    Getal = Val(SL(i, 2))
                    Fase = 6051
                    Zn = InStr(WG((Val(Lk2B) - 700) * 30 + 48), "UITZCN=")
                    ' ErBnaam is set before the UITZCN lookup, so it names Lk2B even when no
                    ' amount is booked.
                    ErBnaam = Lk2B
                    If Zn > 0 Then
                        CNnr = Mid(WG((Val(Lk2B) - 700) * 30 + 48), Zn + 7, 2) ' Niet altijd TRinsterft LKA 1006
                        GrPensWG(CNnr) = GrPensWG(CNnr) + Getal
                        LK2Bgedaan = True
                    End If
                End If

                If LK2Bgedaan = False And Val(SL(i, 1)) = Val(Lk2B) + 100 Then 'Wel op Lk2B geboekt
                    Getal = Nothing
                    Getal = Val(SL(i, 2))
                    Fase = 6052
                    ErBnaam = Lk2B
                    Zn = InStr(WG((Val(Lk2B) - 700) * 30 + 48), "UITZCN=")
                    If Zn > 0 Then
                        CNnr = Mid(WG((Val(Lk2B) - 700) * 30 + 48), Zn + 7, 2) ' Niet altijd TRinsterft LKA 1006
                        GrPensWG(CNnr) = GrPensWG(CNnr) + Getal
                        LK2Bgedaan = True
                    End If
                End If


                ' Same pattern as LkA, with its own flag, so each code's plus-100 guard works
                ' independently of the others.
                If Val(SL(i, 1)) = Val(Lk3A) Then 'Wel op Lk3A geboekt
                    Getal = Nothing
                    Getal = Val(SL(i, 2))
                    Fase = 604
                    Zn = InStr(WG((Val(Lk3A) - 200) * 30 + 48), "UITZCN=")
                    If Zn > 0 Then
                        CNnr = Mid(WG((Val(Lk3A) - 200) * 30 + 48), Zn + 7, 2) ' Niet altijd TRinsterft LKA 1006
                        GrPens(CNnr) = GrPens(CNnr) + Getal
                        LK3Agedaan = True
                    End If
                End If

                If LK3Agedaan = False And Val(SL(i, 1)) = Val(Lk3A) + 100 Then 'Wel op Lk3A geboekt
                    Getal = Val(SL(i, 2))
                    Fase = 604
                    Zn = InStr(WG((Val(Lk3A) - 200) * 30 + 48), "UITZCN=")
                    If Zn > 0 Then
                        CNnr = Mid(WG((Val(Lk3A) - 200) * 30 + 48), Zn + 7, 2) ' Niet altijd TRinsterft LKA 1006
                        GrPens(CNnr) = GrPens(CNnr) + Getal
                        LK3Agedaan = True
                    End If
                End If

                ' Booked into GrPensWG like the other B codes, with its WG index taken from Lk3B.
                If Val(SL(i, 1)) = Val(Lk3B) Then 'Wel op Lk3B geboekt
                    Getal = Nothing
                    Getal = Val(SL(i, 2))
                    Fase = 6053
                    Zn = InStr(WG((Val(Lk3B) - 700) * 30 + 48), "UITZCN=")
                    If Zn > 0 Then
                        CNnr = Mid(WG((Val(Lk3B) - 700) * 30 + 48), Zn + 7, 2) ' Niet altijd TRinsterft LKA 1006
                        GrPensWG(CNnr) = GrPensWG(CNnr) + Getal
                        LK3Bgedaan = True
                    End If
                End If

                If LK3Bgedaan = False And Val(SL(i, 1)) = Val(Lk3B) + 100 Then 'Wel op Lk3B geboekt
                    Getal = Nothing
                    Getal = Val(SL(i, 2))
                    Fase = 6054
                    Zn = InStr(WG((Val(Lk3B) - 700) * 30 + 48), "UITZCN=")
                    If Zn > 0 Then
                        CNnr = Mid(WG((Val(Lk3B) - 700) * 30 + 48), Zn + 7, 2) ' Niet altijd TRinsterft LKA 1006
                        GrPensWG(CNnr) = GrPensWG(CNnr) + Getal
                        LK3Bgedaan = True
                    End If
                End If

                ' Lk4A is the last A code checked in each row. A row whose code matches several Lk
                ' values is booked once for each match.
                If Val(SL(i, 1)) = Val(Lk4A) Then 'Wel op Lk4A geboekt
                    Getal = Nothing
                    Getal = Val(SL(i, 2))
                    Fase = 604
                    Zn = InStr(WG((Val(Lk4A) - 200) * 30 + 48), "UITZCN=")
                    If Zn > 0 Then
                        CNnr = Mid(WG((Val(Lk4A) - 200) * 30 + 48), Zn + 7, 2) ' Niet altijd TRinsterft LKA 1006
                        GrPens(CNnr) = GrPens(CNnr) + Getal
                        LK4Agedaan = True
                    End If
                End If

                If LK4Agedaan = False And Val(SL(i, 1)) = Val(Lk4A) + 100 Then 'Wel op Lk4A geboekt
                    Getal = Nothing
                    Getal = Val(SL(i, 2))
                    Fase = 604
                    Zn = InStr(WG((Val(Lk4A) - 200) * 30 + 48), "UITZCN=")
                    If Zn > 0 Then
                        CNnr = Mid(WG((Val(Lk4A) - 200) * 30 + 48), Zn + 7, 2) ' Niet altijd TRinsterft LKA 1006
                        GrPens(CNnr) = GrPens(CNnr) + Getal
                        LK4Agedaan = True
                    End If
                End If

                ' Lk4B is the last B code checked in each row. Its two branches set Fase 6055 and
                ' 6056.
                If Val(SL(i, 1)) = Val(Lk4B) Then 'Wel op Lk4B geboekt
                    Getal = Nothing
                    Getal = Val(SL(i, 2))
                    Fase = 6055
                    Zn = InStr(WG((Val(Lk4B) - 700) * 30 + 48), "UITZCN=")
                    If Zn > 0 Then
                        CNnr = Mid(WG((Val(Lk4B) - 700) * 30 + 48), Zn + 7, 2) ' Niet altijd TRinsterft LKA 1006
                        GrPensWG(CNnr) = GrPensWG(CNnr) + Getal
                        LK4Bgedaan = True
                    End If
                End If

                If LK4Bgedaan = False And Val(SL(i, 1)) = Val(Lk4B) + 100 Then 'Wel op Lk4B geboekt
                    Getal = Nothing
                    Getal = Val(SL(i, 2))
                    Fase = 6056
                    Zn = InStr(WG((Val(Lk4B) - 700) * 30 + 48), "UITZCN=")
                    If Zn > 0 Then
                        CNnr = Mid(WG((Val(Lk4B) - 700) * 30 + 48), Zn + 7, 2) ' Niet altijd TRinsterft LKA 1006
                        GrPensWG(CNnr) = GrPensWG(CNnr) + Getal
                        LK4Bgedaan = True
                    End If
                End If
            Loop
            ' CNnr keeps the number from the last matching row. If no row matched, it still holds
            ' whatever CNnr held when the method started. SL(15,2) is added once, to that single
            ' Suren entry.
            Suren(Val(CNnr)) = Suren(Val(CNnr)) + Val(SL(15, 2))

        Catch ex As Exception
            ' Names the form and method for ErPres, which also has Fase and ErBnaam from the point
            ' where the failure happened.
            ErModule = "PloDiv(dn) - Frm9Maak - StippBoekingTellen"
            ErPres()
        End Try

    End Sub


End Class
