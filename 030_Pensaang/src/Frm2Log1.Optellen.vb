' Adds one pay slip's figures into the running pension-report totals for employee EN and period
' TN, then appends the slip's coded attributes to DivCod and hands over to PensiAatjes. Header
' values come from fixed SL cells, and the slip lines run from row 20 up to the row before the one
' whose first column reads EINDESLIP. Each pass over those lines picks amounts by pay-code range,
' by flag characters in the LK table for codes 100–199, or by a scheme tag in column 5. Several
' bases are read from numbered asterisk-separated fields of SL(17,5), with their premiums summed
' from the matching lines. Sector risk codes persist across calls in sectRisCode and WgfSrTeller,
' which choose the fourth index of GrWgf and PrWgf.
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm2Log1
  Inherits Form

  ''' <summary>
  ''' Totals indexed (1, EN, TN) are added to with +=, so repeated calls for the same employee and
  ''' period accumulate; CtrctLn, AantCtrctUrenPWk and DivCod are instead replaced by this slip's
  ''' values. Fase is set before each stage, so after an exception it still holds the last stage
  ''' begun.
  ''' </summary>
  Public Sub Optellen()
    Try
      Dim SectCode As String
      Dim OpgebouwdeRechten As Boolean
      Dim Tel As Integer
      Dim Tel1 As Integer
      Dim Tel2 As Integer
      Dim Tel3 As Integer
      Dim TelSect As Integer
      Dim FoundIt As Boolean

      FoundIt = False
      Fase = 2
      ' For 2013 an empty flag string counts as all four switches on; otherwise SL(19,2) must hold
      ' at least four characters, because its fourth character is read with Substring further
      ' down.
      If Val(Jaar) = 2013 AndAlso Len(SL(19, 2)) = 0 Then
        SL(19, 2) = "1111"
      End If
      ' An amount in SL(15,5) is logged; when the slip has no code 600/800 wage (SL(6,5)+SL(8,5)
      ' is 0) the wage is rebuilt from qualifying slip lines, otherwise the three header amounts
      ' are added together.
      If Val(SL(15, 5)) > 0 Then
        LL.Items.Add(EN & " Artiest beschikking " & SL(15, 5))
        If Val(SL(6, 5)) + Val(SL(8, 5)) = 0 Then
          Fase = 18
          Tel3 = 19
          ' The look-ahead test on row Tel3+1 means the EINDESLIP row itself is never processed,
          ' and the marker must be present for the walk to stop; every later walk follows the same
          ' pattern.
          While SL(Tel3 + 1, 1) <> "EINDESLIP"
            Tel3 += 1
            ' A line counts when its code is 100–199 and LK(4, code-100) has J at any of positions
            ' 11–14, or its column-5 text starts with 1; AndAlso keeps the LK lookup from running
            ' for other codes, so the index stays within 0–99.
            If ((Val(SL(Tel3, 1)) >= 100 And Val(SL(Tel3, 1)) < 200) _
                AndAlso (Mid$(LK(4, ConvertToInt32(SL(Tel3, 1)) - 100), 11, 1) = "J" Or Mid$(LK(4, ConvertToInt32(SL(Tel3, 1)) - 100), 12, 1) = "J" Or Mid$(LK(4, ConvertToInt32(SL(Tel3, 1)) - 100), 13, 1) = "J" Or Mid$(LK(4, ConvertToInt32(SL(Tel3, 1)) - 100), 14, 1) = "J" _
                         Or Mid$(SL(Tel3, 5), 1, 1) = "1")) Then

              LnLbPh(1, EN, TN) += Val(SL(Tel3, 3))
            End If
          End While
        Else
          LnLbPh(1, EN, TN) += Val(SL(6, 5)) + Val(SL(8, 5)) + Val(SL(15, 5))
        End If
      End If
      ' The first SL(19,2) switch puts the gross wage into LnLbPh, with the code 800 part also
      ' kept in LnTabBB; the second switch adds the same sum to LnSV.
      If Strings.Left(SL(19, 2), 1) = "1" Then
        LnLbPh(1, EN, TN) += Val(SL(6, 5)) + Val(SL(8, 5)) ' bruto-loon (code 600/800)
        LnTabBB(1, EN, TN) += Val(SL(8, 5)) ' diverse toeslagen
      End If
      If Mid$(SL(19, 2), 2, 1) = "1" Then
        LnSV(1, EN, TN) += Val(SL(6, 5)) + Val(SL(8, 5)) ' sociale lasten
      End If
      Fase = 4
      'controles geïntroduceerd d.d. 03-06-2010  
      Fase = 4
      If Val(SL(14, 1)) > 0 Then
        PkA(1, EN, TN) += Val(SL(14, 1)) ' premies Ouderdom wet
      End If
      If Val(SL(17, 2)) > 0 Then
        Pk50(1, EN, TN) += Val(SL(17, 2)) ' premies BNA 50+
      End If
      Fase = 7
      LvLpRegToeg(1, EN, TN) += Val(SL(14, 5)) ' loonheffing

      Fase = 8
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        If ((Val(SL(Tel3, 1)) >= 100 And Val(SL(Tel3, 1)) < 200) _
            AndAlso (Mid$(LK(4, ConvertToInt32(SL(Tel3, 1)) - 100), 17, 1) = "J")) Then
          VakBsl(1, EN, TN) += Val(SL(Tel3, 3))
        End If
      End While
      Fase = 9
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        If (Val(SL(Tel3, 1)) = 951) Then
          OpgRchtVakbsl(1, EN, TN) += Val(SL(Tel3, 3))
        End If
      End While
      Fase = 12
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        ' Position 28 of the LK flag string is a category letter: C feeds ExtrSal here, V feeds
        ' VerstrAanv, W, A, V and E together feed WrdLn, and A and E also feed PrGebrAut and
        ' WrknBijdrAut further on.
        If ((Val(SL(Tel3, 1)) >= 100 And Val(SL(Tel3, 1)) < 200) _
            AndAlso (Mid$(LK(4, ConvertToInt32(SL(Tel3, 1)) - 100), 28, 1) = "C")) Then
          ExtrSal(1, EN, TN) += Val(SL(Tel3, 3))
        End If
      End While
      Fase = 13
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        If ((Val(SL(Tel3, 1)) >= 100 And Val(SL(Tel3, 1)) < 200) _
            AndAlso (Mid$(LK(4, ConvertToInt32(SL(Tel3, 1)) - 100), 28, 1) = "V")) Then
          VerstrAanv(1, EN, TN) += Val(SL(Tel3, 3))
        End If
      End While
      Fase = 14
      Tel1 = 0
      Tel2 = 0
      Tel = -1
      ' Scans ResStam rows 0–9; a column-15 code above 100 and below 200 with category C yields
      ' reservation code 950 plus the row index. Only the first two are kept, e.g. rows 3 and 6
      ' give Tel1 = 953 and Tel2 = 956.
      While Tel < 9
        Tel += 1
        If (Val(ResStam(Tel, 15)) > 100 And Val(ResStam(Tel, 15)) < 200) Then
          Oude = Mid$(LK(4, ConvertToInt32(ResStam(Tel, 15)) - 100), 28, 1)
          If Mid$(LK(4, ConvertToInt32(ResStam(Tel, 15)) - 100), 28, 1) = "C" Then
            If Tel1 = 0 Then
              Tel1 = 950 + Tel
            ElseIf Tel2 = 0 Then
              Tel2 = 950 + Tel
            End If
          End If
        End If
      End While
      Fase = 16
      ' Each recorded reservation code is summed from slip lines carrying exactly that code; a
      ' code left at 0 skips its pass.
      If Tel1 >= 950 And Tel1 < 960 Then
        Tel3 = 19
        While SL(Tel3 + 1, 1) <> "EINDESLIP"
          Tel3 += 1
          If (Val(SL(Tel3, 1)) = Tel1) Then
            OpgRchtExtrSal(1, EN, TN) += Val(SL(Tel3, 3))
          End If
        End While
      End If
      Fase = 17
      ' Tel1 is either 0 or within 950–959 after the scan, so this test comes down to whether Tel2
      ' was set.
      If Tel2 >= 950 And Tel1 < 960 Then
        Tel3 = 19
        While SL(Tel3 + 1, 1) <> "EINDESLIP"
          Tel3 += 1
          If (Val(SL(Tel3, 1)) = Tel2) Then
            OpgRchtExtrSal(1, EN, TN) += Val(SL(Tel3, 3))
          End If
        End While
      End If
      Fase = 18
      Tel3 = 19
      ' Only this walk compares the end marker case-insensitively. Substring, unlike Mid, raises
      ' when the LK flag string is shorter than 28 characters, so codes reaching this test need
      ' full-length flags.
      While SL(Tel3 + 1, 1).ToUpper <> "EINDESLIP"
        Tel3 += 1
        If ConvertToDouble(SL(Tel3, 1)) >= 100 And ConvertToDouble(SL(Tel3, 1)) < 200 Then
          ' A line counts when flags 5 and 10 are both 1, the category is not E and LK(3) is not
          ' 15; failing that, category F alone is enough.
          If (LK(4, ConvertToInt32(SL(Tel3, 1)) - 100).Substring(4, 1) = "1" And LK(4, ConvertToInt32(SL(Tel3, 1)) - 100).Substring(9, 1) = "1" And Not (LK(4, ConvertToInt32(SL(Tel3, 1)) - 100).Substring(27, 1) = "E") And (Not (ConvertToDouble(LK(3, ConvertToInt32(SL(Tel3, 1)) - 100)) = 15))) Then
            LnInGld(1, EN, TN) += ConvertToDouble(SL(Tel3, 3))
          ElseIf LK(4, ConvertToInt32(SL(Tel3, 1)) - 100).Substring(27, 1) = "F" Then
            LnInGld(1, EN, TN) += ConvertToDouble(SL(Tel3, 3))
          End If
        End If
      End While
      Fase = 20
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        If ((Val(SL(Tel3, 1)) >= 100 And Val(SL(Tel3, 1)) < 200) _
            AndAlso (Mid$(LK(4, ConvertToInt32(SL(Tel3, 1)) - 100), 28, 1) = "W" _
                     Or Mid$(LK(4, ConvertToInt32(SL(Tel3, 1)) - 100), 28, 1) = "A" _
                     Or Mid$(LK(4, ConvertToInt32(SL(Tel3, 1)) - 100), 28, 1) = "V" _
                     Or Mid$(LK(4, ConvertToInt32(SL(Tel3, 1)) - 100), 28, 1) = "E")) Then
          WrdLn(1, EN, TN) += Val(SL(Tel3, 3)) ' wordt brutoloon hetgeen niet in ldg mee opbouwt
        End If
      End While
      Fase = 22
      ' Lines with flag 2 at position 30 go to LnOwrk only when Emp(70) is 11 through 15.
      If Val(Emp(70)) >= 11 And Val(Emp(70)) <= 15 Then
        Tel3 = 19
        While SL(Tel3 + 1, 1) <> "EINDESLIP"
          Tel3 += 1
          If ((Val(SL(Tel3, 1)) >= 100 And Val(SL(Tel3, 1)) < 200) _
              AndAlso (Mid$(LK(4, ConvertToInt32(SL(Tel3, 1)) - 100), 30, 1) = "2")) Then
            LnOwrk(1, EN, TN) += Val(SL(Tel3, 3))
          End If
        End While
      End If
      Fase = 24
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        ' Codes 410 and 411 are negated before being added.
        If (Val(SL(Tel3, 1)) = 410 Or Val(SL(Tel3, 1)) = 411) Then
          IngLbPh(1, EN, TN) += Val(SL(Tel3, 3)) * -1
        End If
      End While
      Fase = 26
      ' Picks field Gt of the asterisk-separated SL(17,5): after the loop Tel1 is the (Gt-1)th
      ' asterisk and Tel the Gt-th. With "10*20*30*40*50*" and Gt = 4, asterisks sit at 3, 6, 9
      ' and 12, giving Mid(…, 10, 2) = "40". The field must be followed by an asterisk, otherwise
      ' Tel is 0, the length goes negative and Mid raises.
      Oude = SL(17, 5)
      Gt = 4
      Tel = InStr(Oude, "*")
      Tel1 = 0
      For Tel2 = 2 To Gt
        Tel1 = Tel
        Tel = InStr(Tel + 1, Oude, "*")
      Next
      Oude = Mid$(Oude, Tel1 + 1, Tel - Tel1 - 1)
      Getal = Val(Oude)
      GrWAOAof(1, EN, TN) += Getal
      ' gebruikte reserveringen Wga Wtad eerste 12 mnden pensiengevend aanvulling AOW/ANW pensioen
      If Mid$(SL(17, 4), 2, 1) = "1" Then
        GrPMA(1, EN, TN) += Getal
      End If
      Tel3 = 19
      ' Premium lines are found by the tag in column 5: codes 200–399 are added with their sign
      ' flipped, codes 700–899 as they stand. The same scheme repeats for the other bases below.
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        If Val(SL(Tel3, 1)) >= 200 And Val(SL(Tel3, 1)) < 300 Then
          If InStr(SL(Tel3, 5), "WNSWAOBASIS*") > 0 Then
            PrWAOAof(1, EN, TN) += Val(SL(Tel3, 3)) * -1
          End If
        ElseIf Val(SL(Tel3, 1)) >= 300 And Val(SL(Tel3, 1)) < 400 Then
          If InStr(SL(Tel3, 5), "WNSWAOBASIS*") > 0 Then
            PrWAOAof(1, EN, TN) += Val(SL(Tel3, 3)) * -1
          End If
        ElseIf Val(SL(Tel3, 1)) >= 700 And Val(SL(Tel3, 1)) < 800 Then
          If InStr(SL(Tel3, 5), "WNSWAOBASIS*") > 0 Then
            PrWAOAof(1, EN, TN) += Val(SL(Tel3, 3))
          End If
        ElseIf Val(SL(Tel3, 1)) >= 800 And Val(SL(Tel3, 1)) < 900 Then
          If InStr(SL(Tel3, 5), "WNSWAOBASIS*") > 0 Then
            PrWAOAof(1, EN, TN) += Val(SL(Tel3, 3))
          End If
        End If
      End While
      ' 'Pf + Opb + Koop-WaO/WAZ' in grondslag opgenomen.
      If Strings.Left(SL(2, 6), 2) = "07" And PrWAOAof(1, EN, TN) = 0 Then
        GrWAOAof(1, EN, TN) = 0
      End If
      Fase = 28
      Oude = SL(17, 5)
      Gt = 5
      Tel = InStr(Oude, "*")
      For Tel2 = 2 To Gt
        Tel1 = Tel
        Tel = InStr(Tel + 1, Oude, "*")
      Next
      ' code 51/123 niet in WFnR dus daar negeren -- ontbrekende SLIP kan maar zo
      Oude = Mid$(Oude, Tel1 + 1, Tel - Tel1 - 1)
      Getal = Val(Oude)
      GrWgaWhk(1, EN, TN) += Getal
      'pensiengevend wga-whk-uitkering
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        If Val(SL(Tel3, 1)) >= 200 And Val(SL(Tel3, 1)) < 300 Then
          If InStr(SL(Tel3, 5), "WNSWHK*") > 0 Then
            PrWgaWhk(1, EN, TN) += Val(SL(Tel3, 3)) * -1
          End If
        ElseIf Val(SL(Tel3, 1)) >= 300 And Val(SL(Tel3, 1)) < 400 Then
          If InStr(SL(Tel3, 5), "WNSWHK*") > 0 Then
            PrWgaWhk(1, EN, TN) += Val(SL(Tel3, 3)) * -1
          End If
        ElseIf Val(SL(Tel3, 1)) >= 700 And Val(SL(Tel3, 1)) < 800 Then
          If InStr(SL(Tel3, 5), "WNSWHK*") > 0 Then
            PrWgaWhk(1, EN, TN) += Val(SL(Tel3, 3))
          End If
        ElseIf Val(SL(Tel3, 1)) >= 800 And Val(SL(Tel3, 1)) < 900 Then
          If InStr(SL(Tel3, 5), "WNSWHK*") > 0 Then
            PrWgaWhk(1, EN, TN) += Val(SL(Tel3, 3))
          End If
        End If
      End While
      If Strings.Left(SL(2, 6), 2) = "07" And PrWgaWhk(1, EN, TN) = 0 Then
        GrWgaWhk(1, EN, TN) = 0
      End If
      Fase = 281
      ' Field 7 is the UFO base; no 07 reset follows it.
      Oude = SL(17, 5)
      Gt = 7
      Tel = InStr(Oude, "*")
      For Tel2 = 2 To Gt
        Tel1 = Tel
        Tel = InStr(Tel + 1, Oude, "*")
      Next
      Oude = Mid$(Oude, Tel1 + 1, Tel - Tel1 - 1)
      Getal = Val(Oude)
      GrUFO(1, EN, TN) += Getal
      ' gebruikte reserveringen UFO
      Fase = 29
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        If Val(SL(Tel3, 1)) >= 200 And Val(SL(Tel3, 1)) < 300 Then
          If InStr(SL(Tel3, 5), "WNSUFO*") > 0 Then
            PrUFO(1, EN, TN) += Val(SL(Tel3, 3)) * -1
          End If
        ElseIf Val(SL(Tel3, 1)) >= 300 And Val(SL(Tel3, 1)) < 400 Then
          If InStr(SL(Tel3, 5), "WNSUFO*") > 0 Then
            PrUFO(1, EN, TN) += Val(SL(Tel3, 3)) * -1
          End If
        ElseIf Val(SL(Tel3, 1)) >= 700 And Val(SL(Tel3, 1)) < 800 Then
          If InStr(SL(Tel3, 5), "WNSUFO*") > 0 Then
            PrUFO(1, EN, TN) += Val(SL(Tel3, 3))
          End If
        ElseIf Val(SL(Tel3, 1)) >= 800 And Val(SL(Tel3, 1)) < 900 Then
          If InStr(SL(Tel3, 5), "WNSUFO*") > 0 Then
            PrUFO(1, EN, TN) += Val(SL(Tel3, 3))
          End If
        End If
      End While
      Fase = 33
      SectCode = ""
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        ' The sector code is the five characters after SRCODE= in a WNSWA* line; if several lines
        ' carry one, the last wins.
        If InStr(SL(Tel3, 5), "WNSWA*") > 0 Then
          Tel = InStr(SL(Tel3, 5), "SRCODE=")
          Fase = 302
          If Tel > 0 Then
            SectCode = Mid$(SL(Tel3, 5), Tel + 7, 5)
          End If
        End If
      End While
      Fase = 35
      If SectCode = "" Then
        ' Used only when the slip gave no sector code. Emp(94) positions 11..20 map to WG entries
        ' (pos - 1) * 30 + 52, e.g. 11 → 352. The last match wins, and SRcodeWG is the final
        ' fallback.
        For Tel2 = 11 To 20
          If Mid$(Emp(94), Tel2, 1) = "1" Then
            Tel = (Tel2 - 1) * 30 + 52
            If WG(Tel) = "WNSWA*" AndAlso WG(Tel - 1) = "J" Then
              Oude = WG(Tel + 26)
              If Strings.Left(Oude, 6) = "SRCODE" Then
                SectCode = Strings.Right(Oude, 5)
              End If
            End If
          End If
        Next
      End If
      ' jaren sinds voorgaande beschikking door de sectororgaan
      Fase = 37
      If SectCode = "" Then SectCode = SRcodeWG
      Fase = 39
      ' Finds or registers SectCode in sectRisCode, comparing from slot 0 upward. Once Tel passes
      ' WgfSrTeller without a match, the code goes into the next slot and Tel becomes the sector
      ' index.
      Tel = -1
      While True
        Fase = 303
        Tel += 1
        If Tel > WgfSrTeller Then
          Fase = 304
          WgfSrTeller += 1
          Fase = 305
          ' At most three slots are kept: a fourth distinct code overwrites slot 3, and Tel is
          ' capped to 3 below so it shares that index.
          If WgfSrTeller > 3 Then WgfSrTeller = 3
          Fase = 306
          sectRisCode(WgfSrTeller) = SectCode
          LL.Items.Add("SectorRisico " & SectCode & " (Wn " & EN & ")")
          ' A second code whose first three characters differ from the first clears AllTheWay and,
          ' outside LaSerie runs, shows a message.
          If WgfSrTeller = 2 Then
            If Strings.Left(sectRisCode(1), 3) <> Strings.Left(sectRisCode(2), 3) Then
              AllTheWay = False
              If Not LaSerie Then MessageBox.Show("Tweede Sector aangetroffen. ")
            End If
          End If
          Fase = 307
          Exit While ' niet zoeken
        End If
        Fase = 309
        If sectRisCode(Tel) = SectCode Then Exit While
      End While
      If Tel > 3 Then Tel = 3
      TelSect = Tel
      Fase = 41
      'waz/wajong/wet Wajong
      Oude = SL(17, 5)
      Gt = 2
      Tel = InStr(Oude, "*")
      For Tel2 = 2 To Gt
        Tel1 = Tel
        Tel = InStr(Tel + 1, Oude, "*")
      Next
      Oude = Mid$(Oude, Tel1 + 1, Tel - Tel1 - 1)
      Getal = Val(Oude)
      ' Field 2 accumulates per sector slot TelSect; only 700–899 lines tagged WNSWA* count as its
      ' premium, and "WNSWA*" does not occur inside "WNSWAOBASIS*".
      GrWgf(1, EN, TN, TelSect) += Getal
      Fase = 30
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        Fase = 301
        If Val(SL(Tel3, 1)) >= 700 And Val(SL(Tel3, 1)) < 800 Then
          If InStr(SL(Tel3, 5), "WNSWA*") > 0 Then
            PrWgf(1, EN, TN, TelSect) += Val(SL(Tel3, 3))
          End If
        ElseIf Val(SL(Tel3, 1)) >= 800 And Val(SL(Tel3, 1)) < 900 Then
          If InStr(SL(Tel3, 5), "WNSWA*") > 0 Then
            PrWgf(1, EN, TN, TelSect) += Val(SL(Tel3, 3))
          End If
        End If
      End While
      If Strings.Left(SL(2, 6), 2) = "07" And PrWgf(1, EN, TN, TelSect) = 0 Then
        GrWgf(1, EN, TN, TelSect) = 0
      End If
      Fase = 40
      'Sluitstuk ww
      Oude = SL(17, 5)
      Tel = InStr(Oude, "*")
      ' Field 1 lies before the first asterisk; with no asterisk Tel is 0 and Left with length -1
      ' raises.
      Oude = Strings.Left(Oude, Tel - 1)
      Getal = Val(Oude)
      GrAwf(1, EN, TN) += Getal
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        If Val(SL(Tel3, 1)) >= 200 And Val(SL(Tel3, 1)) < 300 Then
          If InStr(SL(Tel3, 5), "WNSWE*") > 0 Then
            PrAwf(1, EN, TN) += Val(SL(Tel3, 3)) * -1
          End If
        ElseIf Val(SL(Tel3, 1)) >= 300 And Val(SL(Tel3, 1)) < 400 Then
          If InStr(SL(Tel3, 5), "WNSWE*") > 0 Then
            PrAwf(1, EN, TN) += Val(SL(Tel3, 3)) * -1
          End If
        ElseIf Val(SL(Tel3, 1)) >= 700 And Val(SL(Tel3, 1)) < 800 Then
          If InStr(SL(Tel3, 5), "WNSWE*") > 0 Then
            PrAwf(1, EN, TN) += Val(SL(Tel3, 3))
          End If
        ElseIf Val(SL(Tel3, 1)) >= 800 And Val(SL(Tel3, 1)) < 900 Then
          If InStr(SL(Tel3, 5), "WNSWE*") > 0 Then
            PrAwf(1, EN, TN) += Val(SL(Tel3, 3))
          End If
        End If
      End While
      If Strings.Left(SL(2, 6), 2) = "07" And PrAwf(1, EN, TN) = 0 Then
        GrAwf(1, EN, TN) = 0
      End If
      Fase = 42
      Oude = SL(17, 5)
      Gt = 3
      Tel = InStr(Oude, "*")
      For Tel2 = 2 To Gt
        Tel1 = Tel
        Tel = InStr(Tel + 1, Oude, "*")
      Next
      Oude = Mid$(Oude, Tel1 + 1, Tel - Tel1 - 1)
      Getal = Val(Oude)
      GrBijdrZvw(1, EN, TN) += Getal ' pensiengevend aanvullin zorgverzekeringswet
      ' The search text WNSZVW* does not occur inside WNSZVWV*, so WghZvw and BijdrZvw never count
      ' the same line.
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        If Val(SL(Tel3, 1)) >= 700 And Val(SL(Tel3, 1)) < 800 Then
          If InStr(SL(Tel3, 5), "WNSZVW*") > 0 Then
            WghZvw(1, EN, TN) += Val(SL(Tel3, 3))
          End If
        ElseIf Val(SL(Tel3, 1)) >= 800 And Val(SL(Tel3, 1)) < 900 Then
          If InStr(SL(Tel3, 5), "WNSZVW*") > 0 Then
            WghZvw(1, EN, TN) += Val(SL(Tel3, 3))
          End If
        End If
      End While
      Fase = 43
      Oude = SL(17, 5)
      Gt = 6
      Tel = InStr(Oude, "*")
      For Tel2 = 2 To Gt
        Tel1 = Tel
        Tel = InStr(Tel + 1, Oude, "*")
      Next
      Oude = Mid$(Oude, Tel1 + 1, Tel - Tel1 - 1)
      Getal = Val(Oude)
      ' Fields 3 and 6 both add into GrBijdrZvw.
      GrBijdrZvw(1, EN, TN) += Getal ' verzamelinkomen in zorgverzekeringswet
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        If Val(SL(Tel3, 1)) >= 200 And Val(SL(Tel3, 1)) < 300 Then
          If InStr(SL(Tel3, 5), "WNSZVWV*") > 0 Then
            BijdrZvw(1, EN, TN) += Val(SL(Tel3, 3)) * -1
          End If
        ElseIf Val(SL(Tel3, 1)) >= 300 And Val(SL(Tel3, 1)) < 400 Then
          If InStr(SL(Tel3, 5), "WNSZVWV*") > 0 Then
            BijdrZvw(1, EN, TN) += Val(SL(Tel3, 3)) * -1
          End If
        End If
      End While
      Fase = 44
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        If ((Val(SL(Tel3, 1)) >= 100 And Val(SL(Tel3, 1)) < 200)) Then
          Oude = LK(4, ConvertToInt32(SL(Tel3, 1)) - 100)
          If Mid$(LK(4, ConvertToInt32(SL(Tel3, 1)) - 100), 28, 1) = "A" Then
            PrGebrAut(1, EN, TN) += Val(SL(Tel3, 3))
          End If
        End If
      End While
      Fase = 46
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        If ((Val(SL(Tel3, 1)) >= 100 And Val(SL(Tel3, 1)) < 200) _
            AndAlso (Mid$(LK(4, ConvertToInt32(SL(Tel3, 1)) - 100), 28, 1) = "E")) Then
          ' Category E lines are negated here while also counting unchanged in WrdLn.
          WrknBijdrAut(1, EN, TN) += Val(SL(Tel3, 3)) * -1
        End If
      End While
      Fase = 50
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        ' Position 22 J lines are negated into LvLpReg; position 20 J lines feed Reisk as they
        ' stand.
        If ((Val(SL(Tel3, 1)) >= 100 And Val(SL(Tel3, 1)) < 200) _
            AndAlso (Mid$(LK(4, ConvertToInt32(SL(Tel3, 1)) - 100), 22, 1) = "J")) Then
          LvLpReg(1, EN, TN) += Val(SL(Tel3, 3)) * -1
        End If
      End While
      Fase = 52
      Tel3 = 19
      While SL(Tel3 + 1, 1) <> "EINDESLIP"
        Tel3 += 1
        If ((Val(SL(Tel3, 1)) >= 100 And Val(SL(Tel3, 1)) < 200) _
            AndAlso (Mid$(LK(4, ConvertToInt32(SL(Tel3, 1)) - 100), 20, 1) = "J")) Then
          Reisk(1, EN, TN) += Val(SL(Tel3, 3))
        End If
      End While
      Fase = 54
      ' Counts and hours accumulate across slips, whereas the contract wage and weekly contract
      ' hours just below take each slip's value.
      VerrArbKrt(1, EN, TN) += Val(SL(5, 1))
      Fase = 56
      AantSV(1, EN, TN) += Val(SL(3, 3))
      Fase = 58
      AantVerlU(1, EN, TN) += Val(SL(5, 4))
      UrenInclOU(EN, TN) += Val(SL(5, 4))
      UrenExclOU(EN, TN) += Val(SL(15, 2))
      CtrctLn(1, EN, TN) = Val(SL(4, 7))
      AantCtrctUrenPWk(1, EN, TN) = Val(SL(4, 6))
      Fase = 60
      ' DivCod is rebuilt for each slip. When SL(2,1) has at least five characters the fixed part
      ' is 22 characters: 1 and 2–4 from SL(2,1), 5–7 the WNS, WIA and WAZO flags, 8 the wachtgeld
      ' letter, 9 the split, 10 authority, 11–12 the loan flag, 13 extra purchase, 14 SL(14,1), 15
      ' a 0, 16 SL(17,4) position 6, 17 a 0, 18–21 the personnel number, 22 the AOW flag;
      ' variable-length fields follow.
      DivCod(1, EN, TN) = Strings.Left(SL(2, 1), 1)
      'If dat wns = loonsoort en word dan vraag 10
      Oude = Mid$(SL(2, 1), 3, 3)
      DivCod(1, EN, TN) += Oude
      Fase = 62
      '    Bijz. wnsafspraak stopt wns
      Tel = 0
      Oude = ""
      OpgebouwdeRechten = True
      ' WG holds 30-cell rows starting at 50 up to 920; cell +1 is the J/N switch and cell +2 the
      ' tag, and (Tel1-20)\30 gives slot 1–30, e.g. 50 → 1, 110 → 3. A matching row switched N
      ' records its slot and keeps looking; the first not switched N stops the search.
      For Tel1 = 50 To 920 Step 30
        If (WG(Tel1 + 2) = "WNSWAOBASIS*") Then
          Tel = (Tel1 - 20) \ 30
          If WG(Tel1 + 1) = "N" Then 'Is er
            OpgebouwdeRechten = False
          Else
            OpgebouwdeRechten = True
            Exit For
          End If
        End If
      Next
      Oude = "N"
      If OpgebouwdeRechten Then Oude = "J"
      ' A tag present only with N switches appends N directly. Otherwise J needs the tag found,
      ' character Tel of SL(2,4) equal to 1, age below AOW in months, the fourth SL(19,2)
      ' character not 0 and Emp(70) not 17; with no tag Tel is 0 and the result is N.
      If Oude = "N" Then
        'Alles in de DivCod wordt volstrekt volledig voor WE, WZ, WA-W en W28 en zelfs G/W,V,A
        'Dat laatste is nodig omdat de berekening ook in VBA code gebeurt , nodig voor VuSTA
      Else
        Oude = "0"
        If Tel > 0 Then
          Oude = Strings.Left(SL(2, 4), 30)
          Oude = Mid$(Oude, Tel, 1)
        End If
        If Oude = "1" Then
          Oude = "J"
        Else
          Oude = "N"
        End If
        ' IERS wns nu niet afgedekt KAAL
        If LftInMnd >= AowInMnts Then Oude = "N"
        If SL(19, 2).Substring(3, 1) = "0" Then
          Oude = "N"
        End If
        If Oude = "J" And Val(Emp(70)) = 17 Then
          Oude = "N"
        End If

      End If
      ' Any J for an employee still in service sets ErIsEenVerz; nothing here clears it.
      If Oude = "J" And Not DezeEmpIsUitDienst Then ErIsEenVerz = True
      DivCod(1, EN, TN) += Oude
      Fase = 70
      '    Bijz. wnsafspraak stopt WIA
      Tel = 0
      Oude = ""
      OpgebouwdeRechten = True
      For Tel1 = 50 To 920 Step 30
        ' Same slot search and checks as above, for the WNSWE* tag.
        If (WG(Tel1 + 2) = "WNSWE*") Then
          Tel = (Tel1 - 20) \ 30
          If WG(Tel1 + 1) = "N" Then 'Is er
            OpgebouwdeRechten = False
          Else
            OpgebouwdeRechten = True
            Exit For
          End If
        End If
      Next
      Oude = "N"
      If OpgebouwdeRechten Then Oude = "J"
      If Oude = "N" Then
        'Alles in de DivCod wordt volstrekt volledig voor WE, WZ, WA-W en W28 en zelfs G/W,V,A
        'Dat laatste is nodig omdat de berekening ook in VBA code gebeurt , nodig voor VuSTA
      Else
        Oude = "0"
        If Tel > 0 Then
          Oude = Strings.Left(SL(2, 4), 30)
          Oude = Mid$(Oude, Tel, 1)
        End If
        If Oude = "1" Then
          Oude = "J"
        Else
          Oude = "N"
        End If
        ' IERS wns nu niet afgedekt KAAL
        If LftInMnd >= AowInMnts Then Oude = "N"
        If SL(19, 2).Substring(3, 1) = "0" Then
          Oude = "N"
        End If
        If Oude = "J" And Val(Emp(70)) = 17 Then
          Oude = "N"
        End If

      End If
      If Oude = "J" And Not DezeEmpIsUitDienst Then ErIsEenVerz = True
      DivCod(1, EN, TN) += Oude
      Fase = 72
      '    Bijz. wnsafspraak stopt WAZO
      If Strings.Right(SL(2, 4), 1) = "1" Then
        Oude = "J"
      Else
        Oude = "N"
      End If
      ' IERS wns nu niet afgedekt KAAL
      If LftInMnd >= AowInMnts Then Oude = "N"
      If SL(19, 2).Substring(3, 1) = "0" Then
        Oude = "N"
      End If
      If Oude = "J" And Val(Emp(70)) = 17 Then
        Oude = "N"
      End If
      If Oude = "J" And Not DezeEmpIsUitDienst Then ErIsEenVerz = True
      DivCod(1, EN, TN) += Oude
      Fase = 74
      'Afspraken wns WachtGeld
      Tel = 0
      ' Without Exit For, the last WNSZVW* row switched J supplies the slot checked in Emp(94).
      For Tel1 = 50 To 920 Step 30
        If (WG(Tel1 + 2) = "WNSZVW*" And WG(Tel1 + 1) = "J") Then
          Tel = (Tel1 - 20) \ 30
        End If
      Next
      Oude = "N"
      Oude2 = "N"
      If Tel > 0 Then
        If Mid$(Emp(94), Tel, 1) = "1" Then Oude = "J"
      End If
      ' Oude2 is K with the Zvw slot active, else A; Emp(72) or Emp(78) equal to 1 overrides with
      ' H, otherwise Emp(76) or Emp(79) with G.
      If Oude = "J" Then Oude2 = "K" Else Oude2 = "A"
      If Val(Emp(72)) = 1 Then
        Oude2 = "H"
      ElseIf Val(Emp(78)) = 1 Then
        Oude2 = "H"
      ElseIf Val(Emp(76)) = 1 Then
        Oude2 = "G"
      ElseIf Val(Emp(79)) = 1 Then
        Oude2 = "G"
      End If
      Fase = 75
      '    Bijz. wnsafspraak stopt Nw-ouderdom wet

      Tel = 0
      For Tel1 = 50 To 920 Step 30
        If (WG(Tel1 + 2) = "WNSZVWV*" _
           AndAlso WG(Tel1 + 1) = "J") Then
          Tel = (Tel1 - 20) \ 30
        End If
      Next
      Oude = "N"
      If Tel > 0 Then
        If Mid$(Emp(94), Tel, 1) = "1" Then Oude = "J"
      End If
      ' Both checks yield one character: with the WNSZVWV* slot active, K becomes N and any other
      ' letter M; without it Oude2 is kept. E.g. Zvw active, WNSZVWV* inactive and Emp(72) = 1
      ' gives H.
      If Oude = "J" Then
        If Oude2 = "A" Then
          Oude = "M"
        ElseIf Oude2 = "K" Then
          Oude = "N"
        Else
          Oude = "M"
        End If
      Else
        Oude = Oude2
      End If
      DivCod(1, EN, TN) += Oude
      Fase = 76
      '    Pensioensplit
      If SL(16, 1) = "B" Or SL(16, 1) = "Z" Or SL(16, 1) = "O" Then Oude = SL(16, 1) Else Oude = "-"
      DivCod(1, EN, TN) += Oude
      Fase = 78
      'Bevoegdheid
      If Strings.Right(SL(2, 1), 2) = "NN" Then Oude = "N" Else Oude = "J"
      DivCod(1, EN, TN) += Oude
      Fase = 79
      'Pensiengevende premie lening
      If Val(SL(17, 2)) > 0 Then Oude = "J" Else Oude = "N"
      DivCod(1, EN, TN) += Oude
      DivCod(1, EN, TN) += Oude
      Fase = 792
      'Pensiengevende extra inkoop zonder pre/id
      If Mid$(SL(17, 4), 2, 1) = "1" Then Oude = "J" Else Oude = "N"
      DivCod(1, EN, TN) += Oude
      Fase = 793
      ' onnf, vk
      If Val(SL(14, 1)) > 0 Then Oude = "J" Else Oude = "N"
      DivCod(1, EN, TN) += Oude
      Fase = 794
      ' omzetk, naheffing
      DivCod(1, EN, TN) += "0"
      Fase = 795
      ' opg bijr/rsp
      If Mid$(SL(17, 4), 6, 1) = "J" Then Oude = "J" Else Oude = "N"
      DivCod(1, EN, TN) += Oude
      DivCod(1, EN, TN) += "0"
      Fase = 796
      'Personeelsnummer
      Oude = Emp(37)
      While Oude.Length < 4
        Oude = "0" & Oude
      End While
      If Oude.Length > 4 Then Oude = Strings.Right(Oude, 4)
      DivCod(1, EN, TN) += Oude
      Fase = 6912
      '    AOW-er : verdelingscode altijd A; anders N
      If SL(4, 4) = "AOWER" Then
        DivCod(1, EN, TN) += "A"
      Else
        DivCod(1, EN, TN) += "N"
      End If
      'Administratieve unit
      DivCod(1, EN, TN) += SL(12, 1)
      '    Verloningsperiode en sub
      Oude = SL(11, 8).Trim '  verloningsperiode
      ' One digit gets a leading zero (7 → 07), anything longer than two becomes 00, and an empty
      ' period adds nothing, shifting every later field.
      If Oude.Length = 1 Then Oude = "0" & Oude
      If Oude.Length > 2 Then Oude = "00"
      DivCod(1, EN, TN) += Oude
      'Arbeidsverhouding
      DivCod(1, EN, TN) += AardArbeidsverhouding(SL(2, 6))
      DivCod(1, EN, TN) += SL(5, 8)
      'Dienstcategorie
      DivCod(1, EN, TN) += SL(5, 9)
      'Werktijdfactor
      DivCod(1, EN, TN) += SL(5, 10)
      'schaal
      DivCod(1, EN, TN) += SL(5, 7)
      'Werkgeversnummer aanvulling zwangerschaps- en bevallingsuitkering
      DivCod(1, EN, TN) += SL(4, 13)
      ' Runs after all totals and DivCod for this slip are in place; an exception inside it
      ' reaches the same handler.
      PensiAatjes()
    Catch ex As Exception
      ' ErModule names this routine for ErPres; the exception object itself is not passed on.
      ErModule = "PensioenAangifte - FrmLog1 - SubOptellen"
      ErPres()
    End Try
  End Sub
End Class
