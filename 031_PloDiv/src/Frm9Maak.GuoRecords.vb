Imports SelnoDor.GeneralFunctions

Partial Public Class Frm9Maak
    Inherits System.Windows.Forms.Form

#Region "Declaraties"

#End Region

    ''' <summary>
    ''' Writes the employee H record. Some steps change PloBas.Tot in place (rounding column 1 and
    ''' capping column 7), so later readers of those totals see the adjusted values.
    ''' </summary>
    Public Sub GuoWnPlo()
        Try
            Fase = 0
            ErBnaam = ""
            Dim Rec As String = "PLO " + "" + WgEMWn
            Rec += "H"
            Rec += Space(40)
            Rec += Space(15)
            Rec += Space(8)
            Oude = "0"
            ' The single flag character is "1" only when column 0 of the current TV row has
            ' numeric value 1, otherwise "0".
            If Val(PloBas.TV(PloBas.VolgNr, 0)) = 1 Then Oude = "1"
            Rec += Oude
            Rec += "000"
            ' Rounds half up by hand: for 37.6 the fraction H is 0.6, so 37 becomes 38 and is
            ' written as "038". Only the last three digits are kept.
            Dim H As Double = PloBas.Tot(EMPT, 1) - Int(PloBas.Tot(EMPT, 1))
            PloBas.Tot(EMPT, 1) = Int(PloBas.Tot(EMPT, 1))
            If H >= 0.5 Then PloBas.Tot(EMPT, 1) += 1
            Oude = "000" & PloBas.Tot(EMPT, 1)
            Oude = Strings.Right(Oude, 3)
            ' When the column 2 total formats to zero, the rounded column 1 value is replaced by
            ' "000".
            If Val(Bedrag(PloBas.Tot(EMPT, 2), 7, 0)) = 0 Then Oude = "000"
            Rec += Oude
            Oude = Bedrag(PloBas.Tot(EMPT, 2), 7, 0)
            Rec += Oude
            Rec += "000"
            If instellingen.keuzeMenu = "61" Then
                ' Rounds to cents and writes the amount in cents as 9 digits: 1234.567 becomes
                ' 1234.57 and then 123457.
                Oude = Bedrag(Int(Math.Round(Math.Round(PloBas.Tot(EMPT, 7), 2) * 100)), 9, 0)
            ElseIf instellingen.keuzeMenu = "62" Then
                ' For menu 62, column 7 is capped at twelve times column 2 before formatting, and
                ' the capped value is stored back.
                If PloBas.Tot(EMPT, 7) > (PloBas.Tot(EMPT, 2) * 12) Then
                    PloBas.Tot(EMPT, 7) = PloBas.Tot(EMPT, 2) * 12
                End If
                Oude = Bedrag(Int(Math.Round(Math.Round(PloBas.Tot(EMPT, 7), 2) * 100)), 9, 0)
            ElseIf instellingen.keuzeMenu = "63" Then ' uurloon voor provisie
                ' Divides by the hours in WG(18), or by 40 when that value is zero or not numeric.
                ' For example, 2000 / 40 * 100 = 5000 is written as "000005000".
                Dim HoursP As Double = Val(WG(18))
                If HoursP = 0 Then HoursP = 40
                Oude = Format(PloBas.Tot(EMPT, 7) / HoursP * 100, "000000000")
            Else
                Oude = "000000000"
            End If
            Rec += Oude
            ' Column 8 is written in this field only for menu 63. It is written again
            ' unconditionally two fields later.
            If instellingen.keuzeMenu = "63" Then  ' provisie
                Oude = Bedrag(PloBas.Tot(EMPT, 8), 9, 0)
            Else
                Oude = "000000000"
            End If
            Rec += Oude

            Rec += "000000000"
            Oude = Bedrag(PloBas.Tot(EMPT, 8), 9, 0)
            Rec += Oude
            Oude = PloBas.TV(PloBas.VolgNr, 2)
            ' Turns a 10-character date with separators at positions 3 and 6 into 8 digits by
            ' taking characters 1-2, 4-5 and the last four.
            Oude = Strings.Left(Oude, 2) + Mid(Oude, 4, 2) + Strings.Right(Oude, 4)
            Rec += Oude
            Oude = PloBas.TV(PloBas.VolgNr, 3)
            Fout = 0
            ' The end date is replaced by Emp(19) only when Emp(18) is 1, the year of Emp(19)
            ' equals ditJaar, and Emp(19) falls on or after the period start and before the period
            ' end. Fout is reused here as a plain flag for that case.
            If Val(Emp(18)) = 1 AndAlso Strings.Right(Emp(19), 4) = ditJaar.ToString Then
                If DateDiff("d", CDatum(PloBas.TV(PloBas.VolgNr, 2), "00/00/0000"), CDatum(Emp(19), "00/00/0000")) >= 0 Then
                    If DateDiff("d", CDatum(PloBas.TV(PloBas.VolgNr, 3), "00/00/0000"), CDatum(Emp(19), "00/00/0000")) < 0 Then Fout = 1
                End If
            End If
            If Fout = 0 Then
                Oude = Strings.Left(Oude, 2) + Mid(Oude, 4, 2) + Strings.Right(Oude, 4)
            Else
                Oude = Strings.Left(Emp(19), 2) + Mid(Emp(19), 4, 2) + Strings.Right(Emp(19), 4)
            End If
            Rec += Oude
            Rec += "   "
            Rec += "000"
            Rec += "00000"
            Rec += Space(12)
            ' Pads with spaces up to RLengte. A record that is already longer is not shortened.
            While Len(Rec) < RLengte
                Rec += Space(1)
            End While
            Rec = UCase(Rec)
            X = Rec
            TekenCheck()
            Rec = UCase(X)
            myStreamWriter.Write(Rec & Environment.NewLine)
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - GuoWnPlo"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the employer begin (C) record and counts it in AantalWGs.
    ''' </summary>
    Public Sub GuoWgBeginRecord()
        Try
            'Eerste Record
            Fase = 0
            ErBnaam = ""
            Dim Rec As String = ""
            Rec = "LSALWG" & WgNr & "BEG"
            Rec += "C"
            ' Every text field is right-padded with spaces and then cut to its fixed width (22 for
            ' the name, 20 for street and place), so short and long values both keep the layout
            ' aligned.
            Oude = WG(1) & "                       "                      'Afzendersnaam
            Oude = Strings.Left(Oude, 22)
            Rec += Oude
            ' Street and house number are trimmed and joined with no separator between them.
            Oude = Trim(WG(2)) & Trim(WG(3))                              'Afzenderstraat
            Oude += "                         "
            Oude = Strings.Left(Oude, 20)
            Rec += Oude
            Oude = WG(4) & Trim(WG(5))                                    'Afzenderwoonplaats
            Oude += "                         "
            Oude = Strings.Left(Oude, 20)
            Rec += Oude
            Oude2 = LBnrZonderPunten(WG(12))                              'Loonbelastingnummer
            Rec += Oude2
            Rec += Space(36)
            ' Joins the first 3 and the last 12 characters of WG(13) into a 15-character number.
            ' This assumes WG(13) has at least that many characters.
            Oude = Strings.Left(WG(13), 3) & Strings.Right(WG(13), 12)
            Rec += Oude                                                   'Uitvoerings Instellingnummer
            Rec += Space(30)                     'datum laatste wijziging jjjjmmdd
            While Len(Rec) < RLengte : Rec += Space(1) : End While
            Rec = UCase(Rec)
            X = Rec
            TekenCheck()
            Rec = UCase(X)
            AantalWGs += 1
            myStreamWriter.Write(Rec & Environment.NewLine)
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - GuoWgBeginRecord"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the D record for the current TV row, holding only the period start and end dates in
    ''' 8-digit form between fixed filler.
    ''' </summary>
    Public Sub GuoWgPloRecord()
        Try
            Fase = 0
            ErBnaam = ""
            Dim Rec As String = ""
            Rec = "LSALWG" & WgNr & "PLO"
            Rec += "D"
            Rec += Space(61)
            Rec += Space(30)
            Oude = Strings.Left(PloBas.TV(PloBas.VolgNr, 2), 2) + Mid(PloBas.TV(PloBas.VolgNr, 2), 4, 2) + Strings.Right(PloBas.TV(PloBas.VolgNr, 2), 4)
            Rec += Oude
            Oude = Strings.Left(PloBas.TV(PloBas.VolgNr, 3), 2) + Mid(PloBas.TV(PloBas.VolgNr, 3), 4, 2) + Strings.Right(PloBas.TV(PloBas.VolgNr, 3), 4)
            Rec += Oude
            Rec += "   "
            Rec += Space(45)
            While Len(Rec) < RLengte : Rec += Space(1) : End While
            Rec = UCase(Rec)
            X = Rec
            TekenCheck()
            Rec = UCase(X)
            myStreamWriter.Write(Rec & Environment.NewLine)
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - GuoWgPloRecord"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the A record that opens the file.
    ''' </summary>
    Public Sub GUOInstelRecord()
        Try
            'Eerste Record
            Fase = 0
            ErBnaam = ""
            Dim Rec As String = ""
            Rec = "SELNODORGUO  "          'Berichtdefinitie (versienummer)
            Rec += "A"                    'Code Bericht
            Oude = PloBas.AfzNaam & "                       "                      'Afzendersnaam
            Oude = Strings.Left(Oude, 22)
            Rec += Oude
            Oude = PloBas.AfzStraat & "                         "                    'Afzenderstraat
            Oude = Strings.Left(Oude, 20)
            Rec += Oude
            Oude = PloBas.AfzWpl & "                           "                    'Afzenderwoonplaats
            Oude = Strings.Left(Oude, 20)
            Rec += Oude
            ' With Inzender 0 the sender's own numbers from PloBas are used; otherwise the
            ' employer's numbers in WG(12) and WG(13) are used. The results are kept in InzendLBnr
            ' and InzendUVInr.
            If PloBas.Inzender = 0 Then
                Oude = PloBas.EigenLB
            Else
                Oude = WG(12)
            End If
            Oude2 = LBnrZonderPunten(Oude)                              'Loonbelastingnummer
            InzendLBnr = Oude2
            Rec += Oude2
            Rec += "42"                              'Aangiftecode GUO
            Rec += "2"                               'Aangiftetype
            Rec += " "                   'Berichtfunctie
            Rec += "2"                  'Bericht(gegevens)opzet
            Rec += "099"                              'Bericht(gegevens)versie
            Rec += "SelnoDor" + Space(13)                                            'naam vergunninghouder ZKN SoftwarePakket Leverancier
            Oude = instellingen.versieNummer
            ' Keeps the rightmost 8 characters of a longer version string and right-pads a shorter
            ' one to exactly 8.
            If Len(Oude) > 8 Then
                Oude = Strings.Right(Oude, 8)
            End If
            While Len(Oude) < 8 : Oude = Oude & " " : End While
            Rec += Oude                                             'VersieNummer ZKN SoftwarePakket Leverancier
            If PloBas.Inzender = 0 Then
                Oude = PloBas.GuoInzNr
            Else
                Oude = WG(13)
            End If
            Oude = Strings.Left(Oude, 3) + Strings.Right(Oude, 12)        'Uitvoerings Instellingnummer
            Rec += Oude                                              'Uitvoerings Instellingnummer
            InzendUVInr = Oude
            Rec += Space(30)                                                  'Datum laatste wijziging
            While Len(Rec) < RLengte : Rec += Space(1) : End While
            Rec = UCase(Rec)
            X = Rec
            TekenCheck()
            Rec = UCase(X)
            myStreamWriter.Write(Rec & Environment.NewLine)
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - GuoInstelRecord"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the employee person (E) record from the Emp array.
    ''' </summary>
    Public Sub GuoWnPersoon()
        Try
            Fase = 0          'Vullen van de variabelen onderin aangeven welke regel onderzocht wordt.
            ErBnaam = ""
            Dim Rec As String = ""
            Fase = 801
            Rec = "LSAL" + WgEMWn
            Fase = 802
            Rec += "E"
            Fase = 803
            Oude = Datum8(Emp(10))
            ' A birth date that Datum8 cannot turn into 8 characters is written as zeros, and a
            ' note goes to the LL list. The record is still written.
            If Len(Oude) <> 8 Then
                LL.Items.Add("GEBOORTEDATUM " & WgEMWn & " AANGEPAST NAAR 00000000")
                Rec += "00000000"
            Else
                Rec += Oude
            End If
            Fase = 804
            Oude = Emp(1) & Space(50)
            Oude = Strings.Left(Oude, 49)
            Rec += Oude
            Fase = 805
            Oude = ""
            ' Emp(2) itself is padded here, so the padding stays in the shared array. The first 10
            ' characters lose dots and spaces and are cut to 5 (for example "A.B C" gives "ABC
            ' "). Everything after position 10 fills an 8-character field.
            If Len(Emp(2)) < 11 Then Emp(2) += "           "
            Dim A2 As String = Strings.Left(Emp(2), 10)
            For I As Integer = 1 To Len(A2)
                If Mid(A2, I, 1) <> "." And Mid(A2, I, 1) <> " " Then
                    Oude += Mid(A2, I, 1)
                End If
            Next I
            Oude += Space(13)
            Oude = Strings.Left(Oude, 5)
            Rec += Oude
            Dim A3 As String = Strings.Right(Emp(2), Len(Emp(2)) - 10)
            A3 += Space(8)
            A3 = Strings.Left(A3, 8)
            Rec += A3
            Fase = 806
            Oude = Emp(3) & Space(25)
            Oude = Strings.Left(Oude, 25)
            Rec += Oude
            Fase = 807
            Oude = Emp(4) & Space(10)
            Oude = Strings.Left(Oude, 10)
            Rec += Oude
            Fase = 808
            Oude = ""
            ' Drops spaces and underscores and keeps the first 6 characters, so "12 34_AB" becomes
            ' "1234AB".
            For I As Integer = 1 To Len(Emp(5))
                If Mid(Emp(5), I, 1) <> " " And Mid(Emp(5), I, 1) <> "_" Then
                    Oude += Mid(Emp(5), I, 1)
                End If
            Next I
            Oude += "       "
            Oude = Strings.Left(Oude, 6)
            Rec += Oude
            Fase = 809
            Oude = Emp(6) & Space(20)
            Oude = Strings.Left(Oude, 20)
            Rec += Oude
            Fase = 810
            Oude = PloBas.SofiNrZonderPunten(Emp(9))
            ' ErBnaam is set to the employee number and the cleaned number before the check, so
            ' any later error can be tied to this employee.
            ErBnaam = EmpNr & "  " & Oude
            ' A number that fails CheckBSNNummer is only reported in LL. It is still written
            ' unchanged.
            If Not CheckBSNNummer(Oude, False) Then
                LL.Items.Add("BSNNUMMER IS FOUT " & Oude)
            End If
            Rec += Oude
            Oude = Emp(7)
            Oude += Space(15)
            Oude = Strings.Left(Oude, 15)
            Rec += Oude
            Fase = 812
            While Len(Rec) < RLengte
                Rec += Space(1)
            End While
            Rec = UCase(Rec)
            X = Rec
            TekenCheck()
            Rec = UCase(X)
            myStreamWriter.Write(Rec & Environment.NewLine)
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - GuoWnPersoon"
            ErPres()
        End Try
    End Sub

    Public Sub GPIMelding()
        Dim Teller As Integer
        Try
            Fase = 0
            ErBnaam = ""
            Dim Rec As String = ""
            Fase = 801
            Rec = Space(12)
            Fase = 802
            Rec += "I"
            Rec += Space(126)
            ' The second character of Emp(11) maps V to 2 and M to 1, and anything else to 0. It
            ' is read only when Emp(11) has at least two characters.
            If Len(Emp(11)) > 1 Then Oude = Mid(Emp(11), 2, 1)
            If UCase(Oude) = "V" Then
                Oude = "2"
            ElseIf UCase(Oude) = "M" Then
                Oude = "1"
            Else
                Oude = "0"
            End If
            Rec += Oude
            Rec += Space(6)
            ' Each flag is written as "1" or "0" and is followed by its date. The start date comes
            ' from Emp(14). The end date comes from Emp(19) only when MeldingUitDienst is set;
            ' otherwise it is eight zeros.
            If MeldingInDienst = True Then Rec += "1" Else Rec += "0"
            Oude = Strings.Left(Emp(14), 2) + Mid(Emp(14), 4, 2) + Strings.Right(Emp(14), 4)
            Rec += Oude
            If MeldingUitDienst = True Then Rec += "1" Else Rec += "0"
            If MeldingUitDienst = True Then
                Oude = Strings.Left(Emp(19), 2) + Mid(Emp(19), 4, 2) + Strings.Right(Emp(19), 4)
                Rec += Oude
            Else
                Rec += "00000000"
            End If

            Fase = 812
            While Len(Rec) < RLengte : Rec += Space(1) : End While
            Rec = UCase(Rec)
            Teller += 1
            myStreamWriter.Write(Rec & Environment.NewLine)
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - GPIMELDING"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the J record into the shared Rec field rather than a local variable. The record holds
    ''' three flags, a 4-character code and a 4-character one-hot field. It is not passed through
    ''' TekenCheck.
    ''' </summary>
    Public Sub GPJVerzekering()
        Dim Teller As Integer
        Try
            Fase = 0
            ErBnaam = ""
            Rec = Space(12)

            Rec += "J"
            Rec += Space(12)
            'Indienst pos 26
            Oude = "0"
            ' invloedVerzekeringsPlicht values 4 and 5 set the in-service flag, and values 1 and 3
            ' set the out-of-service flag. Any other value leaves both flags at "0".
            If sociaalInformatie.invloedVerzekeringsPlicht = 4 Or sociaalInformatie.invloedVerzekeringsPlicht = 5 Then Oude = "1"
            Rec += Oude
            'UIT in dienst pos 27
            Oude = "0"
            If sociaalInformatie.invloedVerzekeringsPlicht = 1 Or sociaalInformatie.invloedVerzekeringsPlicht = 3 Then Oude = "1"
            Rec += Oude
            'Directeur /Resultant/verklaring Ja/Nee pos 28
            Oude = "0"
            If Val(Emp(40)) = 7 Then Oude = "1"
            Rec += Oude

            Rec += Space(24)
            Dim C1 As String = Emp(43)
            ' The code is cut at the first ";" only when that character comes after position 3. It
            ' is then left-padded with zeros or cut to 4 characters: "7" becomes "0007", and
            ' "12345;ab" gives "12345" and then "1234".
            Dim I As Integer = InStr(C1, ";")
            If I > 3 Then
                C1 = Strings.Left(C1, I - 1)
            End If
            While Len(C1) < 4
                C1 = "0" & C1
            End While
            If C1.Length > 4 Then C1 = Strings.Left(C1, 4)
            Rec += C1

            Rec += Space(35)
            ' caoCode 1 to 4 sets exactly one of the four positions, left to right. Any other
            ' value, including a non-numeric one, gives "0000".
            If Val(olpInformatie.caoCode) = 1 Then
                Oude = "1000"
            ElseIf Val(olpInformatie.caoCode) = 2 Then
                Oude = "0100"
            ElseIf Val(olpInformatie.caoCode) = 3 Then
                Oude = "0010"
            ElseIf Val(olpInformatie.caoCode) = 4 Then
                Oude = "0001"
            Else
                Oude = "0000"
            End If
            Rec += Oude
            Fase = 812
            While Len(Rec) < RLengte : Rec += Space(1) : End While
            Rec = UCase(Rec)
            Teller += 1
            myStreamWriter.Write(Rec & Environment.NewLine)
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - GPJVerzekering"
            ErPres()
        End Try
    End Sub

End Class
