' Builds two fixed-width text records for one employee and writes each as a line to
' myStreamWriter: AoJVerzekering writes a "J" record of insurance and employment codes, and
' AoKLoon writes a "K" record of rounded wage amounts and period dates. Both assemble the line in
' shared fields (Rec or a local string, with Oude and Getal as scratch), pad it to Rlengte and
' uppercase it. Each then passes the line through TekenCheck by way of the shared field X. They
' read employee data from Emp, employer data from WG, totals from Tot at row EmpT and period dates
' from TV at row VolgNr. AantalJrec, WgLoond and TotLoonSvw are running counters that these
' methods add to. Any exception sets ErModule and calls ErPres, with Fase and ErBnaam holding the
' last values set before the failure.
Imports System.Environment
Imports System.IO
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm9Maak
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the J record: a 12-space prefix, the record type and version, then flag fields in
    ''' which "1" marks the matching case and "8" marks every other case.
    ''' </summary>
    Private Sub AoJVerzekering()
        Try
            Fase = 0
            Rec = Space(12)
            Rec += "J" ' recordsoort
            Rec += "1111" ' Versie Aangifteprogramma

            ' The nine flags test Val(Emp(40)) against 1, 2, 9, 10, 7, 8, 6, 11 and 12 in that
            ' order, so at most one is "1"; for example Emp(40) = "7" gives "888818888", and an
            ' unlisted value gives all eights.
            Oude = "8"
            If Val(Emp(40)) = 1 Then
                Oude = "1" ' Bezoldigde 
            End If
            Rec += Oude
            Oude = "8"
            If Val(Emp(40)) = 2 Then
                Oude = "1" '  ADO
            End If
            Rec += Oude
            Oude = "8"
            If Val(Emp(40)) = 9 Then
                Oude = "1" '  STIP-werknemers 
            End If
            Rec += Oude
            Oude = "8"
            If Val(Emp(40)) = 10 Then
                Oude = "1" '   Jeugdstagiaires
            End If
            Rec += Oude
            Oude = "8"
            If Val(Emp(40)) = 7 Then
                Oude = "1" '  leerlingwerknemers bbl
            End If
            Rec += Oude
            Oude = "8"
            If Val(Emp(40)) = 8 Then
                Oude = "1" '  leer-werkplicht
            End If
            Rec += Oude
            Oude = "8"
            If Val(Emp(40)) = 6 Then
                Oude = "1"
            End If
            Rec += Oude
            Oude = "8"
            If Val(Emp(40)) = 11 Then
                Oude = "1" ' Werknemers met afstand van loon 
            End If
            Rec += Oude
            Oude = "8"
            If Val(Emp(40)) = 12 Then
                Oude = "1" ' oudgedienden ModernPensioneren 
            End If
            Rec += Oude
            Rec += "000" ' niet gebruikt
            ' Verzekeringsplicht volksverzekeringen
            Oude = "8"
            If sociaalInformatie.invloedVerzekeringsPlicht = 1 Then
                Oude = "1" ' Verzekeringswerknemer 
            End If
            Rec += Oude
            Oude = "8"
            If sociaalInformatie.invloedVerzekeringsPlicht = 2 Then
                Oude = "1" '  buitengewoon WnSituatie
            End If
            Rec += Oude
            Oude = "8"
            If sociaalInformatie.invloedVerzekeringsPlicht = 3 Then
                Oude = "1" '  karwerknemer 
            End If
            Rec += Oude
            Oude = "8"
            If sociaalInformatie.invloedVerzekeringsPlicht = 4 Or sociaalInformatie.invloedVerzekeringsPlicht = 5 Then
                Oude = "1" ' onverzekerde concessie
            End If
            Rec += Oude
            Rec += "0" ' niet gebruikt
            ' The occupation code is trimmed, cut to its last three characters and left-padded
            ' with zeros, so "12" becomes "012" and "A1234" becomes "234"; the K record repeats
            ' this step.
            Oude = olpInformatie.beroepenCode
            Oude = Trim(Oude)
            If Len(Oude) > 3 Then
                Oude = Strings.Right(Oude, 3)
            End If
            While Len(Oude) < 3
                Oude = "0" + Oude
            End While
            Rec += Oude

            Rec += Space(35) ' 3 Leeg
            ' The CAO code depends on the first three characters of WG(13) and on caoCode; for
            ' example prefix "057" with caoCode 2 gives "0013", and any other prefix gives "CAOX".
            ' If WG(13) is shorter than three characters, Substring throws and the Catch handles
            ' it.
            Dim caoCode As String = "CAOX"
            If WG(13).Substring(0, 3) = "056" Then
                If Val(olpInformatie.caoCode) = 1 Then
                    caoCode = "0011"
                ElseIf Val(olpInformatie.caoCode) = 2 Then
                    caoCode = "0012"
                Else
                    caoCode = "0000"
                End If
            ElseIf WG(13).Substring(0, 3) = "057" Then
                If Val(olpInformatie.caoCode) = 1 Then
                    caoCode = "0002"
                ElseIf Val(olpInformatie.caoCode) = 2 Then
                    caoCode = "0013"
                Else
                    caoCode = "0099"
                End If
            Else
                caoCode = "CAOX"
            End If
            Rec += caoCode

            ' Rearranges a dd-mm-yyyy string by fixed positions into yyyymmdd, so "05-03-2020"
            ' becomes "20200305"; day and month must each have two digits.
            Oude = Strings.Right(Emp(14), 4) + Mid(Emp(14), 4, 2) + Emp(14).Substring(0, 2)
            Rec += Oude
            Oude = Strings.Right(Emp(19), 4) + Mid(Emp(19), 4, 2) + Emp(19).Substring(0, 2)
            ' The end date is written as eight zeros unless Emp(19) passes IsDate and the rewritten
            ' string does not start with "00".
            If Not (IsDate(Emp(19)) And Not Oude.Substring(0, 2) = "00") Then
                Oude = "00000000"
            End If
            Rec += Oude

            Oude = "0"
            If sociaalInformatie.arbeidsPatroon = 1 Then
                Oude = "1" ' Werkend onder arbeidtijdpatroon 
            End If
            Rec += Oude

            ' Emp(93) times 100 plus 10000 keeps leading zeros in the last four digits: "80" gives
            ' 18000, written as "8000", and "12.5" gives "1250".
            Getal = Val(Emp(93)) * 100 ' percentage verzekeringsplichtig
            Oude = CStr(10000 + CInt(Getal))
            Oude = Strings.Right(Oude, 4)
            Rec += Oude

            Rec += "0000000000"
            Rec += Space(61) ' Leeg
            ' einde record
            Fase = 812
            ' TekenCheck works on X, so the line is copied into X before the call and read back
            ' after it, then uppercased again.
            While Len(Rec) < Rlengte
                Rec += " "
            End While
            Rec = UCase(Rec)
            X = Rec
            TekenCheck()
            Rec = UCase(X)
            ' AantalJrec counts J records and is raised before the write.
            AantalJrec += 1

            myStreamWriter.Write(Rec + NewLine)
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - AoJVerzekering"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the K record from the totals in Tot(EmpT, …) and the period in TV(VolgNr, …), adding
    ''' to WgLoond and TotLoonSvw along the way.
    ''' </summary>
    Private Sub AoKLoon()
        Try
            Fase = 0
            Fase = 1
            ' aangifteloon
            Dim d As Double
            ' Rounds half up to whole euros: 123.5 gives 124 and 123.49 gives 123; because Int
            ' floors, -2.3 gives -3 with d = 0.7 and ends as -2.
            d = Val(Tot(EmpT, 1) - Int(Tot(EmpT, 1)))
            Tot(EmpT, 1) = Int(Tot(EmpT, 1)) ' naar gehele euro's
            If d >= 0.5 Then
                Tot(EmpT, 1) += 1
            End If
            ' WgLoond gets the full rounded amount before the field below keeps only two digits of
            ' it.
            WgLoond += Tot(EmpT, 1)
            ' Only the last two digits are kept: 124 becomes "000124" and then "24", and 100 gives
            ' "00".
            Oude = "000" + CStr(Tot(EmpT, 1)) ' ws niet nodig, 2015 wel
            Oude = Strings.Right(Oude, 2) ' Blanken ws niet toegestaan, 2015 wel
            If Val(Oude) = 0 Then
                Oude = "00"
            End If
            Dim a2 As String = Oude
            Fase = 2
            ' Uvb
            Getal = a2
            ' The uvb amount is in cents; for prefixes 056 and 057 it is capped at a2 × 750, so a2
            ' "24" caps it at 18000, and Vierweken lowers the cap to 15000.
            Getal = Math.Round(Tot(EmpT, 7) * 100, 2) 'bedrag uvb
            If WG(13).Substring(0, 3) = "057" Or WG(13).Substring(0, 3) = "056" Then
                Dim maxUvb As Double
                maxUvb = a2 * 7.5 * 100
                If Getal > maxUvb Then Getal = maxUvb
                If Vierweken Then
                    If Getal > 15000 Then Getal = 15000
                End If
            End If
            Oude = Bedrag(Getal, 5, 0)
            Dim uvb As String = Oude
            ' Verzekeringsloon
            Dim KRegel As String = Space(12)
            KRegel += "K" ' recordsoort
            KRegel += Space(23) ' Leeg
            Fase = 137
            ' Truncated to whole euros; a zero or negative total writes seven zeros, but
            ' TotLoonSvw still adds the truncated value.
            Tot(EmpT, 2) = Int(Tot(EmpT, 2)) ' naar gehele Euro's
            If Tot(EmpT, 2) > 0 Then ' verzekerdloon
                Getal = Tot(EmpT, 2)
                Oude = Bedrag(Getal, 7, 0)
            Else
                Oude = "0000000"
            End If
            KRegel += Oude
            TotLoonSvw = TotLoonSvw + Int(Tot(EmpT, 2))
            Fase = 144
            ' The period field is the year followed directly by AoPeriodeNr.
            Oude = ditJaar.ToString() + AoPeriodeNr
            KRegel += Oude
            Oude = Strings.Right(TV(VolgNr, 2), 4) + Mid(TV(VolgNr, 2), 4, 2) + TV(VolgNr, 2).Substring(0, 2)
            Oude = Strings.Right(TV(VolgNr, 3), 4) + Mid(TV(VolgNr, 3), 4, 2) + TV(VolgNr, 3).Substring(0, 2)
            Fase = 150
            ' The start date is the later of TV(VolgNr, 2) and Emp(14); DateDiff is positive when
            ' Emp(14) falls after the period start, and both are compared as dd-mm-yyyy before
            ' rearranging.
            Oude = Strings.Right(TV(VolgNr, 2), 4) + Mid(TV(VolgNr, 2), 4, 2) + TV(VolgNr, 2).Substring(0, 2)
            If DateDiff("d", CDatum(TV(VolgNr, 2), "00/00/0000"), CDatum(Emp(14), "00/00/0000")) > 0 Then
                Oude = Strings.Right(Emp(14), 4) + Mid(Emp(14), 4, 2) + Emp(14).Substring(0, 2)
            End If
            ' For 2015 a start of 1 January is written as 29 December 2014.
            If ditJaar = 2015 Then
                If Oude = "20150101" Then
                    Oude = "20141229"
                End If
            End If
            KRegel += Oude
            Fase = 135
            ' The end date is the earliest of TV(VolgNr, 3), EmpDdPerTm and Emp(19), with Emp(19)
            ' used only when it is a valid date; it is rearranged to yyyymmdd only after the
            ' choice.
            Oude = TV(VolgNr, 3) ' dit loonblad
            If DateDiff("d", CDatum(TV(VolgNr, 3), "00/00/0000"), CDatum(EmpDdPerTm, "00/00/0000")) < 0 Then
                Oude = EmpDdPerTm
            End If
            If IsDate(Emp(19)) Then
                If DateDiff("d", CDatum(Oude, "00/00/0000"), CDatum(Emp(19), "00/00/0000")) < 0 Then
                    Oude = Emp(19)
                End If
            End If
            Oude = Strings.Right(Oude, 4) + Mid(Oude, 4, 2) + Oude.Substring(0, 2)
            If ditJaar = 2015 Then
                If Oude = "20151231" Then
                    Oude = "20160103"
                End If
            End If
            KRegel += Oude
            ' premievrijloon
            If Emp(43).Substring(0, 4) = "0011" Then
                Getal = Math.Round(Val(Tot(EmpT, 13)) * 100, 2)
                Oude = Bedrag(Getal, 5, 0)
            Else
                Oude = "00000"
            End If
            Fase = 166
            Fase = 1670
            ErBnaam = EmpT.ToString()
            ErBnaam += " - " + EmpDex(EmpT)
            ' With caoCode 12 the field becomes "0", later normalised to five zeros, and an empty
            ' Tot(EmpT, 12) takes Tot(EmpT, 9), which then steers the amount and letter fields
            ' below. With Tot(EmpT, 12) and Tot(EmpT, 11) both zero the amount comes from Wlk(2,
            ' 1), written as zeros above 40. With only Tot(EmpT, 12) zero it is Tot(EmpT, 11) in
            ' cents.
            If Val(olpInformatie.caoCode) = 12 Then
                ' altijd zelfde wajonger als vorig jaar
                Oude = "0"
                If Tot(EmpT, 12) = 0.0# Then
                    Tot(EmpT, 12) = Tot(EmpT, 9)
                End If
            ElseIf Tot(EmpT, 12) = 0.0# And Tot(EmpT, 11) = 0.0# Then ' dan heeft de waJonger niet in dit jaar de volle rechten opgebouwd
                Fase = 1671
                ' ErBnaam holds the path built from Pad, WgNr and EmpNr while
                ' LeesEmployeeLoonCodes runs, and Wlk(2, 1) is read only after that call.
                ErBnaam = Pad + WgNr + "\" + WgNr + "LK" + EmpNr + ".dat"
                Getal = Val(Wlk(1, 2)) * 100
                Oude = EmpNr
                Fase = 1673
                GeneralFunctions.LeesEmployeeLoonCodes()
                'de WaJonger is per 1-1-2015  met AIO vervallen, dan staat 0 in WLK
                Fase = 1674
                Oude = Wlk(2, 1)
                Getal = Math.Round(Val(Wlk(2, 1)) * 100, 2) ' WAO-bedrag werknemer
                If Val(Oude) > 40 Then
                    Oude = "00000"
                Else
                    Oude = Bedrag(Getal, 5, 0)
                End If
            ElseIf Tot(EmpT, 12) = 0.0# Then
                Fase = 168
                Getal = AfrondXDec((Tot(EmpT, 11) * 100), 2)
                Oude = Bedrag(Getal, 5, 0)
            End If
            Fase = 169
            ' Any zero value, including the "0" from the caoCode 12 branch, is written as five
            ' zeros; a3 keeps this field for the tests below.
            If Val(Oude) = 0 Then
                Oude = "00000"
            End If
            KRegel += Oude
            Dim a3 As String = Oude

            Fase = 171
            ' The amount is scaled by WG(18) / SL(4, 2) when SL(4, 2) is nonzero and not above
            ' WG(18). For example 1000 with SL 52 and WG 13 gives 250.
            If Tot(EmpT, 12) > 0.0# Then ' WA+oudgediende
                Getal = Tot(EmpT, 12)
                If Val(SL(4, 2)) <> 0.0 Then
                    If Val(SL(4, 2)) > Val(WG(18)) Then
                        Getal = Tot(EmpT, 12)
                    Else
                        Getal = Tot(EmpT, 12) / Val(SL(4, 2)) * Val(WG(18))
                    End If
                End If
                Oude = Bedrag(Getal, 6, 0)
            ElseIf Val(a3) = 0 And Val(uvb) = 0 And Val(a2) = 0 Then ' De waJonger heeft in dit jaar niet de volle rechten opgebouwd
                Fase = 1717
                If Val(Emp(91)) > 0 Then
                    Getal = Val(Emp(91))
                Else
                    ErBnaam = Pad + WgNr + "\" + WgNr + "LK" + EmpNr + ".dat"
                    GeneralFunctions.LeesEmployeeLoonCodes()
                    Getal = Val(Wlk(2, 1))
                End If
                Oude = Bedrag(Getal, 6, 0)
            Else
                Oude = "000000"
            End If
            KRegel += Oude
            Fase = 177
            ' The letter uses the same two conditions as the amount above: Emp(90) = 1 gives "W",
            ' 2 gives "V", any other value gives "M", and "0" goes with a zero amount field.
            If Tot(EmpT, 12) > 0.0# Then ' WA+oudgediende
                If Val(Emp(90)) = 1 Then
                    Oude = "W" ' WA+oudgediende
                ElseIf Val(Emp(90)) = 2 Then
                    Oude = "V" ' TBS
                Else
                    Oude = "M" ' Michealberekening
                End If
            ElseIf Val(a3) = 0 And Val(uvb) = 0 And Val(a2) = 0 Then
                If Val(Emp(90)) = 1 Then
                    Oude = "W" ' WA+oudgediende
                ElseIf Val(Emp(90)) = 2 Then
                    Oude = "V" ' TBS
                Else
                    Oude = "M" ' Michealberekening
                End If
            Else
                Oude = "0"
            End If
            KRegel += Oude
            ' The two-digit a2 and the uvb amount from the start of the method are placed here,
            ' after the letter.
            KRegel += a2
            KRegel += uvb
            KRegel += "00000" 'overwerkloon
            KRegel += "000000" 'loonKSoort
            Oude = Strings.Right(Emp(14), 4) + Mid(Emp(14), 4, 2) + Emp(14).Substring(0, 2)
            KRegel += Oude
            KRegel += "0000000000000"
            ' The flag is "1" only when TV(VolgNr, 0) is exactly "1".
            If TV(VolgNr, 0) = "1" Then
                KRegel += "1" ' loonverhouding
            Else
                KRegel += "0"
            End If
            KRegel += Space(12)
            KRegel += "00000"
            KRegel += "00000000000000000000"
            KRegel += "00000"
            KRegel += "00000"
            Oude = olpInformatie.beroepenCode
            Oude = Trim(Oude)
            If Len(Oude) > 3 Then
                Oude = Strings.Right(Oude, 3)
            End If
            While Len(Oude) < 3
                Oude = "0" + Oude
            End While
            KRegel += Oude
            KRegel += "0"

            ' Same finishing as the J record, padding, uppercasing and TekenCheck through X, but
            ' no counter is raised for K records.
            While Len(KRegel) < Rlengte
                KRegel += " "
            End While
            KRegel = UCase(KRegel)
            X = KRegel
            TekenCheck()
            KRegel = UCase(X)
            myStreamWriter.Write(KRegel + NewLine)
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - AoKLoon"
            ErPres()
        End Try
    End Sub

End Class
