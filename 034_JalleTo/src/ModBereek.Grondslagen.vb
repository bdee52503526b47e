' Builds twenty grondslag totals from the wage lines in SL, adjusts and rounds them, and writes
' them into SL rows 6 to 9, with extra results in SL(19,3) and SL(19,7). Each line's code is
' looked up in a ten-character "1"/"0" mask: from LK row 4 for codes 100-199, and from WG for
' codes 200-399 and 700-899. Each "1" position j adds the line amount SL(i,3) to total j or to
' total j+10. Before the masks are read, LK flags are changed for each ResStam entry, and LK is
' restored from a snapshot before any later step reads it.
Imports System.Data.SqlClient
Imports SelnoDor
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports SelnoDor.GeneralFunctions


Partial Module ModBereek

#Region "Grondslagen bepalen"
    ''' <summary>
    ''' The running stage is stored in Fase throughout, so after an exception the last value set
    ''' shows which stage was reached.
    ''' </summary>
    Public Sub A60BerekenenGrondslagen()
        Try
            Dim i As Integer, j As Integer
            ' Only indexes 1 to 20 are used. Totals 1-10 form the first group and 11-20 the
            ' second. They are written out as SL(6,1..5), SL(7,1..5), SL(8,1..5) and SL(9,1..5).
            Dim GrondsHulp(20) As Double
            Dim Omschrijving As String = ""
            Dim Index As Double
            Dim Hulp(8, 100) As String
            Dim testWerkgever As Integer = 0
            Dim y As Integer
            Dim ler As Integer
            Dim ResCode As Integer

            ErBnaam = ""
            Fase = 0
            ' Snapshot of LK rows 0-8, columns 0-100 (the exact bounds of Hulp), so the flag edits
            ' made next can be undone after the 100-199 totals are taken.
            Do
                For y = 0 To 100
                    Hulp(testWerkgever, y) = LK(testWerkgever, y)
                Next
                testWerkgever = testWerkgever + 1
            Loop While testWerkgever < 9
            '  **** Zowel de belast-/onbelast.vanaf als de belast-/onbelast.tm worden op 0 gezet
            Fase = 61
            ' Only ResStam entries marked "J" whose matching Emp(110+ler) flag also starts with
            ' "J" take part. Their code in ResStam(ler,15) must lie between 100 and 199.
            For ler = 1 To 9
                If ResStam(ler, 1) = "J" Then
                    If Emp(110 + ler).Substring(0, 1) = "J" Then
                        ResCode = ConvertToInt32(ResStam(ler, 15))
                        If ResCode > 99 And ResCode < 200 Then
                            ErBnaam = ResCode.ToString
                            ' The 31st character of the LK row 4 mask is checked, and the same
                            ' mask is passed to VervangDeelString with position 31. This is done
                            ' only when the third character of Emp(110+ler) is also "J".
                            If LK(4, ResCode - 100).Substring(30, 1) = "1" AndAlso Emp(110 + ler).Substring(2, 1) = "J" Then
                                LK(4, ResCode - 100) = VervangDeelString(LK(4, ResCode - 100), 31, "0")
                            End If
                        End If
                    End If
                End If
            Next
            Fase = 62
            '  **** Bepalen van de bedragen uit de overuren, werkdagen/weken en derving
            For j = 1 To 10
                ' Each wage line is visited ten times, once per mask position j. Val returns 0 for
                ' non-numeric codes, so such lines fall outside every range.
                For i = 20 To 100
                    Omschrijving = "0000000000"
                    If Val(SL(i, 1)) > 99 And Val(SL(i, 1)) < 200 Then
                        Omschrijving = LK(4, ConvertToInt32(SL(i, 1)) - 100)
                    End If

                    ' A final "1" in the mask sends amounts to the second group (j+10), otherwise
                    ' to the first. The default mask "0000000000" matches no position, so lines
                    ' outside 100-199 add nothing here.
                    If Right(Omschrijving, 1) = "1" Then
                        If Val(SL(i, 1)) = 120 Then
                            Fase = 333
                        End If
                        If Mid(Omschrijving, j, 1) = "1" Then
                            GrondsHulp(j + 10) = GrondsHulp(j + 10) + Val(SL(i, 3))
                        End If
                    ElseIf Mid(Omschrijving, j, 1) = "1" Then
                        GrondsHulp(j) = GrondsHulp(j) + Val(SL(i, 3))
                    End If
                Next

            Next

            ' æ3ê **** Terugzetten van de belast/onbelast.vana/tovoor en fbelast/onbelastonder
            For testWerkgever = 0 To 8
                ' Restoring LK means the Fase 61 edits affect only the totals just built, not the
                ' later LK reads.
                For y = 0 To 100
                    LK(testWerkgever, y) = Hulp(testWerkgever, y)
                Next
            Next
            ' æ2ê **** velden verzamelen per loonsoort

            Fase = 21
            Dim HCodSch As Integer = 0
            Dim HTekort As Integer = 0
            For i = 1 To 20
                ' WG holds one 30-slot block per deduction k. The value at k*30+43 marks it: 2
                ' gives HCodSch, 1 gives HTekort, and the last match wins. For example, k=3 reads
                ' WG(133), the same block as WG(129) used for code 203.
                If Val(WG(i * 30 + 43)) = 2 Then
                    HCodSch = i
                End If
                If Val(WG(i * 30 + 43)) = 1 Then
                    HTekort = i
                End If
            Next

            Oude = DoubleToString(GrondsHulp(2))

            '  eerst bepalen of er iets is uit te betalen op de verjaardagsuren
            Dim LoonBetaald As Double = 0
            For i = 20 To SlLaatste
                If ConvertToDouble(SL(i, 1)) >= 100 And ConvertToDouble(SL(i, 1)) < 200 AndAlso ConvertToDouble(LK(7, ConvertToInt32(SL(i, 1)) - 100)) <= 900 Then
                    If ConvertToInt32(LK(3, ConvertToInt32(SL(i, 1)) - 100)) <> 15 Then
                        ' The 5th and 10th mask characters must both be "1" and the 28th must not
                        ' be "E". Otherwise a 28th character of "F" still counts the amount.
                        If LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(4, 1) = "1" And LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(9, 1) = "1" And LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(27, 1) <> "E" And ConvertToDouble(LK(3, ConvertToInt32(SL(i, 1)) - 100)) <> 15 Then
                            LoonBetaald = LoonBetaald + ConvertToDouble(SL(i, 3))
                        Else
                            If LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(27, 1) = "F" Then
                                LoonBetaald = LoonBetaald + ConvertToDouble(SL(i, 3))
                            End If
                        End If
                    End If
                End If
            Next

            Fase = 25
            For j = 1 To 10
                For i = 20 To 100
                    Omschrijving = "0000000000"

                    Fase = 251
                    '  **** Voor suppletie-uren geldt: geen ZD inhouden op tijdvakopslag
                    If Val(SL(i, 1)) >= 200 And Val(SL(i, 1)) < 300 Then
                        Fase = 253
                        ' The code's offset selects the WG block. For example, code 203 reads
                        ' WG(39+3*30) = WG(129).
                        Omschrijving = WG(39 + (ConvertToInt32(SL(i, 1)) - 200) * 30)
                        ' This length check exists only for codes 200-299. A mask of any other
                        ' length stops the run through DoeEindePelsalix.
                        If Len(Omschrijving) <> 10 Then
                            MessageBox.Show("Geen grondslag ingevuld. Ga naar werkgever tab inhoudingen en controleer van elke inhouding of een grondslag is gekozen.", "Fataal")
                            DoeEindePelsalix()
                        End If
                        '   bij ingevulde startdatum 201 ellegale inhoudingen terug zetten op 0 van schoolgaande
                        If Val(Emp(75)) = 1 And Val(SL(i, 1)) - 200 = HCodSch And HCodSch <> 0 Then
                            Fase = 2532
                            Omschrijving = VervangDeelString(Omschrijving, 5, "0")
                        End If

                        Fase = 255
                        If Mid(Omschrijving, j, 1) = "1" Then
                            GrondsHulp(j) = GrondsHulp(j) + Val(SL(i, 3))
                        End If
                    ElseIf Val(SL(i, 1)) >= 700 And Val(SL(i, 1)) < 800 Then
                        Fase = 257
                        ' Codes 700-899 read slot 38 of the block, and codes 200-399 read slot 39.
                        Omschrijving = WG(38 + (ConvertToInt32(SL(i, 1)) - 700) * 30)
                        '   bij ingevulde startdatum 201 ellegale inhoudingen terug zetten op 0     idem van tekort
                        If Val(Emp(75)) = 1 And Val(SL(i, 1)) - 700 = HTekort And HTekort <> 0 Then
                            Omschrijving = VervangDeelString(Omschrijving, 5, "0")
                        End If
                        If Mid(Omschrijving, j, 1) = "1" Then
                            GrondsHulp(j) = GrondsHulp(j) + Val(SL(i, 3))
                        End If
                    ElseIf Val(SL(i, 1)) >= 300 And Val(SL(i, 1)) < 400 Then
                        Fase = 259
                        Omschrijving = WG(39 + (ConvertToInt32(SL(i, 1)) - 300) * 30)
                        '   bij ingevulde startdatum 201 ellegale inhoudingen terug zetten op 0 van schoolgaande
                        If Val(Emp(75)) = 1 And Val(SL(i, 1)) - 300 = HCodSch And HCodSch <> 0 Then
                            Omschrijving = VervangDeelString(Omschrijving, 5, "0")
                        End If

                        Fase = 261
                        If Mid(Omschrijving, j, 1) = "1" Then
                            GrondsHulp(j + 10) = GrondsHulp(j + 10) + Val(SL(i, 3))
                        End If
                    ElseIf Val(SL(i, 1)) >= 800 And Val(SL(i, 1)) < 900 Then
                        ' ***** Voor tekort is de grondslag identiek lukraak genomen bij tekort 901
                        Fase = 265
                        Omschrijving = WG(38 + (ConvertToInt32(SL(i, 1)) - 800) * 30)
                        '   bij ingevulde startdatum 201 ellegale inhoudingen terug zetten op 0     idem van tekort
                        If Val(Emp(75)) = 1 And Val(SL(i, 1)) - 800 = HTekort And HTekort <> 0 Then
                            Omschrijving = VervangDeelString(Omschrijving, 5, "0")
                        End If
                        If Mid(Omschrijving, j, 1) = "1" Then
                            GrondsHulp(j + 10) = GrondsHulp(j + 10) + Val(SL(i, 3))
                        End If

                    End If
                Next

                ' This is added to every first-group total j, with no mask check.
                If Schoon201(1) = "201" Then
                    GrondsHulp(j) = GrondsHulp(j) + Val(Schoon201(3))
                End If

            Next

            '  **** opwas-,kleder-,provisie- en tafelgelden
            Fase = 4
            For j = 1 To 10
                ' Fixed mask: codes 401 and 402 feed only positions 5 and 7. Code 401 adds to
                ' totals 5 and 7, and code 402 adds to totals 15 and 17.
                Omschrijving = "0000101000"
                For i = 20 To 100
                    If Val(SL(i, 1)) = 401 Then
                        If Mid(Omschrijving, j, 1) = "1" Then
                            GrondsHulp(j) = GrondsHulp(j) + Val(SL(i, 3))
                        End If
                    ElseIf Val(SL(i, 1)) = 402 Then
                        If Mid(Omschrijving, j, 1) = "1" Then
                            GrondsHulp(j + 10) = GrondsHulp(j + 10) + Val(SL(i, 3))
                        End If
                    End If
                Next
            Next

            '  **** Wanneerloonperiode=dagen ,geen zwangere werkneemster, dan gr.3+7 bij gr.1 opbouwen
            If loonDagen = 0 Then
                ' The first group is moved into the second and then cleared.
                For j = 1 To 10
                    GrondsHulp(j + 10) = GrondsHulp(j) + GrondsHulp(j + 10)
                    GrondsHulp(j) = 0
                Next
            End If

            Oude = SL(7, 2)
            ' ***** Wanneer de zon thuiswerkbeleid Von toegekend is de grondslag 3 en 4 van gr.1 naar gr.2 omzetten

            Fase = 10
            ' Keeps 70% of totals 5 and 15 and stores the removed part in SL(19,3). For example,
            ' 1000 and 200 become 700 and 140, and SL(19,3) gets 300+60=360.
            If Mid(SL(2, 7), 11, 1) = "1" Then
                Dim som200 As Double = 0

                Dim som4 As Double = 0
                Index = GrondsHulp(5) * 0.7
                Index = AfrondXDec(Index, 2)
                Dim iTempDef As Double = som200 + GrondsHulp(5) - Index
                GrondsHulp(5) = Index
                Index = GrondsHulp(15) * 0.7
                Index = AfrondXDec(Index, 2)
                som4 = som4 + GrondsHulp(15) - Index
                GrondsHulp(15) = Index
                Index = iTempDef + som4
                Index = AfrondXDec(Index, 2)
                SL(19, 3) = DoubleToString(Index)
            End If
            Fase = 10
            ' Runs on the values already reduced above and overwrites SL(19,3). For example, 700
            ' and 140 become 560 and 112, and SL(19,3) becomes 140+28=168.
            If Mid(SL(2, 7), 14, 1) = "1" Then
                Dim som200 As Double = 0

                Dim som4 As Double = 0
                Index = GrondsHulp(5) * 0.8
                Index = AfrondXDec(Index, 2)
                Dim iTempDef As Double = som200 + GrondsHulp(5) - Index
                GrondsHulp(5) = Index
                Index = GrondsHulp(15) * 0.8
                Index = AfrondXDec(Index, 2)
                som4 = som4 + GrondsHulp(15) - Index
                GrondsHulp(15) = Index
                Index = iTempDef + som4
                Index = AfrondXDec(Index, 2)
                SL(19, 3) = DoubleToString(Index)
            End If

            ' ***** WW dagen hogere grondslag (30) eisen met term 793
            If Left(Emp(40), 2) = "79" Then GrondsHulp(7) = 0

            '  ***de bovenstaande tekorten M200 ,negatieve af-en overdrachten en f-belastlonen ook  aftrekken van de
            '     f        f=7 indien tijdperiode of duurloon is
            '     o+a-t-f  1=1 indien tijdperiode of duurloon is
            '      t       2=2
            '       -     3=3
            '       f     4=4
            '       o     5=5
            Fase = 12
            ' The second group is folded back into the first. Emp(73) is then subtracted from
            ' totals 5 and 7, but only total 5 is clamped at zero, so total 7 may turn negative.
            If Mid(SL(2, 1), 3, 3) = "220" Or Mid(SL(2, 1), 3, 3) = "221" Or Val(Emp(72)) = 1 Or Val(Emp(76)) = 1 Then
                For j = 1 To 10
                    GrondsHulp(j) = GrondsHulp(j) + GrondsHulp(j + 10)
                    GrondsHulp(j + 10) = 0
                Next
                GrondsHulp(5) = GrondsHulp(5) - Val(Emp(73))
                GrondsHulp(7) = GrondsHulp(7) - Val(Emp(73))
                If GrondsHulp(5) < 0 Then GrondsHulp(5) = 0

            ElseIf Val(Emp(78)) = 1 Or Val(Emp(79)) = 1 Then
                For j = 1 To 10
                    GrondsHulp(j) = GrondsHulp(j) + GrondsHulp(j + 10)
                    GrondsHulp(j + 10) = 0
                Next
                GrondsHulp(5) = GrondsHulp(5) - Val(Emp(88))
                GrondsHulp(7) = GrondsHulp(7) - Val(Emp(88))
                If GrondsHulp(5) < 0 Then GrondsHulp(5) = 0
            End If
            ' ***** Afronden berekende grondslagen
            Fase = 14
            For i = 1 To 20
                ' Values below 0.05 in size become zero after rounding. For example, 0.04 and
                ' -0.03 both give 0.
                GrondsHulp(i) = AfrondXDec(GrondsHulp(i), 2)
                If Math.Abs(GrondsHulp(i)) < 0.05 Then GrondsHulp(i) = 0
            Next

            ' ***** Opvullen StrekkingsLijnstuk
            Fase = 16
            ' The comma is swapped for a dot, so the stored text uses a dot whatever the culture's
            ' decimal separator.
            SL(19, 7) = LoonBetaald.ToString.Replace(",", ".")
            For i = 1 To 5
                ' Totals 1-5 go to row 6 and 11-15 to row 8. The next loop puts 6-10 in row 7 and
                ' 16-20 in row 9.
                SL(6, i) = DoubleToString(GrondsHulp(i))
                SL(8, i) = DoubleToString(GrondsHulp(i + 10))
            Next

            For i = 1 To 5
                SL(7, i) = DoubleToString(GrondsHulp(i + 5))
                SL(9, i) = DoubleToString(GrondsHulp(i + 15))
            Next

            Oude = SL(7, 2)
            Oude = SL(8, 5)


            Fase = 998

        Catch ex As Exception
            ' Any failure sets this module label before ErPres is called. Fase keeps its last
            ' stage value.
            ErModule = "JalleToN - ModBereek - A60BerekenGrondslagen"
            ErPres()
        End Try

    End Sub
#End Region
End Module
