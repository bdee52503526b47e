' Builds the closing Y and Z lines of a fixed-width file written through myStreamWriter, plus the
' character and number helpers that go with them. The record builders read form-level counters and
' totals (AantalEmps, AantalYrec, WgLoond, TotLoonSvw, WG and others), zero-pad them into fixed
' fields and pad the line to Rlengte. They then pass the text to TekenCheck through the shared
' field X and read it back. AoYSluitRecord increments AantalYrec, which AoZsluitrecord writes, so
' Y lines must be produced before the Z line. The other routines check characters in X, run a
' weighted digit check on Rek (result in Elf) and reformat numeric text. Each routine catches its
' own exceptions, sets ErModule and calls ErPres instead of letting the error propagate.
Imports LogiSalDataClasses
Imports SelnoDor.GeneralFunctions


Partial Public Class Frm9Maak
    Inherits Form


    ''' <summary>
    ''' Writes one Y line: 12 blanks, "Y", 74 blanks, then the numeric fields in a fixed order.
    ''' AantalEmps is reset to 0 after it is read, so a later Y line starts from zero unless the
    ''' counter is raised again.
    ''' </summary>
    Private Sub AoYSluitRecord()
        Try
            Dim G As String
            G = ""
            G = Space(12)     'Bedrijfscode
            G = G & "Y"     'Record type
            G = G & Space(74)

            Oude = CStr(AantalEmps) 'Aantal werknemers
            AantalEmps = 0
            ' A count longer than five digits keeps its leftmost five characters. Shorter counts
            ' are zero-padded on the left, e.g. 37 becomes "00037".
            If Len(Oude) > 5 Then Oude = Oude.Substring(0, 5)
            Do While Len(Oude) < 5
                Oude = "0" & Oude
            Loop
            G = G & Oude

            ' Prefixing seven zeros and keeping the rightmost seven characters gives a 7-character
            ' field, e.g. WgLoond 12345 gives "000000012345" and then "0012345". Any digits beyond
            ' seven are lost from the front.
            Oude = "0000000" & WgLoond 'Loonaangiftebedrag
            Oude = Strings.Right(Oude, 7)
            ' Text with numeric value zero is normalised to seven zeros, e.g. a blank WgLoond
            ' would otherwise leave trailing spaces in the field.
            If Val(Oude) = 0 Then Oude = "0000000"
            G = G & Oude

            G = G & "000000000000" 'Saldo meerwerk

            ' Both counters use the same prefix-and-keep-right technique, which gives six digits
            ' each.
            Oude = CStr(AantalIrec)
            Oude = "000000" & Oude
            Oude = Strings.Right(Oude, 6)
            G = G & Oude

            Oude = CStr(AantalJrec)
            Oude = "000000" & Oude
            Oude = Strings.Right(Oude, 6)
            G = G & Oude

            ' Uses the last ten characters of WG(13), trimmed, then left-padded with zeros to
            ' nine. A trimmed value of ten characters keeps its rightmost nine.
            Oude = Strings.Right(WG(13), 10)
            Oude = Trim(Oude)
            Do While Len(Oude) < 9
                Oude = "0" & Oude
            Loop
            If Len(Oude) > 9 Then Oude = Strings.Right(Oude, 9)
            G = G & Oude

            G = G & "000000000000" 'Saldo onderwijs
            ' Int drops the fraction of TotLoonSvw before Bedrag formats it into a 12-character
            ' field. A zero result is forced to twelve zeros.
            Getal = Int(TotLoonSvw) 'Subtotaal SVW en AWf
            Oude = Bedrag(Getal, 12, 0)
            If Val(Oude) = 0 Then Oude = "000000000000"
            G = G & Oude
            G = G & Space(12)
            ' This Y-line count is written later by AoZsluitrecord.
            AantalYrec += 1

            ' Padding happens before TekenCheck, so the character scrub sees the full-length line.
            Do While Len(G) < Rlengte
                G = G & " "
            Loop
            ' TekenCheck reads and writes the shared X. UCase runs again afterwards because its
            ' accent replacements can insert lowercase letters.
            G = UCase(G)
            X = G
            TekenCheck()
            G = UCase(X)
            myStreamWriter.Write(G & System.Environment.NewLine)
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - AoYSluitRecord"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Writes the Z line from the totals gathered while the earlier lines were written: the C and Y
    ''' counts, WgLoond, a code derived from WG(13), a nine-character number and the TotLoonSvw
    ''' subtotal.
    ''' </summary>
    Private Sub AoZsluitrecord()
        Try
            Dim G As String
            G = ""
            G = Space(12)
            G = G & "Z"     'Record type
            G = G & Space(74)

            Oude = CStr(AantalCrec)
            ' Here a count longer than five digits keeps its rightmost five characters.
            If Len(Oude) > 5 Then Oude = Strings.Right(Oude, 5)
            Do While Len(Oude) < 5
                Oude = "0" & Oude
            Loop
            G = G & Oude

            Oude = CStr(AantalYrec)
            If Len(Oude) > 5 Then Oude = Strings.Right(Oude, 5)
            Do While Len(Oude) < 5
                Oude = "0" & Oude
            Loop
            G = G & Oude 'Aantal loongegevensrecords

            G = G & "0000000" 'Saldo meerwerk

            Oude = "0000000" & WgLoond  'Som UW-fiscloon
            Oude = Strings.Right(Oude, 7)
            If Val(Oude) = 0 Then Oude = "0000000"
            G = G & Oude

            G = G & Space(12)
            ' The first three characters of WG(13) choose a six-character code, and anything other
            ' than "056" or "057" writes "XXXXXX". If WG(13) is shorter than three characters, the
            ' exception lands in the Catch and no line is written.
            If WG(13).Substring(0, 3) = "056" Then
                Oude = "056007"
            ElseIf WG(13).Substring(0, 3) = "057" Then
                Oude = "057008"
            Else
                Oude = "XXXXXX"
            End If
            G = G & Oude
            ' When Inzender is 0 the number comes from LicGeg(15); otherwise it comes from the
            ' tail of WG(13). Both are padded or cut to nine characters as in the Y line.
            If Inzender = 0 Then
                Oude = Trim(LicGeg(15))
            Else
                Oude = Strings.Right(WG(13), 10)
                Oude = Trim(Oude)
            End If
            Do While Len(Oude) < 9
                Oude = "0" & Oude
            Loop
            If Len(Oude) > 9 Then Oude = Strings.Right(Oude, 9)
            G = G & Oude 'eNummer of EloketNr

            Getal = Int(TotLoonSvw) 'Subtotaal SVW en AWf
            Oude = Bedrag(Getal, 12, 0)
            If Val(Oude) = 0 Then Oude = "000000000000"
            G = G & Oude

            G = G & Space(18)

            Do While Len(G) < Rlengte
                G = G & " "
            Loop
            G = UCase(G)
            X = G
            TekenCheck()
            G = UCase(X)

            myStreamWriter.Write(G & System.Environment.NewLine)
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - AoYSluitRecord"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites the shared X into plain printable text. It first substitutes a few specific
    ''' characters, then maps accented letters to base letters, then blanks anything else outside
    ''' the allowed range.
    ''' </summary>
    Sub TekenCheck()
        Try
            Dim V As Integer
            Dim HvX As String = ""
            ErBnaam = "Tekencheck " & X
            ' An ampersand is kept only when KeuzeMenu is "67"; otherwise it becomes "+".
            If instellingen.KeuzeMenu <> "67" Then
                X = X.Replace("&", "+")
            End If
            X = X.Replace("'", " ")
            X = X.Replace("Ł", "t")
            Dim HvTeken As String
            For Pos As Integer = 1 To X.Length
                ' Asc returns the code in the system ANSI code page. For example, code 233 falls
                ' in 232–235 and is replaced with "e". Each result is assigned back to X.
                V = Asc(Mid(X, Pos, 1))
                If V >= 192 And V <= 198 Then
                    X = VervangDeelString(X, Pos, "A")
                ElseIf V >= 200 And V <= 203 Then
                    X = VervangDeelString(X, Pos, "E")
                ElseIf V >= 204 And V <= 207 Then
                    X = VervangDeelString(X, Pos, "I")
                ElseIf V >= 210 And V <= 214 Then
                    X = VervangDeelString(X, Pos, "O")
                ElseIf V >= 217 And V <= 220 Then
                    X = VervangDeelString(X, Pos, "U")
                ElseIf V >= 224 And V <= 230 Then
                    X = VervangDeelString(X, Pos, "a")
                ElseIf V >= 232 And V <= 235 Then
                    X = VervangDeelString(X, Pos, "e")
                ElseIf V >= 236 And V <= 239 Then
                    X = VervangDeelString(X, Pos, "i")
                ElseIf V >= 242 And V <= 246 Then
                    X = VervangDeelString(X, Pos, "o")
                ElseIf V >= 249 And V <= 252 Then
                    X = VervangDeelString(X, Pos, "u")
                ElseIf V = 138 Then
                    X = VervangDeelString(X, Pos, "S")
                ElseIf V = 142 Then
                    X = VervangDeelString(X, Pos, "Z")
                ElseIf V = 154 Then
                    X = VervangDeelString(X, Pos, "s")
                ElseIf V = 156 Then
                    X = VervangDeelString(X, Pos, "e")
                ElseIf V = 158 Then
                    X = VervangDeelString(X, Pos, "z")
                ElseIf V = 159 Then
                    X = VervangDeelString(X, Pos, "Y")
                ElseIf V = 199 Then
                    X = VervangDeelString(X, Pos, "C")
                ElseIf V = 209 Then
                    X = VervangDeelString(X, Pos, "N")
                ElseIf V = 216 Then
                    X = VervangDeelString(X, Pos, "O")
                ElseIf V = 221 Then
                    X = VervangDeelString(X, Pos, "Y")
                ElseIf V = 222 Or V = 254 Then
                    X = VervangDeelString(X, Pos, "p")
                ElseIf V = 223 Then
                    X = VervangDeelString(X, Pos, "s")
                ElseIf V = 231 Then
                    X = VervangDeelString(X, Pos, "c")
                ElseIf V = 241 Then
                    X = VervangDeelString(X, Pos, "n")
                ElseIf V = 248 Then
                    X = VervangDeelString(X, Pos, "o")
                ElseIf V = 253 Or V = 255 Then
                    X = VervangDeelString(X, Pos, "y")
                End If
            Next

            ' This second pass emits exactly one character per input character. It keeps codes
            ' 32–125, tab and carriage return, and turns everything else into a space, including
            ' "~" (126) and line feed.
            HvX = ""
            For Pos As Integer = 1 To X.Length
                HvTeken = Mid(X, Pos, 1)

                V = Asc(HvTeken)
                If (V >= 32 And V <= 125) Or V = 9 Or V = 13 Then
                    HvX = HvX & HvTeken
                Else
                    HvX = HvX & " "
                End If
            Next
            X = HvX
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - TekenCheck"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Scans X for the first character outside the allowed code ranges and reports its position,
    ''' the character, its code and the whole text in a message box.
    ''' </summary>
    Public Sub CheckIso8859()
        Try
            ' An empty X returns at once.
            If Len(X) = 0 Then Exit Sub
            Dim FCtr As Integer
            Dim FOude As String
            Dim FAsc As Long
            For FCtr = 1 To Len(X)
                FOude = Mid(X, FCtr, 1)
                FAsc = Asc(FOude)
                If Not ((Asc(FOude) >= 32 And Asc(FOude) <= 126) _
                    OrElse (Asc(FOude) >= 128 And Asc(FOude) <= 157) _
                    OrElse (Asc(FOude) >= 160 And Asc(FOude) <= 167) _
                    OrElse (Asc(FOude) >= 192 And Asc(FOude) <= 214) _
                    OrElse (Asc(FOude) >= 216 And Asc(FOude) <= 221) _
                    OrElse (Asc(FOude) >= 224 And Asc(FOude) <= 246) _
                    OrElse (Asc(FOude) >= 248 And Asc(FOude) <= 253) _
                    OrElse (Asc(FOude) = 9) _
                    OrElse (Asc(FOude) = 13 Or Asc(FOude) = 10)) Then
                    Oude = "Teken nr. " & FCtr & " :" & FOude & " - Ascii " & FAsc & "  in XML bestand is fout: " & X
                    ' The button pressed is not used, and scanning stops after the first bad
                    ' character either way.
                    MsgBox(Oude, MsgBoxStyle.OkCancel, "Waarschuw Renvofen")
                    Exit For
                End If
            Next
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - CheckIso8859"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the account number in Rek and sets Elf to "p", "t", "g" or "f". On the digit path it
    ''' also normalises Rek to ten characters. Rek must not be empty, and on the digit path it must
    ''' reach ten characters once the zero is appended; otherwise Substring throws into the Catch.
    ''' </summary>
    Public Sub Elfproef()
        Try
            Dim Qelftt As Double
            Dim Qelfj As Integer
            Qelftt = 0
            ' For Rek starting with p or P, Elf is "p" when every character from position 3 on is
            ' a digit or space, and "t" otherwise. No weighted check is done.
            If Rek.Substring(0, 1) = "p" Or Rek.Substring(0, 1) = "P" Then
                Elf = "p" : Rek = RTrim(Rek)
                For Qelfj = 3 To Len(Rek)
                    If Asc(Mid(Rek, Qelfj, 1)) < 48 Or Asc(Mid(Rek, Qelfj, 1)) > 57 Then
                        If Mid(Rek, Qelfj, 1) <> " " Then
                            Elf = "t"
                        End If
                    End If
                Next
                Exit Sub
            End If
            ' A trailing space shifts the number right by one, e.g. "12345678 " becomes
            ' "012345678".
            If Strings.Right(Rek, 1) = " " Then
                Rek = "0" & Strings.Left(Rek, Len(Rek) - 1)
            End If
            ' The appended zero sits in position 10 with weight 1 for a nine-character Rek. For
            ' ten characters it is position 11 and ignored by the sum.
            Rek = Rek & "0"
            For Qelfj = 1 To 10
                ' Digit i gets weight 11 − i, and non-digits count as 0 through Val. For
                ' "000000014" plus "0", the sum is 1·3 + 4·2 = 11, so Elf becomes "g".
                Qelftt = Qelftt + Val(Mid(Rek, Qelfj, 1)) * (11 - Qelfj)
            Next
            ' An all-zero or non-numeric number sums to 0 and is marked "f", even though 0 divides
            ' by 11.
            If Qelftt = 0 Then
                Elf = "f"
                Rek = Rek.Substring(0, 10) 'Verwijder Overboekingsteken
                Exit Sub
            End If
            ' The sum passes only when it is an exact multiple of 11. For "123456789" the sum is
            ' 210, so Elf becomes "f".
            If (Qelftt / 11) <> Int(Qelftt / 11) Then
                Elf = "f"
            Else
                Elf = "g"
            End If
            Rek = Rek.Substring(0, 10) 'Verwijder Overboekingsteken
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - Elfproef"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns FF2 with every "." removed, e.g. "1.234.567" becomes "1234567".
    ''' </summary>
    Function PuntenWeg(FF2 As String) As String
        Try
            Dim QQ As String
            Dim H7 As Integer

            QQ = ""
            For H7 = 1 To Len(FF2)
                If Mid(FF2, H7, 1) <> "." Then
                    QQ = QQ & Mid(FF2, H7, 1)
                End If
            Next
            Return QQ
        Catch ex As Exception
            ' On error the input is returned unchanged.
            Dim QQ As String = FF2
            ErModule = "PloDiv(dn) - Frm9Maak - Function Puntenweg"
            ErPres()
            Return QQ
        End Try

    End Function

    ''' <summary>
    ''' Formats numeric text with a "." decimal separator and at most two decimals. Text in E
    ''' notation is instead rebuilt from hundredths.
    ''' </summary>
    Function MooiGetal(invoer As String) As String
        Try
            Fase = 0
            ' This local Oude hides the shared Oude, so the record builders' working value is not
            ' disturbed.
            Dim Oude As String
            Dim Kp As Integer
            ' Any "E" in the input selects this branch. The sign comes from Val, which parses the
            ' exponent.
            If InStr(invoer, "E") > 0 Then 'Negatieve getallen
                Dim Neg As Boolean
                Neg = False
                If Val(invoer) < 0 Then Neg = True
                ' The magnitude is converted to whole hundredths, and CInt rounds, e.g. "5E-02"
                ' gives 5.
                Oude = CStr(Math.Abs(CInt(Val(invoer) * 100)))
                If Val(Oude) >= 100 Then
                    ' Works on five-digit hundredths, e.g. 12345 becomes "123.45".
                    Oude = (Oude & "     ").Substring(0, 3) & "." & Mid((Oude & "     "), 4, 2)
                    MooiGetal = Oude
                    If Neg Then MooiGetal = "-" & MooiGetal
                    Exit Function
                End If
                ' Handles 10–99 hundredths, e.g. 45 becomes "0.45".
                If Val(Oude) >= 10 Then
                    Oude = (Oude & "  ").Substring(0, 2)
                    MooiGetal = "0." & Oude
                    If Neg Then MooiGetal = "-" & MooiGetal
                    Exit Function
                End If
                ' Handles 0–9 hundredths, e.g. 5 becomes "0.05".
                Oude = (Oude & " ").Substring(0, 1)
                MooiGetal = "0.0" & Oude
                If Neg Then MooiGetal = "-" & MooiGetal
                Exit Function
            End If

            ' Empty or all-space input makes Substring throw once nothing is left, and the Catch
            ' then returns invoer.
            Oude = invoer

            'verwijder spaties voor en achter
            Do While Oude.Substring(0, 1) = " "
                Oude = Strings.Right(Oude, Len(Oude) - 1)
            Loop
            Do While Strings.Right(Oude, 1) = " "
                Oude = Oude.Substring(0, Len(Oude) - 1)
            Loop

            'zet punt in plaats van komma
            Kp = InStr(Oude, ",")
            ' Only the first comma is turned into a point.
            If Kp > 0 Then Oude = Oude.Substring(0, Kp - 1) & "." & Strings.Right(Oude, Len(Oude) - Kp)

            'herken punt, of invoeg
            Kp = InStr(Oude, ".")
            If Kp > 0 Then
                ' One decimal gets a zero added, e.g. "12.5" becomes "12.50". A trailing point
                ' such as "12." is left as is.
                If Kp = Len(Oude) - 1 Then Oude = Oude & "0"
                Dim Pp As Integer
                Pp = Len(Oude) - Kp 'Aantal decimalen
                ' Extra decimals are cut off, not rounded, e.g. "12.3456" becomes "12.34".
                If Pp > 2 Then
                    Oude = Oude.Substring(0, Len(Oude) - (Pp - 2))
                End If
            Else
                ' Text without a point gets ".00", e.g. "12" becomes "12.00".
                Oude = Oude & ".00"
            End If

            MooiGetal = Oude
        Catch ex As Exception
            Dim Oude As String = invoer
            ErModule = "PloDiv(dn) - Frm9Maak - Function MooiGetal"
            ErPres()
            Return Oude
        End Try

    End Function
    ''' <summary>
    ''' Returns the trimmed text of ConvertToInt32(invoer). If that call throws, invoer is returned
    ''' unchanged after ErPres.
    ''' </summary>
    Function MooiIntGetal(invoer As String) As String
        Try
            Dim Oude As String
            Oude = Trim(ConvertToInt32(invoer).ToString)
            MooiIntGetal = Oude
        Catch ex As Exception
            MooiIntGetal = invoer
            ErModule = "PloDiv(dn) - Frm9Maak - Function MooiIntGetal"
            ErPres()
        End Try
    End Function


End Class
