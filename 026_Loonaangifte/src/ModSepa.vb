Imports System.IO
Imports SelnoDor

''' <summary>
''' The payment file of the wage-tax return (btnSepa on Frm6PrLA): one ISO 20022 pain.001.001.03
''' credit transfer of the amount due from the employer's account (WG(11): IBAN in the first 34
''' characters, BIC in the next 11) to the tax office (IbanBeldienstNorm, BicBeldienstNorm), with
''' the payment reference as remittance text. The same layout as the suite's other SEPA file.
''' </summary>
Module ModSepa

    ''' <summary>
    ''' Returns True once the file is written. msBetaaldate is dd-mm-yyyy; any error is reported
    ''' through ErPres and gives False.
    ''' </summary>
    Public Function MaakSepa(ByVal msBestand As String, ByVal msBedrag As String, ByVal msBetaaldate As String, ByVal msKenmerk As String) As Boolean
        ' Builds the whole payment message as tab-indented lines in memory and writes it to disk
        ' in one call at the end. As a result, an error while preparing values or assembling lines
        ' leaves no file behind. Fase is set to 10, 20 and 30 before each stage, so when an error
        ' reaches ErPres the shared state shows whether it came from preparing values, assembling
        ' lines or writing. The message holds one transaction, so both NbOfTxs fields are 1 and
        ' both CtrlSum fields repeat the instructed amount.
        Try
            GeneralFunctions.Fase = 10
            Dim T1 As String = vbTab, T2 As String = vbTab & vbTab, T3 As String = vbTab & vbTab & vbTab
            Dim T4 As String = T3 & vbTab, T5 As String = T4 & vbTab, T6 As String = T5 & vbTab
            ' The comma is turned into a dot because Val only reads a dot as the decimal sign, and
            ' the invariant culture makes the output always use a dot. For example, "1234,5"
            ' becomes 1234.5 and then "1234.50", while text with no leading number gives "0.00".
            Dim Bedrag As String = Val(msBedrag.Replace(",", ".")).ToString("0.00", Globalization.CultureInfo.InvariantCulture)
            ' The time is read once so that MsgId and CreDtTm carry the same timestamp.
            Dim Nu As Date = Date.Now
            Dim Naam As String = GeneralFunctions.WG(1).Trim()
            ' WG(48) replaces WG(1) as the payer name only when it is neither blank nor "0".
            If GeneralFunctions.WG(48).Trim() <> "" And GeneralFunctions.WG(48) <> "0" Then Naam = GeneralFunctions.WG(48).Trim()
            ' A bare ampersand would make the XML text invalid, so it is removed.
            Naam = Naam.Replace("&", "")
            ' The 45 spaces of padding keep the fixed Substring(0, 34) and Substring(34, 11) calls
            ' below from throwing when WG(11) is short or empty. For example, an 18-character
            ' value yields that IBAN and an empty BIC after trimming.
            Dim Rekening As String = GeneralFunctions.WG(11) & Space(45)
            ' Characters are taken by fixed position, so input shorter than ten characters throws
            ' and the function returns False through the Catch.
            Dim Datum As String = msBetaaldate.Substring(6, 4) & "-" & msBetaaldate.Substring(3, 2) & "-" & msBetaaldate.Substring(0, 2)

            GeneralFunctions.Fase = 20
            Dim Regels As New List(Of String) From {
                "<?xml version=""1.0"" encoding=""UTF-8""?>",
                "<Document xmlns=""urn:iso:std:iso:20022:tech:xsd:pain.001.001.03""",
                "xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">",
                T1 & "<CstmrCdtTrfInitn>",
                T2 & "<GrpHdr>",
                T3 & "<MsgId>MID" & GeneralFunctions.WgNr & "-" & Nu.ToString("yyyy-MM-ddTHH:mm:ss") & "</MsgId>",
                T3 & "<CreDtTm>" & Nu.ToString("yyyy-MM-ddTHH:mm:ss") & "</CreDtTm>",
                T3 & "<NbOfTxs>1</NbOfTxs>",
                T3 & "<CtrlSum>" & Bedrag & "</CtrlSum>",
                T3 & "<InitgPty>", T4 & "<Nm>" & Naam & "</Nm>", T3 & "</InitgPty>",
                T2 & "</GrpHdr>",
                T2 & "<PmtInf>",
                T3 & "<PmtInfId>Loonheffingen dd " & msBetaaldate & "</PmtInfId>",
                T3 & "<PmtMtd>TRF</PmtMtd>",
                T3 & "<BtchBookg>false</BtchBookg>",
                T3 & "<NbOfTxs>1</NbOfTxs>",
                T3 & "<CtrlSum>" & Bedrag & "</CtrlSum>",
                T3 & "<PmtTpInf>", T4 & "<SvcLvl><Cd>SEPA</Cd></SvcLvl>", T3 & "</PmtTpInf>",
                T3 & "<ReqdExctnDt>" & Datum & "</ReqdExctnDt>",
                T3 & "<Dbtr>", T4 & "<Nm>" & Naam & "</Nm>", T3 & "</Dbtr>",
                T3 & "<DbtrAcct>", T4 & "<Id>", T5 & "<IBAN>" & Rekening.Substring(0, 34).Trim() & "</IBAN>", T4 & "</Id>", T3 & "</DbtrAcct>",
                T3 & "<DbtrAgt>", T4 & "<FinInstnId>", T5 & "<BIC>" & Rekening.Substring(34, 11).Trim() & "</BIC>", T4 & "</FinInstnId>", T3 & "</DbtrAgt>",
                T3 & "<ChrgBr>SLEV</ChrgBr>",
                T3 & "<CdtTrfTxInf>",
                T4 & "<PmtId>", T5 & "<EndToEndId>" & msKenmerk & "</EndToEndId>", T4 & "</PmtId>",
                T4 & "<Amt>", T5 & "<InstdAmt Ccy=""EUR"">" & Bedrag & "</InstdAmt>", T4 & "</Amt>",
                T4 & "<CdtrAgt>", T5 & "<FinInstnId>", T6 & "<BIC>" & BicBeldienstNorm & "</BIC>", T5 & "</FinInstnId>", T4 & "</CdtrAgt>",
                T4 & "<Cdtr>", T5 & "<Nm>Belastingdienst</Nm>", T4 & "</Cdtr>",
                T4 & "<CdtrAcct>", T5 & "<Id>", T6 & "<IBAN>" & IbanBeldienstNorm & "</IBAN>", T5 & "</Id>", T4 & "</CdtrAcct>",
                T4 & "<RmtInf>", T5 & "<Ustrd>" & msKenmerk & "</Ustrd>", T4 & "</RmtInf>",
                T3 & "</CdtTrfTxInf>",
                T2 & "</PmtInf>",
                T1 & "</CstmrCdtTrfInitn>",
                "</Document>"}

            GeneralFunctions.Fase = 30
            ' The target path is recorded just before writing so that an I/O error report names
            ' this file.
            GeneralFunctions.ErBnaam = msBestand
            ' File.WriteAllLines replaces any existing file and writes UTF-8 without a byte order
            ' mark, which matches the XML declaration.
            File.WriteAllLines(msBestand, Regels)
            Return True
        Catch ex As Exception
            GeneralFunctions.ErModule = "LA(dn) - ModSepa - MaakSepa"
            GeneralFunctions.ErPres()
        End Try
        ' This line is reached only after the Catch has run.
        Return False
    End Function

End Module
