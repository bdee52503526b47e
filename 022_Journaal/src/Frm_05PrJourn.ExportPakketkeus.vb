' Turns one journal amount, chosen by period, account row and column, into an export line in the
' layout of the bookkeeping package named in BHP(1). XPakketkeus picks the builder routine from
' that name. Each builder assembles its fields in a local string and copies it into the form's
' ExpRegel field only at the end. The builders share form state: Fase marks the field being built,
' Oude and Getal hold intermediate values, and Accept and Yuki also carry EersteKeer and YukiNr
' between calls.
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm_05PrJourn
    Inherits Form

    Public Sub XPakketkeus(xPerPr As Integer, xT As Integer, xY As Integer)

        ' The field is emptied for every package except Informer Online, whose routine is called
        ' with the previous contents still in place.
        If UCase(BHP(1)) <> "INFORMER ONLINE" Then ExpRegel = ""

        ' Matching ignores case because the setting is upper-cased, and a name with no Case leaves
        ' ExpRegel empty. Several names share a builder: both Grote Beer spellings use the Exact
        ' one, Asperion the Twinfield one, and Afas and Microstar the Excel one.
        Select Case UCase(BHP(1))
            Case "ACCEPT" : XXAccept(xPerPr, xT, xY)
            Case "ACCOUNTVIEW" : XXAccountview(xPerPr, xT, xY)
            Case "AMF2000" : XXAMF2000(xPerPr, xT, xY)
            Case "SAP" : XXSap(xPerPr, xT, xY)
            Case "WINADM" : XXWinAdm(xPerPr, xT, xY)
            Case "CASH" : XXCash(xPerPr, xT, xY)
            Case "DAVI ACCOUNT/DAVILEX ONLINE" : XXDaviAccount(xPerPr, xT, xY)
            Case "E-BOEKHOUDEN" : XXEboekhouden(xPerPr, xT, xY)
            Case "EXACT" : XXExact(xPerPr, xT, xY)
            Case "GROTEBEER" : XXExact(xPerPr, xT, xY)
            Case "GROTE BEER" : XXExact(xPerPr, xT, xY)
            Case "EXACT-GLOBE" : XXEXACTGLOBE(xPerPr, xT, xY)
            Case "EXACT-ONLINE" : XXExactOnline(xPerPr, xT, xY)
            Case "HULST COMPUTER SYSTEMS" : XXBriverenCS(xPerPr, xT, xY)
            Case "INFORMER" : XXInformer(xPerPr, xT, xY)
            Case "INFORMER ONLINE" : XXInformerOnline(xPerPr, xT, xY)
            Case "INTERCHAIN" : XXInterchain(xPerPr, xT, xY)
            Case "MUIS" : XXMuis(xPerPr, xT, xY)
            Case "MKBOEK" : XXMKBoek(xPerPr, xT, xY)
            Case "MINIPAK" : XXMinipak(xPerPr, xT, xY)
            Case "SNELSTART" : XXSnelStart(xPerPr, xT, xY)
            Case "FIS2000" : XXFIS2000(xPerPr, xT, xY)
            Case "KLUWER" : XXKluwer(xPerPr, xT, xY)
            Case "KING" : XXKing(xPerPr, xT, xY)
            Case "FIDURA" : XXFidura(xPerPr, xT, xY)
            Case "UNIT4 MULTIVERS" : XXUnit4Multivers(xPerPr, xT, xY)
            Case "UNIT4-2013" : XXUnit42013(xPerPr, xT, xY)
            Case "UNIT4" : XXUnit4(xPerPr, xT, xY)
            Case "TWINFIELD" : XXTWinfield(xPerPr, xT, xY)
            Case "ASPERION" : XXTWinfield(xPerPr, xT, xY)
            Case "ADFAS" : XXAdfas(xPerPr, xT, xY)
            Case "EXCEL" : XXExcel(xPerPr, xT, xY)
            Case "AFAS" : XXExcel(xPerPr, xT, xY)
            Case "MICROSTAR" : XXExcel(xPerPr, xT, xY)
            Case "MINOX" : XXMinox(xPerPr, xT, xY)
            Case "KLEISTEEN" : XXKleisteen(xPerPr, xT, xY)
            Case "PASTEL PARTNER" : XXPastelPartner(xPerPr, xT, xY)
            Case "REELEEZEE" : XXReeleezee(xPerPr, xT, xY)
            Case "MAMUT" : XXMamut(xPerPr, xT, xY)
            Case "YUKI" : XXYuki(xPerPr, xT, xY)
            Case "OS FINANCIALS" : XXOSFinancials(xPerPr, xT, xY)
            Case "SYNTESS" : XXSyntess(xPerPr, xT, xY)
        End Select

    End Sub

    ''' <summary>
    ''' Builds a semicolon-separated line of journal number, BHP(10), account, column, date, period,
    ''' description and amount, with no trailing separator.
    ''' </summary>
    Public Sub XXExcel(xPerPr As Integer, xT As Integer, xY As Integer)

        Try

            Fase = 0 : ErBnaam = ""
            Dim ExpRegel As String = ""

            Fase = 2 : Oude = JRNlaatste.ToString
            ExpRegel &= Oude & ";"
            Fase = 4 : ExpRegel &= BHP(10) & ";" ' Bestand
            ' The account is cut to the number of characters given in BHP(3), so with BHP(3) = "4"
            ' an account "4000 Lonen" gives "4000". A non-numeric BHP(3) makes Convert.ToInt32
            ' throw while Fase is 6.
            Fase = 6 : ExpRegel &= Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & ";" ' Grootboek
            Fase = 8 : Oude = xY.ToString : ExpRegel &= Oude & ";" ' Kolom
            Fase = 10
            ' Keuze 0 takes each period's own date from PerList, and any other value puts the
            ' single date DDtm on every line.
            If Keuze = 0 Then
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 2)
            Else
                Oude = ConvertDateToString(DDtm, 2)
            End If
            ExpRegel &= Oude & ";"
            Fase = 12 : Oude = xPerPr.ToString : ExpRegel &= Oude & ";"
            Fase = 14
            ' If BHP(6) is empty or "0", the description is derived from the account through
            ' MaakOmschrijving. A "1" gives the fixed payroll text, and any other value is written
            ' literally.
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025 : Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030 : Oude = "Salaris LogiSal"
            Else
                Fase = 1031 : Oude = BHP(6)
            End If
            ExpRegel &= Oude & ";"
            Fase = 16 : Getal = Aa(xY, xT, xPerPr) : Oude = Bedrag(Getal)
            ' Commas from Bedrag become dots, so "12,50" is written as "12.50".
            ExpRegel &= Oude.Replace(",", ".") ' Bedrag

            Me.ExpRegel = ExpRegel
            ExpRegel = ""

            Fase = 99

        Catch ex As Exception
            ' Me.ExpRegel is assigned only after the last field, so after an exception it keeps
            ' the value it had before the call.
            ErModule = "Journaal - FrmPrJourn - XXExcel" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Fields come in a different order than in the Excel layout: date, fixed journal "Memoriaal",
    ''' account, description, journal number as invoice number, amount, VAT code "GEEN", and the
    ''' column last with no separator. The Fase values follow the Excel numbering, not this order.
    ''' </summary>
    Public Sub XXEboekhouden(xPerPr As Integer, xT As Integer, xY As Integer)

        Try

            Fase = 0 : ErBnaam = ""

            Dim ExpRegel As String = ""

            Fase = 10
            If Keuze = 0 Then
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 2)
            Else
                Oude = ConvertDateToString(DDtm, 2)
            End If
            ExpRegel &= Oude & ";" ' datum
            Fase = 4 : ExpRegel &= "Memoriaal" & ";" ' dagboek
            Fase = 6 : ExpRegel &= Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & ";" ' grootboekrekening
            Fase = 14
            ' Same description rule as in XXExcel.
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025 : Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030 : Oude = "Salaris LogiSal"
            Else
                Fase = 1031 : Oude = BHP(6)
            End If
            ExpRegel &= Oude & ";" ' omschrijving
            Fase = 2 : Oude = JRNlaatste.ToString : ExpRegel &= Oude & ";" ' factuurnummer
            Fase = 16 : Getal = Aa(xY, xT, xPerPr) : Oude = Bedrag(Getal)
            ExpRegel &= Oude.Replace(",", ".") & ";" ' bedrag
            ExpRegel &= "GEEN" & ";" ' BTW-code
            Fase = 8 : Oude = xY.ToString : ExpRegel &= Oude ' Kolom

            Me.ExpRegel = ExpRegel
            ExpRegel = ""

            Fase = 99

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXEBoekhouden" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Each line is numbered through the shared YukiNr counter. The date, description and account
    ''' are wrapped in double quotes, while the amount is left unquoted.
    ''' </summary>
    Public Sub XXYuki(xPerPr As Integer, xT As Integer, xY As Integer)

        Try

            Fase = 0 : ErBnaam = ""

            Dim ExpRegel As String = ""

            ' The counter is raised before use, so if YukiNr is 0 the first line gets 1, and the
            ' count carries on across calls.
            Fase = 2 : YukiNr += 1 : ExpRegel &= YukiNr.ToString & ";" ' Nummer
            Fase = 4
            If Keuze = 0 Then
                Oude = ConvertDateToString(CDate(PerList(xPerPr)), 1)
            Else
                Oude = ConvertDateToString(DDtm, 1)
            End If
            ExpRegel &= Chr(34) & Oude & Chr(34) & ";"
            Fase = 6
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025 : Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030 : Oude = "Salaris LogiSal"
            Else
                Fase = 1031 : Oude = BHP(6)
            End If
            ExpRegel &= Chr(34) & Oude & Chr(34) & ";" ' Omschrijving
            Fase = 8 : ExpRegel &= Chr(34) & Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & Chr(34) & ";" ' Grootboek (TekstPakket)
            Fase = 10 : Getal = Aa(xY, xT, xPerPr) : Oude = Bedrag(Getal)
            ExpRegel &= Oude.Replace(",", ".") & ";" ' Bedrag

            ' Yukikvk is appended after the amount's separator only when it is set, so otherwise
            ' the line ends with a semicolon.
            If Yukikvk <> "" Then
                ExpRegel &= Yukikvk
            End If

            Me.ExpRegel = ExpRegel
            ExpRegel = ""

            Fase = 99

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXYuki" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Produces a block of numbered records, one per text line. The header records come only while
    ''' EersteKeer is True, and the flag is then cleared, so later calls give only records 04 to 99.
    ''' </summary>
    Public Sub XXAccept(xPerPr As Integer, xT As Integer, xY As Integer)

        Try

            Fase = 0 : ErBnaam = ""

            Dim ExpRegel As String = ""

            Fase = 1000
            If EersteKeer = True Then
                Fase = 1010
                ExpRegel &= "ACC90." & WgNr & Environment.NewLine
                ExpRegel &= "00" & Environment.NewLine
                ExpRegel &= "01 " & BHP(10) & Environment.NewLine  ' Bestandsnummer
                ' The invoice number is the next journal number, padded with zeros to six digits,
                ' so JRNlaatste 42 gives "000043".
                Oude = (JRNlaatste + 1).ToString
                While Len(Oude) < 6
                    Oude = "0" & Oude
                End While
                ExpRegel &= "02 " & Oude & Environment.NewLine  ' Factuurnummer
                ' The header date always comes from PerList and ignores Keuze. The slice keeps
                ' characters 1–2, 4–5 and the last two, so a string shaped "dd-mm-yyyy" becomes
                ' "ddmmyy".
                Oude = ConvertDateToString(CDate(PerList(xPerPr)))
                Oude = Strings.Left(Oude, 2) & Mid$(Oude, 4, 2) & Strings.Right(Oude, 2)
                ExpRegel &= "03 " & Oude & Environment.NewLine  ' datum
                Oude = xPerPr.ToString : ExpRegel &= "17 " & Oude & Environment.NewLine  ' Faktuurdeel
                EersteKeer = False
            End If
            Fase = 1020 : ExpRegel &= "04 " & Strings.Left(grt(xT), Convert.ToInt32(BHP(3))) & Environment.NewLine  ' Grootboek
            Fase = 1022
            If BHP(6) = "0" Or BHP(6) = "" Then
                Fase = 1025 : Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030 : Oude = "Salaris LogiSal"
            Else
                Fase = 1031 : Oude = BHP(6)
            End If
            ExpRegel &= "06 " & Oude & Environment.NewLine  ' Omschrijving
            Fase = 1040 : Oude = xY.ToString : ExpRegel &= "07 " & Oude & Environment.NewLine  ' Kolom
            ' Math.Abs drops the sign, so -250 and 250 give the same record, and no comma-to-dot
            ' replacement is done here.
            Fase = 1041 : Getal = Aa(xY, xT, xPerPr) : Getal = Math.Abs(Getal) : Oude = Bedrag(Getal) : ExpRegel &= "10 " & Oude & Environment.NewLine
            ' Record 99 closes the block without a trailing newline.
            Fase = 1045 : ExpRegel &= "99"

            Me.ExpRegel = ExpRegel

            Fase = 1099

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXAccept" : ErPres()
        End Try

    End Sub

End Class
