' Builds a single-transaction ISO 20022 pain.001.001.03 credit-transfer XML file and writes it to
' disk. Diakriet is a helper that flattens accented letters to plain ASCII. MaakSepa assembles the
' document line by line into a string array in element order, then writes every filled slot to the
' target path, replacing any existing file. The debtor name, IBAN and BIC come from the shared
' GeneralFunctions.WG entries. The creditor IBAN and BIC come from the IbanSpaww and BicSpaww
' fields that SpawwStart in ModSpaww fills, so that routine must run first. Each step stores a
' progress number in GeneralFunctions.Fase before its work, so the value left there shows which
' element was being built when an exception reached the Catch.
Imports System.IO
Imports SelnoDor

Module ModSepa

    ''' <summary>
    ''' Returns True only after the whole file has been written and closed; any exception is
    ''' reported through ErModule and ErPres, and the function then returns its default False.
    ''' msBedrag is the amount text and msKenmerk the free remittance text. msBetaaldate is the
    ''' payment date, expected as 10 characters with the day at positions 0–1, the month at 3–4 and
    ''' the year at 6–9.
    ''' </summary>
    Public Function MaakSepa(ByVal msBestand As String, ByVal msBedrag As String, ByVal msBetaaldate As String, ByVal msKenmerk As String) As Boolean
        Dim mRegel As String
        Dim msXML() As String
        Dim miTel As Integer
        Dim miTeller As Integer
        Dim mBedrag As String
        Dim mRekeningNr As String
        Dim BIC As String
        Dim Informatie As String
        Dim b As System.IO.StreamWriter
        Dim Datum As String

        Try
            GeneralFunctions.Fase = 10

            'opslaan informatie
            ReDim msXML(30000)
            ' msXML holds one output line per slot. Slot 0 is never used because miTel is
            ' incremented before each store, so miTel always equals the index of the last filled
            ' line and the write loop runs from 1 to miTel. The document needs well under a
            ' hundred lines, far inside the 30000 slots.
            GeneralFunctions.Fase = 1

            'xml beginregels
            miTel += 1
            ' The declared UTF-8 encoding matches the encoding File.CreateText uses when the file
            ' is written at the end.
            mRegel = "<?xml version=" + Chr(34) + "1.0" + Chr(34) + " encoding=" + Chr(34) + "UTF-8" + Chr(34) + "?>"
            msXML(miTel) = mRegel

            GeneralFunctions.Fase = 2


            miTel += 1
            ' The root element is split over two lines: this one opens the tag with the default
            ' namespace and leaves it unclosed, and the next line adds the xsi namespace and the
            ' closing ">".
            mRegel = "<Document xmlns=" + Chr(34) + "urn:iso:std:iso:20022:tech:xsd:pain.001.001.03" + Chr(34)
            msXML(miTel) = mRegel

            GeneralFunctions.Fase = 3


            miTel += 1
            mRegel = "xmlns:xsi=" + Chr(34) + "http://www.w3.org/2001/XMLSchema-instance" + Chr(34) + ">"
            msXML(miTel) = mRegel


            'xml gegevens invullen
            GeneralFunctions.Fase = 16

            miTel += 1
            ' The leading tab characters only mirror nesting depth for readability; XML parsers
            ' ignore them.
            mRegel = Chr(9) + "<CstmrCdtTrfInitn>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 18
            miTel += 1
            mRegel = Chr(9) + Chr(9) + "<GrpHdr>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 20

            Dim dag As String
            Dim maand As String
            Dim uur As String
            Dim minuut As String
            Dim seconde As String
            miTel += 1
            ' The message id starts as "MID", the number from WgNr and a dash; the timestamp
            ' appended below gives "MID" + WgNr + "-yyyy-MM-ddTHH:mm:ss".
            mRegel = "MID" + GeneralFunctions.WgNr + "-"

            dag = DateTime.Today.Day.ToString()
            ' Each date and time part is left-padded to two digits, e.g. day 7 becomes "07", so
            ' the id and timestamp keep a fixed width.
            If (dag.Length = 1) Then dag = "0" + dag

            maand = DateTime.Today.Month.ToString
            If (maand.Length = 1) Then maand = "0" + maand

            ' TimeOfDay supplies the current clock time while DateTime.Today supplies the date;
            ' the two are read separately.
            uur = TimeOfDay.Hour.ToString()
            If (uur.Length = 1) Then uur = "0" + uur

            minuut = TimeOfDay.Minute.ToString()
            If (minuut.Length = 1) Then minuut = "0" + minuut

            seconde = TimeOfDay.Second.ToString()
            If (seconde.Length = 1) Then seconde = "0" + seconde
            mRegel = Chr(9) & Chr(9) & Chr(9) & "<MsgId>" & mRegel & DateTime.Today.Year & "-" & maand & "-" & dag & "T" & uur & ":" & minuut & ":" & seconde & "</MsgId>"
            msXML(miTel) = mRegel
            GeneralFunctions.Fase = 22
            miTel += 1

            ' Hour, minute and second are read from the clock again for CreDtTm, so they can be a
            ' second later than those in MsgId. Day and month are reused from the MsgId step.
            uur = TimeOfDay.Hour.ToString()
            If (uur.Length = 1) Then uur = "0" + uur

            minuut = TimeOfDay.Minute.ToString()
            If (minuut.Length = 1) Then minuut = "0" + minuut

            seconde = TimeOfDay.Second.ToString()
            If (seconde.Length = 1) Then seconde = "0" + seconde
            mRegel = Chr(9) & Chr(9) & Chr(9) & "<CreDtTm>" & DateTime.Today.Year & "-" & maand & "-" & dag & "T" & uur & ":" & minuut & ":" & seconde & "</CreDtTm>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 231
            miTel += 1
            ' Exactly one transaction is written, so NbOfTxs is 1 here and again in PmtInf, and
            ' both CtrlSum values equal the single instructed amount.
            mRegel = Chr(9) + Chr(9) + Chr(9) + "<NbOfTxs>1</NbOfTxs>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 232
            miTel += 1
            ' mBedrag is computed once and reused for both control sums and InstdAmt. FormatNumber
            ' is asked for two decimals, and any comma in its output is turned into a period as
            ' XML decimals need, e.g. "12,50" becomes "12.50".
            mBedrag = GeneralFunctions.FormatNumber(msBedrag.ToString, 2, False, True, False, 0).Replace(",", ".")
            mRegel = Chr(9) + Chr(9) + Chr(9) + "<CtrlSum>" + mBedrag + "</CtrlSum>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 28
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + "<InitgPty>"
            msXML(miTel) = mRegel

            GeneralFunctions.Fase = 30
            miTel += 1
            ' The initiating party name is WG(48) when it is neither blank nor "0", otherwise
            ' WG(1). SecurityElement.Escape turns &, <, >, quotes and apostrophes into XML
            ' entities here, unlike the debtor name further down.
            If (GeneralFunctions.WG(48).Trim() <> "" And GeneralFunctions.WG(48) <> "0") Then
                mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<Nm>" + System.Security.SecurityElement.Escape(GeneralFunctions.WG(48).Trim()) + "</Nm>"
            Else
                mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<Nm>" + System.Security.SecurityElement.Escape(GeneralFunctions.WG(1).Trim()) + "</Nm>"
            End If
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 98
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + "</InitgPty>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 99
            miTel += 1
            mRegel = Chr(9) + Chr(9) + "</GrpHdr>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 100
            miTel += 1
            mRegel = Chr(9) + Chr(9) + "<PmtInf>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 102
            miTel += 1
            ' The payment information id embeds msBetaaldate exactly as passed, without
            ' reformatting.
            mRegel = Chr(9) + Chr(9) + Chr(9) + "<PmtInfId>PAWWpremies dd " + msBetaaldate + "</PmtInfId>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 104
            miTel += 1
            ' TRF marks the payment method as a credit transfer; BtchBookg false asks that the
            ' transaction not be booked as one batch entry.
            mRegel = Chr(9) + Chr(9) + Chr(9) + "<PmtMtd>TRF</PmtMtd>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 106
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + "<BtchBookg>false</BtchBookg>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 107
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + "<NbOfTxs>1</NbOfTxs>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 108
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + "<CtrlSum>" + mBedrag + "</CtrlSum>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 107
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + "<PmtTpInf>"
            msXML(miTel) = mRegel

            GeneralFunctions.Fase = 110
            miTel += 1
            ' Service level SEPA and category purpose SALA mark the payment as a SEPA transfer
            ' with a salary purpose.
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<SvcLvl> <Cd>SEPA</Cd> </SvcLvl>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 112
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<CtgyPurp><Cd>SALA</Cd></CtgyPurp>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 117
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + "</PmtTpInf>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 118
            miTel += 1
            ' Reorders the day-month-year input into the yyyy-mm-dd form the requested execution
            ' date needs, skipping the separator characters at positions 2 and 5. An input shorter
            ' than 10 characters makes Substring throw, which ends in the Catch and returns False.
            Datum = msBetaaldate.Substring(6, 4) + "-" + msBetaaldate.Substring(3, 2) + "-" + msBetaaldate.Substring(0, 2)
            mRegel = Chr(9) + Chr(9) + Chr(9) + "<ReqdExctnDt>" + Datum + "</ReqdExctnDt>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 120
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + "<Dbtr>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 121
            miTel += 1
            ' Uses the same WG(48)/WG(1) choice as the initiating party, but "&" is deleted
            ' instead of escaped. The whole line then goes through Diakriet so accented letters
            ' become plain ASCII; the tags and tabs are ASCII and pass through unchanged.
            If (GeneralFunctions.WG(48).Trim() <> "" And GeneralFunctions.WG(48) <> "0") Then
                mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<Nm>" + GeneralFunctions.WG(48).Trim().Replace("&", "") + "</Nm>"
            Else
                mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<Nm>" + GeneralFunctions.WG(1).Trim().Replace("&", "") + "</Nm>"
            End If
            msXML(miTel) = Diakriet(mRegel)


            GeneralFunctions.Fase = 129
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + "</Dbtr>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 130
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + "<DbtrAcct>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 131
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<Id>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 133
            miTel += 1
            ' WG(11) is read as a fixed-width record: the first 34 characters, trimmed, are the
            ' debtor IBAN, and the next 11, trimmed, are the BIC. It must be at least 45
            ' characters long, or one of the Substring calls throws and MaakSepa returns False.
            mRekeningNr = GeneralFunctions.WG(11).Substring(0, 34).Trim()
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<IBAN>" + mRekeningNr + "</IBAN>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 138
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "</Id>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 139
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + "</DbtrAcct>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 140
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + "<DbtrAgt>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 141
            miTel += 1

            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<FinInstnId>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 143
            miTel += 1
            ' Takes characters 34 to 44 of WG(11), following the fixed layout used for the IBAN
            ' above.
            BIC = GeneralFunctions.WG(11).Substring(34, 11).Trim()
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<BIC>" + BIC + "</BIC>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 148
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "</FinInstnId>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 149
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + "</DbtrAgt>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 160
            miTel += 1
            ' SLEV sets the charge bearer to follow the service level. After this, the single
            ' CdtTrfTxInf transaction block is built.
            mRegel = Chr(9) + Chr(9) + Chr(9) + "<ChrgBr>SLEV</ChrgBr>"
            msXML(miTel) = mRegel

            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + "<CdtTrfTxInf>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 212
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<PmtId>"
            msXML(miTel) = mRegel

            miTel += 1
            ' The end-to-end id is the payment date text followed by a fixed code, so two files
            ' made for the same date carry the same id.
            Informatie = msBetaaldate + "SPAWW"
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<EndToEndId>" + Informatie + "</EndToEndId>"
            msXML(miTel) = mRegel

            GeneralFunctions.Fase = 218
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "</PmtId>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 220
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<Amt>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 222
            miTel += 1
            ' The amount is always stated in EUR, using the same mBedrag text as both control
            ' sums.
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<InstdAmt Ccy=" + Chr(34) + "EUR" + Chr(34) + ">" + mBedrag + "</InstdAmt>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 229
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "</Amt>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 230
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<CdtrAgt>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 232
            miTel += 1

            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<FinInstnId>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 234
            miTel += 1
            ' The creditor agent BIC here and the creditor IBAN below come from the BicSpaww and
            ' IbanSpaww module fields that SpawwStart assigns; the creditor name is a fixed
            ' literal.
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<BIC>" + BicSpaww + "</BIC>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 236
            miTel += 1

            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + "</FinInstnId>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 239
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "</CdtrAgt>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 240
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<Cdtr>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 244
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<Nm>SPAWW</Nm>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 249
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "</Cdtr>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 250
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<CdtrAcct>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 252
            miTel += 1

            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<Id>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 254
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<IBAN>" + IbanSpaww + "</IBAN>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 256
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + "</Id>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 257
            miTel += 1
            If (mRegel.Length > 70) Then mRegel = mRegel.Substring(0, 70)
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<Nm>SPAWW</Nm>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 259
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + ("</CdtrAcct>")
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 230
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<RmtInf>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 232
            miTel += 1

            ' msKenmerk is written into the unstructured remittance field as given.
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + "<Ustrd>" + msKenmerk + "</Ustrd>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 239
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + Chr(9) + "</RmtInf>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 299
            miTel += 1
            mRegel = Chr(9) + Chr(9) + Chr(9) + "</CdtTrfTxInf>"
            msXML(miTel) = mRegel


            'xml afsluit regels
            GeneralFunctions.Fase = 816
            miTel += 1
            mRegel = Chr(9) + Chr(9) + "</PmtInf>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 820
            miTel += 1
            mRegel = Chr(9) + "</CstmrCdtTrfInitn>"
            msXML(miTel) = mRegel


            GeneralFunctions.Fase = 821
            miTel += 1
            mRegel = "</Document>"
            msXML(miTel) = mRegel

            'opslaan sepa file
            If System.IO.File.Exists(msBestand) Then
                ' Any existing file at msBestand is deleted and GeneralFunctions.Pause(1) is
                ' called before the file is recreated, so the new document fully replaces the old
                ' one.
                System.IO.File.Delete(msBestand)
                GeneralFunctions.Pause(1)
            End If

            ' CreateText opens the path for writing with UTF-8 encoding; each filled slot, 1
            ' through miTel, becomes one line.
            b = System.IO.File.CreateText(msBestand)

            For miTeller = 1 To miTel
                b.WriteLine(msXML(miTeller))
            Next miTeller

            ' Flush and Close commit the text to disk before the result is set to True.
            b.Flush()
            b.Close()

            ' Reached only when every step above has succeeded.
            MaakSepa = True


        Catch ex As Exception
            GeneralFunctions.ErModule = "LA(dn) - ModSepa - MaakSepa"
            GeneralFunctions.ErPres()
        End Try

        ' Returns the function's own result variable: True after a successful write, otherwise the
        ' Boolean default False.
        Return MaakSepa

    End Function


    ''' <summary>
    ''' Replaces accented Latin letters with their unaccented ASCII base letter, one character at a
    ''' time, and copies every other character unchanged, e.g. "č" becomes "c" and "Ž" becomes "Z".
    ''' The output always has exactly as many characters as the input. An empty input is returned as
    ''' is. On any exception the error is reported and whatever was built so far is returned, which
    ''' for a Nothing input is "" because x.Length throws right after the result is cleared.
    ''' </summary>
    Private Function Diakriet(ByVal x As String) As String
        Dim mj As Integer
        Dim mc As String
        Dim mAscii As Integer

        Try
            Diakriet = ""
            If x.Length > 0 Then

                'ISO 8859-1 (Latin-1) omzetten in gewoon
                Diakriet = ""
                ' Each character is tested first against the literal caron letters, then by its
                ' code point against numeric ranges. The first matching branch wins, so a letter
                ' covered in both places takes the literal mapping.
                For mj = 0 To x.Length - 1
                    mc = x.Substring(mj, 1)


                    If (mc = "č") Then
                        Diakriet += "c"
                    ElseIf (mc = "ď") Then
                        Diakriet += "d"
                    ElseIf (mc = "ě") Then
                        Diakriet += "e"
                    ElseIf (mc = "ľ") Then
                        Diakriet += "l"
                    ElseIf (mc = "ň") Then
                        Diakriet += "n"
                    ElseIf (mc = "ǒ") Then
                        Diakriet += "o"
                    ElseIf (mc = "ř") Then
                        Diakriet += "r"
                    ElseIf (mc = "š") Then
                        Diakriet += "s"
                    ElseIf (mc = "ť") Then
                        Diakriet += "t"
                    ElseIf (mc = "ž") Then
                        Diakriet += "z"

                    ElseIf (mc = "Č") Then
                        Diakriet += "C"
                    ElseIf (mc = "Ď") Then
                        Diakriet += "D"
                    ElseIf (mc = "Ě") Then
                        Diakriet += "E"
                    ElseIf (mc = "Ľ") Then
                        Diakriet += "L"
                    ElseIf (mc = "Ǒ") Then
                        Diakriet += "O"
                    ElseIf (mc = "Ř") Then
                        Diakriet += "R"
                    ElseIf (mc = "Š") Then
                        Diakriet += "S"
                    ElseIf (mc = "Ť") Then
                        Diakriet += "T"
                    ElseIf (mc = "Ž") Then
                        Diakriet += "Z"

                    Else
                        ' AscW gives the character's Unicode code point, so the numeric branches
                        ' do not depend on the system code page.
                        mAscii = AscW(mc)

                        ' Tracing the numeric branches: code point 257 falls in this first branch
                        ' and gives "a", while 256, one less, matches the next branch and gives
                        ' "A".
                        If mAscii >= 224 And mAscii <= 229 Or
                        mAscii = 257 Or mAscii = 259 Or mAscii = 261 Then
                            Diakriet += "a"


                        ElseIf mAscii >= 192 And mAscii <= 197 Or
                        mAscii = 256 Or mAscii = 258 Or mAscii = 260 Then
                            Diakriet += "A"


                        ElseIf mAscii = 231 Or
                        mAscii = 263 Or mAscii = 265 Or mAscii = 267 Or mAscii = 269 Then
                            Diakriet += "c"


                        ElseIf mAscii = 199 Or
                        mAscii = 262 Or mAscii = 264 Or mAscii = 266 Or mAscii = 268 Then
                            Diakriet += "C"


                        ElseIf mAscii = 271 Or mAscii = 273 Then
                            Diakriet += "d"


                        ElseIf mAscii = 270 Or mAscii = 272 Then
                            Diakriet += "D"


                        ElseIf mAscii >= 232 And mAscii <= 235 Or
                            mAscii = 275 Or mAscii = 277 Or mAscii = 279 Or
                            mAscii = 281 Or mAscii = 283 Then
                            Diakriet += "e"


                        ElseIf mAscii >= 200 And mAscii <= 203 Or
                            mAscii = 274 Or mAscii = 276 Or mAscii = 278 Or
                            mAscii = 280 Or mAscii = 282 Then
                            Diakriet += "E"


                        ElseIf mAscii = 285 Or mAscii = 287 Or
                            mAscii = 289 Or mAscii = 291 Then
                            Diakriet += "g"


                        ElseIf mAscii = 284 Or mAscii = 286 Or
                        mAscii = 288 Or mAscii = 290 Then
                            Diakriet += "G"


                        ElseIf mAscii = 293 Or mAscii = 295 Then
                            Diakriet += "h"


                        ElseIf mAscii = 292 Or mAscii = 294 Then
                            Diakriet += "H"


                        ElseIf mAscii >= 236 And mAscii <= 239 Or
                        mAscii = 297 Or mAscii = 299 Or mAscii = 301 Or
                        mAscii = 303 Or mAscii = 305 Then
                            Diakriet += "i"


                        ElseIf mAscii >= 204 And mAscii <= 207 Or
                        mAscii = 296 Or mAscii = 298 Or mAscii = 300 Or
                            mAscii = 302 Or mAscii = 304 Then
                            Diakriet += "I"


                        ElseIf mAscii = 309 Then
                            Diakriet += "j"


                        ElseIf mAscii = 308 Then
                            Diakriet += "J"


                        ElseIf mAscii = 311 Or mAscii = 312 Then
                            Diakriet += "k"


                        ElseIf mAscii = 310 Then
                            Diakriet += "K"


                        ElseIf mAscii = 314 Or
                        mAscii = 316 Or mAscii = 318 Or
                        mAscii = 320 Or mAscii = 322 Then
                            Diakriet += "l"


                        ElseIf mAscii = 313 Or
                        mAscii = 315 Or mAscii = 317 Or
                        mAscii = 319 Or mAscii = 321 Then
                            Diakriet += "L"


                        ElseIf mAscii = 241 Or
                        mAscii = 324 Or mAscii = 326 Or
                            mAscii = 328 Or mAscii = 331 Then
                            Diakriet += "n"


                        ElseIf mAscii = 209 Or
                        mAscii = 323 Or mAscii = 325 Or
                            mAscii = 327 Or mAscii = 330 Then
                            Diakriet += "N"


                        ElseIf mAscii >= 242 And mAscii <= 246 Or
                            mAscii = 248 Or
                            mAscii = 333 Or mAscii = 335 Or mAscii = 337 Then
                            Diakriet += "o"


                        ElseIf mAscii >= 210 And mAscii <= 214 Or
                            mAscii = 216 Or
                            mAscii = 332 Or mAscii = 334 Or mAscii = 336 Then
                            Diakriet += "O"


                        ElseIf mAscii = 341 Or mAscii = 343 Or
                            mAscii = 345 Then
                            Diakriet += "r"


                        ElseIf mAscii = 340 Or mAscii = 342 Or
                        mAscii = 344 Then
                            Diakriet += "R"


                        ElseIf mAscii = 347 Or mAscii = 349 Or
                        mAscii = 351 Or mAscii = 353 Then
                            Diakriet += "s"


                        ElseIf mAscii = 346 Or mAscii = 348 Or
                        mAscii = 350 Or mAscii = 352 Then
                            Diakriet += "S"


                        ElseIf mAscii = 355 Or mAscii = 357 Or
                        mAscii = 359 Then
                            Diakriet += "t"


                        ElseIf mAscii = 354 Or mAscii = 356 Or
                        mAscii = 358 Then
                            Diakriet += "T"


                        ElseIf mAscii >= 249 And mAscii <= 252 Or
                            mAscii = 361 Or mAscii = 363 Or mAscii = 365 Or
                            mAscii = 367 Or mAscii = 369 Or mAscii = 371 Then
                            Diakriet += "u"


                        ElseIf mAscii >= 217 And mAscii <= 220 Or
                            mAscii = 360 Or mAscii = 362 Or mAscii = 364 Or
                            mAscii = 366 Or mAscii = 368 Or mAscii = 370 Then
                            Diakriet += "U"


                        ElseIf mAscii = 373 Then
                            Diakriet += "w"


                        ElseIf mAscii = 372 Then
                            Diakriet += "W"


                        ElseIf mAscii = 253 Or mAscii = 255 Or mAscii = 375 Then
                            Diakriet += "y"


                        ElseIf mAscii = 221 Or mAscii = 376 Or
                            mAscii = 374 Then
                            Diakriet += "Y"


                        ElseIf mAscii = 378 Or mAscii = 380 Or mAscii = 382 Then
                            Diakriet += "z"


                        ElseIf mAscii = 377 Or mAscii = 379 Or mAscii = 381 Then
                            Diakriet += "Z"


                        ElseIf mAscii = 230 Then
                            ' The remaining branches map single code points to one letter each,
                            ' e.g. 230 gives "a" and 223 gives "s", which keeps the output the
                            ' same length as the input.
                            Diakriet += "a"

                        ElseIf mAscii = 156 Or mAscii = 339 Then
                            Diakriet += "o"

                        ElseIf mAscii = 307 Then
                            Diakriet += "y"

                        ElseIf mAscii = 223 Then
                            Diakriet += "s"

                        ElseIf mAscii = 198 Then
                            Diakriet += "A"

                        ElseIf mAscii = 140 Or mAscii = 338 Then
                            Diakriet += "O"

                        ElseIf mAscii = 306 Then
                            Diakriet += "Y"

                        Else
                            ' Anything left unmatched, including all ASCII, is appended unchanged.
                            Diakriet += mc
                        End If

                    End If
                Next
            Else
                Diakriet = x
            End If


        Catch ex As Exception
            ' On this error path the partly built result stays as the return value.
            GeneralFunctions.ErModule = "LA(dn) - ModLA - Diakriet"
            GeneralFunctions.ErPres()
        End Try

    End Function

End Module
