Imports SelnoDor
Imports System.IO

Partial Public Class Frm9Maak
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the LOGISALCRE header: sender name, street and place, the sender's LB number, fixed
    ''' codes, a version field, the UVI number and WgNr.
    ''' </summary>
    Private Sub RecreInstelRecord()
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Dim Uitstring As String = ""

            Uitstring = "LOGISALCRE  "
            Uitstring = Uitstring & "A"
            ' Appending spaces and then taking the first 22 characters makes the name exactly 22
            ' long. Shorter names are padded and a 30-character name loses its last 8. The same
            ' idiom fixes every text field width in this file.
            GeneralFunctions.Oude = PloBas.AfzNaam & Space(22)
            GeneralFunctions.Oude = GeneralFunctions.Oude.Substring(0, 22)
            Uitstring = Uitstring & GeneralFunctions.Oude

            GeneralFunctions.Oude = PloBas.AfzStraat & Space(20)
            GeneralFunctions.Oude = GeneralFunctions.Oude.Substring(0, 20)
            Uitstring = Uitstring & GeneralFunctions.Oude

            GeneralFunctions.Oude = PloBas.AfzWpl & Space(20)
            GeneralFunctions.Oude = GeneralFunctions.Oude.Substring(0, 20)
            Uitstring = Uitstring & GeneralFunctions.Oude

            ' With Inzender 0 the own LB number from PloBas is used, otherwise WG(12).
            If PloBas.Inzender = 0 Then
                GeneralFunctions.Oude = PloBas.EigenLB
            Else
                GeneralFunctions.Oude = GeneralFunctions.WG(12)
            End If
            Oude2 = LBnrZonderPunten(GeneralFunctions.Oude)
            ' InzendLBnr keeps the number so RecreSluitRecord can repeat it in the closing record.
            InzendLBnr = Oude2
            Uitstring = Uitstring & Oude2
            Uitstring = Uitstring & "42"
            Uitstring = Uitstring & "2"
            Uitstring = Uitstring & " "
            Uitstring = Uitstring & "2"
            Uitstring = Uitstring & "099"
            Uitstring = Uitstring & "LogiSal" & Space(13)
            ' The version is forced to exactly 8 characters: a 10-character value keeps its last
            ' 8, and a 5-character value gets 3 trailing spaces.
            GeneralFunctions.Oude = GeneralFunctions.instellingen.versieNummer
            If Len(GeneralFunctions.Oude) > 8 Then
                GeneralFunctions.Oude = Microsoft.VisualBasic.Right(GeneralFunctions.Oude, 8)
            End If
            While Len(GeneralFunctions.Oude) < 8
                GeneralFunctions.Oude = GeneralFunctions.Oude & " "
            End While
            Uitstring = Uitstring & GeneralFunctions.Oude
            GeneralFunctions.Oude = GeneralFunctions.WG(13)
            ' Keeps the three-character prefix of WG(13) plus its last 12 characters, so a
            ' 20-character value becomes 15. A WG(13) shorter than 3 characters throws here and
            ' the header is not written.
            GeneralFunctions.Oude = GeneralFunctions.Oude.Substring(0, 3) & Microsoft.VisualBasic.Right(GeneralFunctions.Oude, 12)
            Uitstring = Uitstring & GeneralFunctions.Oude
            ' InzendUVInr holds this value for the closing record.
            InzendUVInr = GeneralFunctions.Oude
            ' WgNr is right-aligned in 12 positions with leading spaces; a longer value is not cut
            ' and shifts the rest of the line.
            GeneralFunctions.Oude = GeneralFunctions.WgNr
            While Len(GeneralFunctions.Oude) < 12
                GeneralFunctions.Oude = " " & GeneralFunctions.Oude
            End While
            Uitstring = Uitstring & GeneralFunctions.Oude
            Uitstring = Uitstring & Space(18)

            ' Pads the line to Rlengte; a line that is already longer stays as it is.
            While Len(Uitstring) < Rlengte
                Uitstring = Uitstring & " "
            End While
            Uitstring = UCase(Uitstring)
            ' TekenCheck works on the shared field X, so the line is handed over through X and
            ' read back afterwards. Whatever X holds after the call is what gets uppercased and
            ' written.
            X = Uitstring
            TekenCheck()

            Uitstring = UCase(X)
            myStreamWriter.Write(Uitstring & Environment.NewLine) ' heb 0a toegevoegd,
        Catch ex As Exception
            GeneralFunctions.ErModule = "PloDiv(dn) - Frm9Maak - RecreInstelRecord"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the LOGISALAFSLU closing record: the LB number and UVI number taken over from the
    ''' header, plus the number of employer records since the last closing record.
    ''' </summary>
    Private Sub RecreSluitRecord()
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Dim Uitstring As String = ""
            Uitstring = "LOGISALAFSLU"
            Uitstring = Uitstring & "Z"
            Uitstring = Uitstring & Space(62)
            ' Relies on InzendLBnr set by RecreInstelRecord. If that has not run, it holds
            ' whatever value the field had before.
            Uitstring = Uitstring & InzendLBnr
            ' The count of C records from AoCWgBeginRecord becomes text and is reset to 0, so the
            ' next group counts from zero. It is fit to three digits: 7 becomes 007, while 1234
            ' keeps its first three digits, 123.
            GeneralFunctions.Oude = AantalWGs
            AantalWGs = 0
            If Len(GeneralFunctions.Oude) > 3 Then
                GeneralFunctions.Oude = GeneralFunctions.Oude.Substring(0, 3)
            End If
            While Len(GeneralFunctions.Oude) < 3
                GeneralFunctions.Oude = "0" & GeneralFunctions.Oude
            End While
            Uitstring = Uitstring & GeneralFunctions.Oude
            Uitstring = Uitstring & Space(33)
            ' InzendUVInr is the 15-character UVI value built in RecreInstelRecord.
            Uitstring = Uitstring & InzendUVInr
            Uitstring = Uitstring & Space(30)


            While Len(Uitstring) < Rlengte
                Uitstring = Uitstring & " "
            End While
            Uitstring = UCase(Uitstring)
            X = Uitstring
            TekenCheck()

            Uitstring = UCase(X)
            myStreamWriter.Write(Uitstring & Environment.NewLine) ' heb 0a toegevoegd,
        Catch ex As Exception
            GeneralFunctions.ErModule = "PloDiv(dn) - Frm9Maak - RecreSluitRecord"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the LOGISAL-AO-A header: sender name, test flag, fixed codes, delivery kind, an
    ''' institution code from the UVI prefix, a nine-digit number and the program/version text.
    ''' </summary>
    Private Sub AOinstelrecord()
        Try
            Dim UitString As String = ""
            UitString = "LOGISAL-AO-A"
            UitString = UitString & "A"
            GeneralFunctions.Oude = PloBas.AfzNaam & Space(70)
            GeneralFunctions.Oude = GeneralFunctions.Oude.Substring(0, 70)
            UitString = UitString & GeneralFunctions.Oude
            ' TestAanl selects 2, otherwise 1 is written.
            If PloBas.TestAanl Then
                UitString = UitString & "2"
            Else
                UitString = UitString & "1"
            End If
            UitString = UitString & "000"
            UitString = UitString & "42"
            UitString = UitString & "2"
            UitString = UitString & "0"
            ' LevSrt 1 gives 3; any other value gives 4.
            If PloBas.LevSrt = 1 Then
                GeneralFunctions.Oude = "3"
            Else
                GeneralFunctions.Oude = "4"
            End If
            UitString = UitString & GeneralFunctions.Oude
            UitString = UitString & "001"
            ' Only the prefixes 056 and 057 of WG(13) map to a six-character code. Any other
            ' prefix shows a message and writes XXXXXX, and the record is still written.
            If GeneralFunctions.WG(13).Substring(0, 3) = "056" Then
                GeneralFunctions.Oude = "056007"
            ElseIf GeneralFunctions.WG(13).Substring(0, 3) = "057" Then
                GeneralFunctions.Oude = "057008"
            Else
                MsgBox("Fout UVI nummer in instelrecord = " & GeneralFunctions.WG(13))
                GeneralFunctions.Oude = "XXXXXX"
            End If
            UitString = UitString & GeneralFunctions.Oude

            ' nieuw vanaf jaar 2021
            If PloBas.Inzender = 0 Then
                GeneralFunctions.Oude = Trim(GeneralFunctions.LicGeg(15))
            Else
                GeneralFunctions.Oude = Microsoft.VisualBasic.Right(GeneralFunctions.WG(13), 10)
                GeneralFunctions.Oude = Trim(GeneralFunctions.Oude)
            End If
            ' Makes the number exactly 9 characters. It comes from LicGeg(15) with Inzender 0,
            ' otherwise from the trimmed last 10 characters of WG(13). For example, 12345 becomes
            ' 000012345, and 1234567890 keeps its rightmost 9, 234567890.
            While Len(GeneralFunctions.Oude) < 9

                GeneralFunctions.Oude = "0" & GeneralFunctions.Oude
            End While
            If Len(GeneralFunctions.Oude) > 9 Then
                GeneralFunctions.Oude = Microsoft.VisualBasic.Right(GeneralFunctions.Oude, 9)
            End If
            UitString = UitString & GeneralFunctions.Oude

            ' LOGISAL plus the version is padded to 35 but never cut, so a longer value pushes
            ' every later field to the right.
            GeneralFunctions.Oude = "LOGISAL" & GeneralFunctions.instellingen.versieNummer
            While Len(GeneralFunctions.Oude) < 35
                GeneralFunctions.Oude = GeneralFunctions.Oude & " "
            End While
            UitString = UitString & GeneralFunctions.Oude
            UitString = UitString & Space(12)
            UitString = UitString & Space(11)
            While Len(UitString) < Rlengte
                UitString = UitString & " "
            End While

            ' Unlike the other records, this line is not uppercased before TekenCheck, only
            ' afterwards.
            X = UitString
            TekenCheck()

            UitString = UCase(X)
            GeneralFunctions.Fase = 98
            myStreamWriter.Write(UitString & Environment.NewLine) ' heb 0a toegevoegd,
        Catch ex As Exception
            GeneralFunctions.ErModule = "PloDiv(dn) - Frm9Maak - AOInstelRecord"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes a C record for the current employer in WG: institution code, nine-digit number and a
    ''' 70-character name, followed by zero-filled fields.
    ''' </summary>
    Private Sub AoCWgBeginRecord()
        Try

            Dim UitString As String = ""
            UitString = Space(12)
            UitString = UitString & "C"
            Oude2 = ""
            ' Uses the same prefix-to-code mapping as AOinstelrecord, including the message and
            ' XXXXXX for an unknown prefix.
            If GeneralFunctions.WG(13).Substring(0, 3) = "056" Then
                GeneralFunctions.Oude = "056007"
                Oude2 = "0000000000"
            ElseIf GeneralFunctions.WG(13).Substring(0, 3) = "057" Then
                GeneralFunctions.Oude = "057008"
            Else
                MsgBox("Fout UVI nummer in instelrecord = " & GeneralFunctions.WG(13))
                GeneralFunctions.Oude = "XXXXXX"
            End If
            UitString = UitString & GeneralFunctions.Oude

            ' The nine-digit rule matches AOinstelrecord, but here the number always comes from
            ' WG(13), even when Inzender is 0.
            GeneralFunctions.Oude = Microsoft.VisualBasic.Right(GeneralFunctions.WG(13), 10)
            GeneralFunctions.Oude = Trim(GeneralFunctions.Oude)
            While Len(GeneralFunctions.Oude) < 9
                GeneralFunctions.Oude = "0" & GeneralFunctions.Oude
            End While
            If Len(GeneralFunctions.Oude) > 9 Then
                GeneralFunctions.Oude = Microsoft.VisualBasic.Right(GeneralFunctions.Oude, 9)
            End If
            UitString = UitString & GeneralFunctions.Oude

            GeneralFunctions.Oude = GeneralFunctions.WG(1) & Space(70)
            GeneralFunctions.Oude = GeneralFunctions.Oude.Substring(0, 70)
            UitString = UitString & GeneralFunctions.Oude
            UitString = UitString & "00000"
            UitString = UitString & "0000000000"
            UitString = UitString & "00000000000000000000"
            ' AantalCrec is counted before the write and AantalWGs after it, so if the write
            ' throws only AantalCrec has moved. AantalWGs supplies the count in RecreSluitRecord.
            AantalCrec += 1

            While Len(UitString) < Rlengte
                UitString = UitString & " "
            End While
            UitString = UCase(UitString)
            X = UitString
            TekenCheck()

            UitString = UCase(X)
            myStreamWriter.Write(UitString & Environment.NewLine) ' heb 0a toegevoegd,
            AantalWGs += 1

        Catch ex As Exception
            GeneralFunctions.ErModule = "PloDiv(dn) - Frm9Maak - AoCWgBeginRecord"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes an E record for the current employee in Emp: social number, name, initials, birth
    ''' date, street, house number and suffix, postal code and place.
    ''' </summary>
    Private Sub AoEWerknemer()
        Try
            Dim Uitstring As String = ""
            GeneralFunctions.Fase = 801
            Uitstring = Space(12)
            GeneralFunctions.Fase = 802
            Uitstring = Uitstring & "E"

            GeneralFunctions.Fase = 810
            ' If Fout is 1 after SofiCheck, a message is added to the LL list; the number is
            ' written either way.
            GeneralFunctions.Oude = SofiNrZonderPunten(GeneralFunctions.Emp(9))
            SofiCheck(GeneralFunctions.Oude)
            If GeneralFunctions.Fout = 1 Then
                LL.Items.Add("SOFINUMMER IS FOUT " & GeneralFunctions.Oude)
            End If
            Uitstring = Uitstring & GeneralFunctions.Oude

            GeneralFunctions.Fase = 804
            GeneralFunctions.Oude = Trim(GeneralFunctions.Emp(39))
            ' Fout is reset first, so the SofiCheck result cannot leak into the name choice. Then
            ' a trimmed Emp(39) longer than one character replaces Emp(1) in the 25-character name
            ' field and sets Fout to 1.
            GeneralFunctions.Fout = 0
            If Len(GeneralFunctions.Oude) > 1 Then
                GeneralFunctions.Oude = GeneralFunctions.Emp(39) + Space(25).Substring(0, 25)
                GeneralFunctions.Fout = 1
            Else
                GeneralFunctions.Oude = GeneralFunctions.Emp(1)
            End If
            GeneralFunctions.Oude = GeneralFunctions.Oude & Space(25)
            GeneralFunctions.Oude = GeneralFunctions.Oude.Substring(0, 25)
            Uitstring = Uitstring & GeneralFunctions.Oude
            ' vanaf jaar 2023

            Dim E1 As String
            ' The next 10 characters depend on the name source. If Emp(39) was used and is longer
            ' than 25, they are its part beyond 25 characters. Otherwise they are the part of
            ' Emp(2) beyond 10 characters, so a 14-character Emp(2) gives its last 4. Failing
            ' both, they are blank.
            If GeneralFunctions.Fout = 1 And Len(GeneralFunctions.Emp(39)) > 25 Then
                E1 = Microsoft.VisualBasic.Right(GeneralFunctions.Emp(39), Len(GeneralFunctions.Emp(39)) - 25)
            ElseIf Len(GeneralFunctions.Emp(2)) > 10 Then
                E1 = Microsoft.VisualBasic.Right(GeneralFunctions.Emp(2), Len(GeneralFunctions.Emp(2)) - 10)
            Else
                E1 = ""
            End If

            E1 = E1 & Space(10)
            E1 = E1.Substring(0, 10)
            Uitstring = Uitstring & E1

            GeneralFunctions.Fase = 805
            GeneralFunctions.Oude = ""
            Dim pp As Integer
            ' Emp(2) is padded in the shared array itself, so Substring(0, 10) cannot fail; later
            ' readers of Emp(2) see the added spaces.
            If Len(GeneralFunctions.Emp(2)) < 11 Then
                GeneralFunctions.Emp(2) = GeneralFunctions.Emp(2) & "           "
            End If
            Dim W As String = GeneralFunctions.Emp(2).Substring(0, 10)
            ' Dots and spaces are removed from the first 10 characters and the result is fit to 6.
            ' For example, J.P. becomes JP followed by 4 spaces.
            For pp = 1 To Len(W)
                If Mid(W, pp, 1) <> "." And Mid(W, pp, 1) <> " " Then
                    GeneralFunctions.Oude = GeneralFunctions.Oude & Mid(W, pp, 1)
                End If
            Next pp
            GeneralFunctions.Oude = GeneralFunctions.Oude & Space(6)
            GeneralFunctions.Oude = GeneralFunctions.Oude.Substring(0, 6)
            Uitstring = Uitstring & GeneralFunctions.Oude
            Uitstring = Uitstring & Space(28)
            ' Reorders a day-month-year value with one-character separators: 01-02-1990 gives 1990
            ' + 02 + 01 = 19900201. Only a result whose length is not 8 is logged and replaced by
            ' zeros.
            GeneralFunctions.Oude = Microsoft.VisualBasic.Right(GeneralFunctions.Emp(10), 4) & Mid(GeneralFunctions.Emp(10), 4, 2) & _
                    Microsoft.VisualBasic.Left(GeneralFunctions.Emp(10), 2)
            If Not Len(GeneralFunctions.Oude) = 8 Then
                LL.Items.Add("GEBOORTEDATUM " & WgEMWn & " AANGEPAST NAAR 00000000")
                Uitstring = Uitstring & "00000000"
            Else
                Uitstring = Uitstring & GeneralFunctions.Oude
            End If

            GeneralFunctions.Fase = 806
            ' Emp(3) is padded with 25 spaces but cut to 24 characters.
            GeneralFunctions.Oude = GeneralFunctions.Emp(3) & Space(25)
            GeneralFunctions.Oude = GeneralFunctions.Oude.Substring(0, 24)
            Uitstring = Uitstring & GeneralFunctions.Oude

            GeneralFunctions.Emp(4) = Trim(GeneralFunctions.Emp(4))
            ' Emp(4) is split at the first hyphen, else the first space, else the first slash. A
            ' separator in the first position counts as none, and the whole value stays in Oude.
            Dim p As Integer = InStr(GeneralFunctions.Emp(4), "-")
            If p < 1 Then
                p = InStr(GeneralFunctions.Emp(4), " ")
                If p < 1 Then
                    p = InStr(GeneralFunctions.Emp(4), "/")
                End If
            End If
            GeneralFunctions.Oude = GeneralFunctions.Emp(4)
            Oude2 = ""
            If p > 1 Then
                GeneralFunctions.Oude = GeneralFunctions.Emp(4).Substring(0, p - 1)
                Oude2 = Microsoft.VisualBasic.Right(GeneralFunctions.Emp(4), Len(GeneralFunctions.Emp(4)) - p)
            End If

            ' Digits of the number part go to Tempstring and other characters to Tempstring2. The
            ' non-digits become the suffix only when no split supplied one. So 12a gives number 12
            ' and suffix a, while 12b-3 gives 12 and 3, and the b is dropped.
            Tempstring = ""
            Tempstring2 = ""
            For p = 1 To Len(GeneralFunctions.Oude)
                If Asc(Mid(GeneralFunctions.Oude, p, 1)) >= 48 And Asc(Mid(GeneralFunctions.Oude, p, 1)) <= 57 Then
                    Tempstring = Tempstring & Mid(GeneralFunctions.Oude, p, 1)
                Else
                    Tempstring2 = Tempstring2 & Mid(GeneralFunctions.Oude, p, 1)
                End If
            Next p
            GeneralFunctions.Oude = Tempstring
            If Oude2 = "" Then Oude2 = Tempstring2

            GeneralFunctions.Fase = 30
            ' Keeps the first 5 digits and left-pads with zeros, so 12 becomes 00012.
            If Len(GeneralFunctions.Oude) > 5 Then
                GeneralFunctions.Oude = GeneralFunctions.Oude.Substring(0, 5)
            End If
            While Len(GeneralFunctions.Oude) < 5
                GeneralFunctions.Oude = "0" + GeneralFunctions.Oude
            End While
            Uitstring = Uitstring & GeneralFunctions.Oude

            ' Keeps the first 4 characters of the suffix and right-aligns them with leading
            ' spaces, so a becomes three spaces followed by a.
            If Len(Oude2) > 4 Then
                Oude2 = Oude2.Substring(0, 4)
            End If
            While Len(Oude2) < 4
                Oude2 = " " & Oude2
            End While
            Uitstring = Uitstring & Oude2
            GeneralFunctions.Fase = 808
            GeneralFunctions.Oude = ""
            ' Spaces and underscores are removed from Emp(5) and the first 6 characters kept, so
            ' 1234 AB becomes 1234AB.
            For p = 1 To Len(GeneralFunctions.Emp(5))
                If Mid(GeneralFunctions.Emp(5), p, 1) <> " " And Mid(GeneralFunctions.Emp(5), p, 1) <> "_" Then
                    GeneralFunctions.Oude = GeneralFunctions.Oude & Mid(GeneralFunctions.Emp(5), p, 1)
                End If
            Next p
            GeneralFunctions.Oude = GeneralFunctions.Oude & "       "
            GeneralFunctions.Oude = GeneralFunctions.Oude.Substring(0, 6)
            Uitstring = Uitstring & GeneralFunctions.Oude
            GeneralFunctions.Fase = 809
            GeneralFunctions.Oude = GeneralFunctions.Emp(6) & Space(24)
            GeneralFunctions.Oude = GeneralFunctions.Oude.Substring(0, 24)
            Uitstring = Uitstring & GeneralFunctions.Oude
            Uitstring = Uitstring & "      "
            GeneralFunctions.Fase = 812
            While Len(Uitstring) < Rlengte
                Uitstring = Uitstring & " "
            End While
            Uitstring = UCase(Uitstring)
            X = Uitstring

            TekenCheck()

            Uitstring = UCase(X)

            GeneralFunctions.Fase = 815
            myStreamWriter.Write(Uitstring & Environment.NewLine)
        Catch ex As Exception
            GeneralFunctions.ErModule = "PloDiv(dn) - Frm9Maak - AoEWerknemer"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub AoIMelding()
        Try
            Dim Uitstring As String
            Dim Out As String = ""
            Uitstring = ""
            GeneralFunctions.Fase = 801
            Uitstring = Space(12)
            GeneralFunctions.Fase = 802
            Uitstring = Uitstring & "I"

            GeneralFunctions.Fase = 804
            GeneralFunctions.Oude = Trim(GeneralFunctions.Emp(39))
            GeneralFunctions.Fout = 0
            ' Only when Emp(39) holds more than one character after trimming does this record
            ' carry the trimmed Emp(1), and below it Emp(2) without dots. Otherwise both fields
            ' are blank; in that case AoEWerknemer put Emp(39) in its name field.
            If Len(GeneralFunctions.Oude) > 1 Then
                GeneralFunctions.Oude = Trim(GeneralFunctions.Emp(1))
                GeneralFunctions.Fout = 1
            Else
                GeneralFunctions.Oude = ""
            End If
            GeneralFunctions.Oude = GeneralFunctions.Oude & Space(25)
            GeneralFunctions.Oude = GeneralFunctions.Oude.Substring(0, 25)
            Uitstring = Uitstring & GeneralFunctions.Oude

            Dim i As Integer
            If GeneralFunctions.Fout = 1 Then
                Out = ""
                For i = 1 To Len(GeneralFunctions.Emp(2))
                    If Mid(GeneralFunctions.Emp(2), i, 1) <> "." Then Out = Out & Mid(GeneralFunctions.Emp(2), i, 1)
                Next i
            End If
            Out = Out + Space(10)
            Out = Out.Substring(0, 10)
            Uitstring = Uitstring & Out

            GeneralFunctions.Oude = ""
            Uitstring = Uitstring & "0000000000"
            Uitstring = Uitstring & Space(14)
            Uitstring = Uitstring & "00000"
            ' An Emp(7) of five characters or fewer (no country entered) counts as "NL". Otherwise,
            ' when it does not start with "NL", the first five characters are skipped and up to
            ' fifteen are kept.
            If Len(GeneralFunctions.Emp(7)) > 5 AndAlso GeneralFunctions.Emp(7).Substring(0, 2) <> "NL" Then
                GeneralFunctions.Oude = Microsoft.VisualBasic.Right(GeneralFunctions.Emp(7), Len(GeneralFunctions.Emp(7)) - 5)
                GeneralFunctions.Oude = GeneralFunctions.Oude & Space(15)
                GeneralFunctions.Oude = GeneralFunctions.Oude.Substring(0, 15)
            Else
                GeneralFunctions.Oude = Space(15)
            End If
            Uitstring = Uitstring & GeneralFunctions.Oude
            For i = 1 To 56
                Uitstring = Uitstring & "0"
            Next
            ' The second character of Emp(11) maps case-insensitively: V gives 2, M gives 1,
            ' anything else 0. If Emp(11) has one character or fewer, Oude still holds the
            ' 15-character country field, which never equals a single letter, so 0 is written.
            If Len(GeneralFunctions.Emp(11)) > 1 Then
                GeneralFunctions.Oude = Mid(GeneralFunctions.Emp(11), 2, 1)
            End If
            If UCase(GeneralFunctions.Oude) = "V" Then
                GeneralFunctions.Oude = "2"
            ElseIf UCase(GeneralFunctions.Oude) = "M" Then
                GeneralFunctions.Oude = "1"
            Else
                GeneralFunctions.Oude = "0"
            End If
            Uitstring = Uitstring & GeneralFunctions.Oude
            ' The first character of Emp(11) is kept only when it is 1 or 2, otherwise 0. An empty
            ' Emp(11) throws here, and the record is not written.
            GeneralFunctions.Oude = GeneralFunctions.Emp(11).Substring(0, 1)
            If GeneralFunctions.Oude <> "1" And GeneralFunctions.Oude <> "2" Then GeneralFunctions.Oude = "0"
            Uitstring = Uitstring & GeneralFunctions.Oude
            Uitstring = Uitstring & "1"
            ' Emp(14) is reordered like the birth date in AoEWerknemer, 01-02-1990 giving
            ' 19900201. There is no length check here, so a value of another length changes the
            ' position of every later field.
            GeneralFunctions.Oude = Microsoft.VisualBasic.Right(GeneralFunctions.Emp(14), 4) & Mid(GeneralFunctions.Emp(14), 4, 2) & _
                 GeneralFunctions.Emp(14).Substring(0, 2)
            Uitstring = Uitstring & GeneralFunctions.Oude
            Uitstring = Uitstring & "0"
            Uitstring = Uitstring & "00000000"
            GeneralFunctions.Fase = 812
            While Len(Uitstring) < Rlengte
                Uitstring = Uitstring & " "
            End While
            Uitstring = UCase(Uitstring)
            X = Uitstring

            TekenCheck()

            Uitstring = UCase(X)
            ' AantalIrec is counted before the write, so it also counts a line whose write then
            ' throws.
            AantalIrec += 1

            myStreamWriter.Write(Uitstring & Environment.NewLine)
        Catch ex As Exception
            GeneralFunctions.ErModule = "PloDiv(dn) - Frm9Maak - AoIMelding"
            GeneralFunctions.ErPres()
        End Try
    End Sub

End Class
