' Totals the pay lines held in rows 20 to SlLaatste of the shared SL table, where column 1 holds a
' code and column 3 an amount. The code's hundreds range decides where its settings come from:
' codes 100-199 use flag characters in LK(4, code-100), codes 200-399 use WG entries, and codes
' 400-499 are not checked. Diversen writes two flag-selected sums to SL(5,3) and SL(17,1).
' BerekenenNettoLoon writes its total to SL(3,5), and that total minus the codes 180-199 to
' SL(3,8). Both round to two decimals and update Fase and ErBnaam as they run, so the error
' handler can report where a failure happened.
Imports SelnoDor.GeneralFunctions

Partial Module ModBereek
    Public Sub Diversen()
        Try
            Fase = 0
            ErBnaam = ""
            Dim tbts As Double = 0
            ' A row counts only if its code is 100-199, LK flag 22 is J, and flags 24 and 18 are
            ' N. The amounts are summed with the sign reversed, so 12.50 and 7.25 give -19.75.
            For l = 20 To SlLaatste
                If Val(SL(l, 1)) >= 100 And Val(SL(l, 1)) < 200 Then
                    If Mid(LK(4, ConvertToInt32(SL(l, 1)) - 100), 22, 1) = "J" And Mid(LK(4, ConvertToInt32(SL(l, 1)) - 100), 24, 1) = "N" And Mid(LK(4, ConvertToInt32(SL(l, 1)) - 100), 18, 1) = "N" Then


                        tbts = tbts + (Val(SL(l, 3)) * -1)
                    End If
                End If
            Next l
            tbts = AfrondXDec(tbts, 2)
            SL(5, 3) = DoubleToString(tbts)

            tbts = 0
            For l = 20 To SlLaatste
                If Val(SL(l, 1)) >= 100 And Val(SL(l, 1)) < 200 Then
                    ' Only lines whose LK flag 28 is B count here. Flag 25 at J reverses the sign
                    ' of the amount, and any other value adds it unchanged.
                    If Mid(LK(4, ConvertToInt32(SL(l, 1)) - 100), 28, 1) = "B" Then
                        If Mid(LK(4, ConvertToInt32(SL(l, 1)) - 100), 25, 1) = "J" Then
                            tbts = tbts + (Val(SL(l, 3)) * -1)
                        Else
                            tbts = tbts + (Val(SL(l, 3)))
                        End If
                    End If
                End If
            Next l
            tbts = AfrondXDec(tbts, 2)
            SL(17, 1) = DoubleToString(tbts)

        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - Diversen"
            ErPres()
        End Try
    End Sub
    Public Sub BerekenenNettoLoon()
        'salarisadministratieberekeningen
        'berekening nettoloon
        Try
            Fase = 0
            ErBnaam = ""
            Dim nlgn As Double = 0
            Fase = 2
            For l = 20 To SlLaatste


                ' A code of 0 or non-numeric text gives Val 0, which the message blames on a
                ' reservation charged to the employee without a pay code.
                If Val(SL(l, 1)) = 0 Then
                    System.Windows.Forms.MessageBox.Show("Vermoedelijk staat een reserveringen op 'voor rekening van werknemer' zonder een looncde daarvoor. Bereken wordt afgebroken.", "Foutmelding", MessageBoxButtons.OK)
                    DoeEindePelsalix()
                End If
                If ConvertToInt32(SL(l, 1)) < 200 Then 'loongegevens
                    Fase = 116
                    ' ErBnaam is overwritten at each step with the value being checked, so an
                    ' error report shows the last value reached.
                    ErBnaam = "SL " & SL(l, 1) & "     " & l.ToString
                    Oude = SL(l, 2)
                    Oude = Oude & "---" & SL(l, 3)
                    Oude = Oude & "---" & SL(l, 4)
                    Oude = Oude & "---" & SL(l, 5)

                    ErBnaam = Oude

                    'vraag Pelsalix 
                    Fase = 111
                    ' This check keeps a zero code from indexing LK at -100.
                    If Val(SL(l, 1)) <> 0 Then
                        ErBnaam = Mid(LK(4, ConvertToInt32(SL(l, 1)) - 100), 24, 1)
                        If Mid(LK(4, ConvertToInt32(SL(l, 1)) - 100), 24, 1) = "N" Then
                            Fase = 112
                            ErBnaam = Mid(LK(4, ConvertToInt32(SL(l, 1)) - 100), 10, 1)
                            ' An amount enters the total only when flag 24 is N and flag 10 is 1.
                            If Mid(LK(4, ConvertToInt32(SL(l, 1)) - 100), 10, 1) = "1" Then
                                ErBnaam = SL(l, 3)
                                nlgn = nlgn + Val(SL(l, 3))
                            End If
                        End If
                    End If

                    Fase = 115
                End If
                Fase = 113
            Next l
            Fase = 4
            For l = 20 To SlLaatste
                If ConvertToInt32(SL(l, 1)) >= 200 And ConvertToInt32(SL(l, 1)) < 300 Then
                    ' Each code owns a block of 30 WG entries starting at 39, so code 203 reads
                    ' WG(129). Flag 10 at 1 includes the amount.
                    If Mid(WG(((ConvertToInt32(SL(l, 1)) - 200) * 30) + 39), 10, 1) = "1" Then
                        nlgn = nlgn + Val(SL(l, 3))
                    End If
                End If
            Next l
            For l = 20 To SlLaatste
                If ConvertToInt32(SL(l, 1)) >= 300 And ConvertToInt32(SL(l, 1)) < 400 Then
                    ' Offsets match the previous loop, so code 300 reads WG(39), the same entry as
                    ' code 200.
                    If Mid(WG(((ConvertToInt32(SL(l, 1)) - 300) * 30) + 39), 10, 1) = "1" Then
                        nlgn = nlgn + Val(SL(l, 3))
                    End If
                End If
            Next l
            For l = 20 To SlLaatste
                ' Codes 400-499 are added without any flag check.
                If ConvertToInt32(SL(l, 1)) >= 400 And ConvertToInt32(SL(l, 1)) < 500 Then
                    nlgn = nlgn + Val(SL(l, 3))
                End If
            Next l
            Fase = 6


            nlgn = AfrondXDec(nlgn, 2)
            SL(3, 5) = DoubleToString(nlgn)

            Dim BrLnPelsalix As Double = nlgn
            ' Codes 180-199 are subtracted here whatever their flags, even though they were added
            ' above only when their flags allowed it.
            For l = 20 To SlLaatste
                If ConvertToInt32(SL(l, 1)) >= 180 And ConvertToInt32(SL(l, 1)) < 200 Then BrLnPelsalix = BrLnPelsalix - Val(SL(l, 3))
            Next l

            BrLnPelsalix = AfrondXDec(BrLnPelsalix, 2)
            SL(3, 8) = DoubleToString(BrLnPelsalix)

        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - BerekenenNettoloon"

            ' Err number 9 is subscript out of range.
            If Err().Number = 9 And Fase = 150 Then
                System.Windows.Forms.MessageBox.Show("Fout bij reserveringen. Controleer reserveringen en hun journaalposten. Bereken wordt afgebroken.")
                DoeEindePelsalix()
            ElseIf Fase = 2 Then
                System.Windows.Forms.MessageBox.Show("Fout bij reserveringen. Vermoedelijk ingesteld op Voor Rekening van werknemer en vergeten een loonkode voor de inhouding te selecteren. Bereken wordt afgebroken.")
                DoeEindePelsalix()
            Else
                ErPres()
            End If
        End Try
    End Sub


End Module
