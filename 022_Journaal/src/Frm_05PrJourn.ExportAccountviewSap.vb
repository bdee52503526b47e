' Four routines each turn one amount into a single export text line and leave it in the form's
' ExpRegel field for the caller to read. The amount is chosen by period index xPerPr, account
' index xT and xY. They draw on the same inputs: the date from PerList, the account from grt cut
' to the length in BHP(3), the journal number JRNlaatste, the amount from Aa, and a description
' picked by BHP(6). XXAccountview and XXSap build padded columns, XXAMF2000 builds tab-separated
' fields, and XXWinAdm mixes fixed and unpadded parts. Each routine uses GeneralFunctions.Oude as
' scratch text and GeneralFunctions.Fase as a step marker, so when the catch calls
' GeneralFunctions.ErPres the marker shows how far the line got. XXSap also numbers its lines with
' ExactNr, which restarts whenever EersteKeer is true.
Imports SelnoDor

Partial Public Class Frm_05PrJourn
  Inherits Form

  ' ================================================================================================================================

  Public Sub XXAccountview(xPerPr As Integer, xT As Integer, xY As Integer) ' Export
    ' Builds a padded-column line: date, ten blanks, account, journal number, a 40-character
    ' description, two blanks, a two-character xY code, EUR, the right-aligned amount and 58
    ' closing blanks. The padding loops only lengthen, so an account or journal number over ten
    ' characters is kept whole and shifts every later column.
    Try
      GeneralFunctions.Fase = 0
      GeneralFunctions.ErBnaam = ""

      Dim Regel As String = ""

      ' BHP(4) is set to "0" on every call, before any step that could fail.
      GeneralFunctions.BHP(4) = "0"

      GeneralFunctions.Fase = 5
      ' The slicing takes the day from positions 1–2, the month from 4–5 and the last two
      ' characters as year, so a date text "07-01-2019" becomes "07/01/19".
      GeneralFunctions.Oude = ConvertDateToString(CDate(PerList(xPerPr))) ' p.c. jaar 2019
      GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 2) & "/" & Mid(GeneralFunctions.Oude, 4, 2) &
                              "/" & Strings.Right(GeneralFunctions.Oude, 2) ' dd/mm/jj
      Regel = GeneralFunctions.Oude


      GeneralFunctions.Fase = 9
      Regel = Regel & Space(10) ' grootboekrek. in plaats van factno. verwijderd.

      GeneralFunctions.Fase = 11
      ' Convert.ToInt32 throws on a non-numeric BHP(3), and Strings.Left throws on a negative
      ' length; either lands in the catch with Fase still 11.
      GeneralFunctions.Oude = Strings.Left(grt(xT), Convert.ToInt32(GeneralFunctions.BHP(3)))
      Do Until Len(GeneralFunctions.Oude) >= 10
        GeneralFunctions.Oude = GeneralFunctions.Oude & " "
      Loop
      Regel = Regel & GeneralFunctions.Oude

      GeneralFunctions.Fase = 13
      GeneralFunctions.Oude = JRNlaatste.ToString
      Do Until Len(GeneralFunctions.Oude) >= 10
        GeneralFunctions.Oude = GeneralFunctions.Oude & " "
      Loop
      Regel = Regel & GeneralFunctions.Oude

      ' Description rule shared by all four routines: "0" or empty builds one from the account via
      ' MaakOmschrijving, "1" uses a fixed text, and any other BHP(6) value is written as it
      ' stands.
      If GeneralFunctions.BHP(6) = "0" Or GeneralFunctions.BHP(6) = "" Then
        GeneralFunctions.Oude = MaakOmschrijving(grt(xT))
      Else
        If GeneralFunctions.BHP(6) = "1" Then
          GeneralFunctions.Oude = "Salaris"
        Else
          GeneralFunctions.Oude = GeneralFunctions.BHP(6)
        End If
      End If
      GeneralFunctions.Fase = 15
      If Len(GeneralFunctions.Oude) > 40 Then
        GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 40)
      End If
      Do Until Len(GeneralFunctions.Oude) >= 40
        GeneralFunctions.Oude = GeneralFunctions.Oude & " "
      Loop
      Regel = Regel & GeneralFunctions.Oude

      GeneralFunctions.Fase = 17
      Regel = Regel & "  " ' mutatiecode

      GeneralFunctions.Fase = 21
      ' Keeps only the first two characters and gives a single digit a leading zero, so 7 gives
      ' "07", 123 gives "12" and 0 gives "01".
      GeneralFunctions.Oude = xY.ToString
      If Len(GeneralFunctions.Oude) > 2 Then
        GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 2)
      End If
      If Len(GeneralFunctions.Oude) = 1 Then
        GeneralFunctions.Oude = "0" & GeneralFunctions.Oude
      End If
      If Len(GeneralFunctions.Oude) = 0 Then
        GeneralFunctions.Oude = "01"
      End If
      If Val(GeneralFunctions.Oude) = 0 Then
        GeneralFunctions.Oude = "01"
      End If
      ' A BHP(15) of "9" blanks this field, leaving ten spaces.
      If GeneralFunctions.BHP(15) = "9" Then
        GeneralFunctions.Oude = ""
      End If
      Do Until Len(GeneralFunctions.Oude) >= 10
        GeneralFunctions.Oude = GeneralFunctions.Oude & " "
      Loop
      Regel = Regel & GeneralFunctions.Oude

      GeneralFunctions.Fase = 29
      GeneralFunctions.Oude = "EUR" ' Valutacode
      Regel = Regel & GeneralFunctions.Oude

      GeneralFunctions.Fase = 31
      ' Bedrag's text is padded on the left to at least 21 characters, so amounts are
      ' right-aligned and a longer text is kept whole.
      GeneralFunctions.Getal = Aa(xY, xT, xPerPr)
      GeneralFunctions.Oude = Bedrag(GeneralFunctions.Getal)
      Do Until Len(GeneralFunctions.Oude) >= 21
        GeneralFunctions.Oude = " " & GeneralFunctions.Oude
      Loop
      Regel = Regel & GeneralFunctions.Oude

      GeneralFunctions.Fase = 33
      ' These blank columns add up to 58 characters.
      Regel = Regel & "     " ' afdeling
      Regel = Regel & "      " ' gebied
      Regel = Regel & "   " ' groep
      Regel = Regel & "   " ' vrij1
      Regel = Regel & Space(20) ' bankrekening - tegenrekening
      Regel = Regel & Space(21) ' intern - extern

      GeneralFunctions.Fase = 43
      ' ExpRegel is the routine's only output; if an earlier step throws, it keeps the line from
      ' the previous call.
      ExpRegel = Regel
      Regel = ""

      GeneralFunctions.Fase = 99
    Catch ex As Exception
      GeneralFunctions.ErModule = "Journaal - FrmPrJourn - XXAccountview"
      GeneralFunctions.ErPres()
    End Try
  End Sub

  Public Sub XXAMF2000(xPerPr As Integer, xT As Integer, xY As Integer) ' Export
    ' Builds eleven tab-separated fields with no tab after the last: year plus period, journal
    ' number, yyyymmdd date, description, a fixed label, account, C/D mark, amount, EUR, the same
    ' amount again, and NL.
    Try
      GeneralFunctions.Fase = 0
      GeneralFunctions.ErBnaam = ""

      Dim Regel As String = ""

      GeneralFunctions.Fase = 3
      GeneralFunctions.Oude = GeneralFunctions.ditJaar.ToString

      ' The period is ditJaar followed by xPerPr padded to two digits, so year 2024 and period 3
      ' give "202403".
      Dim Pp As String = xPerPr.ToString
      If Len(Pp) < 2 Then Pp = "0" & Pp
      GeneralFunctions.Oude = GeneralFunctions.Oude & Pp
      Pp = ""
      Regel = GeneralFunctions.Oude
      Regel = Regel & vbTab

      GeneralFunctions.Fase = 5
      ' Left-padded with zeros to ten; a longer number keeps only its last ten digits.
      GeneralFunctions.Oude = JRNlaatste.ToString
      Do Until Len(GeneralFunctions.Oude) >= 10
        GeneralFunctions.Oude = "0" & GeneralFunctions.Oude
      Loop
      If Len(GeneralFunctions.Oude) > 10 Then
        GeneralFunctions.Oude = Strings.Right(GeneralFunctions.Oude, 10)
      End If
      Regel = Regel & GeneralFunctions.Oude
      Regel = Regel & vbTab

      GeneralFunctions.Fase = 7
      GeneralFunctions.Oude = ConvertDateToString(CDate(PerList(xPerPr))) ' jjjjmmdd 20160107
      ' Reorders the date text to year, month, day: "07-01-2016" gives "20160107".
      GeneralFunctions.Oude = Strings.Right(GeneralFunctions.Oude, 4) & Mid(GeneralFunctions.Oude, 4, 2) & Strings.Left(GeneralFunctions.Oude, 2)
      Regel = Regel & GeneralFunctions.Oude
      Regel = Regel & vbTab

      GeneralFunctions.Fase = 9
      If GeneralFunctions.BHP(6) = "0" Or GeneralFunctions.BHP(6) = "" Then
        GeneralFunctions.Oude = MaakOmschrijving(grt(xT))
      Else
        If GeneralFunctions.BHP(6) = "1" Then
          GeneralFunctions.Oude = "Salaris LogiSal"
        Else
          GeneralFunctions.Oude = GeneralFunctions.BHP(6)
        End If
      End If

      Regel = Regel & GeneralFunctions.Oude
      Regel = Regel & vbTab

      GeneralFunctions.Fase = 11
      Regel = Regel & "LogiSal"
      Regel = Regel & vbTab

      GeneralFunctions.Fase = 13
      Regel = Regel & Strings.Left(grt(xT), Convert.ToInt32(GeneralFunctions.BHP(3)))
      Regel = Regel & vbTab

      GeneralFunctions.Fase = 15
      ' Negative amounts are marked C and zero or positive ones D, while both amount fields below
      ' are written without sign. Aa is called three times here and must return the same value
      ' each time for mark and amounts to agree.
      If Aa(xY, xT, xPerPr) < 0 Then
        GeneralFunctions.Oude = "C"
      Else
        GeneralFunctions.Oude = "D"
      End If
      Regel = Regel & GeneralFunctions.Oude
      Regel = Regel & vbTab

      GeneralFunctions.Fase = 17
      GeneralFunctions.Getal = Aa(xY, xT, xPerPr)
      If GeneralFunctions.Getal < 0 Then GeneralFunctions.Getal = GeneralFunctions.Getal * -1 'itt
      GeneralFunctions.Oude = Bedrag(GeneralFunctions.Getal)
      ' A "0" character is appended after Bedrag's text, here and in the second amount field.
      GeneralFunctions.Oude = GeneralFunctions.Oude & "0"

      Regel = Regel & GeneralFunctions.Oude
      Regel = Regel & vbTab

      GeneralFunctions.Fase = 21
      Regel = Regel & "EUR"
      Regel = Regel & vbTab

      GeneralFunctions.Fase = 23
      GeneralFunctions.Getal = Aa(xY, xT, xPerPr)
      If GeneralFunctions.Getal < 0 Then GeneralFunctions.Getal = GeneralFunctions.Getal * -1 'itt
      GeneralFunctions.Oude = Bedrag(GeneralFunctions.Getal)
      GeneralFunctions.Oude = GeneralFunctions.Oude & "0"
      Regel = Regel & GeneralFunctions.Oude
      Regel = Regel & vbTab

      GeneralFunctions.Fase = 25
      Regel = Regel & "NL"

      ExpRegel = Regel

      Regel = ""

      GeneralFunctions.Fase = 99
    Catch ex As Exception
      GeneralFunctions.ErModule = "Journaal - FrmPrJourn - XXAMF2000"
      GeneralFunctions.ErPres()
    End Try
  End Sub ' AMF 2000

  Public Sub XXSap(xPerPr As Integer, xT As Integer, xY As Integer) ' Export
    ' Builds a line of 147 characters when the date text yields eight. The fields are "100NL01", a
    ' ten-digit journal number, a ddmmyyyy date, a three-digit line counter, the date again,
    ' "PIEUR" plus ten blanks, and a 20-character description. Then come the posting key, the
    ' ten-digit account, the 13-character amount, two blanks, the ten-digit xY, the description at
    ' 18 and 20 characters, and "Z".
    Try
      GeneralFunctions.Fase = 0
      GeneralFunctions.ErBnaam = ""

      Dim Regel As String

      GeneralFunctions.Fase = 3
      ' EersteKeer restarts ExactNr, so the first call after it is set writes 001 and each later
      ' call counts up. Only the last three digits are written, so 1000 appears as 000.
      If EersteKeer Then
        ExactNr = 0
        EersteKeer = False
      End If
      GeneralFunctions.Fase = 5
      ExactNr = ExactNr + 1

      Regel = "100NL01"

      GeneralFunctions.Fase = 7
      GeneralFunctions.Oude = JRNlaatste.ToString
      GeneralFunctions.Oude = Trim(GeneralFunctions.Oude)
      GeneralFunctions.Oude = "0000000000" & GeneralFunctions.Oude
      GeneralFunctions.Oude = Strings.Right(GeneralFunctions.Oude, 10)
      Regel = Regel & GeneralFunctions.Oude

      GeneralFunctions.Fase = 9
      GeneralFunctions.Oude = ConvertDateToString(CDate(PerList(xPerPr))) ' p.c. jaar 2019
      ' Day, month and four-digit year with no separators: "07-01-2019" becomes "07012019".
      GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 2) & Mid(GeneralFunctions.Oude, 4, 2) & Strings.Right(GeneralFunctions.Oude, 4)
      Regel = Regel & GeneralFunctions.Oude

      GeneralFunctions.Fase = 11
      GeneralFunctions.Oude = GeneralFunctions.IntegerToString(ExactNr)
      GeneralFunctions.Oude = Trim(GeneralFunctions.Oude)
      GeneralFunctions.Oude = "000" & GeneralFunctions.Oude
      GeneralFunctions.Oude = Strings.Right(GeneralFunctions.Oude, 3)
      Regel = Regel & GeneralFunctions.Oude

      GeneralFunctions.Fase = 13
      GeneralFunctions.Oude = ConvertDateToString(CDate(PerList(xPerPr))) ' p.c. jaar 2019
      GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 2) & Mid(GeneralFunctions.Oude, 4, 2) & Strings.Right(GeneralFunctions.Oude, 4)
      Regel = Regel & GeneralFunctions.Oude

      Regel = Regel & "PIEUR          "

      GeneralFunctions.Fase = 15
      If GeneralFunctions.BHP(6) = "0" Or GeneralFunctions.BHP(6) = "" Then
        GeneralFunctions.Oude = MaakOmschrijving(grt(xT))
      Else
        If GeneralFunctions.BHP(6) = "1" Then
          GeneralFunctions.Oude = "Salaris LogiSal"
        Else
          GeneralFunctions.Oude = GeneralFunctions.BHP(6)
        End If
      End If
      GeneralFunctions.Oude = GeneralFunctions.Oude & Space(20)
      GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 20)
      Regel = Regel & GeneralFunctions.Oude

      GeneralFunctions.Fase = 17
      ' Posting key 50 for negative amounts and 40 for zero or positive ones; the amount field
      ' itself carries no sign.
      If Aa(xY, xT, xPerPr) < 0 Then
        GeneralFunctions.Oude = "50"
      Else
        GeneralFunctions.Oude = "40"
      End If
      Regel = Regel & GeneralFunctions.Oude

      GeneralFunctions.Fase = 21
      ' Zero-padded on the left to ten characters; an account longer than ten keeps only its last
      ' ten.
      GeneralFunctions.Oude = "00000000000" & Strings.Left(grt(xT), Convert.ToInt32(GeneralFunctions.BHP(3)))
      GeneralFunctions.Oude = Strings.Right(GeneralFunctions.Oude, 10)
      Regel = Regel & GeneralFunctions.Oude

      GeneralFunctions.Fase = 23
      GeneralFunctions.Getal = Math.Abs(Aa(xY, xT, xPerPr))
      ' The last twelve characters of the zero-filled Bedrag text are split into ten and two with
      ' a point between. For example, "000000123456" becomes "0000001234.56". A longer text loses
      ' its leading characters.
      GeneralFunctions.Oude = "0000000000000" & Bedrag(GeneralFunctions.Getal)
      GeneralFunctions.Oude = Strings.Right(GeneralFunctions.Oude, 12)
      GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 10) & "." & Strings.Right(GeneralFunctions.Oude, 2) ' decimale punt
      Regel = Regel & GeneralFunctions.Oude
      Regel = Regel & "  "

      GeneralFunctions.Fase = 25
      ' xY is zero-padded to ten; a negative xY keeps its minus sign inside the zeros, so -5 gives
      ' "00000000-5".
      GeneralFunctions.Oude = "0000000000" & xY.ToString
      GeneralFunctions.Oude = Strings.Right(GeneralFunctions.Oude, 10)
      Regel = Regel & GeneralFunctions.Oude

      GeneralFunctions.Fase = 27

      ' Same description rule again, cut or padded to 18 characters here and to 20 in the next
      ' field.
      If GeneralFunctions.BHP(6) = "0" Or GeneralFunctions.BHP(6) = "" Then
        GeneralFunctions.Oude = MaakOmschrijving(grt(xT))
      Else
        If GeneralFunctions.BHP(6) = "1" Then
          GeneralFunctions.Oude = "Salaris LogiSal"
        Else
          GeneralFunctions.Oude = GeneralFunctions.BHP(6)
        End If
      End If
      GeneralFunctions.Oude = GeneralFunctions.Oude & Space(18)
      GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 18)
      Regel = Regel & GeneralFunctions.Oude

      GeneralFunctions.Fase = 29
      If GeneralFunctions.BHP(6) = "0" Or GeneralFunctions.BHP(6) = "" Then
        GeneralFunctions.Oude = MaakOmschrijving(grt(xT))
      Else
        If GeneralFunctions.BHP(6) = "1" Then
          GeneralFunctions.Oude = "Salaris LogiSal"
        Else
          GeneralFunctions.Oude = GeneralFunctions.BHP(6)
        End If
      End If
      GeneralFunctions.Oude = GeneralFunctions.Oude & Space(20)
      GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 20)
      Regel = Regel & GeneralFunctions.Oude
      Regel = Regel & "Z"

      GeneralFunctions.Fase = 31
      ExpRegel = Regel

      Regel = ""

      GeneralFunctions.Fase = 99
    Catch ex As Exception
      GeneralFunctions.ErModule = "Journaal - FrmPrJourn - XXSap"
      GeneralFunctions.ErPres()
    End Try
  End Sub

  Public Sub XXWinAdm(xPerPr As Integer, xT As Integer, xY As Integer)
    ' Builds "Memo  ", the account, four blanks, a C/D-marked amount padded to 15, a 20-character
    ' description and a ddmmyy date. Fase stays 0 until the line is done, so any error is reported
    ' with Fase 0.
    Try
      GeneralFunctions.Fase = 0
      GeneralFunctions.ErBnaam = ""

      Dim Regel As String

      GeneralFunctions.Oude = "Memo  "
      Regel = GeneralFunctions.Oude

      ' The account is not padded, so its length moves every later field.
      GeneralFunctions.Oude = Strings.Left(grt(xT), Convert.ToInt32(GeneralFunctions.BHP(3)))
      Regel = Regel & GeneralFunctions.Oude & "    "

      GeneralFunctions.Getal = Aa(xY, xT, xPerPr)
      GeneralFunctions.Oude = Bedrag(GeneralFunctions.Getal)
      ' Commas become points and a leading minus is dropped, with the sign carried by the C or D
      ' put in front. For example, a text "-12,50" becomes "C12.50" followed by ten blanks.
      GeneralFunctions.Oude = GeneralFunctions.Oude.Replace(",", ".")
      If Strings.Left(GeneralFunctions.Oude, 1) = "-" Then
        GeneralFunctions.Oude = Strings.Right(GeneralFunctions.Oude, Len(GeneralFunctions.Oude) - 1)
      End If
      Do Until Len(GeneralFunctions.Oude) >= 15
        GeneralFunctions.Oude = GeneralFunctions.Oude & " "
      Loop

      If Aa(xY, xT, xPerPr) < 0 Then
        GeneralFunctions.Oude = "C" & GeneralFunctions.Oude
      Else
        GeneralFunctions.Oude = "D" & GeneralFunctions.Oude
      End If
      Regel = Regel & GeneralFunctions.Oude

      If GeneralFunctions.BHP(6) = "0" Or GeneralFunctions.BHP(6) = "" Then
        GeneralFunctions.Oude = MaakOmschrijving(grt(xT))
      Else
        If GeneralFunctions.BHP(6) = "1" Then
          GeneralFunctions.Oude = "Salaris LogiSal"
        Else
          GeneralFunctions.Oude = GeneralFunctions.BHP(6)
        End If
      End If

      ' The description is cut or padded to exactly 20 characters.
      If Len(GeneralFunctions.Oude) > 20 Then
        GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 20)
      End If
      Do Until Len(GeneralFunctions.Oude) >= 20
        GeneralFunctions.Oude = GeneralFunctions.Oude & " "
      Loop
      Regel = Regel & GeneralFunctions.Oude

      GeneralFunctions.Oude = ConvertDateToString(CDate(PerList(xPerPr))) ' p.c. jaar 2018
      ' Day, month and two-digit year: "07-01-2018" becomes "070118".
      GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 2) & Mid(GeneralFunctions.Oude, 4, 2) & Strings.Right(GeneralFunctions.Oude, 2)
      Regel = Regel & GeneralFunctions.Oude

      ExpRegel = Regel

      Regel = ""

      GeneralFunctions.Fase = 99

    Catch ex As Exception
      GeneralFunctions.ErModule = "Journaal - FrmPrJourn - XXWinAdm"
      GeneralFunctions.ErPres()
    End Try
  End Sub
End Class
'============================================================================================================================
