' Formats one journal posting, identified by period xPerPr, account index xT and the xY value,
' into a single export line for one of three ledger import layouts, and leaves the line in the
' shared ExpRegel field. XXCash writes pipe-separated code=value pairs, XXDaviAccount writes a
' fixed-width record, and XXExact writes a comma-separated row. All three read the same shared
' state: the BHP settings, grt account strings, PerList period dates and Aa amounts. They also
' pick the description by the same rule. One-time work in XXCash and XXExact runs only while
' EersteKeer is True, and each of them clears it.
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Builds the pipe-separated line for one posting. ExpRegel is assigned only at the end, so
    ''' after an exception it still holds the previous line, and the Catch reports the failure
    ''' through ErPres instead of raising it.
    ''' </summary>
    Public Sub XXCash(ByVal xPerPr As Integer,
                      ByVal xT As Integer,
                      ByVal xY As Integer)
        Try
            Fase = 0 : ErBnaam = ""
            ' On the first line only, asks for the document number, suggesting JRNlaatste. The
            ' answer is kept in CashBoekStnr and reused for field 303 of every later line.
            If EersteKeer Then
                CashBoekStnr = JRNlaatste.ToString
                MessBody = "Geef boekstuknummer "
                MessKop = "Exact Online"
                InpBoxDefault = CashBoekStnr
                InpBoxAntw = Interaction.InputBox(MessBody, MessKop, InpBoxDefault)
                If InpBoxAntw = "" Then
                    InpBoxAntw = InpBoxDefault
                End If
                ' An empty answer already fell back to the default, so this branch runs only when
                ' the default itself is empty. It closes the two selection forms, and End stops
                ' the whole program.
                If InpBoxAntw = "" Then
                    Frm_05KeuzePer.Close()
                    Frm_05WgKies.Close()
                    End
                End If
                CashBoekStnr = InpBoxAntw
                EersteKeer = False
            End If

            Dim DdExp As String = "301|301="
            ' Field 301 is the last two characters of ditJaar followed by the period padded to two
            ' digits, e.g. ditJaar ending in 07 with period 3 gives 0703.
            Oude = ditJaar.ToString : Oude = Microsoft.VisualBasic.Right(ditJaar.ToString, 2)
            Dim Get3 As String = xPerPr.ToString
            If Len(Get3) < 2 Then
                Get3 = "0" + Get3
            End If
            Oude = Oude + Get3 : Get3 = ""
            DdExp = DdExp + Oude + "|302="
            ' The booking date comes from the period table when Keuze is 0 and from the single
            ' date DDtm otherwise, both in format 5 of ConvertDateToString.
            If Keuze = 0 Then
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 5)
            Else
                Oude = ConvertDateToString(DDtm, 5)
            End If
            DdExp = DdExp + Oude
            DdExp = DdExp + "|303="
            Oude = CashBoekStnr
            DdExp = DdExp + Oude 'Boekstuknummer

            DdExp = DdExp + "|901="
            Oude = BHP(10)
' The two GoTo loops strip leading and then trailing spaces one at a time, so '  12 ' becomes
' '12'. A value made only of spaces stops at one space rather than becoming empty.
ZGR:
            If Microsoft.VisualBasic.Left(Oude, 1) = " " Then
                If Len(Oude) = 1 Then : GoTo VGR : Else : Oude = Microsoft.VisualBasic.Right(Oude, Len(Oude) - 1) : GoTo ZGR : End If
            End If
VGR:
            If Microsoft.VisualBasic.Right(Oude, 1) = " " Then
                If Len(Oude) = 1 Then : GoTo ZVGR : Else : Oude = Microsoft.VisualBasic.Left(Oude, Len(Oude) - 1) : GoTo VGR : End If
            End If
ZVGR:
            DdExp = DdExp + Oude

            DdExp = DdExp + "|201="
            ' The account is cut to the length held in BHP(3). A non-numeric BHP(3) makes
            ' Convert.ToInt32 throw, and no line is produced.
            DdExp = DdExp + Microsoft.VisualBasic.Left(grt(xT), Convert.ToInt32(BHP(3)))

            DdExp = DdExp + "|306="
            ' Description rule shared by all three layouts: BHP(6) '0' or empty builds the text
            ' from the account, '1' gives a fixed salary text, and any other value is used
            ' literally. Here the result is capped at 25 characters.
            If BHP(6) = "0" Or BHP(6) = "" Then
                Oude = MaakOmschrijving(grt(xT))
            Else
                If BHP(6) = "1" Then
                    Oude = "Salaris LogiSal"
                Else
                    Oude = BHP(6)
                End If

            End If
            If Len(Oude) > 25 Then : Oude = Microsoft.VisualBasic.Left(Oude, 25) : End If
            DdExp = DdExp + Oude

            ' Field 911 carries xY unless BHP(7) converts to 1.
            If Val(Convert.ToInt32(BHP(7))) <> 1 Then
                DdExp = DdExp + "|911=" : Oude = xY.ToString
                DdExp = DdExp + Oude
            End If

            ' The amount keeps its sign here, unlike in the fixed-width layout.
            DdExp = DdExp + "|307=" : Getal = Aa(xY, xT, xPerPr) : Oude = Bedrag(Getal)
            DdExp = DdExp + Oude

            ExpRegel = DdExp : DdExp = "" : Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXCash" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds one fixed-width record whose field widths fix every position. When the date part
    ''' yields six characters and no field overflows, the line is 128 characters; an amount longer
    ''' than nine characters or a period above 99 shifts everything after it.
    ''' </summary>
    Public Sub XXDaviAccount(ByVal xPerPr As Integer,
                      ByVal xT As Integer,
                      ByVal xY As Integer)
        Try
            Fase = 0 : ErBnaam = ""
            Dim DdExp As String = "00000"

            Oude = ConvertDateToString(CDate(PerList(xPerPr)))
            ' Keeps characters 1-2, 4-5 and the last two of the converted date. For a two-digit
            ' day-month layout this drops the separators and gives six digits.
            Oude = Microsoft.VisualBasic.Left(Oude, 2) + Mid(Oude, 4, 2) + Microsoft.VisualBasic.Right(Oude, 2)
            DdExp = DdExp + Oude

            ' xY is cut to two characters, padded to two, forced to 01 when zero, then zero-filled
            ' to six: 7 gives 000007, 123 gives 000012, and 0 gives 000001.
            Oude = xY.ToString
            If Len(Oude) > 2 Then : Oude = Microsoft.VisualBasic.Left(Oude, 2) : End If
            If Len(Oude) = 1 Then : Oude = "0" + Oude : End If
            If Len(Oude) = 0 Then : Oude = "01" : End If
            If Val(Oude) = 0 Then : Oude = "01" : End If
