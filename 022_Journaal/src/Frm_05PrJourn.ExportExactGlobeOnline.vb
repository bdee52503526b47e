' Three export routines turn one ledger amount into a text fragment for an accounting import and
' leave it in the shared field ExpRegel; the amount is picked by period xPerPr, account index xT
' and cost centre xY. Two of the routines, for Exact Globe and Exact Online, rely on the shared
' flag EersteKeer. On their first call they ask for a booking number, store it in ExOnBkstNr,
' write a header and clear the flag, and after that they write only detail lines numbered by the
' shared counter ExactNr. All three read the settings array BHP, account codes grt, period dates
' PerList and amounts through Aa and Bedrag, and they pick descriptions by the same rule on
' BHP(6). Progress is tracked in Fase, so when an exception is caught, ErPres can show where it
' happened.
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

    'Vanaf hier Routines voor EXACT GLOBE 

    'Vanaf hier Routines voor Exact Online

    Sub XXEXACTGLOBE(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        ' Builds one Exact Globe CSV record for period xPerPr, account xT and cost centre xY, puts
        ' a header record before it on the first call, and stores the result in ExpRegel. Text
        ' fields are quoted. The record number, the amount, the literal 0 and the runs of bare
        ' commas (empty unquoted columns) are not. The column order must match the import layout,
        ' so adding or dropping a single comma shifts every column after it.
        Try
            ' Fase is reset on entry and then raised step by step, and ErPres reads it after an
            ' exception. Some values (8, 10, 14, 1025, 1030, 1031) are set in more than one place,
            ' so a reported phase can point to several spots.
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            'xxxxxx Variabelen Declariaties xxxxxx
            Dim ExpitString1 As String = ""   'Buildup string voor expo file
            Dim I As Integer
            Dim BoekStNr As String = ""

            '####### Start van bestand ########
            'xxx Header aan Output toevoegen  xxx
            'xxx bij eerste keer  xxx

            If EersteKeer Then
                'eerste keer boekstnr bepalen
                ExactNr = ExactNr + 1
                ' ExactNr is not reset in this routine, unlike the Online one. The header takes
                ' the next counter value and the detail record below takes the one after it.
                Oude = "00000" + BoekStNr
                MessBody = "Geef boekstuknummer "
                MessKop = "Exact Globe"
                ' BoekStNr has not been filled yet, so the proposed default is just the zero
                ' prefix.
                InpBoxDefault = Oude
                InpBoxAntw = Interaction.InputBox(MessBody, MessKop, InpBoxDefault)
                ' InputBox returns an empty string both for Cancel and for a cleared field, and
                ' either case falls back to the default. So the routine always continues with some
                ' booking number.
                If InpBoxAntw = "" Then InpBoxAntw = InpBoxDefault
                ' ExOnBkstNr is shared. The number chosen here is reused in the booking-number
                ' column of every later record, and later calls skip the dialog because EersteKeer
                ' is then False.
                ExOnBkstNr = InpBoxAntw
                BoekStNr = ExOnBkstNr
                '
                'Bepaal boekstnummer    
                SelnoDor.GeneralFunctions.Fase = 1

                ' Column one is the running record number, unquoted, followed by the quoted
                ' literal M; the detail record starts the same way.
                ExpitString1 = ExpitString1 + IntegerToString(ExactNr)
                ExpitString1 = ExpitString1 + ","

                SelnoDor.GeneralFunctions.Fase = 2
                ExpitString1 = ExpitString1 + Chr(34) + "M"
                ExpitString1 = ExpitString1 + Chr(34) + ","

                SelnoDor.GeneralFunctions.Fase = 3
                ' A one-character BHP(10) is padded to two, so "5" becomes "05". The padded value
                ' is written back into the shared array, so the detail record below and every
                ' later call also see "05".
                If Len(BHP(10)) = 1 Then BHP(10) = "0" + BHP(10)
                ExpitString1 = ExpitString1 + Chr(34) + BHP(10)
                ExpitString1 = ExpitString1 + Chr(34) + ","

                SelnoDor.GeneralFunctions.Fase = 6
                ' Two empty quoted columns follow, kept only to hold their positions in the
                ' layout.
                ExpitString1 = ExpitString1 + Chr(34)
                ExpitString1 = ExpitString1 + Chr(34) + ","

                SelnoDor.GeneralFunctions.Fase = 8
                ExpitString1 = ExpitString1 + Chr(34) 'lege regel
                ExpitString1 = ExpitString1 + Chr(34) + ","

                SelnoDor.GeneralFunctions.Fase = 10
                ' Val returns 0 for "0", for an empty entry and for text that does not start with
                ' a number. All of these put the booking number in this column, and any nonzero
                ' value leaves it empty.
                If Val(BHP(12)) = 0 Then
                    SelnoDor.GeneralFunctions.Fase = 12
                    Oude = ExOnBkstNr
                    ExpitString1 = ExpitString1 + Chr(34) + Oude
                    ExpitString1 = ExpitString1 + Chr(34) + ","
                Else
                    SelnoDor.GeneralFunctions.Fase = 14
                    ExpitString1 = ExpitString1 + Chr(34)
                    ExpitString1 = ExpitString1 + Chr(34) + ","
                End If

                SelnoDor.GeneralFunctions.Fase = 16
                ' Description rule used by all three routines: a BHP(6) of "0" or empty derives
                ' the text from the account entry via MaakOmschrijving, "1" gives a fixed text,
                ' and any other value is used as the description itself.
                If BHP(6) = "0" Or BHP(6) = "" Then
                    SelnoDor.GeneralFunctions.Fase = 1025
                    Oude = MaakOmschrijving(grt(xT))
                ElseIf BHP(6) = "1" Then
                    SelnoDor.GeneralFunctions.Fase = 1030
                    'TijdelijkeOmschrijving
                    Oude = "Salaris LogiSal"                    'Tijdelijk
                Else
                    SelnoDor.GeneralFunctions.Fase = 1031
                    Oude = BHP(6)
                End If

                ExpitString1 = ExpitString1 + Chr(34) + Oude
                ExpitString1 = ExpitString1 + Chr(34) + ","

                SelnoDor.GeneralFunctions.Fase = 40

                ' The period text is parsed with CDate, turned back into text, and then its digits
                ' are taken by position. If ConvertDateToString returns 31-12-2022, the result is
                ' 31122022. A PerList entry that CDate cannot parse throws and ends in the catch.
                Oude = ConvertDateToString(CDate(PerList(xPerPr)))
                'xxx Datum omzetten  xxx
                Oude = Strings.Left(Oude, 2) + Mid$(Oude, 4, 2) + Strings.Right(Oude, 4)
                ExpitString1 = ExpitString1 + Chr(34) + Oude
                ExpitString1 = ExpitString1 + Chr(34) + ","

                ' From here the header holds only empty quoted fields and bare commas. The loop
                ' counts and the bare commas between them fix the column positions, so change them
                ' only together with the import layout.
                SelnoDor.GeneralFunctions.Fase = 14
                For I = 1 To 4
                    ExpitString1 = ExpitString1 + Chr(34)
                    ExpitString1 = ExpitString1 + Chr(34) + ","
                Next I

                ExpitString1 = ExpitString1 + ","

                For I = 1 To 2
                    ExpitString1 = ExpitString1 + Chr(34)
                    ExpitString1 = ExpitString1 + Chr(34) + ","
                Next I

                ExpitString1 = ExpitString1 + ","

                For I = 1 To 1
                    ExpitString1 = ExpitString1 + Chr(34)
                    ExpitString1 = ExpitString1 + Chr(34) + ","
                Next I

                ExpitString1 = ExpitString1 + ","

                For I = 1 To 3
                    ExpitString1 = ExpitString1 + Chr(34)
                    ExpitString1 = ExpitString1 + Chr(34) + ","
                Next I

                ExpitString1 = ExpitString1 + ","

                For I = 1 To 3
                    ExpitString1 = ExpitString1 + Chr(34)
                    ExpitString1 = ExpitString1 + Chr(34) + ","
                Next I

                ExpitString1 = ExpitString1 + ","

                For I = 1 To 2
                    ExpitString1 = ExpitString1 + Chr(34)
                    ExpitString1 = ExpitString1 + Chr(34) + ","
                Next I

                ExpitString1 = ExpitString1 + ","

                For I = 1 To 4
                    ExpitString1 = ExpitString1 + Chr(34)
                    ExpitString1 = ExpitString1 + Chr(34) + ","
                Next I

                ExpitString1 = ExpitString1 + ","
                ExpitString1 = ExpitString1 + ","
                ExpitString1 = ExpitString1 + ","
                ExpitString1 = ExpitString1 + ","

                ' After the four bare commas come two more empty quoted columns and then the
                ' closing field.
                SelnoDor.GeneralFunctions.Fase = 20
                For I = 1 To 2
                    ExpitString1 = ExpitString1 + Chr(34)
                    ExpitString1 = ExpitString1 + Chr(34) + ","
                Next I

                ' The last field is an empty quoted value with no trailing comma. The newline then
                ' separates the header from the detail record added to the same string below.
                ExpitString1 = ExpitString1 + Chr(34)
                ExpitString1 = ExpitString1 + Chr(34)

                'Return toevoegen
                ExpitString1 = ExpitString1 + System.Environment.NewLine

                SelnoDor.GeneralFunctions.Fase = 22
                '###### Eerste Keer voorbij ##########
                EersteKeer = False
            End If

            ' Every call adds one detail record with the next counter value; on the first call
            ' that is one higher than the header's number.
            ExactNr = ExactNr + 1

            SelnoDor.GeneralFunctions.Fase = 30
            ExpitString1 = ExpitString1 + IntegerToString(ExactNr)
            ExpitString1 = ExpitString1 + ","

            SelnoDor.GeneralFunctions.Fase = 32
            ExpitString1 = ExpitString1 + Chr(34) + "M"
            ExpitString1 = ExpitString1 + Chr(34) + ","

            SelnoDor.GeneralFunctions.Fase = 34
            'Aanzetten dagnummer
            ExpitString1 = ExpitString1 + Chr(34) + BHP(10)
            ExpitString1 = ExpitString1 + Chr(34) + ","

            SelnoDor.GeneralFunctions.Fase = 36
            Oude = ""
            For I = 1 To 1
                ExpitString1 = ExpitString1 + Chr(34)
                ExpitString1 = ExpitString1 + Chr(34) + ","
            Next I

            SelnoDor.GeneralFunctions.Fase = 8
            ExpitString1 = ExpitString1 + Chr(34) 'lege regel
            ExpitString1 = ExpitString1 + Chr(34) + ","

            SelnoDor.GeneralFunctions.Fase = 10

            ' This is the same BHP(12) test as in the header, so the header and detail record
            ' always agree on whether the booking number appears.
            If Val(BHP(12)) = 0 Then
                SelnoDor.GeneralFunctions.Fase = 12
                Oude = ExOnBkstNr
                ExpitString1 = ExpitString1 + Chr(34) + Oude
                ExpitString1 = ExpitString1 + Chr(34) + ","
            Else
                SelnoDor.GeneralFunctions.Fase = 14
                ExpitString1 = ExpitString1 + Chr(34)
                ExpitString1 = ExpitString1 + Chr(34) + ","

            End If

            SelnoDor.GeneralFunctions.Fase = 38
            ' The description is worked out again by the same BHP(6) rule, so on the first call
            ' MaakOmschrijving runs twice.
            If BHP(6) = "0" Or BHP(6) = "" Then
                SelnoDor.GeneralFunctions.Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                SelnoDor.GeneralFunctions.Fase = 1030
                'TijdelijkeOmschrijving
                Oude = "Salaris LogiSal"                    'Tijdelijk
            Else
                SelnoDor.GeneralFunctions.Fase = 1031
                Oude = BHP(6)
            End If

            ExpitString1 = ExpitString1 + Chr(34) + Oude
            ExpitString1 = ExpitString1 + Chr(34) + ","

            SelnoDor.GeneralFunctions.Fase = 40

            Oude = ConvertDateToString(CDate(PerList(xPerPr)))
            'xxx Datum omzetten  xxx
            Oude = Strings.Left(Oude, 2) + Mid$(Oude, 4, 2) + Strings.Right(Oude, 4)
            ExpitString1 = ExpitString1 + Chr(34) + Oude
            ExpitString1 = ExpitString1 + Chr(34) + ","

            SelnoDor.GeneralFunctions.Fase = 42

            ' The account code is grt(xT) cut to BHP(3) characters. With BHP(3) = 4, an entry
            ' 16310 becomes 1631, and a length larger than the code keeps the whole code. A BHP(3)
            ' that is not an integer makes Convert.ToInt32 throw, a negative one makes
            ' Strings.Left throw, and both end in the catch.
            ExpitString1 = ExpitString1 + Chr(34) + Strings.Left(grt(xT), Convert.ToInt32(BHP(3)))
            ExpitString1 = ExpitString1 + Chr(34) + ","

            SelnoDor.GeneralFunctions.Fase = 44
            Oude = ""
            ' Oude was just cleared, so these three columns come out as empty quoted values.
            For I = 1 To 3
                ExpitString1 = ExpitString1 + Chr(34) + Oude
                ExpitString1 = ExpitString1 + Chr(34) + ","
            Next I


            SelnoDor.GeneralFunctions.Fase = 46
            ' The amount comes from Aa for cost centre, account and period and is turned into text
            ' by Bedrag. It is written unquoted, unlike the text columns around it.
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            ExpitString1 = ExpitString1 + Oude
            ExpitString1 = ExpitString1 + ","

            SelnoDor.GeneralFunctions.Fase = 48
            For I = 1 To 2
                ExpitString1 = ExpitString1 + Chr(34)
                ExpitString1 = ExpitString1 + Chr(34) + ","
            Next I

            ExpitString1 = ExpitString1 + ","

            For I = 1 To 1
                ExpitString1 = ExpitString1 + Chr(34)
                ExpitString1 = ExpitString1 + Chr(34) + ","
            Next I

            ExpitString1 = ExpitString1 + ","

            For I = 1 To 3
                ExpitString1 = ExpitString1 + Chr(34)
                ExpitString1 = ExpitString1 + Chr(34) + ","
            Next I

            ExpitString1 = ExpitString1 + ","

            For I = 1 To 3
                ExpitString1 = ExpitString1 + Chr(34)
                ExpitString1 = ExpitString1 + Chr(34) + ","
            Next I

            ExpitString1 = ExpitString1 + ","

            SelnoDor.GeneralFunctions.Fase = 50

            ' The cost centre xY is written quoted, after the groups of empty fields above.
            Oude = IntegerToString(xY)
            ExpitString1 = ExpitString1 + Chr(34) + Oude
            ExpitString1 = ExpitString1 + Chr(34) + ","

            SelnoDor.GeneralFunctions.Fase = 52
            For I = 1 To 1
                ExpitString1 = ExpitString1 + Chr(34)
                ExpitString1 = ExpitString1 + Chr(34) + ","
            Next I

            SelnoDor.GeneralFunctions.Fase = 54
            ' A literal unquoted 0 fills this column.
            ExpitString1 = ExpitString1 + "0" + ","


            SelnoDor.GeneralFunctions.Fase = 56
            For I = 1 To 4
                ExpitString1 = ExpitString1 + Chr(34)
                ExpitString1 = ExpitString1 + Chr(34) + ","
            Next I

            ExpitString1 = ExpitString1 + ","
            ExpitString1 = ExpitString1 + ","
            ExpitString1 = ExpitString1 + ","
            ExpitString1 = ExpitString1 + ","

            SelnoDor.GeneralFunctions.Fase = 58
            For I = 1 To 2
                ExpitString1 = ExpitString1 + Chr(34)
                ExpitString1 = ExpitString1 + Chr(34) + ","
            Next I

            ' Like the header, the record ends with an empty quoted field and no comma. No newline
            ' follows, so ExpRegel ends without a line break.
            ExpitString1 = ExpitString1 + Chr(34)
            ExpitString1 = ExpitString1 + Chr(34)

            ' ExpRegel is the routine's only output, and it is set only here, after every field
            ' has been built.
            ExpRegel = ExpitString1
            ExpitString1 = ""
            SelnoDor.GeneralFunctions.Fase = 99
        Catch ex As Exception
            ' The exception is not rethrown, so ExpRegel keeps its earlier value. If the failure
            ' happens inside the first-call block, EersteKeer stays True and the next call asks
            ' for a booking number again.
            SelnoDor.GeneralFunctions.ErModule = "Journaal - FrmPrJourn - XXExactGlobe"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Sub XXExactOnline(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        ' Builds one Exact Online XML GLTransactionLine element for period xPerPr, account xT and
        ' cost centre xY and stores it in ExpRegel. On the first call it also writes the XML
        ' declaration, opens eExact, GLTransactions and GLTransaction, and adds the transaction
        ' type, an optional journal and the date. This method never writes the closing tags of
        ' those outer elements.
        Try

            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            'xxxxxx Variabelen Declariaties xxxxxx
            Dim ExpitString1 As String = ""   'Buildup string voor expo file
            Dim ExpitString2 As String        'Hulpfunctie

            '####### Start van bestand ########
            'xxx Header aan Output toevoegen  xxx
            'xxx bij eerste keer  xxx

            If EersteKeer Then
                'eerste keer boekstnr bepalen
                ExactNr = 0
                ' The default booking number pads the last journal number JRNlaatste with zeros,
                ' keeps its last five digits and puts 99 in front. For example, 123 gives
                ' 00000123, then 00123, then 9900123, while 1234567 gives 9934567. ExactNr was set
                ' to zero just above, so line numbers restart at 1 each time EersteKeer is set.
                Oude = Trim(IntegerToString(JRNlaatste))
                Oude = "00000" + Oude
                Oude = Strings.Right(Oude, 5)
                Oude = "99" + Oude
                MessBody = "Geef boekstuknummer "
                MessKop = "Exact Online"
                InpBoxDefault = Oude
                InpBoxAntw = Interaction.InputBox(MessBody, MessKop, InpBoxDefault)
                ' Cancel or a cleared field gives back the default.
                If InpBoxAntw = "" Then InpBoxAntw = InpBoxDefault
                If InpBoxAntw = "" Then
                    Frm_05KeuzePer.Close()
                    Frm_05WgKies.Close()
                    End
                End If

                ' The chosen number is kept in the shared ExOnBkstNr and becomes the entry
                ' attribute of GLTransaction below.
                ExOnBkstNr = InpBoxAntw
                '-------------------------------------------------
                'XML Versie
                '------------------------------------------------
                SelnoDor.GeneralFunctions.Fase = 8
                ' Chr(34) is the double quote, used around every attribute value.
                ExpitString2 = "<?xml version="
                ExpitString2 = ExpitString2 + Chr(34)
                ExpitString2 = ExpitString2 + "1.0"
                ExpitString2 = ExpitString2 + Chr(34)
                ExpitString2 = ExpitString2 + " encoding="
                ExpitString2 = ExpitString2 + Chr(34)
                ExpitString2 = ExpitString2 + "utf-8"
                ExpitString2 = ExpitString2 + Chr(34)
                ExpitString2 = ExpitString2 + "?>"
                ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

                SelnoDor.GeneralFunctions.Fase = 10
                ' The eExact start tag spans two lines: the xsi namespace goes here, and the
                ' schema location and the closing > go on the next line.
                ExpitString2 = "<eExact xmlns:xsi="
                ExpitString2 = ExpitString2 + Chr(34)
                ExpitString2 = ExpitString2 + "http://www.w3.org/2001/XMLSchema-instance"
                ExpitString2 = ExpitString2 + Chr(34)
                ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

                SelnoDor.GeneralFunctions.Fase = 13
                ExpitString2 = "xsi:noNamespaceSchemaLocation="
                ExpitString2 = ExpitString2 + Chr(34)
                ExpitString2 = ExpitString2 + "eExact-XML.xsd"
                ExpitString2 = ExpitString2 + Chr(34)
                ExpitString2 = ExpitString2 + ">"
                ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

                SelnoDor.GeneralFunctions.Fase = 15
                ExpitString2 = Chr(9)
                ExpitString2 = ExpitString2 + "<GLTransactions>"
                ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine


                'Een GLTransaction
                SelnoDor.GeneralFunctions.Fase = 17
                ' Chr(9) tabs indent each nesting level: two for GLTransaction, three for its
                ' children and four for theirs.
                ExpitString2 = Chr(9) + Chr(9)
                ExpitString2 = ExpitString2 + "<GLTransaction entry="
                ExpitString2 = ExpitString2 + Chr(34)
                ExpitString2 = ExpitString2 + ExOnBkstNr
                ExpitString2 = ExpitString2 + Chr(34)
                ExpitString2 = ExpitString2 + ">"
                ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

                SelnoDor.GeneralFunctions.Fase = 19
                ' BHP(10) is written here as it stands, with no padding step in this routine.
                Oude = BHP(10)
                ExpitString2 = Chr(9) + Chr(9) + Chr(9)
                ExpitString2 = ExpitString2 + "<TransactionType number="
                ExpitString2 = ExpitString2 + Chr(34)
                ExpitString2 = ExpitString2 + Oude
                ExpitString2 = ExpitString2 + Chr(34)
                ExpitString2 = ExpitString2 + ">"
                ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

                SelnoDor.GeneralFunctions.Fase = 21
                ExpitString2 = Chr(9) + Chr(9) + Chr(9) + Chr(9)
                ExpitString2 = ExpitString2 + "<Description>Other</Description>"
                ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

                SelnoDor.GeneralFunctions.Fase = 23
                ExpitString2 = Chr(9) + Chr(9) + Chr(9)
                ExpitString2 = ExpitString2 + "</TransactionType>"
                ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

                ' The Journal element with code 510 and type 90 is added only when Val(BHP(13)) is
                ' 1; otherwise the transaction has no journal.
                If Val(BHP(13)) = 1 Then
                    ExpitString2 = Chr(9) + Chr(9) + Chr(9)
                    ExpitString2 = ExpitString2 + "<Journal code="
                    ExpitString2 = ExpitString2 + Chr(34)
                    ExpitString2 = ExpitString2 + "510"
                    ExpitString2 = ExpitString2 + Chr(34)
                    ExpitString2 = ExpitString2 + " type="
                    ExpitString2 = ExpitString2 + Chr(34)
                    ExpitString2 = ExpitString2 + "90"
                    ExpitString2 = ExpitString2 + Chr(34)
                    ExpitString2 = ExpitString2 + ">"
                    ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

                    SelnoDor.GeneralFunctions.Fase = 27
                    ExpitString2 = Chr(9) + Chr(9) + Chr(9) + Chr(9)
                    ExpitString2 = ExpitString2 + "<Description>Loonjournaalposten</Description>"
                    ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

                    SelnoDor.GeneralFunctions.Fase = 29
                    ExpitString2 = Chr(9) + Chr(9) + Chr(9)
                    ExpitString2 = ExpitString2 + "</Journal>"
                    ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine
                End If

                SelnoDor.GeneralFunctions.Fase = 31
                ' Unlike the Globe routine, the raw PerList text is rearranged without CDate. A
                ' nine-character value is read as having a one-digit month in the fourth position,
                ' so 31-1-2022 becomes 2022-01-31. Any other length takes two month digits, so
                ' 31-12-2022 becomes 2022-12-31.
                Oude = PerList(xPerPr)
                'xxx Datum omzetten  xxx
                'Eerst Dag en maand wisselen
                'Dan Jaartal aanplakken
                If Oude.Length = 9 Then
                    Oude = Strings.Right(Oude, 4) + "-" + "0" + Mid$(Oude, 4, 1) + "-" + Strings.Left(Oude, 2)
                Else
                    Oude = Strings.Right(Oude, 4) + "-" + Mid$(Oude, 4, 2) + "-" + Strings.Left(Oude, 2)
                End If
                ExpitString2 = Chr(9) + Chr(9) + Chr(9)
                ExpitString2 = ExpitString2 + "<Date>"
                ExpitString2 = ExpitString2 + Oude
                ExpitString2 = ExpitString2 + "</Date>"
                ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

                '###### Eerste Keer voorbij ##########
                EersteKeer = False
            End If

            SelnoDor.GeneralFunctions.Fase = 33
            ' ExactNr was zeroed on the first call, so the first line gets line="1", the next "2",
            ' and so on.
            ExactNr = ExactNr + 1

            '-------------------------------------------------------------------
            'Neemt onderstaand formaat over, voor elk
            '-------------------------------------------------------------------
            '<GLTransactionLine type="90" linetype="0" line="2">
            '  <Date>2022-12-01</Date>
            '   <VATType>S</VATType>
            '<FinYear number="2022" />
            '<FinPeriod number="12" />
            '<GLAccount code="1631" type="27">
            '</GLAccount>
            '<Description>Nettoverschil train 4122</Description>
            '<Costcenter code="01" />
            '<Amount>
            '<Currency code="EUR" />
            '  <Value>0.02</Value>
            ' </Amount>
            '</GLTransactionLine>
            '-------------------------------------------------------------------

            'Begin van regel
            ExpitString2 = Chr(9) + Chr(9) + Chr(9)
            ExpitString2 = ExpitString2 + "<GLTransactionLine type="
            ExpitString2 = ExpitString2 + Chr(34)
            ExpitString2 = ExpitString2 + "90"
            ExpitString2 = ExpitString2 + Chr(34)
            ExpitString2 = ExpitString2 + " linetype="
            ExpitString2 = ExpitString2 + Chr(34)
            ExpitString2 = ExpitString2 + "0"
            ExpitString2 = ExpitString2 + Chr(34)
            ExpitString2 = ExpitString2 + " line="
            ExpitString2 = ExpitString2 + Chr(34)
            ExpitString2 = ExpitString2 + IntegerToString(ExactNr)
            ExpitString2 = ExpitString2 + Chr(34)
            ExpitString2 = ExpitString2 + ">"
            ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

            SelnoDor.GeneralFunctions.Fase = 35
            'Date
            Oude = PerList(xPerPr)
            'xxx Datum omzetten  xxx
            'Eerst Dag en maand wisselen
            'Dan Jaartal aanplakken
            If Oude.Length = 9 Then
                ' The same date conversion as the transaction date is repeated for each line.
                Oude = Strings.Right(Oude, 4) + "-" + "0" + Mid$(Oude, 4, 1) + "-" + Strings.Left(Oude, 2)
            Else
                Oude = Strings.Right(Oude, 4) + "-" + Mid$(Oude, 4, 2) + "-" + Strings.Left(Oude, 2)
            End If
            ExpitString2 = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            ExpitString2 = ExpitString2 + "<Date>"
            ExpitString2 = ExpitString2 + Oude
            ExpitString2 = ExpitString2 + "</Date>"
            ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

            SelnoDor.GeneralFunctions.Fase = 37
            ExpitString2 = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            ExpitString2 = ExpitString2 + "<VATType>S</VATType>"
            ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

            SelnoDor.GeneralFunctions.Fase = 39
            ' FinYear is the last four characters of the period text, for example 2022 from
            ' 31-12-2022.
            Oude = Strings.Right((PerList(xPerPr)), 4)
            ExpitString2 = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            ExpitString2 = ExpitString2 + "<FinYear number="
            ExpitString2 = ExpitString2 + Chr(34)
            ExpitString2 = ExpitString2 + Oude
            ExpitString2 = ExpitString2 + Chr(34)
            ExpitString2 = ExpitString2 + " />"
            ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

            SelnoDor.GeneralFunctions.Fase = 40
            ' FinPeriod is the index xPerPr itself, the same index that picks the date from
            ' PerList.
            Oude = Trim(IntegerToString(xPerPr))
            ExpitString2 = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            ExpitString2 = ExpitString2 + "<FinPeriod number="
            ExpitString2 = ExpitString2 + Chr(34)
            ExpitString2 = ExpitString2 + Oude
            ExpitString2 = ExpitString2 + Chr(34)
            ExpitString2 = ExpitString2 + " />"
            ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

            SelnoDor.GeneralFunctions.Fase = 43
            ' The account code is grt(xT) cut to BHP(3) characters, as in the other routines. A
            ' BHP(3) that is not an integer throws into the catch.
            Oude = Strings.Left(grt(xT), Convert.ToInt32(BHP(3)))
            ExpitString2 = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            ExpitString2 = ExpitString2 + "<GLAccount code="
            ExpitString2 = ExpitString2 + Chr(34)
            ExpitString2 = ExpitString2 + Oude
            ExpitString2 = ExpitString2 + Chr(34)
            ExpitString2 = ExpitString2 + " type="
            ExpitString2 = ExpitString2 + Chr(34)
            '#########################################
            If xT < 50 Then
                ' The account type depends only on the index: xT = 49 gives 125 and xT = 50 gives
                ' 27.
                ExpitString2 = ExpitString2 + "125"
            Else
                ExpitString2 = ExpitString2 + "27"
            End If
            '############ Er is een uitzondering op
            '############ type - gestandariseerd is dit
            '#######      125 = "Na"
            '#######      27 = Cred
            '#######      zie lijst op bls 28
            ExpitString2 = ExpitString2 + Chr(34)
            ExpitString2 = ExpitString2 + ">"
            ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

            SelnoDor.GeneralFunctions.Fase = 45
            '-------------------------------------------------xxx--------------------------
            'BHP(6) bevat de specifieke omschrijving van de access conversietabellen
            '-------------------------------------------------xxx--------------------------
            'Fase 1025 = Neem legacy omschrijving
            '---------------------------------------------

            SelnoDor.GeneralFunctions.Fase = 47
            ExpitString2 = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            ExpitString2 = ExpitString2 + "</GLAccount>"
            ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

            SelnoDor.GeneralFunctions.Fase = 49
            ' The description follows the same three-way BHP(6) rule as the other routines.
            If BHP(6) = "0" Or BHP(6) = "" Then
                SelnoDor.GeneralFunctions.Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                SelnoDor.GeneralFunctions.Fase = 1030
                'TijdelijkeOmschrijving
                Oude = "Salaris LogiSal"                    'Tijdelijk
            Else
                SelnoDor.GeneralFunctions.Fase = 1031
                Oude = BHP(6)
            End If
            ExpitString2 = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            ExpitString2 = ExpitString2 + "<Description>"
            ExpitString2 = ExpitString2 + Oude
            ExpitString2 = ExpitString2 + "</Description>"
            ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

            '<Costcenter code="01" />
            SelnoDor.GeneralFunctions.Fase = 50
            ExpitString2 = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            ' The cost centre is xY in plain ToString form, so it has no leading zeros (1, not
            ' 01). The space after the equals sign is allowed in XML.
            ExpitString2 = ExpitString2 + "<Costcenter code= " + Chr(34) + xY.ToString() + Chr(34) + " />"
            ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

            SelnoDor.GeneralFunctions.Fase = 51
            ExpitString2 = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            ExpitString2 = ExpitString2 + "<Amount>"
            ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

            SelnoDor.GeneralFunctions.Fase = 53
            ExpitString2 = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            ExpitString2 = ExpitString2 + "<Currency code="
            ExpitString2 = ExpitString2 + Chr(34)
            ExpitString2 = ExpitString2 + "EUR"
            ExpitString2 = ExpitString2 + Chr(34)
            ExpitString2 = ExpitString2 + " />"
            ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

            SelnoDor.GeneralFunctions.Fase = 55
            ' BHP(4) and BHP(5) are set to "0" before each amount is computed. The change stays in
            ' the shared array for anything that runs afterwards.
            BHP(4) = "0"
            BHP(5) = "0"
            ' The text from Bedrag for the Aa amount goes between the Value tags unchanged.
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            ExpitString2 = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            ExpitString2 = ExpitString2 + "<Value>"
            ExpitString2 = ExpitString2 + Oude
            ExpitString2 = ExpitString2 + "</Value>"
            ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

            SelnoDor.GeneralFunctions.Fase = 57
            ExpitString2 = Chr(9) + Chr(9) + Chr(9) + Chr(9)
            ExpitString2 = ExpitString2 + "</Amount>"
            ExpitString1 = ExpitString1 + ExpitString2 + System.Environment.NewLine

            SelnoDor.GeneralFunctions.Fase = 59
            'vanaf hier verschilt het afsluitend blok
            'Afsluitende lijn (en dan naar de regel)

            SelnoDor.GeneralFunctions.Fase = 61
            ExpitString2 = Chr(9) + Chr(9) + Chr(9)
            ExpitString2 = ExpitString2 + "</GLTransactionLine>"
            ' Unlike the other tags, the closing line tag gets no newline, so ExpRegel ends
            ' without a line break, as in the CSV routines.
            ExpitString1 = ExpitString1 + ExpitString2


            SelnoDor.GeneralFunctions.Fase = 63
            ExpRegel = ExpitString1
            ExpitString1 = ""
            SelnoDor.GeneralFunctions.Fase = 99
        Catch ex As Exception
            ' Same error path as the Globe routine: the exception is swallowed, ExpRegel keeps its
            ' earlier value, and a failure in the first-call block leaves EersteKeer True.
            SelnoDor.GeneralFunctions.ErModule = "Journaal - FrmPrJourn - XXExactOnline"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Sub XXBriverenCS(ByVal xPerPr As Integer, ByVal xT As Integer, ByVal xY As Integer)
        ' Builds one unquoted comma-separated record for period xPerPr, account xT and cost centre
        ' xY and stores it in ExpRegel. The fields are, in order: year, period, date, account,
        ' cost centre, 0, amount, currency and description. It writes no header, does not touch
        ' EersteKeer or ExactNr and asks for no booking number, so every call produces the same
        ' shape of record.
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            'xxxxxx Variabelen Declariaties xxxxxx
            Dim ExpitString1 As String = ""   'Buildup string voor expo file

            '####### Start van bestand ########
            '###   regel exporteren

            SelnoDor.GeneralFunctions.Fase = 0

            ' The year column is the last four characters of ditJaar's text, not the year from the
            ' period date.
            ExpitString1 = ExpitString1 + Strings.Right(ditJaar.ToString, 4)
            ExpitString1 = ExpitString1 + ","

            Oude = xPerPr.ToString
            ExpitString1 = ExpitString1 + Oude
            ExpitString1 = ExpitString1 + ","

            ' The date is reordered to year, month and day with no separators. If
            ' ConvertDateToString returns 31-12-2022, the result is 20221231.
            Oude = ConvertDateToString(CDate(PerList(xPerPr)))
            Oude = Strings.Right(Oude, 4) + Mid$(Oude, 4, 2) + Strings.Left(Oude, 2)

            ExpitString1 = ExpitString1 + Oude
            ExpitString1 = ExpitString1 + ","

            ' The account code is cut to BHP(3) characters, as in the other routines.
            ExpitString1 = ExpitString1 + Strings.Left(grt(xT), Convert.ToInt32(BHP(3)))
            ExpitString1 = ExpitString1 + ","

            Oude = xY.ToString
            ExpitString1 = ExpitString1 + Oude
            ExpitString1 = ExpitString1 + ","

            ExpitString1 = ExpitString1 + "0"
            ExpitString1 = ExpitString1 + ","

            ' Nothing is quoted in this format, so the amount and the other values must not
            ' contain commas or the columns after them shift.
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            ExpitString1 = ExpitString1 + Oude
            ExpitString1 = ExpitString1 + ","

            Oude = "EUR"
            ExpitString1 = ExpitString1 + Oude
            ExpitString1 = ExpitString1 + ","

            ' The description follows the same BHP(6) rule as the other routines.
            If BHP(6) = "0" Or BHP(6) = "" Then
                SelnoDor.GeneralFunctions.Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                SelnoDor.GeneralFunctions.Fase = 1030
                'TijdelijkeOmschrijving
                Oude = "Salaris LogiSal"                    'Tijdelijk
            Else
                SelnoDor.GeneralFunctions.Fase = 1031
                Oude = BHP(6)
            End If

            '  Een begrenzing op lengte is 20 karakters
            If Len(Oude) > 20 Then
                ' Shorter descriptions are written as they are, with no padding. It is the last
                ' column, so no comma follows.
                Oude = Strings.Left(Oude, 20)
            End If
            ExpitString1 = ExpitString1 + Oude

            'Record voorbij  alle attributen gezet

            ExpRegel = ExpitString1
            ExpitString1 = ""
            SelnoDor.GeneralFunctions.Fase = 99
        Catch ex As Exception
            ' As in the other routines, the exception is reported through ErPres and not rethrown,
            ' and ExpRegel keeps its earlier value.
            SelnoDor.GeneralFunctions.ErModule = "Journaal - FrmPrJourn - XXBriverenCS"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub


End Class
