Imports Microsoft.VisualBasic
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm2Log1
    Inherits System.Windows.Forms.Form

    Friend WithEvents LL As System.Windows.Forms.ListBox

    Public Sub TelGrondslagen()
        Try
            Dim PL, PCode, pi As String
            Dim J1, J2 As Integer
            Dim SomS, SomP As Double
            Dim Beveiligd As Boolean

            'PENSR - grondslag week en peruagrondslag maand. Sectors.
            Fase = 100

            SomS = 0
            SomP = 0

            Fase = 100
            Fase = 103
            'Dit geldt alleen voor voorlopig toegekende eindheffingen nog niet afgedragen. Anders zijn de gegevens
            'al opgenomen in de balans in E.S.

            '20150219 Invulling van 17xx na opmaken lonen J, als gevolg daarvan mogelijk ook invulling Pensioengrondslagen in Loonadm!
            Beveiligd = False : J1 = 1
            Do
                ' The first pass reads the PI entries from SL(16,3) and the second pass reads the
                ' SI entries from SL(16,4). Each pass checks slots 0 to 9, and InStr only finds
                ' the first entry for each slot.
                If J1 = 1 Then PL = SL(16, 3) : pi = "PI" Else PL = SL(16, 4) : pi = "SI"

                Fase = 105
                For J2 = 0 To 9
                    SomS = 0 : SomP = 0
                    ' InStr gives the 1-based start of, e.g., "PI2=". The amount begins 4
                    ' characters later. From "PI2=00129000,1707..." Mid takes "00129000,1", Val
                    ' stops at the comma, and 129000 / 100 gives 1290.00 as the base.
                    Z = InStr(PL, pi & J2.ToString & "=") '1706PI2=00129000,1707PI3=000
                    If Z > 0 Then
                        'Not "bedrijfspensioen bij welk een minimalen %P vereist wordt.
                        'Dan worden bedragen niet opgenomen in de pensioengrondslag bij pensioenpremieaangifte
                        Dim Opnemen As Boolean = True
                        ' The exclusion flags in Emp(94) and Emp(95) only apply when the
                        ' uppercased office name contains one of these four strings. For any other
                        ' office every found slot is counted.
                        If InStr(UCase(instellingen.naamKantoor), "RALNENO") > 0 Or InStr(UCase(instellingen.naamKantoor), "GARROTO") > 0 Or InStr(UCase(instellingen.naamKantoor), "GARVILOR") > 0 Or InStr(UCase(instellingen.naamKantoor), "BRADADOR") > 0 Then
                            'Negeer onderstaand
                            If J1 = 1 Then
                                ' The slot is left out only when both flags are "0". The first
                                ' pass reads flag positions 1 to 10 and the second pass reads
                                ' positions 21 to 30.
                                If Mid(Emp(95), J2 + 1, 1) = "0" And Mid(Emp(94), J2 + 1, 1) = "0" Then Opnemen = False
                            ElseIf J1 = 2 Then
                                If Mid(Emp(95), J2 + 21, 1) = "0" And Mid(Emp(94), J2 + 21, 1) = "0" Then Opnemen = False
                            End If
                        End If
                        If Opnemen Then
                            Dim e As Integer = J2
                            If J1 <> 1 Then e = J2 + 20
                            ' Each product slot takes 30 WG entries. For example, J2 = 2 reads
                            ' WG(112) in the first pass and WG(712) in the second pass, where e =
                            ' 22.
                            PCode = UCase(Trim(WG(22 + ((e + 1) * 30))))  ' 0, 1, 2 etc. = bedragen in grondslag week. A, B, C, D = cumulgrondslagen!

                            'NIEUW PENSIOENREGIME 2015. GRONDSLAG TELLEN OOK VASTE WNS (OKT 2014)

                            Dim pk3 As Integer = 0
                            ' This stops at the first matching code. If no code matches, pk3 stays
                            ' 0 and the amount is dropped without any message.
                            For pk2 As Integer = 1 To PCodelaatste
                                If PCode = ProductCode(pk2) Then pk3 = pk2 : Exit For
                            Next

                            ' Column 2 of PA holds the base and column 1 holds the premium.
                            ' Amounts are added, so calling this twice for the same EN and TN
                            ' counts them twice.
                            If pk3 > 0 Then PA(pk3, 2, EN, TN) += Val(Mid(PL, Z + 4, 10)) / 100
                        End If
                    End If
                Next
                J1 = J1 + 1
            Loop Until J1 > 2
        Catch Exc As Exception
            ' Any error here skips the remaining slots and the second pass.
            ErModule = "PensioenAangifte - FrmLog1 - TelGrondslagen" : ErPres()
        End Try
    End Sub 'TelGrondslagen

    Public Sub PensiAatjes()
        'Deze aangifte sluit aan in de controle van de lijsten. Niet gebruiken voor andere aangiften.
        'Tijdens controle, voor lijst is het nodig een aantal grondslagen op te bouwen.
        Dim Eindslip() As Boolean
        Dim J, PC As Integer
        Dim PCode As String
        Dim SomS, SomP, AantP As Double

        Try
            ' This must run first so that column 2 of PA already holds the bases when the premiums
            ' are added below.
            TelGrondslagen()

            Fase = 1
            ' This adds to the existing total, so each call increases the hours for this EN and
            ' TN.
            GewerkteUren(EN, TN) += Val(SL(5, 4)) 'aantal gewerkte uren TELLEN. Tel maand opzicht jaar 

            Fase = 2
            ' This is only a warning. The out-of-range value is still stored below.
            If Val(WG(18)) < 35 Or Val(WG(18)) > 40 Then
                Oude = "Werkgever > standaard aantal uren/week moet zijn 35 t/m 40. Minder wordt (tzt) afgekeurd."
                LL.Items.Add(Oude)
                If LaSerie = False Then MessageBox.Show(Oude)
            End If
            AantUNormWk(EN, TN) = Val(WG(18))
            ArbDuur(EN, TN) = Val(SL(4, 2))
            'Tel de grondslagen op. Vry simple. Daarvoor de code per sector uitzoeken. 
            'Eerst nulstelling van tellers per maand.
            '******************************************************************************
            Fase = 6
            '*************************************************************************
            ReDim Eindslip(30)
            PC = 1
            Do
                Eindslip(PC) = False
                PC = PC + 1
            Loop Until PC > 30
            Fase = 6053
            J = 19
            ' The end marker is checked before J is incremented, so the first row read is 20.
            Do Until UCase(SL(J, 1)) = "EINDESLIP"
                J = J + 1
                ErBnaam = J.ToString : Fase = 10
                '***************** J is hier jaarloonstaatregelnummer
                'Invulling P grondslagen na code in SL(J,1)
                'Bv 1800 t/m 1999 wordt 100 t/m 200 etc.
                Dim PPC As Integer = 0
                SomS = 0 : SomP = 0
                ' Code 300 falls in the second range and code 800 in the fourth, so both
                ' give 0. Codes 200 to 400 are subtracted and codes 700 to
                ' 900 are added. For example, 303 with 20.00 gives PPC 3 and SomS -20.00, and 703
                ' with 45.50 gives PPC 3 and SomS +45.50. Any other code leaves PPC at 0.
                If Val(SL(J, 1)) >= 200 And Val(SL(J, 1)) < 300 Then 'Is P, kort loon, niet opslaan in PA(.
                    PPC = ConvertToInt32(SL(J, 1)) - 200
                    SomS += Val(SL(J, 3)) * -1
                ElseIf Val(SL(J, 1)) >= 300 And Val(SL(J, 1)) <= 400 Then
                    PPC = ConvertToInt32(SL(J, 1)) - 300
                    SomS += Val(SL(J, 3)) * -1
                ElseIf Val(SL(J, 1)) >= 700 And Val(SL(J, 1)) < 800 Then
                    PPC = ConvertToInt32(SL(J, 1)) - 700
                    SomS += Val(SL(J, 3))
                ElseIf Val(SL(J, 1)) >= 800 And Val(SL(J, 1)) <= 900 Then
                    PPC = ConvertToInt32(SL(J, 1)) - 800
                    SomS += Val(SL(J, 3))
                End If

                ' Only the first line of each slot takes SomP from column 10. Later lines of the
                ' same slot leave SomP at 0.
                If Eindslip(PPC) = False Then
                    SomP = Val(SL(J, 10))
                    Eindslip(PPC) = True
                End If
                Fase = 12
                ' Slots 10 to 19 are skipped completely.
                If PPC >= 10 And PPC < 20 Then
                Else
                    Fase = 21
                    ' PPC 0 means the line had no recognised code, so nothing is stored for it.
                    If PPC > 0 And PPC <= 30 Then
                        PCode = WG(22 + PPC * 30)
                        PCode = Trim(UCase(PCode))
                        ' These codes are cleared on purpose, so they are neither looked up nor
                        ' reported.
                        If PCode = "P" Or Strings.Left(PCode, 3) = "WNS" Or Trim(PCode) = "" Or Trim(UCase(PCode)) = "OV" Then PCode = ""
                        'Elimineer "onbekende" codes die in PensiLijsten 91-110 kunnen komen.
                        Fase = 25
                        Dim pk3 As Integer = 0
                        If PCode <> "" Then
                            Fase = 251
                            Koppeling = 0
                            If WG(43 + (PPC * 30)).Trim <> "" And WG(43 + (PPC * 30)) <> Nothing Then
                            End If
                            Fase = 252
                            pk3 = 0
                            For pk2 As Integer = 1 To PCodelaatste
                                If PCode = ProductCode(pk2) Then pk3 = pk2 : Exit For
                            Next
                            Fase = 253
                            If pk3 = 0 Then
                                ' An unknown SPAWW is not reported, but it is still not counted
                                ' because pk3 stays 0.
                                If PCode <> "SPAWW" Then
                                    LTe = "GEEN HERKENBARE PRODUCTCODE (" & PCode & ") . WORDT NIET OPGENOMEN."
                                    If LaSerie = False Then LL.Items.Add(LTe)
                                    ' Pft counts every problem, but only the first 20 are kept in
                                    ' PrFouten.
                                    VermoedFout = True : Pft += 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                                End If
                            End If
                        End If
                        Fase = 254
                        If pk3 <> 0 Then
                            Fase = 51
                            'NB VB van BinnenKeer de gegevens van de dienstbetrekking bekeken worden.

                            '************************************ Uurloon of bedrag per periode in A(4)
                            Fase = 29
                            Uurl(EN, TN) = "0"
                            'Uurlonen of bedrag per periode waarvoor premie wordt afgedragen.  VB bij verzekering anders dan UWV-verzekeringen.
                            If SectorID = "053" Then
                                'Zie ook bedr of ureruni bij verpl verzekering.
                                If Val(SL(18, 8)) = 0 Then
                                    If pk3 <> 0 Then
                                        LTe = "BEVEILIGING: GEEN VAST OVEREENGEKOMEN LOON IN BOEKING." '3
                                        If LaSerie = False Then LL.Items.Add(LTe)
                                        VermoedFout = True : Pft += 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                                    End If
                                Else
                                    AantP = 0
                                    ' The seventh character of WG(43) chooses the number of
                                    ' periods. Any other value leaves AantP at 0.
                                    If WG(43).Substring(6, 1) = "0" Then
                                        AantP = 261 '0 = 52 vr * 5 dgn =  261
                                    ElseIf WG(43).Substring(6, 1) = "1" Then
                                        'GLOBALE VAR AP
                                        AantP = AP(7)
                                    ElseIf WG(43).Substring(6, 1) = "2" Then
                                        AantP = 260
                                    End If 'NB AantP is type double
                                    'NEW 25 febr 2017. Vergoeding 8 weken zw verlof e/o feestd ivm uitkering uit verz ziekteverzuimverz= vakantie- of feestdagenverg
                                    Uurl(EN, TN) = Mooigetal(AfrondXDec(Val(SL(18, 8)) * 5 / AantP / Val(WG(18)) / (1 + Val(WG(74)) / 100), 2))
                                    Oude = Uurl(EN, TN)
                                    Fase = 1245
                                End If
                            ElseIf Val(SL(14, 2)) <> 0 Then ' Not = 1 which means employments of less then 12 months is not taken into account.
                                Uurl(EN, TN) = Mooigetal(Val(SL(14, 2)))
                            Else
                                Fase = 33
                            End If
                        Else
                            Fase = 63
                            ' The sums are cleared so that nothing is added below for an unknown
                            ' product.
                            pk3 = 0 : SomS = 0 : SomP = 0
                        End If
                        Fase = 71
                        '***************************************************************************
                        '*******************  VORMD_veranderingen_eind - Een maand/week teveel eind cum
                        '***************************************************************************
                        If pk3 <> 0 And SomS <> 0 Then  'Als ik begin sept-programmeer ik herbenoeming, een maand te laat op 1716. ga ik hier in de fout VB!
                            Fase = 77
                            PA(pk3, 1, EN, TN) = PA(pk3, 1, EN, TN) + SomS
                        Else
                            'Als ik begin sept-programmeer ik herbenoeming, een maand te laat op 1716. ga ik hier in de fout VB!
                            Oude = ""
                        End If

                        '***************************************************************************
                        '************* KORTE LONEN NIET OPSLAAN IN PA(. MAAR WOORDEN TAFEL KORTE LONEN AANMAKEN.
                        '****************************************************************************
                        Fase = 666
                    End If
                End If
                Fase = 777
            Loop

            Fase = 779
            Fase = 414
            SomS = 0 : SomP = 0
            Dim S As Integer = -1
            ' S runs from 0 to 9, one for each ResStam entry.
            Do While S < 9
                S = S + 1
                SomS = 0 : SomP = 0
                ' Codes of 4 characters or fewer are ignored.
                If Len(Trim(ResStam(S, 25))) > 4 Then
                    PCode = Trim(ResStam(S, 25))
                    'Get the Productnummer PC. 
                    PC = 0
                    ' There is no Exit For here, so with duplicate codes the last match wins.
                    For pk2 As Integer = 1 To PCodelaatste
                        If PCode = ProductCode(pk2) Then PC = pk2
                    Next
                    If PC = 0 Then
                        LTe = "Pensioenaangifte: DE RV-PRODUCTCODE IS NIET GEVONDEN " & ResStam(S, 25)
                        LL.Items.Add(LTe)
                        VermoedFout = True : Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                    End If
                    Dim J1 As Integer
                    If PC <> 0 Then
                        J1 = 19
                        ' The scan starts at row 20. It picks up code 950 + S, for example 953
                        ' when S = 3.
                        Do Until UCase(SL(J1, 1)) = "EINDESLIP"
                            J1 = J1 + 1
                            Fase = 311
                            If Val(SL(J1, 1)) = 950 + S Then
                                SomS += Val(SL(J1, 3))
                                SomP += Val(SL(J1, 2))
                            End If
                        Loop
                    End If

                    '***************************************************************************
                    '*******************  VORMD Premieonderzoek Veranderingen en eindejaars controle
                    '***************************************************************************
                    '*********************** Noteer de aantallen, die aanwezig zijn in de Personeelslijsten.
                    If PC <> 0 And SomS <> 0 Then
                        PA(PC, 1, EN, TN) = PA(PC, 1, EN, TN) + SomS
                        LL.Items.Add("Resv: Wn: " & EN.ToString & " .Per: " & TN.ToString & ". " & ProductCode(PC) & " premie " & SomS & " gr " & PA(PC, 2, EN, TN))
                        ' PaGeteld marks this product, employee and period as counted.
                        PaGeteld(PC, EN, TN) = True : Refresh()
                    End If
                End If
            Loop
            Oude = ""
        Catch Exc As Exception
            ErModule = "PensioenAangifte - FrmLog1 - SubPensiAatjes" : ErPres()
        End Try
    End Sub 'pensiaatjes

    Public Sub Eindheffingen6()
        Dim PD, JD As Double
        Dim PC, J, T6 As Integer
        Dim strArr() As String

        Try
            Fase = 310
            EHBlaatste = 0
            For J = 1 To 10 : Twee(J) = 0 : Next
            ' ErBnaam first holds the file name and is later reused to hold the position for error
            ' reports.
            ErBnaam = Pad & WgNr & "\" & WgNr & "EINDH.DAT"
            ' If the file cannot be opened, the Catch below sees Fase 801 and leaves without an
            ' error. EHBlaatste then stays 0.
            Fase = 801
            Using srI As New Microsoft.VisualBasic.FileIO.TextFieldParser(ErBnaam) 'EindheffingsPremies
                Fase = 6
                With srI
                    .TextFieldType = FileIO.FieldType.Delimited
                    .Delimiters = New String() {","}
                    Try
                        Do Until .EndOfData
                            strArr = .ReadFields
                            ' Rows and fields are 1-based in EHB. Field 2 is the date, field 6 is
                            ' the levy code and field 13 is the amount.
                            T6 = T6 + 1

                            For J = 0 To strArr.Length - 1
                                PC = PC + 1
                                ErBnaam = PC.ToString & "= " & T6.ToString
                                Oude = strArr(J)
                                EHB(T6, PC) = AanhalingstekensWeg(Oude)
                            Next : PC = 0
                        Loop
                    Catch Exc As Microsoft.VisualBasic.FileIO.MalformedLineException
                        ' A malformed line ends the reading. The rows read before it are still
                        ' totalled.
                        ErBnaam = ErBnaam & " malformed" : ErPres()
                    Catch Exc As Exception
                        ErPres()
                    End Try
                End With
                EHBlaatste = T6
            End Using
            Fase = 313
            For J = 1 To EHBlaatste
                Fase = 4053
                'Lt achter 12 is de eindheffing niet gefound.

                T6 = 0
                ' Both bounds are inclusive. The first of periods 0 to 12 whose range holds the
                ' date sets TN.
                Do
                    JD = DateDiff("d", CDatum(LaTV(T6, 0), "00/00/0000"), CDatum(EHB(J, 2), "00/00/0000"))
                    PD = DateDiff("d", CDatum(EHB(J, 2), "00/00/0000"), CDatum(LaTV(T6, 1), "00/00/0000"))
                    If JD >= 0 And PD >= 0 Then TN = T6 : Exit Do
                    T6 = T6 + 1
                Loop Until T6 > 12
                If T6 > 12 Then Continue For

                ' The first two characters of field 6 choose the total. 2B is recognised but not
                ' added anywhere. Any other code shows a message unless LaSerie is set, and is
                ' marked as a suspected error.
                If Strings.Left(EHB(J, 6), 2) = "2B" Then
                ElseIf Strings.Left(EHB(J, 6), 2) = "2C" Then
                    EHFeest(1, TN) = EHFeest(1, TN) + Val(EHB(J, 13))
                ElseIf Strings.Left(EHB(J, 6), 2) = "2E" Then
                    EHLnNat(1, TN) = EHLnNat(1, TN) + Val(EHB(J, 13))
                ElseIf Strings.Left(EHB(J, 6), 2) = "2F" Then
                    EHlnBestKar(1, TN) = EHlnBestKar(1, TN) + Val(EHB(J, 13))
                ElseIf Strings.Left(EHB(J, 6), 2) = "2G" Then
                    EHPublUitk(1, TN) = EHPublUitk(1, TN) + Val(EHB(J, 13))
                ElseIf Strings.Left(EHB(J, 6), 2) = "2H" Then
                    EHBmVerg(1, TN) = EHBmVerg(1, TN) + Val(EHB(J, 13))
                ElseIf Strings.Left(EHB(J, 6), 2) = "2I" Then
                    EHVUT(1, TN) = EHVUT(1, TN) + Val(EHB(J, 13))
                ElseIf Strings.Left(EHB(J, 6), 2) = "2L" Then
                    EHwerk(1, TN) = EHwerk(1, TN) + Val(EHB(J, 13))
                ElseIf Strings.Left(EHB(J, 6), 2) = "2K" Then
                    EHGebrAuto(1, TN) = EHGebrAuto(1, TN) + Val(EHB(J, 13))
                ElseIf Strings.Left(EHB(J, 6), 2) = "2M" Then
                    PsehHgLn(1, TN) = PsehHgLn(1, TN) + Val(EHB(J, 13))
                Else
                    '******************************************************************
                    If Not LaSerie Then MessageBox.Show("EINDHEFFING " & EHB(J, 6) & " KAN NIET WORDEN TOEGEKEND. WAARSCHUW RENVOFEN.")
                    VermoedFout = True
                    '******************************************************************
                End If
            Next 'eindlipentellen
        Catch Exc As Exception
            ' Only the failure to open the file is ignored. Every other error is reported.
            ErModule = "PensioenAangifte - FrmLog1 - SubEindheffingen6" : If Fase = 801 Then Err.Clear() : Exit Sub Else ErPres()
        End Try
    End Sub 'eindheffingen6

End Class
