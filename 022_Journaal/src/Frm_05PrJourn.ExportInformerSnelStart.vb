' Builds one journal export line per call for several bookkeeping file layouts, one method per
' layout, each taking a period index (xPerPr), a grt index (xT) and a value xY that is passed
' along with them to Aa. Every method assembles its text in a local string and then stores it in
' the form field ExpRegel; XXInformerOnline appends, all others replace. GeneralFunctions.Oude and
' Getal serve as scratch values, Fase is stepped as fields are built and ends at 99 on success,
' and any exception goes to GeneralFunctions.ErPres with ErModule naming the method.
' XXInformerOnline, XXMKBoek and XXSnelStart emit extra leading content only while EersteKeer is
' True and then clear it, so that content appears only on the first call after EersteKeer is set.
Imports C1.C1Report
Imports C1.Win.C1Report
Imports SelnoDor
Imports LogiSal.CustomControls
Imports LogiSalDataClasses

Partial Public Class Frm_05PrJourn
    Inherits Form

    ''' <summary>
    ''' Tab-separated Informer row with eight fields in this order: JRNlaatste, the fixed text
    ''' "Salaris LogiSal", the booking date, BHP(10), a literal 0, the truncated grt entry, the
    ''' description and the Bedrag text of Aa. There is no trailing tab, and the signed Aa value is
    ''' written as is.
    ''' </summary>
    Public Sub XXInformer(xPerPr As Integer, xT As Integer, xY As Integer)

        Try

            ' Fase starts at 0 and is changed before each field, so after a failure it holds the
            ' step that was reached.
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = "" : Dim xEenRegel As String = ""

            GeneralFunctions.Fase = 2
            GeneralFunctions.Oude = JRNlaatste.ToString
            xEenRegel = xEenRegel + GeneralFunctions.Oude : xEenRegel = xEenRegel + vbTab

            GeneralFunctions.Fase = 15
            GeneralFunctions.Oude = "Salaris LogiSal"
            xEenRegel = xEenRegel + GeneralFunctions.Oude : xEenRegel = xEenRegel + vbTab

            GeneralFunctions.Fase = 10
            ' Keuze 0 takes the date from PerList at the period index; any other Keuze uses DDtm.
            ' CDate throws on text it cannot parse, and that lands in the Catch.
            If Keuze = 0 Then
                GeneralFunctions.Oude = ConvertDateToString(CDate(PerList(xPerPr)), 6)
            Else
                GeneralFunctions.Oude = ConvertDateToString(DDtm, 6)           'log0806
            End If
            xEenRegel = xEenRegel + GeneralFunctions.Oude + vbTab

            GeneralFunctions.Fase = 4
            xEenRegel = xEenRegel + GeneralFunctions.BHP(10) + vbTab

            GeneralFunctions.Fase = 5
            xEenRegel = xEenRegel + "0" + vbTab

            GeneralFunctions.Fase = 6
            ' BHP(3) gives the number of leading characters of grt(xT) to keep; a count larger
            ' than the entry returns the whole entry, while non-numeric text makes Convert.ToInt32
            ' throw and a negative count makes Strings.Left throw, both ending in the Catch.
            xEenRegel = xEenRegel + Strings.Left(grt(xT), Convert.ToInt32(GeneralFunctions.BHP(3)))
            xEenRegel = xEenRegel + vbTab

            GeneralFunctions.Fase = 14
            ' BHP(6) picks the description: "0" or empty builds it with MaakOmschrijving from the
            ' grt entry, "1" uses the fixed text "Salaris LogiSal", and any other value is written
            ' literally. The same three-way choice recurs in every method below.
            If GeneralFunctions.BHP(6) = "0" Or GeneralFunctions.BHP(6) = "" Then
                GeneralFunctions.Fase = 1025
                GeneralFunctions.Oude = MaakOmschrijving(grt(xT))
            ElseIf GeneralFunctions.BHP(6) = "1" Then
                GeneralFunctions.Fase = 1030
                GeneralFunctions.Oude = "Salaris LogiSal"
            Else
                GeneralFunctions.Fase = 1031
                GeneralFunctions.Oude = GeneralFunctions.BHP(6)
            End If
            xEenRegel = xEenRegel + GeneralFunctions.Oude : xEenRegel = xEenRegel + vbTab

            GeneralFunctions.Fase = 16
            ' Unlike in XXInterchain, XXMinipak and XXSnelStart, the sign of Aa is kept here, and
            ' Bedrag alone decides how it is rendered.
            GeneralFunctions.Getal = Aa(xY, xT, xPerPr) : GeneralFunctions.Oude = Bedrag(GeneralFunctions.Getal)
            xEenRegel = xEenRegel + GeneralFunctions.Oude

            ' ExpRegel is overwritten, so its content must be taken before the next call.
            ExpRegel = xEenRegel : xEenRegel = ""

            GeneralFunctions.Fase = 99

        Catch ex As Exception
            ' ExpRegel is only assigned at the end of the Try, so on any exception it keeps
            ' whatever it held before this call.
            GeneralFunctions.ErModule = "Journaal - FrmPrJourn - XXInformer"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Informer variant that builds one growing row: the first call after EersteKeer is set writes
    ''' JRNlaatste, the description, the date and BHP(10), and every call then adds the truncated
    ''' grt entry, an empty field and the Bedrag text of Aa, each followed by a tab. The description
    ''' comes before the date here, unlike in XXInformer.
    ''' </summary>
    Public Sub XXInformerOnline(xPerPr As Integer, xT As Integer, xY As Integer)

        Try

            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = "" : Dim xEenRegel As String = "", xTemp As String = ""

            ' Only the first call contributes the shared opening fields; clearing EersteKeer at
            ' the end of this block keeps later calls from repeating them.
            If EersteKeer Then

                GeneralFunctions.Fase = 2
                GeneralFunctions.Oude = JRNlaatste.ToString
                xEenRegel = xEenRegel + GeneralFunctions.Oude : xEenRegel = xEenRegel + vbTab

                GeneralFunctions.Fase = 14
                If GeneralFunctions.BHP(6) = "0" Or GeneralFunctions.BHP(6) = "" Then
                    GeneralFunctions.Fase = 1025
                    GeneralFunctions.Oude = MaakOmschrijving(grt(xT))
                ElseIf GeneralFunctions.BHP(6) = "1" Then
                    GeneralFunctions.Fase = 1030
                    GeneralFunctions.Oude = "Salaris LogiSal"
                Else
                    GeneralFunctions.Fase = 1031
                    GeneralFunctions.Oude = GeneralFunctions.BHP(6)
                End If
                xTemp = GeneralFunctions.Oude
                xEenRegel = xEenRegel + xTemp : xEenRegel = xEenRegel + vbTab

                GeneralFunctions.Fase = 10
                If Keuze = 0 Then
                    GeneralFunctions.Oude = ConvertDateToString(CDate(PerList(xPerPr)), 6)
                Else
                    GeneralFunctions.Oude = ConvertDateToString(DDtm, 6)           'log0806
                End If
                xEenRegel = xEenRegel + GeneralFunctions.Oude + vbTab

                GeneralFunctions.Fase = 4
                xEenRegel = xEenRegel + GeneralFunctions.BHP(10) + vbTab

                EersteKeer = False

            Else

                ' Follow-up calls start from an empty string, so their account and amount fields
                ' continue directly after the previous call's trailing tab.
                xEenRegel = "" ' Anders bij vervolgregels

            End If

            GeneralFunctions.Fase = 6
            xEenRegel = xEenRegel + Strings.Left(grt(xT), Convert.ToInt32(GeneralFunctions.BHP(3)))
            xEenRegel = xEenRegel + vbTab

            GeneralFunctions.Fase = 15
            ' Fase 15 adds only a tab, leaving an empty field between the account and the amount.
            xEenRegel = xEenRegel + vbTab

            GeneralFunctions.Fase = 16
            GeneralFunctions.Getal = Aa(xY, xT, xPerPr) : GeneralFunctions.Oude = Bedrag(GeneralFunctions.Getal)
            xEenRegel = xEenRegel + GeneralFunctions.Oude + vbTab

            ' Because this appends, any text in ExpRegel before the first call stays at its front;
            ' if a call fails midway, nothing from that call is appended.
            ExpRegel += xEenRegel : xEenRegel = ""

            GeneralFunctions.Fase = 99

        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal - FrmPrJourn - XXInformerOnline"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Fixed-width Interchain record built entirely by padding: "00000", the date, xY in six
    ''' characters, "000", the absolute Aa value in nine characters, a space, a ten-character
    ''' description, an eleven-character account, C or D, 27 spaces, "F", the period in two digits
    ''' and 47 trailing blanks. With a six-character date part, the record is 129 characters long.
    ''' </summary>
    Public Sub XXInterchain(xPerPr As Integer, xT As Integer, xY As Integer)

        Try

            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = "" : Dim xEenRegel As String = ""

            xEenRegel = "00000"

            GeneralFunctions.Oude = ConvertDateToString(CDate(PerList(xPerPr)))
            ' The default ConvertDateToString text is cut into characters 1-2, 4-5 and the last
            ' two; for a dd-mm-yyyy shaped string this gives ddmmyy.
            GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 2) + Mid(GeneralFunctions.Oude, 4, 2) + Strings.Right(GeneralFunctions.Oude, 2)
            xEenRegel = xEenRegel + GeneralFunctions.Oude

            ' Prefixing six zeros and keeping the rightmost six pads xY to a fixed width, so 42
            ' becomes "000042"; values longer than six characters lose their leading digits.
            GeneralFunctions.Oude = "000000" + xY.ToString
            GeneralFunctions.Oude = Strings.Right(GeneralFunctions.Oude, 6)
            xEenRegel = xEenRegel + GeneralFunctions.Oude

            xEenRegel = xEenRegel + "000"

            ' The sign is dropped here and carried by the C/D flag instead; the Bedrag text is
            ' left-padded with zeros to exactly nine characters, and longer text loses its
            ' leftmost characters.
            GeneralFunctions.Getal = Math.Abs(Aa(xY, xT, xPerPr)) : GeneralFunctions.Oude = "000000000" + Bedrag(GeneralFunctions.Getal)
            GeneralFunctions.Oude = Strings.Right(GeneralFunctions.Oude, 9)
            xEenRegel = xEenRegel + GeneralFunctions.Oude

            GeneralFunctions.Oude = " "
            xEenRegel = xEenRegel + GeneralFunctions.Oude

            If GeneralFunctions.BHP(6) = "0" Or GeneralFunctions.BHP(6) = "" Then
                GeneralFunctions.Fase = 1025
                GeneralFunctions.Oude = MaakOmschrijving(grt(xT))
            ElseIf GeneralFunctions.BHP(6) = "1" Then
                GeneralFunctions.Fase = 1030
                GeneralFunctions.Oude = "Salaris LogiSal"
            Else
                GeneralFunctions.Fase = 1031
                GeneralFunctions.Oude = GeneralFunctions.BHP(6)
            End If

            ' Padding with ten spaces and then cutting to ten makes the description exactly ten
            ' characters, whether it started short or long.
            GeneralFunctions.Oude = GeneralFunctions.Oude + Space(10)
            GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 10)
            xEenRegel = xEenRegel + GeneralFunctions.Oude

            ' The truncated grt entry is zero-filled on the left to eleven characters, so "4000"
            ' becomes "00000004000".
            GeneralFunctions.Oude = "00000000000" + Strings.Left(grt(xT), Convert.ToInt32(GeneralFunctions.BHP(3)))
            GeneralFunctions.Oude = Strings.Right(GeneralFunctions.Oude, 11)
            xEenRegel = xEenRegel + GeneralFunctions.Oude

            ' Aa is evaluated again for the flag: a negative value gives "C", and zero or a
            ' positive value gives "D".
            If Aa(xY, xT, xPerPr) < 0 Then
                GeneralFunctions.Oude = "C"
            Else
                GeneralFunctions.Oude = "D"
            End If
            xEenRegel = xEenRegel + GeneralFunctions.Oude : xEenRegel = xEenRegel + Space(27)

            xEenRegel = xEenRegel + "F"

            ' The period index is written as two digits: 3 becomes "03", and 123 would become
            ' "23".
            GeneralFunctions.Oude = "00" + xPerPr.ToString
            GeneralFunctions.Oude = Strings.Right(GeneralFunctions.Oude, 2)
            xEenRegel = xEenRegel + GeneralFunctions.Oude

            ' These 43 spaces, plus the one and three spaces below, add up to 47 blank characters
            ' that close the fixed-width record.
            xEenRegel = xEenRegel + Space(43)

            xEenRegel = xEenRegel + " "

            xEenRegel = xEenRegel + "   "

            ExpRegel = xEenRegel : xEenRegel = ""

            GeneralFunctions.Fase = 99

        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal - FrmPrJourn - XXInterchain"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Comma-separated Muis row with 18 fields, several left empty: BHP(10), ditJaar, period index,
    ''' two empties, truncated grt entry, an empty, JRNlaatste, Bedrag of Aa, three empties,
    ''' BHP(11), the formatted date, the description, an empty, xY or 0, and a final 0. Keeping
    ''' exactly 17 commas holds each value in its column.
    ''' </summary>
    Public Sub XXMuis(xPerPr As Integer, xT As Integer, xY As Integer)

        Try

            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = "" : Dim xEenRegel As String = ""

            xEenRegel = ""

            xEenRegel = xEenRegel + GeneralFunctions.BHP(10)
            xEenRegel = xEenRegel + ","

            ' Only the last four characters of the ditJaar text are kept.
            xEenRegel = xEenRegel + Strings.Right(GeneralFunctions.ditJaar.ToString, 4)
            xEenRegel = xEenRegel + ","

            GeneralFunctions.Oude = xPerPr.ToString
            xEenRegel = xEenRegel + GeneralFunctions.Oude
            xEenRegel = xEenRegel + ","

            xEenRegel = xEenRegel + ","
            xEenRegel = xEenRegel + ","

            xEenRegel = xEenRegel + Strings.Left(grt(xT), Convert.ToInt32(GeneralFunctions.BHP(3)))
            xEenRegel = xEenRegel + ","
            xEenRegel = xEenRegel + ","

            GeneralFunctions.Oude = JRNlaatste.ToString
            xEenRegel = xEenRegel + GeneralFunctions.Oude
            xEenRegel = xEenRegel + ","

            GeneralFunctions.Getal = Aa(xY, xT, xPerPr) : GeneralFunctions.Oude = Bedrag(GeneralFunctions.Getal)
            xEenRegel = xEenRegel + GeneralFunctions.Oude

            xEenRegel = xEenRegel + ","
            xEenRegel = xEenRegel + ","
            xEenRegel = xEenRegel + ","
            xEenRegel = xEenRegel + ","

            xEenRegel = xEenRegel + GeneralFunctions.BHP(11)
            xEenRegel = xEenRegel + ","

            GeneralFunctions.Oude = ConvertDateToString(CDate(PerList(xPerPr)))
            ' The default date text is split into day (first two characters), month (characters
            ' 4-5) and year (last four), and a single-character piece gets a leading zero, so that
            ' BHP(8) can reorder them.
            Dim xD As String = Strings.Left(GeneralFunctions.Oude, 2) : If Len(xD) = 1 Then xD = "0" + xD
            Dim xM As String = Mid(GeneralFunctions.Oude, 4, 2) : If Len(xM) = 1 Then xM = "0" + xM
            Dim xJ As String = Strings.Right(GeneralFunctions.Oude, 4)

            ' BHP(8) selects the layout, so "3" gives yymmdd and "7" gives dd-mm-yyyy; for any
            ' value other than "0" to "7", Oude keeps the unsplit ConvertDateToString text.
            If GeneralFunctions.BHP(8) = "0" Then
                GeneralFunctions.Oude = xD + xM + xJ
            ElseIf GeneralFunctions.BHP(8) = "1" Then
                GeneralFunctions.Oude = xJ + xM + xD
            ElseIf GeneralFunctions.BHP(8) = "2" Then
                GeneralFunctions.Oude = xD + xM + Strings.Right(xJ, 2)
            ElseIf GeneralFunctions.BHP(8) = "3" Then
                GeneralFunctions.Oude = Strings.Right(xJ, 2) + xM + xD
            ElseIf GeneralFunctions.BHP(8) = "4" Then
                GeneralFunctions.Oude = xD + xM
            ElseIf GeneralFunctions.BHP(8) = "5" Then
                GeneralFunctions.Oude = xM + xD
            ElseIf GeneralFunctions.BHP(8) = "6" Then
                GeneralFunctions.Oude = xD + "-" + xM + "-" + Strings.Right(xJ, 2)
            ElseIf GeneralFunctions.BHP(8) = "7" Then
                GeneralFunctions.Oude = xD + "-" + xM + "-" + xJ
            End If

            xEenRegel = xEenRegel + GeneralFunctions.Oude
            xEenRegel = xEenRegel + ","

            If GeneralFunctions.BHP(6) = "0" Or GeneralFunctions.BHP(6) = "" Then
                GeneralFunctions.Fase = 1025
                GeneralFunctions.Oude = MaakOmschrijving(grt(xT))
            ElseIf GeneralFunctions.BHP(6) = "1" Then
                GeneralFunctions.Fase = 1030
                GeneralFunctions.Oude = "Salaris LogiSal"
            Else
                GeneralFunctions.Fase = 1031
                GeneralFunctions.Oude = GeneralFunctions.BHP(6)
            End If
            xEenRegel = xEenRegel + GeneralFunctions.Oude

            xEenRegel = xEenRegel + ","
            xEenRegel = xEenRegel + ","

            ' When BHP(7) equals 1, field 17 gets "0" instead of xY; a non-numeric BHP(7) throws,
            ' and then the row is not written.
            If Convert.ToInt32(GeneralFunctions.BHP(7)) = 1 Then
                GeneralFunctions.Oude = "0"
            Else
                GeneralFunctions.Oude = xY.ToString
            End If
            xEenRegel = xEenRegel + GeneralFunctions.Oude

            xEenRegel = xEenRegel + ","
            xEenRegel = xEenRegel + "0"

            ExpRegel = xEenRegel : xEenRegel = ""

            GeneralFunctions.Fase = 99

        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal - FrmPrJourn - XXMuis"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Semicolon-separated MKBoek row; the first call after EersteKeer is set prefixes a
    ''' nine-column header and a line break, so the header and the first row share one ExpRegel.
    ''' Each row has nine fields: the date (format 1, from PerList or DDtm by Keuze), the booking
    ''' number, 0, the truncated grt entry, the description, 0, 0, and the Bedrag text twice.
    ''' </summary>
    Public Sub XXMKBoek(xPerPr As Integer, xT As Integer, xY As Integer)

        Try

            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = "" : Dim xEenRegel As String = ""

            xEenRegel = ""

            If EersteKeer Then

                xEenRegel += "datum;"
                xEenRegel += "boeknr;"
                xEenRegel += "debcred;"
                xEenRegel += "reknr;"
                xEenRegel += "omschrijving;"
                xEenRegel += "btwcode;"
                xEenRegel += "btwbedrag;"
                xEenRegel += "brutobedrag;"
                xEenRegel += "nettobedrag"
                xEenRegel += Environment.NewLine

                EersteKeer = False

            End If

            GeneralFunctions.Fase = 10
            If Keuze = 0 Then
                GeneralFunctions.Oude = ConvertDateToString(CDate(PerList(xPerPr)), 1)
            Else
                GeneralFunctions.Oude = ConvertDateToString(DDtm, 1)           'log0806
            End If
            xEenRegel = xEenRegel + GeneralFunctions.Oude + ";"

            GeneralFunctions.Fase = 2
            ' The booking number is JRNlaatste zero-padded to five characters after "BN": 37
            ' becomes "BN00037", while 123456 would become "BN23456".
            GeneralFunctions.Oude = "00000" + JRNlaatste.ToString
            GeneralFunctions.Oude = Strings.Right(GeneralFunctions.Oude, 5)
            xEenRegel = xEenRegel + "BN" + GeneralFunctions.Oude + ";"

            xEenRegel += "0;" ' Altijd nul te laten, importeren in boekhouding!

            GeneralFunctions.Fase = 6
            xEenRegel = xEenRegel + Strings.Left(grt(xT), Convert.ToInt32(GeneralFunctions.BHP(3)))
            xEenRegel = xEenRegel + ";"

            GeneralFunctions.Fase = 14
            If GeneralFunctions.BHP(6) = "0" Or GeneralFunctions.BHP(6) = "" Then
                GeneralFunctions.Fase = 1025
                GeneralFunctions.Oude = MaakOmschrijving(grt(xT))
            ElseIf GeneralFunctions.BHP(6) = "1" Then
                GeneralFunctions.Fase = 1030
                GeneralFunctions.Oude = "Salaris LogiSal"
            Else
                GeneralFunctions.Fase = 1031
                GeneralFunctions.Oude = GeneralFunctions.BHP(6)
            End If
            xEenRegel = xEenRegel + GeneralFunctions.Oude + ";"

            xEenRegel += "0;" ' btw-bedrag altijd nul!
            xEenRegel += "0;" ' brutobedrag altijd nul!

            GeneralFunctions.Fase = 16
            ' Oude still holds the Bedrag text after this line, which lets the next line reuse it
            ' for the final field.
            GeneralFunctions.Getal = Aa(xY, xT, xPerPr) : GeneralFunctions.Oude = Bedrag(GeneralFunctions.Getal)
            xEenRegel = xEenRegel + GeneralFunctions.Oude + ";"

            xEenRegel += GeneralFunctions.Oude ' nettobedrag deelbedrag

            ExpRegel = xEenRegel : xEenRegel = ""

            GeneralFunctions.Fase = 99

        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal - FrmPrJourn - XXMKBoek"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Tab-separated Minipak row: the truncated grt entry, two amount columns of which only one is
    ''' filled, and then the description. The sign of the value decides the column instead of
    ''' appearing in the text.
    ''' </summary>
    Public Sub XXMinipak(xPerPr As Integer, xT As Integer, xY As Integer)

        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = "" : Dim xEenRegel As String = ""

            GeneralFunctions.Fase = 3
            xEenRegel = xEenRegel + Strings.Left(grt(xT), Convert.ToInt32(GeneralFunctions.BHP(3)))
            xEenRegel = xEenRegel + vbTab

            GeneralFunctions.Fase = 16
            GeneralFunctions.Getal = Aa(xY, xT, xPerPr)
            GeneralFunctions.Getal = Math.Abs(GeneralFunctions.Getal)
            GeneralFunctions.Oude = Bedrag(GeneralFunctions.Getal)

            ' A positive Aa value goes in the first amount column; zero and negative values go in
            ' the second, and the other column gets a single space.
            If Aa(xY, xT, xPerPr) > 0 Then
                xEenRegel = xEenRegel + GeneralFunctions.Oude + vbTab
                xEenRegel = xEenRegel + " " + vbTab
            Else
                xEenRegel = xEenRegel + " " + vbTab
                xEenRegel = xEenRegel + GeneralFunctions.Oude + vbTab
            End If

            GeneralFunctions.Fase = 14
            If GeneralFunctions.BHP(6) = "0" Or GeneralFunctions.BHP(6) = "" Then
                GeneralFunctions.Fase = 1025
                GeneralFunctions.Oude = MaakOmschrijving(grt(xT))
            ElseIf GeneralFunctions.BHP(6) = "1" Then
                GeneralFunctions.Fase = 1030
                GeneralFunctions.Oude = "Salaris LogiSal"
            Else
                GeneralFunctions.Fase = 1031
                GeneralFunctions.Oude = GeneralFunctions.BHP(6)
            End If
            xEenRegel = xEenRegel + GeneralFunctions.Oude

            ExpRegel = xEenRegel : xEenRegel = ""

            GeneralFunctions.Fase = 99

        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal - FrmPrJourn - XXMinipak"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Semicolon-separated SnelStart row with eight fields that match the header written on the
    ''' first call after EersteKeer is set: BHP(10), JRNlaatste, the date, the truncated grt entry,
    ''' Debet, Credit, the description, and xY under Kostenplaatsnummer. The sign of Aa decides
    ''' whether its absolute value goes under Debet or Credit, with Bedrag of zero in the other
    ''' column.
    ''' </summary>
    Public Sub XXSnelStart(xPerPr As Integer, xT As Integer, xY As Integer)

        Try

            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = "" : Dim xEenRegel As String

            ' xCR starts as False, so only a negative value switches it on.
            xEenRegel = "" : Dim xCR As Boolean

            If EersteKeer Then

                xEenRegel = xEenRegel + "Dagboek"
                xEenRegel = xEenRegel + ";"

                xEenRegel = xEenRegel + "Boekingcode"
                xEenRegel = xEenRegel + ";"

                xEenRegel = xEenRegel + "Datum"
                xEenRegel = xEenRegel + ";"

                xEenRegel = xEenRegel + "Grootboeknummer"
                xEenRegel = xEenRegel + ";"

                xEenRegel = xEenRegel + "Debet"
                xEenRegel = xEenRegel + ";"

                xEenRegel = xEenRegel + "Credit"
                xEenRegel = xEenRegel + ";"

                xEenRegel = xEenRegel + "Omschrijving"
                xEenRegel = xEenRegel + ";"

                xEenRegel = xEenRegel + "Kostenplaatsnummer"

                xEenRegel = xEenRegel + Environment.NewLine

                EersteKeer = False

            End If

            xEenRegel = xEenRegel + GeneralFunctions.BHP(10)
            xEenRegel = xEenRegel + ";"

            GeneralFunctions.Oude = JRNlaatste.ToString
            xEenRegel = xEenRegel + GeneralFunctions.Oude
            xEenRegel = xEenRegel + ";"

            GeneralFunctions.Oude = ConvertDateToString(CDate(PerList(xPerPr)))
            ' Rebuilds the date as day-month-year with dashes, from characters 1-2, 4-5 and the
            ' last four of the default text.
            GeneralFunctions.Oude = Strings.Left(GeneralFunctions.Oude, 2) + "-" + Mid(GeneralFunctions.Oude, 4, 2) + "-" + Strings.Right(GeneralFunctions.Oude, 4)
            xEenRegel = xEenRegel + GeneralFunctions.Oude
            xEenRegel = xEenRegel + ";"

            xEenRegel = xEenRegel + Strings.Left(grt(xT), Convert.ToInt32(GeneralFunctions.BHP(3)))
            xEenRegel = xEenRegel + ";"

            GeneralFunctions.Getal = Aa(xY, xT, xPerPr)
            ' A value of -150.5, for example, sets xCR and is made 150.5 before AfrondXDec with 2,
            ' so Debet gets Bedrag(0) and Credit gets the resulting text. A value of zero goes to
            ' the Debet side, with both columns showing Bedrag(0).
            If GeneralFunctions.Getal < 0 Then
                xCR = True
            End If
            GeneralFunctions.Getal = Math.Abs(GeneralFunctions.Getal)
            GeneralFunctions.Getal = SelnoDor.GeneralFunctions.AfrondXDec(GeneralFunctions.Getal, 2)     'log0087
            Dim xBedrag As String = Bedrag(GeneralFunctions.Getal)
            ' Getal is reused to produce the zero text for the unused column, while xBedrag keeps
            ' the real value.
            GeneralFunctions.Getal = 0 : GeneralFunctions.Oude = Bedrag(GeneralFunctions.Getal)
            If Not xCR Then
                xEenRegel = xEenRegel + xBedrag
                xEenRegel = xEenRegel + ";"
                xEenRegel = xEenRegel + GeneralFunctions.Oude
            Else
                xEenRegel = xEenRegel + GeneralFunctions.Oude
                xEenRegel = xEenRegel + ";"
                xEenRegel = xEenRegel + xBedrag
            End If
            xEenRegel = xEenRegel + ";"

            If GeneralFunctions.BHP(6) = "0" Or GeneralFunctions.BHP(6) = "" Then
                GeneralFunctions.Fase = 1025
                GeneralFunctions.Oude = MaakOmschrijving(grt(xT))
            ElseIf GeneralFunctions.BHP(6) = "1" Then
                GeneralFunctions.Fase = 1030
                GeneralFunctions.Oude = "Salaris LogiSal"
            Else
                GeneralFunctions.Fase = 1031
                GeneralFunctions.Oude = GeneralFunctions.BHP(6)
            End If
            xEenRegel = xEenRegel + GeneralFunctions.Oude
            xEenRegel = xEenRegel + ";"

            ' The final Kostenplaatsnummer field is xY as plain text, with no trailing separator.
            GeneralFunctions.Oude = xY.ToString
            xEenRegel = xEenRegel + GeneralFunctions.Oude

            ExpRegel = xEenRegel : xEenRegel = ""

            GeneralFunctions.Fase = 99

        Catch ex As Exception
            GeneralFunctions.ErModule = "Journaal - FrmPrJourn - XXSnelStart"
            GeneralFunctions.ErPres()
        End Try

    End Sub

End Class
