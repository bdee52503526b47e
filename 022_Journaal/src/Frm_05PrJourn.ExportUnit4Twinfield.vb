' Builds the export text for one booking in one of several journal-export layouts, taking a period
' index, an index into grt and a value xY. Each sub reads the signed amount from Aa(xY, xT,
' xPerPr) and leaves the finished text in the shared ExpRegel for the caller to write. The subs
' share the form-level scratch fields Oude and Getal and the settings array BHP, and set Fase
' before key steps so the catch block can report via ErModule and ErPres. The header-writing
' layouts need EersteKeer to be True before the first call of a run, and clear it after emitting
' their header once.
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one semicolon-separated line with no header. The sign of the amount decides which of
    ''' two columns holds it, and "0" fills the other.
    ''' </summary>
    Sub XXUnit42013(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Dim hExpStr As String
        Dim iBsrtr As Integer

        Try
            Fase = 0 : ErBnaam = ""
            hExpStr = ""
            Fase = 1 : Oude = "0" : hExpStr = hExpStr & Oude & (";")
            ' BHP(8) is passed through as a conversion option, so the date's format depends on
            ' that setting.
            iBsrtr = BHP(8) : Oude = DatumConversie(PerList(xPerPr), iBsrtr) : hExpStr = hExpStr & Oude & (";")
            ' Keeps the last four characters of the period entry, i.e. the year part when the
            ' entry ends in a four-digit year.
            Oude = PerList(xPerPr) : Oude = Strings.Right(Oude, 4) : hExpStr = hExpStr & Oude & (";")
            hExpStr = hExpStr & ExOnBkstNr & (";")

            Getal = Aa(xY, xT, xPerPr)
            ' Zero counts as non-negative, so a zero amount lands in the later amount column. A
            ' negative amount goes, as an absolute value, into the earlier column.
            If Getal >= 0 Then
                Oude = "0" : hExpStr = hExpStr & Oude & (";")
                Oude = "" : hExpStr = hExpStr & Oude & (";")
                hExpStr = hExpStr & BHP(10) & ";"
                Getal = Aa(xY, xT, xPerPr)
                Oude = Bedrag(Getal) : hExpStr = hExpStr & Oude & (";")
            Else
                Getal = Math.Abs(Aa(xY, xT, xPerPr))
                Oude = Bedrag(Getal) : hExpStr = hExpStr & Oude & (";")
                Oude = "" : hExpStr = hExpStr & Oude & (";")
                hExpStr = hExpStr & BHP(10) & ";"
                Oude = "0" : hExpStr = hExpStr & Oude & (";") 'uitvoer Minus Sign
            End If

            Oude = "" : hExpStr = hExpStr & Oude & (";")
            Oude = "" : hExpStr = hExpStr & Oude & (";")
            Oude = "" : hExpStr = hExpStr & Oude & (";")

            ' The account text is cut to BHP(3) characters, so a shorter setting truncates every
            ' account in the export.
            hExpStr = hExpStr & Strings.Left(grt(xT), BHP(3)) & (";")    ' grb

            ' Any non-zero BHP(7) leaves this column empty instead of writing xY.
            Oude = xY.ToString : If CInt(BHP(7)) <> 0 Then Oude = ""
            hExpStr = hExpStr & Oude & (";")

            Oude = xPerPr.ToString : hExpStr = hExpStr & Oude & (";") ' periode

            Fase = 14
            ' The description has three sources. "0" or empty builds it from the account text, "1"
            ' gives the fixed salary text, and any other value of BHP(6) is written literally. The
            ' same choice recurs in every sub below.
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025 : Oude = MaakOmschrijving(grt(xT))
            Else
                If BHP(6) = "1" Then
                    Fase = 1030 : Oude = "Salaris LogiSal"
                Else
                    Fase = 1031 : Oude = BHP(6)
                End If
            End If
            hExpStr = hExpStr & Oude & (";")  ' tekst
            Oude = ("0") : hExpStr = hExpStr & Oude & (";")
            Oude = ("EUR") : hExpStr = hExpStr & Oude

            ExpRegel = hExpStr
            hExpStr = ""

            Fase = 99
        Catch myerror As Exception
            ErModule = "Journaal - FrmPrJourn - XXUnit42013" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Produces fixed-width records rather than delimited fields, so every piece is padded or cut
    ''' to an exact width. On the first call of a run a type "1" opening record comes first. Each
    ''' call adds a type "2" line and, when BHP(7) is 0, a type "6" line, joined by line breaks into
    ''' ExpRegel.
    ''' </summary>
    Sub XXUnit4(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Dim hRegels As String
        Dim hExpStr As String

        Try
            Fase = 0 : ErBnaam = ""
            hRegels = ""
            hExpStr = ""

            If EersteKeer Then
                hExpStr = hExpStr & "1"
                Oude = BHP(10)
                ' Forces exactly two characters. For example, "5" becomes "05" and "123" becomes
                ' "23".
                If Len(Oude) > 2 Then Oude = Strings.Right(Oude, 2)
                While Len(Oude) < 2 : Oude = "0" & Oude : End While
                hExpStr = hExpStr & Oude
                hExpStr = hExpStr & "3"
                hExpStr = hExpStr & "+0000000000"
                hExpStr = hExpStr & "Journaal                 "
                Oude = ConvertDateToString(CDate(PerList(xPerPr)))
                ' Drops the separators by taking characters 1–2, 4–5 and the last four of the
                ' converted date, giving an eight-digit date.
                Oude = Strings.Left(Oude, 2) & Mid(Oude, 4, 2) & Strings.Right(Oude, 4)
                hExpStr = hExpStr & Oude

                Oude = xPerPr.ToString
                If Len(Oude) > 2 Then Oude = Strings.Right(Oude, 2)
                While Len(Oude) < 2 : Oude = "0" & Oude : End While
                hExpStr = hExpStr & Oude
                hExpStr = hExpStr & ("003 EUR " & Space(40))

                hRegels = hRegels & hExpStr
                hRegels = hRegels & Environment.NewLine

                EersteKeer = False
            End If

            '------------------------------------------------------------------

            hExpStr = "2"
            ' The account is first cut to BHP(3) characters, then left-padded with zeros and
            ' trimmed to six. For example, "4000" becomes "004000".
            Oude = Strings.Right("00000000000" & Strings.Left(grt(xT), BHP(3)), 6)
            hExpStr = hExpStr & Oude
            hExpStr = hExpStr & Space(7)
            hExpStr = hExpStr & "+"
            Getal = Math.Abs(Aa(xY, xT, xPerPr))
            ' The absolute amount is zero-padded to ten characters. If Bedrag returned "1234,56",
            ' this gives "0001234,56". The sign goes separately as C or D below.
            Oude = Strings.Right("000000000" & Bedrag(Getal), 10)
            hExpStr = hExpStr & Oude
            ' A negative amount is written as C, and zero or positive as D.
            If Aa(xY, xT, xPerPr) < 0 Then
                Oude = ("C")
            Else
                Oude = ("D")
            End If
            hExpStr = hExpStr & Oude
            hExpStr = hExpStr & "00+0000000000"

            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025 : Oude = MaakOmschrijving(grt(xT))
            Else
                If BHP(6) = "1" Then
                    Fase = 1030 : Oude = "Salaris LogiSal"
                Else
                    Fase = 1031 : Oude = BHP(6)
                End If
            End If
            ' Padding with spaces and then cutting gives exactly 25 characters whatever the
            ' description's length.
            Oude = Oude & Space(25) : Oude = Strings.Left(Oude, 25)
            hExpStr = hExpStr & Oude

            Oude = ConvertDateToString(CDate(PerList(xPerPr)))
            Oude = Strings.Left(Oude, 2) & Mid(Oude, 4, 2) & Strings.Right(Oude, 4)
            hExpStr = hExpStr & Oude

            ' JRNlaatste is written as four digits, keeping only the last four if it is longer.
            Oude = JRNlaatste.ToString
            If Len(Oude) > 4 Then Oude = Strings.Right(Oude, 4)
            While Len(Oude) < 4 : Oude = "0" & Oude : End While
            hExpStr = hExpStr & Oude

            hExpStr = hExpStr & Space(22)

            hRegels = hRegels & hExpStr

            '------------------------------------------------------------------

            If CInt(BHP(7)) = 0 Then
                hExpStr = "6"
                Oude = Strings.Right("00000000000" & IntegerToString(xY), 6)
                hExpStr = hExpStr & Oude
                hExpStr = hExpStr & "00"
                hExpStr = hExpStr & "+"
                Getal = Math.Abs(Aa(xY, xT, xPerPr))
                Oude = Strings.Right("000000000" & Bedrag(Getal), 10)
                hExpStr = hExpStr & Oude
                hExpStr = hExpStr & Space(78)

                hRegels = hRegels & Environment.NewLine
                hRegels = hRegels & hExpStr
            End If

            ExpRegel = hRegels
            hRegels = ""
            Fase = 99
        Catch myerror As Exception
            ErModule = "Journaal - FrmPrJourn - XXUnit4" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Writes delimited rows under a column-name header, which is emitted on the first call and
    ''' prepended to the first row in ExpRegel. BHP(9) = 1 switches the separator from semicolon to
    ''' comma for the header and every field.
    ''' </summary>
    Sub XXTWinfield(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Dim hExpStr As String
        Dim Dim_Scheid As String

        Try
            Fase = 0 : ErBnaam = ""
            hExpStr = ""
            Dim_Scheid = ";"
            If CInt(BHP(9)) = 1 Then Dim_Scheid = ","

            If EersteKeer Then
                hExpStr = hExpStr & "Code"
                hExpStr = hExpStr & Dim_Scheid
                hExpStr = hExpStr & "Currency"
                hExpStr = hExpStr & Dim_Scheid
                hExpStr = hExpStr & "Date"
                hExpStr = hExpStr & Dim_Scheid
                hExpStr = hExpStr & "Period"
                hExpStr = hExpStr & Dim_Scheid
                hExpStr = hExpStr & "Number"
                hExpStr = hExpStr & Dim_Scheid
                hExpStr = hExpStr & "GL-Account"
                hExpStr = hExpStr & Dim_Scheid
                hExpStr = hExpStr & "ARorAP"
                hExpStr = hExpStr & Dim_Scheid
                hExpStr = hExpStr & "Project"
                hExpStr = hExpStr & Dim_Scheid
                hExpStr = hExpStr & "Amount"
                hExpStr = hExpStr & Dim_Scheid
                hExpStr = hExpStr & "Debitcredit"
                hExpStr = hExpStr & Dim_Scheid
                hExpStr = hExpStr & "Description"
                hExpStr = hExpStr & Dim_Scheid
                hExpStr = hExpStr & "Invoicenumber"
                hExpStr = hExpStr & Environment.NewLine

                EersteKeer = False
            End If

            Fase = 2 : Oude = "SALARIS" : hExpStr = hExpStr & Oude & (Dim_Scheid)
            Fase = 3 : Oude = "EUR" : hExpStr = hExpStr & Oude & (Dim_Scheid)

            Fase = 10 : Oude = ConvertDateToString(CDate(PerList(xPerPr)))
            ' Reorders the converted date to year, month, day with no separators, taking the last
            ' four characters, then characters 4–5, then 1–2.
            Oude = Strings.Right(Oude, 4) & Mid(Oude, 4, 2) & Strings.Left(Oude, 2) : hExpStr = hExpStr & Oude & (Dim_Scheid)
            ' The period field combines ditJaar and the unpadded period number with a slash.
            Fase = 12 : Oude = xPerPr.ToString : Oude = ditJaar.ToString & "/" & Oude : hExpStr = hExpStr & Oude & (Dim_Scheid)
            Fase = 2 : Oude = JRNlaatste.ToString : hExpStr = hExpStr & Oude & (Dim_Scheid)

            Fase = 6 : hExpStr = hExpStr & Strings.Left(grt(xT), BHP(3)) : hExpStr = hExpStr & (Dim_Scheid)
            Fase = 8
            Oude = xY.ToString
            ' BHP(7) = 1 blanks this field. Otherwise a positive BHP(15) sets a minimum width with
            ' leading zeros, so 42 with width 5 becomes "00042".
            If CInt(BHP(7)) = 1 Then
                Oude = ""
            Else
                If CInt(BHP(15)) > 0 Then
                    While Len(Oude) < CInt(BHP(15)) : Oude = "0" & Oude : End While
                Else
                    Oude = xY.ToString
                End If

            End If
            hExpStr = hExpStr & Oude & (Dim_Scheid)
            Oude = "" : hExpStr = hExpStr & Oude & (Dim_Scheid)

            Fase = 16
            ' The amount column always holds the absolute value, and the sign moves into the
            ' following column.
            Getal = Math.Abs(Aa(xY, xT, xPerPr))
            Oude = Bedrag(Getal) : hExpStr = hExpStr & Oude & (Dim_Scheid)

            Getal = Aa(xY, xT, xPerPr)
            Dim soll_incl_haben As String
            ' Zero is reported as debit.
            If Getal < 0 Then soll_incl_haben = "credit" Else soll_incl_haben = "debit"
            hExpStr = hExpStr & soll_incl_haben & (Dim_Scheid)

            Fase = 14
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025 : Oude = MaakOmschrijving(grt(xT))
            Else
                If BHP(6) = "1" Then
                    Fase = 1030 : Oude = "Salaris LogiSal"
                Else
                    Fase = 1031 : Oude = BHP(6)
                End If
            End If

            hExpStr = hExpStr & Oude & (Dim_Scheid)

            ' The last column stays empty, so each row ends without a trailing separator.
            Oude = ("") : hExpStr = hExpStr & Oude

            ExpRegel = hExpStr
            hExpStr = ""
            Fase = 99
        Catch myerror As Exception
            ErModule = "Journaal - FrmPrJourn - XXTwinfield" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Builds one fixed-width line with no header and no line break. The line is made of the
    ''' two-character BHP(10) value, the year, a two-digit period, a seven-digit booking number, a
    ''' dashed date, the account, the amount, the description and fixed trailing codes.
    ''' </summary>
    Sub XXAdfas(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Dim hExpStr As String

        Try
            Fase = 0 : ErBnaam = ""
            hExpStr = ""

            Oude = BHP(10)
            If Len(Oude) > 2 Then Oude = Strings.Right(Oude, 2)
            While Len(Oude) < 2 : Oude = "0" & Oude : End While
            hExpStr = Oude

            hExpStr = hExpStr & ditJaar.ToString

            Oude = xPerPr.ToString
            If Len(Oude) > 2 Then Oude = Strings.Right(Oude, 2)
            While Len(Oude) < 2 : Oude = "0" & Oude : End While
            hExpStr = hExpStr & Oude

            Oude = JRNlaatste.ToString
            ' Keeps exactly seven digits. For example, 42 becomes "0000042" and 12345678 becomes
            ' "2345678".
            If Len(Oude) > 7 Then Oude = Strings.Right(Oude, 7)
            While Len(Oude) < 7 : Oude = "0" & Oude : End While
            hExpStr = hExpStr & Oude

            Oude = ConvertDateToString(CDate(PerList(xPerPr)))
            Oude = Strings.Left(Oude, 2) & "-" & Mid(Oude, 4, 2) & "-" & Strings.Right(Oude, 4) : hExpStr = hExpStr & Oude

            Oude = Strings.Right("00000000000" & Strings.Left(grt(xT), BHP(3)), 6)

            ' The six-digit account gets an extra leading zero, making a seven-character field.
            Oude = "0" & Oude
            hExpStr = hExpStr & Oude

            hExpStr = hExpStr & Space(7)

            ' This writes into the shared BHP array, so the value stays in place for any code that
            ' reads BHP(4) after this sub has run.
            BHP(4) = "1" 'soort boeking NB!

            Getal = Math.Abs(Aa(xY, xT, xPerPr))
            ' Only the absolute amount is written, zero-padded to twelve characters. This line
            ' carries no debit or credit marker.
            Oude = Strings.Right("00000000000" & Bedrag(Getal), 12)
            hExpStr = hExpStr & Oude

            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025 : Oude = MaakOmschrijving(grt(xT))
            Else
                If BHP(6) = "1" Then
                    Fase = 1030 : Oude = "Salaris LogiSal"
                Else
                    Fase = 1031 : Oude = BHP(6)
                End If
            End If

            ' Pads or cuts the description to exactly 35 characters, keeping the later fixed-width
            ' fields aligned.
            Oude = Oude & Space(35) : Oude = Strings.Left(Oude, 35) : hExpStr = hExpStr & Oude

            hExpStr = hExpStr & Space(10)

            hExpStr = hExpStr & "001"
            hExpStr = hExpStr & "0000100000"

            ExpRegel = hExpStr
            hExpStr = ""
            Fase = 99
        Catch myerror As Exception
            ErModule = "Journaal - FrmPrJourn - XXAdfas" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Builds one semicolon-separated line with no header. It holds the booking number, a fixed
    ''' source name, the account, a D or C marker, xY, a date, the period, the description and the
    ''' absolute amount last, with no trailing separator.
    ''' </summary>
    Sub XXMinox(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        Dim hExpStr As String

        Try
            Fase = 0 : ErBnaam = ""
            hExpStr = ""

            Fase = 2 : Oude = JRNlaatste.ToString
            hExpStr = hExpStr & Oude & (";")

            Fase = 4 : hExpStr = hExpStr & "LogiSal;"

            Fase = 6 : hExpStr = hExpStr & Strings.Left(grt(xT), BHP(3)) : hExpStr = hExpStr & (";")
            Getal = Aa(xY, xT, xPerPr)
            Dim hDebCred As String
            ' A negative amount is marked C, and zero or positive D.
            If Getal < 0 Then hDebCred = "C" Else hDebCred = "D"
            hExpStr = hExpStr & hDebCred & (";")
            Fase = 8 : Oude = xY.ToString : hExpStr = hExpStr & Oude & (";")

            Fase = 10
            ' Keuze decides the date source. At 0 the period's date is used, and otherwise DDtm,
            ' both converted with format option 2.
            If Keuze = 0 Then
                Oude = ConvertDateToString(PerList(xPerPr), 2)
            Else
                Oude = ConvertDateToString(DDtm, 2)
            End If

            hExpStr = hExpStr & Oude & (";")

            Fase = 12 : Oude = xPerPr.ToString
            hExpStr = hExpStr & Oude & (";")

            Fase = 14
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025 : Oude = MaakOmschrijving(grt(xT))
            Else
                If BHP(6) = "1" Then
                    Fase = 1030 : Oude = "Salaris LogiSal"
                Else
                    Fase = 1031 : Oude = BHP(6)
                End If
            End If
            hExpStr = hExpStr & Oude & (";")

            ' The sign is already carried by the D or C field, so only the absolute amount is
            ' written here.
            Fase = 16 : Getal = Aa(xY, xT, xPerPr) : Getal = Math.Abs(Getal) : Oude = Bedrag(Getal) : hExpStr = hExpStr & Oude
            Fase = 18 : ExpRegel = hExpStr
            hExpStr = ""
            Fase = 99
        Catch myerror As Exception
            ErModule = "Journaal - FrmPrJourn - XXMinox" : ErPres()
        End Try

    End Sub

End Class
