' Builds one journal export line per call in one of five layouts, three of them comma- or
' semicolon-separated and two fixed-width, and leaves it in the shared field ExpRegel. Each
' builder takes a period index xPerPr into PerList, an index xT into grt and a number xY. Each
' takes the amount from Aa formatted by Bedrag, the journal code from BHP(10), and a description
' chosen by BHP(6). Two layouts put a header before their first line and then clear the shared
' flag EersteKeer, so it must be True at the start of a run. Fase records the stage reached,
' ending at 99, and any exception sets ErModule and calls ErPres.
Option Strict Off
Option Explicit On
Imports SelnoDor

Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Builds a fixed-width line: year, two-digit period, date as year-month-day, account,
    ''' two-digit xY, ten-digit unsigned amount, EUR, a 25-character description, the journal code
    ''' and finally the D or C flag.
    ''' </summary>
    Public Sub XXFIS2000(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim Regel As String
            ' Keeps only the last four characters of ditJaar, e.g. 2024 gives "2024".
            Regel = Strings.Right(ditJaar.ToString, 4)
            Oude = xPerPr.ToString
            ' Zero-pads the period to two digits, e.g. 3 gives "03"; a period of 100 or more is
            ' not cut, so every later field shifts right.
            Do While Len(Oude) < 2
                Oude = "0" & Oude
            Loop
            Regel = Regel & Oude
            Oude = ConvertDateToString(CDate(PerList(xPerPr)))
            ' Assumes the date holds day, month and year at positions 1-2, 4-5 and 7-10. This
            ' reorders it to year, month, day without separators.
            Oude = Strings.Right(Oude, 4) & Mid(Oude, 4, 2) & Strings.Left(Oude, 2)
            Regel = Regel & Oude
            ' The account is cut to BHP(3) characters; a BHP(3) that is not numeric makes
            ' Convert.ToInt32 throw and ends in the Catch block.
            Regel = Regel & Strings.Left(grt(xT), Convert.ToInt32(BHP(3)))
            Oude = xY.ToString
            Do While Len(Oude) < 2
                Oude = "0" & Oude
            Loop
            Regel = Regel & Oude

            '-------------------------------------------------------------------
            Getal = Aa(xY, xT, xPerPr)

            ' The side is read from the text Bedrag returns: a trailing minus is removed and marks
            ' the line C, anything else is D. Zero is therefore D.
            Oude = Bedrag(Getal)

            Dim DC As String
            If Strings.Right(Oude, 1) = "-" Then
                Oude = Strings.Left(Oude, Len(Oude) - 1)
                DC = "C"
            Else
                DC = "D"
            End If

            ' Zero-pads the amount to ten characters, e.g. "12345" gives "0000012345"; longer
            ' amounts are kept whole and push the later fields out of position.
            Do While Len(Oude) < 10
                Oude = "0" & Oude
            Loop
            Regel = Regel & Oude

            Regel = Regel & "EUR"


            '-------------------------------------------------------------------
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else
                Fase = 1031
                Oude = BHP(6)
            End If

            ' Cutting and then right-padding makes the description exactly 25 characters, so the
            ' fields after it start at a fixed position.
            If Len(Oude) > 25 Then Oude = Strings.Left(Oude, 25)

            Do While Len(Oude) < 25
                Oude = Oude & " "
            Loop

            Regel = Regel & Oude


            '-------------------------------------------------------------------
            Oude = BHP(10)
            ' The journal code is appended unpadded, so its length decides where the D/C flag
            ' lands.
            Regel = Regel & Oude
            Regel = Regel & DC
            '-------------------------------------------------------------------
            ExpRegel = Regel
            '------------------------------------------------------------------------------------
            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXFIS2000"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a fixed-width line: two-character journal code, date as day-month-year,
    ''' seven-character number, ten-character account, 22-character description, seven blanks, the
    ''' flag, a twelve-character amount, constant filler and a two-character period.
    ''' </summary>
    Public Sub XXKluwer(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim Regel As String
            '-------------------------------------------------------------------
            Oude = BHP(10)
            ' Forces the journal code to two characters: "7" becomes " 7" and "ABC" becomes "BC".
            ' An empty code stays empty and shifts the whole line.
            If Len(Oude) = 1 Then Oude = " " & Oude
            If Len(Oude) > 2 Then Oude = Strings.Right(Oude, 2)
            Regel = Oude

            '-------------------------------------------------------------------
            Oude = ConvertDateToString(CDate(PerList(xPerPr)))
            ' Keeps day, month and year order and only drops the separators, under the same
            ' position assumption as the first layout.
            Oude = Strings.Left(Oude, 2) + Mid(Oude, 4, 2) + Strings.Right(Oude, 4)
            Regel = Regel & Oude


            '-------------------------------------------------------------------
            Oude = JRNlaatste.ToString
            ' Prefixing six spaces and keeping the right seven characters right-aligns the number,
            ' e.g. 42 gives five spaces then "42"; more than seven digits lose the leading ones.
            Oude = "      " & Oude
            Oude = Strings.Right(Oude, 7)
            Regel = Regel & Oude

            '-------------------------------------------------------------------
            Oude = Strings.Left(grt(xT), Convert.ToInt32(BHP(3)))
            ' Padding with ten spaces and then cutting to ten gives exactly ten characters,
            ' whatever the account length.
            Oude = Oude & Space(10)
            Oude = Strings.Left(Oude, 10)
            Regel = Regel & Oude

            '-------------------------------------------------------------------
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else
                Fase = 1031
                Oude = BHP(6)
            End If

            ' Same description choice as above, fixed here at 22 characters.
            If Len(Oude) > 22 Then Oude = Strings.Left(Oude, 22)

            Do While Len(Oude) < 22
                Oude = Oude & " "
            Loop

            Regel = Regel & Oude


            '-------------------------------------------------------------------
            Regel = Regel & "       "
            '-------------------------------------------------------------------

            '-------------------------------------------------------------------
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)

            Dim DC As String
            If Strings.Right(Oude, 1) = "-" Then
                Oude = Strings.Left(Oude, Len(Oude) - 1)
                DC = "C"
            Else
                DC = "D"
            End If

            ' Right-aligns the unsigned amount in twelve characters; in this layout the flag goes
            ' directly before the amount rather than at the end of the line.
            Oude = Space(12) & Oude
            Oude = Strings.Right(Oude, 12)
            Regel = Regel & DC
            Regel = Regel & Oude

            ' Constant filler of 12 + 1 + 3 + 12 + 9 characters, 37 in all, keeps the period in
            ' its fixed column.
            Regel = Regel & Space(12)
            Regel = Regel & " "
            Regel = Regel & "  0"
            Regel = Regel & Space(12)
            Regel = Regel & Space(9)

            ' The period is padded with a space, not a zero, e.g. 3 gives " 3".
            Oude = xPerPr.ToString
            Do While Len(Oude) < 2
                Oude = " " & Oude
            Loop
            Regel = Regel & Oude

            '-------------------------------------------------------------------
            ExpRegel = Regel
            Regel = ""
            '---------------------------------------------------------------------------------------------

            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXKluwer"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a comma-separated line with quoted journal code, account and description, and
    ''' unquoted number, amount, flag and date. The first call in a run also puts a ",,-1" line in
    ''' front.
    ''' </summary>
    Public Sub XXKing(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim Regel As String
            '-------------------------------------------------------------------
            Regel = ""
            ' The header and the first record share one ExpRegel, separated by a newline; clearing
            ' EersteKeer keeps later calls from repeating it.
            If EersteKeer Then
                Regel = Regel & ",,-1" & Environment.NewLine
                EersteKeer = False
            End If
            ExactNr = ExactNr + 1
            Regel = Regel & Chr(34) & BHP(10) & Chr(34) & ","

            '-------------------------------------------------------------------
            If Convert.ToInt32(BHP(7)) = 0 Then
                Oude = "000" & IntegerToString(xY)
                Oude = Strings.Right(Oude, 3)
                Oude = Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & "." & Oude
            Else
                Oude = Strings.Left(grt(xT), Convert.ToInt32(BHP(3)))
            End If
            Regel = Regel & Chr(34) & Oude & Chr(34)

            '-------------------------------------------------------------------
            Regel = Regel & ","


            '-------------------------------------------------------------------
            Oude = JRNlaatste.ToString
            Regel = Regel & Oude & ","

            '-------------------------------------------------------------------
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else
                Fase = 1031
                Oude = BHP(6)
            End If

            Regel = Regel & Chr(34) & Oude & Chr(34)
            '-------------------------------------------------------------------
            Regel = Regel & ","
            ' These three commas produce two empty fields between the description and the amount.
            Regel = Regel & ","
            Regel = Regel & ","

            '-------------------------------------------------------------------
            Getal = Aa(xY, xT, xPerPr)
            Dim DC As String
            ' The sign is taken from the number before formatting, so Bedrag always gets a value
            ' that is not negative, e.g. -250 is written as 250 with C.
            If Getal < 0 Then
                DC = "C"
                Getal = Getal * (-1)
            Else
                DC = "D"
            End If

            Oude = Bedrag(Getal)
            Regel = Regel & Oude & ","
            Regel = Regel & DC & ","
            '-------------------------------------------------------------------
            Regel = Regel & ","
            Regel = Regel & ","
            Regel = Regel & ","
            '-------------------------------------------------------------------
            Fase = 10

            ' Keuze 0 dates the line with the period date from PerList; any other value uses the
            ' shared DDtm instead.
            If Keuze = 0 Then
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 2)
            Else
                Oude = ConvertDateToString(DDtm, 2)
            End If
            Regel = Regel & Oude
            '------------------------------------------------------------------------------------
            ExpRegel = Regel
            Regel = ""
            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXKing"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a comma-separated line of fixed-width fields: quoted eight-digit number, date,
    ''' four-digit period, quoted eight-character account, quoted eight-digit xY, quoted
    ''' 30-character description, flag, signed amount and constant trailing fields.
    ''' </summary>
    Public Sub XXFidura(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim Regel As String
            '-------------------------------------------------------------------
            Regel = ""
            Oude = JRNlaatste.ToString
            ' Right(…, 8) returns eight characters, so this loop runs at most once and keeps the
            ' last eight digits, e.g. 123456789 gives "23456789".
            Do While Len(Oude) > 8
                Oude = Strings.Right(Oude, 8)
            Loop
            Do While Len(Oude) < 8
                Oude = "0" & Oude
            Loop
            Regel = Regel & Chr(34) & Oude & Chr(34) & ","

            '-------------------------------------------------------------------
            Fase = 10

            If Keuze = 0 Then
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 5)
            Else
                Oude = ConvertDateToString(DDtm, 5)
            End If
            Regel = Regel & Oude & ","

            '-------------------------------------------------------------------
            Oude = xPerPr.ToString
            Do While Len(Oude) > 4
                Oude = Strings.Right(Oude, 4)
            Loop
            Do While Len(Oude) < 4
                Oude = "0" & Oude
            Loop
            Regel = Regel & Oude & ","

            '-------------------------------------------------------------------
            Oude = Strings.Left(grt(xT), Convert.ToInt32(BHP(3)))
            ' The account is right-aligned with spaces, e.g. "4000" gives four spaces then "4000",
            ' unlike the zero-padded numeric fields.
            Do While Len(Oude) > 8
                Oude = Strings.Right(Oude, 8)
            Loop
            Do While Len(Oude) < 8
                Oude = " " & Oude
            Loop
            Regel = Regel & Chr(34) & Oude & Chr(34)

            '-------------------------------------------------------------------
            Regel = Regel & ","

            '-------------------------------------------------------------------

            Oude = xY.ToString
            Do While Len(Oude) > 8
                Oude = Strings.Right(Oude, 8)
            Loop
            Do While Len(Oude) < 8
                Oude = "0" & Oude
            Loop
            Regel = Regel & Chr(34) & Oude & Chr(34) & ","

            '-------------------------------------------------------------------
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else
                Fase = 1031
                Oude = BHP(6)
            End If

            ' Same description choice as above, fixed here at 30 characters inside the quotes.
            If Len(Oude) > 30 Then Oude = Strings.Left(Oude, 30)

            Do While Len(Oude) < 30
                Oude = Oude & " "
            Loop

            Regel = Regel & Chr(34) & Oude & Chr(34) & ","

            '-------------------------------------------------------------------
            Getal = Aa(xY, xT, xPerPr)
            Dim DC As String
            If Getal < 0 Then
                DC = "C"
                Getal = Getal * (-1)
            Else
                DC = "D"
            End If
            Regel = Regel & DC & ","

            '-------------------------------------------------------------------
            Oude = Bedrag(Getal)

            ' Keeps the last twelve characters, zero-pads to twelve, then adds "+". The sign
            ' already went to the flag, so the amount is never written with a minus, e.g. "1250"
            ' gives "+000000001250".
            Do While Len(Oude) > 12
                Oude = Strings.Right(Oude, 12)
            Loop
            Do While Len(Oude) < 12
                Oude = "0" & Oude
            Loop

            Oude = "+" & Oude
            Regel = Regel & Oude & ","

            '-------------------------------------------------------------------
            Regel = Regel & "00,"
            Regel = Regel & "+000000000000,"
            Regel = Regel & "00000000"
            '------------------------------------------------------------------------------------
            ExpRegel = Regel
            Regel = ""
            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXFidura"
            Call ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Builds a semicolon-separated line. On the first call of a run it asks the user once for a
    ''' transaction number and writes a column header, which depends on BHP(7).
    ''' </summary>
    Public Sub XXUnit4Multivers(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            '----------------------------------------------------------------
            Dim Regel As String
            '-------------------------------------------------------------------
            Regel = ""
            ' Overwrites the shared BHP(4) with "2" on every call.
            BHP(4) = "2"
            '-------------------------------------------------------------------
            If EersteKeer Then
                ' The first call also resets ExactNr.
                ExactNr = 0
                Oude = IntegerToString(JRNlaatste)
                MessBody = "Geef Transactienummer "
                MessKop = "Multivers"
                InpBoxDefault = Oude
                ' InputBox returns an empty string when the user cancels or clears it, and that
                ' case falls back to the suggested JRNlaatste.
                InpBoxAntw = Interaction.InputBox(MessBody, MessKop, InpBoxDefault)
                If InpBoxAntw = "" Then InpBoxAntw = InpBoxDefault
                ' ExOnBkstNr keeps the answer, so every line of the run carries the same
                ' transaction number.
                ExOnBkstNr = InpBoxAntw
                '------------------------------------------------------------------
                Regel = Regel & "boekjaar"
                Regel = Regel & ";"
                Regel = Regel & "periode"
                Regel = Regel & ";"
                Regel = Regel & "dagboek"
                Regel = Regel & ";"
                Regel = Regel & "transactie"
                Regel = Regel & ";"
                Regel = Regel & "grootboek"
                Regel = Regel & ";"
                Regel = Regel & "boekingsdatum"
                Regel = Regel & ";"
                Regel = Regel & "omschrijving"
                Regel = Regel & ";"
                Regel = Regel & "debet"
                Regel = Regel & ";"
                Regel = Regel & "credit"

                ' The kostenplaats column is left out when BHP(7) is 1; the check further down
                ' uses the same condition, so the header and data columns stay aligned.
                If Val(Convert.ToInt32(BHP(7))) = 1 Then
                    Regel = Regel & ""
                Else
                    Regel = Regel & ";"
                    Regel = Regel & "kostenplaats"
                End If
                '----------------------------------------------------------------
                Regel = Regel & Environment.NewLine
                EersteKeer = False
            End If

            '-------------------------------------------------------------------
            Fase = 1

            ' The year is the last four characters of the period text, so this relies on that text
            ' ending with a four-digit year.
            Oude = PerList(xPerPr)
            Oude = Strings.Right(Oude, 4)
            Regel = Regel & Oude & ";"


            '-------------------------------------------------------------------
            Fase = 2

            '-------------------------------------------------------------------
            Oude = xPerPr.ToString
            ' The period is written unpadded here, e.g. 3 gives "3".
            Regel = Regel & Oude & ";"
            '-------------------------------------------------------------------
            Fase = 4
            Regel = Regel & BHP(10) & ";"

            '-------------------------------------------------------------------
            Fase = 6
            Regel = Regel & ExOnBkstNr & ";"

            '-------------------------------------------------------------------
            Fase = 6

            Regel = Regel & Strings.Left(grt(xT), Convert.ToInt32(BHP(3)))
            Regel = Regel & ";"
            '-------------------------------------------------------------------
            Fase = 10

            ' Keuze picks the date source as in the other delimited layouts, here with format code
            ' 1.
            If Keuze = 0 Then
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 1)
            Else
                Oude = ConvertDateToString(DDtm, 1)
            End If
            Regel = Regel & Oude & ";"

            '-------------------------------------------------------------------
            Fase = 14

            '-------------------------------------------------------------------
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else
                Fase = 1031
                Oude = BHP(6)
            End If

            Regel = Regel & Oude & ";"
            '-------------------------------------------------------------------
            Getal = Aa(xY, xT, xPerPr)
            ' A zero or positive amount fills the debet column and leaves credit empty. A negative
            ' one leaves debet empty and writes its absolute value under credit, e.g. -80 gives
            ' ";80".
            If Getal >= 0 Then

                Oude = Bedrag(Getal)
                Regel = Regel & Oude & ";" & ""
            Else
                Getal = Math.Abs(Aa(xY, xT, xPerPr))
                Oude = Bedrag(Getal)
                Regel = Regel & ";" & Oude
            End If

            Fase = 58


            ' Adds xY as the cost-centre column only when the header included it, i.e. when BHP(7)
            ' is not 1.
            If Convert.ToInt32(BHP(7)) = 1 Then
                Regel = Regel & ""
            Else
                Oude = xY.ToString
                Regel = Regel & ";" & Oude
            End If

            '------------------------------------------------------------------------------------
            ExpRegel = Regel
            Regel = ""
            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXUnit4Multivers"
            Call ErPres()
        End Try
    End Sub


End Class