CYA:
            If Len(Oude) < 6 Then : Oude = "0" + Oude : GoTo CYA : End If
            DdExp = DdExp + Oude

            DdExp = DdExp + "000"

            ' The amount is written unsigned and zero-filled to nine characters; its sign goes
            ' into the C/D flag further on.
            Getal = Math.Abs(Aa(xY, xT, xPerPr))
            Oude = Bedrag(Getal)
CYB:
            If Len(Oude) < 9 Then : Oude = "0" + Oude : GoTo CYB : End If
            DdExp = DdExp + Oude

            DdExp = DdExp + " "

            If BHP(6) = "0" Or BHP(6) = "" Then
                Oude = MaakOmschrijving(grt(xT))
            Else
                If BHP(6) = "1" Then
                    Oude = "Salaris LogiSal"
                Else
                    Oude = BHP(6)
                End If
            End If

            ' Same description rule as XXCash, but cut or space-padded to exactly ten characters.
            If Len(Oude) > 10 Then : Oude = Microsoft.VisualBasic.Left(Oude, 10) : End If
CYC:
            If Len(Oude) < 10 Then : Oude = Oude + " " : GoTo CYC : End If
            DdExp = DdExp + Oude

            ' The account, cut to the BHP(3) length, is zero-filled on the left to eleven
            ' characters.
            Oude = Microsoft.VisualBasic.Left(grt(xT), Convert.ToInt32(BHP(3)))
