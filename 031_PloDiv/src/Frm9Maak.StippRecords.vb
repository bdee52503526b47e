' Builds fixed-width text lines for a pension data export and checks whether an employee is
' outside the period or past the age of 67. The methods take almost nothing as parameters. They
' work on shared form fields instead: the employee row Emp, employer data WG, the period table TV,
' the totals Tot and Cum, and scratch strings such as Oude and R. StippInstelRecord writes one
' header line to myStreamWriter. StippDoeRecordNAW builds the person record in R but does not
' write it. EmpDienstControle and ZevenZestig can set EmpNietInDienstGeenLoon, and they add any
' problem they find as a message to the LL list.
Imports SelnoDor.GeneralFunctions
Partial Public Class Frm9Maak
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the person line in R by appending fields strictly in order, so every field must keep
    ''' its exact width. Errors are passed to ErPres, and R stays partly built.
    ''' </summary>
    Public Sub StippDoeRecordNAW(Contractnummer As Integer)
        'Recordsoort
        Try
            R = "2950"
            'BD-nr
            R = R & Mid(WG(30), 5, 8)
            'Volgnr binnen PerNr   3-4
            Oude = CStr(Contractnummer)
            ' Left-pads the contract number to at least two digits, so 7 becomes "07"; 123 keeps
            ' all three digits and widens the line.
            While Len(Oude) < 2
                Oude = "0" + Oude
            End While
            R = R & Oude
            ' Writes into the PrGeg row indexed by ERlaatste, so ERlaatste has to be set before
            ' the call.
            PrGeg(ERlaatste, 3) = Oude
            'Stippelperiode
            R = R & StipluPerNr
            'Periodekenmerk
            R = R & ditJaar.ToString
            'Sofinummer      11-19
            Fout = 0
            ' Fout is reset just before SofiCheck so an earlier employee's result is not reported
            ' again. The number is appended even when it is reported as wrong.
            Oude = SofiNrZonderPunten(Emp(9))
            SofiCheck(Oude)
            If Fout = 1 Then LL.Items.Add("SOFINUMMER IS FOUT " & Oude)
            R = R & Oude
            'Achternaam            20-44
            Oude = Trim$(Emp(1))
            ' The cut-then-pad pattern used throughout gives an exact width, here 25 characters.
            If Len(Oude) > 25 Then Oude = Oude.Substring(0, 25)
            While Len(Oude) < 25
                Oude = Oude & " "
            End While
            R = R & Oude
            'Voorletters en tussenvoegsels     45-54
            If Len(Emp(2)) < 11 Then Emp(2) = Emp(2) & "             "
            ' The padding above lets the Mid and Right calls work on short values, and it leaves
            ' the trailing spaces in the shared Emp(2).
            Oude = ""
            ' The first ten characters hold the initials with dots removed, so "J.P.      van"
            ' gives "JP".
            For L As Integer = 1 To 10
                If Mid(Emp(2), L, 1) <> "." Then
                    Oude = Oude & Mid(Emp(2), L, 1)
                End If
            Next
            Oude = Trim$(Oude)
            'Echte voorletters
            If Len(Oude) > 6 Then Oude = Oude.Substring(0, 6)
            While Len(Oude) < 6
                Oude = Oude & " "
            End While
            R = R & Oude
            'Tussenvoegsels
            Oude = Microsoft.VisualBasic.Right(Emp(2), Len(Emp(2)) - 10)
            ' Everything after the tenth character is treated as the prefix.
            Oude = Trim$(Oude)
            Oude = UCase$(Oude)
            OudeA = ""
            ' Keeps only A to Z, hyphen and space after uppercasing, so digits, dots and accented
            ' letters are dropped.
            For L As Integer = 1 To Len(Oude)
                If (Asc(Mid(Oude, L, 1)) >= 65 And Asc(Mid(Oude, L, 1)) <= 90) Or Asc(Mid(Oude, L, 1)) = 45 Or Mid(Oude, L, 1) = " " Then
                    OudeA = OudeA & Mid(Oude, L, 1)
                End If
            Next
            Oude = OudeA
            If Len(Oude) > 10 Then Oude = Oude.Substring(0, 10)
            While Len(Oude) < 10
                Oude = Oude + " "
            End While
            R = R & Oude
            'Geboortedatum 59-66
            Oude = Microsoft.VisualBasic.Right(Emp(10), 4)
            ' Reads the birth date as dd/mm/yyyy and reorders it, so "05/03/1970" becomes
            ' "19700305".
            Oude = Oude + Mid(Emp(10), 4, 2)
            Oude = Oude + Emp(10).Substring(0, 2)
            R = R & Oude
            'Geslacht
            If UCase$(Mid(Emp(11), 2, 1)) = "M" Then
                ' Only an "M" as the second character of Emp(11) gives 1; anything else gives 2.
                R = R & "1"
            Else
                R = R & "2"
            End If
            'Postkode nederlands gedeelte
            If UCase$(Microsoft.VisualBasic.Left(Emp(7), 2)) = "NL" Then
                ' For Dutch addresses, Emp(4) is split into its digits and its other non-space
                ' characters, so "1234 AB" gives "01234" and "AB  ".
                Oude = ""
                OudeA = ""
                For L As Integer = 1 To Len(Emp(4))
                    If (Asc(Mid(Emp(4), L, 1)) >= 48 And Asc(Mid(Emp(4), L, 1)) <= 57) Then
                        Oude = Oude + Mid(Emp(4), L, 1)
                    Else
                        If Mid(Emp(4), L, 1) <> " " Then OudeA = OudeA + Mid(Emp(4), L, 1)
                    End If
                Next
                ' Prefixing zeros and keeping the right five characters left-pads short numbers;
                ' more than five digits keeps only the last five.
                Oude = "00000" + Oude
                Oude = Microsoft.VisualBasic.Right(Oude, 5)
                R = R & Oude
                ''NLpostlet
                OudeA = Trim$(OudeA)
                If Len(OudeA) > 4 Then OudeA = OudeA.Substring(0, 4)
                While Len(OudeA) < 4
                    OudeA = OudeA & " "
                End While
                R = R & OudeA
            Else
                ' Keeps the same nine-character width as the Dutch branch.
                Oude = "00000    "
                R = R & Oude
            End If
            'Postkode bui 87/110
            'Pc-code
            If UCase$(Microsoft.VisualBasic.Left(Emp(7), 2)) = "NL" Then
                ' Takes the first four and last two characters of Emp(5). A value shorter than
                ' four characters makes Substring throw, and control goes to the Catch.
                Oude = Emp(5).Substring(0, 4) + Microsoft.VisualBasic.Right(Emp(5), 2)
                Oude = Trim$(Oude)
                If Len(Oude) > 6 Then Oude = Oude.Substring(0, 6)
                While Len(Oude) < 6
                    Oude = Oude + " "
                End While
                R = R + Oude
            Else
                Oude = "      "
                R = R & Oude
            End If
            'Plaatsnaam
            If UCase$(Microsoft.VisualBasic.Left(Emp(7), 2)) = "NL" Then
                'Code nederlandse plaatsen
                R = R + Space(114)
            Else
                ''Adresgegevens
                'Werkgever
                'Naam werkgever
                Oude = Trim$(Emp(3)) + " " + Trim$(Emp(4))
                ' The four parts of this branch add up to 35+35+4+40 = 114 characters, which
                ' matches Space(114), so both branches give the same line length.
                If Len(Oude) > 35 Then Oude = Oude.Substring(0, 35)
                While Len(Oude) < 35
                    Oude = Oude + " "
                End While
                R = R + Oude
                ''Adresgegevens
                'Adres werkgever
                Oude = Trim$(Emp(5)) + " " + Trim$(Emp(6))
                If Len(Oude) > 35 Then Oude = Oude.Substring(0, 35)
                While Len(Oude) < 35
                    Oude = Oude + " "
                End While
                R = R + Oude
                ''Code land
                Oude = Trim$(Emp(7))
                ' Drops the first five characters of Emp(7), so "PL - Polen" gives "Polen" and
                ' then "7028". Values shorter than eight characters use the default, which maps to
                ' "6030".
                If Len(Oude) < 8 Then Oude = "NL - Nederland"
                Oude = Microsoft.VisualBasic.Right(Oude, Len(Oude) - 5)
                ' The comparison ignores case. Any name that is not in the list, including other
                ' spellings, falls through to "6030".
                If UCase$(Oude) = "DUITSLAND" Then
                    Oude = "9089"
                ElseIf UCase$(Oude) = "BELGIE" Then
                    Oude = "5010"
                ElseIf UCase$(Oude) = "POLEN" Then
                    Oude = "7028"
                ElseIf UCase$(Oude) = "ROEMENIE" Then
                    Oude = "7047"
                ElseIf UCase$(Oude) = "BULGARIJE" Then
                    Oude = "7024"
                ElseIf UCase$(Oude) = "GROOTBRITTANNIE" Then
                    Oude = "6039"
                ElseIf UCase$(Oude) = "VERENIGD KONINKRIJK" Then
                    Oude = "6039"
                ElseIf UCase$(Oude) = "DENEMARKEN" Then
                    Oude = "5015"
                ElseIf UCase$(Oude) = "DENEMARKEN" Then
                    Oude = "5015"
                Else
                    'Toch NL
                    Oude = "6030"
                End If
                R = R + Oude
                ''Plaatsnaam
                Oude = Trim$(Emp(7))
                If Len(Oude) < 8 Then Oude = "NL - Nederland"
                Oude = Microsoft.VisualBasic.Right(Oude, Len(Oude) - 5)
                If Len(Oude) > 40 Then Oude = Oude.Substring(0, 40)
                While Len(Oude) < 40
                    Oude = Oude + " "
                End While
                R = R + Oude
            End If
        Catch EX As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - StippDoeRecordNAW"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds and writes the single header line. Its fields total 231 characters.
    ''' </summary>
    Public Sub StippInstelRecord()
        ' This local Getal starts at 0 and hides the shared Getal used elsewhere in this class.
        Dim Getal As Double
        Try
            'Instelrecord 5100
            Dim A As String = ""
                'Soortrecord 1
                A = "1"
                '2 begunstigde instelling
                Oude = WG(1)
                If Len(Oude) > 42 Then Oude = Oude.Substring(0, 42)
                While Len(Oude) < 42
                    Oude = Oude + " "
                End While
                A = A + Oude
                '3 Instellingsnummer
                Oude = Microsoft.VisualBasic.Right(DoelPadNaam, 9)
                Oude = Oude.Substring(0, 5)
                A = A + Oude
                '4 Verzendwijze
                Fase = 255
                ' Builds the creation date as yyyymmdd with zero-padded month and day, for example
                ' 3 July gives "0703". The same value is stored in AanmaakDatum.
                Dim Nu As Date = Now
                Dim J As String = Nu.Year.ToString
                Dim MM As String = Nu.Month.ToString
                If Len(MM) = 1 Then MM = "0" + MM
                Dim TT As String = Nu.Day.ToString
                If Len(TT) = 1 Then TT = "0" + TT
                A = A + J + MM + TT
                AanmaakDatum = J + MM + TT
                '5 geadresseerd aan
                Oude = Trim$(WG(2)) + " " + Trim$(WG(3)) + "  " + Trim$(WG(4)) + " " + Trim$(WG(5))
                If Len(Oude) > 50 Then Oude = Oude.Substring(0, 50)
                While Len(Oude) < 50
                    Oude = Oude + " "
                End While
                A = A + Oude
                '6 Contactpersoon
                Oude = Trim$(WG(10))
                If Len(Oude) > 40 Then Oude = Oude.Substring(0, 40)
                While Len(Oude) < 40
                    Oude = Oude + " "
                End While
                A = A + Oude
                '7 E-mail adres
                Oude = Trim$(WG(7))
                If Len(Oude) > 40 Then Oude = Oude.Substring(0, 40)
                While Len(Oude) < 40
                    Oude = Oude + " "
                End While
                A = A + Oude
                '8 Telefoonnummer
                Oude = Trim$(WG(8))
                If Len(Oude) > 11 Then Oude = Oude.Substring(0, 11)
                While Len(Oude) < 11
                    Oude = Oude + " "
                End While
                A = A + Oude
                '9 Aantal deelnemers + Ploegen
                For K As Integer = 1 To ERlaatste
                    Getal = Getal + System.Math.Abs(Val(PrGeg(K, 2)))
                Next
                TotaalPensLoon = CStr(Getal)
                Getal = Getal + ERlaatste
                Oude = CStr(Getal)
                If Len(Oude) > 18 Then Oude = Oude.Substring(0, 18)
                While Len(Oude) < 18
                    Oude = "0" + Oude
                End While
                A = A + Oude
                ControleGetal = Oude
                '10 Valutacode
                A = A + "EUR"
                'Reserve 13
                A = A + Space(13)
                ' TekenCheck works on the shared X, so the line is copied there and read back,
                ' then uppercased again before it is written with a newline.
                A = UCase$(A)
            X = A
            TekenCheck()
            A = UCase$(X)
            myStreamWriter.Write(A & Environment.NewLine)
        Catch EX As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - StippInstelRecord"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Both tests can set EmpNietInDienstGeenLoon, and nothing sets it back to False after the
    ''' reset at the start.
    ''' </summary>
    Public Sub EmpDienstControle()
        Try
            ' Resetting at the start keeps a flag from the previous employee from carrying over.
            Fase = 0
            ErBnaam = ""
            EmpNietInDienstGeenLoon = False
            Oude = ""
            Fase = 253
            'na einde tijdvak
            If IsDatum(Emp(19)) Then
                ' DateDiff is positive when TV(VolgNr,2) comes after Emp(19). With menu "67" the
                ' flag is set whatever the pay.
                If DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(TV(VolgNr, 2), "00/00/0000")) > 0 Then
                    'Na einde.
                    If instellingen.keuzeMenu = "67" Then
                        '67+.
                        EmpNietInDienstGeenLoon = True
                    Else
                        ' In every other menu the flag is set only when Tot(EmpT,2) is zero.
                        ' Positive pay logs a conflict and leaves the flag False.
                        If Tot(EmpT, 2) > 0 Then
                            LL.Items.Add("CONFLICT: " & Emp(1) & " uit dienst VOOR begintijdvak maar WEL loon: Wel opgegeven. Leidt tot fout!")
                        Else
                            EmpNietInDienstGeenLoon = True
                        End If
                    End If
                End If
            End If
            'Voor begin tijdvak
            Fase = 263
            Oude = EmpNr
            Dim E As String = TV(VolgNr, 3)
            ' Overwrites the shared Getal.
            Getal = Tot(EmpT, 2)
            ' The second test is when TV(VolgNr,3) comes before Emp(14). Emp(14) is passed to
            ' CDatum without an IsDatum check.
            If DateDiff("d", CDatum(Emp(14), "00/00/0000"), CDatum(TV(VolgNr, 3), "00/00/0000")) < 0 Then
                If Tot(EmpT, 2) > 0 Then
                    LL.Items.Add("CONFLICT: " & Emp(1) & " in dienst NA eindtijdvak maar WEL loon: Wel opgegeven. Leidt tot fout!")
                Else
                    EmpNietInDienstGeenLoon = True
                End If

            End If
        Catch EX As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - EmpDienstControle"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the employee is shown as past 67 for this period. In that case it
    ''' also clears their totals.
    ''' </summary>
    Public Function ZevenZestig() As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            ' Menu "61" skips the age check completely.
            If instellingen.keuzeMenu = "61" Then
                Return False
            Else
                Fase = 362
                If IsDatum(Emp(10)) Then
                    ' Str puts a leading space before positive numbers, and keeping the right four
                    ' characters removes it: "000 2037" gives "2037".
                    Getal = Year(CDatum(Emp(10), "00/00/0000")) + 67
                    Oude = "000" & Str(Getal)
                    Oude = Microsoft.VisualBasic.Right(Oude, 4)
                    ' Keeps "dd/mm/" from the birth date, the day capped at the month's last day,
                    ' and appends the year plus 67.
                    Oude = Microsoft.VisualBasic.Right("0" & CStr(Math.Min(CInt(Emp(10).Substring(0, 2)), Date.DaysInMonth(CInt(Oude), CInt(Emp(10).Substring(3, 2))))), 2) + Emp(10).Substring(2, 4) + Oude
                    ' When Lvp6(29,12) ends in "AG", the date moves forward AP(4) months, with at
                    ' most one year rollover: "15/11/2030" with AP(4)=3 gives "15/02/2031".
                    If Microsoft.VisualBasic.Right(Lvp6(29, 12), 2) = "AG" Then
                        Fase = 375
                        Dim I1 As Integer = Year(CDatum(Oude, "00/00/0000"))
                        Dim I2 As Integer = Month(CDatum(Oude, "00/00/0000")) + CInt(AP(4))
                        If I2 > 12 Then
                            I2 = I2 - 12
                            I1 = Year(CDatum(Oude, "00/00/0000")) + 1
                        End If
                        Oude2 = CStr(I2)
                        If Len(Oude2) = 1 Then Oude2 = "0" + Oude2
                        Oude = Microsoft.VisualBasic.Right("0" & CStr(Math.Min(CInt(Oude.Substring(0, 2)), Date.DaysInMonth(I1, I2))), 2) + "/" + Oude2 + "/" + CStr(I1)
                    End If
                    Fase = 389
                    If IsDatum(Oude) Then
                        ' When TV(VolgNr,2) comes after the derived date, the method logs a
                        ' conflict, sets the flag, zeroes columns 0 to 13 of Cum and Tot for EmpT,
                        ' and returns True.
                        If DateDiff("d", CDatum(Oude, "00/00/0000"), CDatum(TV(VolgNr, 2), "00/00/0000")) > 0 Then
                            LL.Items.Add("CONFLICT: " & Emp(1) & " 67+. Niet opgegeven.")
                            EmpNietInDienstGeenLoon = True
                            For K As Integer = 0 To 13
                                Cum(EmpT, K) = 0
                                Tot(EmpT, K) = 0
                            Next
                            Return True
                        Else
                            Return False
                        End If

                    Else
                        Return False
                    End If

                Else
                    Return False
                End If

            End If

        Catch
            ' Any exception returns False and does not call ErPres, unlike the other methods.
            Return False
        End Try
    End Function

End Class