CYD:
            If Len(Oude) < 11 Then : Oude = "0" + Oude : GoTo CYD : End If
            DdExp = DdExp + Oude

            ' Negative amounts are marked credit C; zero and positive amounts are debit D.
            If Aa(xY, xT, xPerPr) < 0 Then
                Oude = "C"
            Else
                Oude = "D"
            End If
            DdExp = DdExp + Oude
            DdExp = DdExp + Space(27)
            DdExp = DdExp + "0"

            ' Period as two digits, e.g. 4 becomes 04.
            Fase = 6 : Oude = xPerPr.ToString
            If Len(Oude) = 1 Then : Oude = "0" + Oude : End If
            DdExp = DdExp + Oude

            DdExp = DdExp + Space(43)
            DdExp = DdExp + "0"
            DdExp = DdExp + "  "

            ExpRegel = DdExp : DdExp = "" : Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXDaviAccount" : ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Builds a comma-separated row. On the first call of an export it also emits a header row and
    ''' a line break before the detail row, so ExpRegel then holds two lines.
    ''' </summary>
    Public Sub XXExact(ByVal xPerPr As Integer,
                                      ByVal xT As Integer,
                                      ByVal xY As Integer)
        Try
            Fase = 0 : ErBnaam = ""
            Dim XDavi As String = ""
            If EersteKeer Then
                ' ExactNr numbers header and detail rows in one sequence, so the first call uses
                ' two numbers: starting from 0, the header gets 1 and the detail row 2.
                ExactNr += 1
                Fase = 1
                XDavi = XDavi + IntegerToString(ExactNr)
                XDavi = XDavi + "," : Fase = 2
                XDavi = XDavi + Chr(34) + "M" + Chr(34)
                XDavi = XDavi + "," : Fase = 3
                ' BHP(10) is padded to two characters in place, so every later detail row also
                ' carries the padded value.
                If Len(BHP(10)) = 1 Then
                    BHP(10) = "0" + BHP(10)
                End If
                XDavi = XDavi + Chr(34) + BHP(10) + Chr(34)
                XDavi = XDavi + "," : Fase = 6
                Oude = IntegerToString(xPerPr)
                XDavi = XDavi + Chr(34) + Oude + Chr(34)
                XDavi = XDavi + "," : Fase = 8
                XDavi = XDavi + Chr(34) + Chr(34) + ","
                Fase = 10
                ' The header carries JRNlaatste as document number only when BHP(12) evaluates to
                ' 0; otherwise the field is left empty.
                If Val(BHP(12)) = 0 Then
                    Fase = 12
                    Oude = JRNlaatste.ToString
                    XDavi = XDavi + Chr(34) + Oude + Chr(34)
                    XDavi = XDavi + "," 'Boekstuknummer
                Else
                    Fase = 12
                    XDavi = XDavi + Chr(34) + Chr(34) + ","
                End If
                Fase = 14
                ' Quoted empty fields and bare commas together fix the column count. Changing any
                ' loop count or comma shifts every following column of the row.
                For i As Integer = 1 To 6                        'Dagboek
                    XDavi = XDavi + Chr(34) + Chr(34) + ","
                Next i
                XDavi = XDavi + "," ' Array vulling tot aan Reknr
                For i As Integer = 1 To 2                        'Dagboek
                    XDavi = XDavi + Chr(34) + Chr(34) + ","
                Next i
                XDavi = XDavi + "," ' Array vulling tot aan Reknr
                For i As Integer = 1 To 1                        'Dagboek
                    XDavi = XDavi + Chr(34) + Chr(34) + ","
                Next i
                XDavi = XDavi + "," ' Array vulling tot aan Reknr
                For i As Integer = 1 To 3                        'Dagboek
                    XDavi = XDavi + Chr(34) + Chr(34) + ","
                Next i
                XDavi = XDavi + "," ' Array vulling tot aan Reknr
                For i As Integer = 1 To 3                        'Dagboek
                    XDavi = XDavi + Chr(34) + Chr(34) + ","
                Next i
                XDavi = XDavi + "," ' Array vulling tot aan Reknr
                For i As Integer = 1 To 2                        'Dagboek
                    XDavi = XDavi + Chr(34) + Chr(34) + ","
                Next i
                XDavi = XDavi + "," ' Array vulling tot aan Reknr
                For i As Integer = 1 To 4                        'Dagboek
                    XDavi = XDavi + Chr(34) + Chr(34) + ","
                Next i
                XDavi = XDavi + "," ' Array vulling tot aan Reknr
                XDavi = XDavi + ","
                XDavi = XDavi + "," ' Array vulling tot aan Reknr
                XDavi = XDavi + ","
                Fase = 20
                For i As Integer = 1 To 2
                    XDavi = XDavi + Chr(34) + Chr(34) + ","
                Next i
                XDavi = XDavi + Chr(34) + Chr(34)
                XDavi = XDavi + Environment.NewLine : Fase = 22
                EersteKeer = False
            End If

            ExactNr += 1
            Fase = 30
            XDavi = XDavi + IntegerToString(ExactNr)
            XDavi = XDavi + "," : Fase = 32
            XDavi = XDavi + Chr(34) + "M" + Chr(34)
            XDavi = XDavi + "," : Fase = 34
            XDavi = XDavi + Chr(34) + BHP(10) + Chr(34)
            XDavi = XDavi + "," : Fase = 36
            Oude = ""
            For i As Integer = 1 To 3
                XDavi = XDavi + Chr(34) + Chr(34) + ","
            Next i
            Fase = 38
            If BHP(6) = "0" Or BHP(6) = "" Then
                Oude = MaakOmschrijving(grt(xT))
            Else
                If BHP(6) = "1" Then
                    Fase = 385
                    Oude = "Salaris LogiSal"
                Else
                    Fase = 387
                    Oude = BHP(6)
                End If
            End If
            ' Unlike the other two layouts, the description is not shortened here.
            XDavi = XDavi + Chr(34) + Oude + Chr(34)
            XDavi = XDavi + "," : Fase = 40
            Oude = PerList(xPerPr)
            Oude = DatumConversie(PerList(xPerPr), 2)
            XDavi = XDavi + Chr(34) + Oude + Chr(34)
            XDavi = XDavi + "," : Fase = 42
            XDavi = XDavi + Chr(34) + Microsoft.VisualBasic.Left(grt(xT), Convert.ToInt32(BHP(3))) + Chr(34)
            XDavi = XDavi + "," : Fase = 44
            Oude = ""
            For i As Integer = 1 To 3
                XDavi = XDavi + Chr(34) + Oude + Chr(34) + ","
            Next i
            ' The signed amount is the only unquoted value in the row.
            Fase = 46 : Getal = Aa(xY, xT, xPerPr) : Oude = Bedrag(Getal)
            XDavi = XDavi + Oude + ","
            Fase = 48
            For i As Integer = 1 To 2                        'Dagboek
                XDavi = XDavi + Chr(34) + Chr(34) + ","
            Next i
            XDavi = XDavi + "," ' Array vulling tot aan Reknr
            For i As Integer = 1 To 1                        'Dagboek
                XDavi = XDavi + Chr(34) + Chr(34) + ","
            Next i
            XDavi = XDavi + "," ' Array vulling tot aan Reknr
            For i As Integer = 1 To 3                        'Dagboek
                XDavi = XDavi + Chr(34) + Chr(34) + ","
            Next i
            XDavi = XDavi + "," ' Array vulling tot aan Reknr
            For i As Integer = 1 To 3                        'Dagboek
                XDavi = XDavi + Chr(34) + Chr(34) + ","
            Next i
            XDavi = XDavi + "," ' Array vulling tot aan Reknr
            Fase = 50
            ' The xY column is left empty when BHP(7) converts to 1, the same outcome as field 911
            ' in XXCash.
            If Val(Convert.ToInt32(BHP(7))) = 1 Then
                XDavi = XDavi + Chr(34) + Chr(34) + ","
            Else
                Oude = xY.ToString
                XDavi = XDavi + Chr(34) + Oude + Chr(34)
                XDavi = XDavi + "," 'Boekstuknummer
            End If
            Fase = 52
            For i As Integer = 1 To 1                        'Dagboek
                XDavi = XDavi + Chr(34) + Chr(34) + ","
            Next i
            XDavi = XDavi + "," ' Array vulling tot aan Reknr
            Fase = 54
            XDavi = XDavi + Chr(34) + "0" + Chr(34) + "," 'Btw omzet% is 0 i.p.v. leeg voor Exact Online
            Fase = 56
            For i As Integer = 1 To 3                        'Dagboek
                XDavi = XDavi + Chr(34) + Chr(34) + ","
            Next i
            XDavi = XDavi + "," ' Array vulling tot aan Reknr
            XDavi = XDavi + ","
            XDavi = XDavi + ","
            XDavi = XDavi + ","
            Fase = 58
            For i As Integer = 1 To 2                        'Dagboek
                XDavi = XDavi + Chr(34) + Chr(34) + ","
            Next i
            XDavi = XDavi + Chr(34) + Chr(34)
            ExpRegel = XDavi : XDavi = "" : Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXExact" : ErPres()
        End Try
    End Sub

End Class
