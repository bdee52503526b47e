' Turns the rows of the shared slip table SL into lines of the shared Concept table (column 0
' section heading, 1 description, 2 count, 3 amount, 4 extra value) for two slip sections, and
' builds PDF file names for the slips. BrutoNettoBijwerken writes the gross-to-net section and
' KostPrijsGegevensBijwerken writes the cost-price section. Both read descriptions from LK, WG and
' ResStam and advance the module-wide ConceptLineNumber cursor, so the second continues where the
' first stopped. BepaalOpbouwPdfbestand asks for a naming scheme code "0" to "2", which
' MaakNaamPdf turns into a name that is unique within the caller's list. CreatebestandsNaam builds
' a simpler name from the scheme digit stored in WG(40).
Imports SelnoDor
Imports SelnoDor.GeneralFunctions
Imports SelnoDor.StaticData
Imports SelnoDor.StaticData.Enums
Imports SelnoDor.StaticData.DataFileMethods

Partial Module PrintenSlipsGeneral

    ''' <summary>
    ''' Writes the gross-net section: the header rows, then fixed lines for codes below 500, then a
    ''' block of codes 180 to 199 under the caption in SL(3,8), then a closing "Netto" line. Every
    ''' line takes its values from columns 2 to 4 of the same SL row.
    ''' </summary>
    Private Sub BrutoNettoBijwerken()
        Try
            '------------------------------------------------------------------------
            '   Eventuele brutobestanddeelgroep
            '------------------------------------------------------------------------
            Fase = 0
            ' Fase is set to a step number in many branches below and ErBnaam is cleared; both are
            ' module-wide and keep whatever value they last had when the catch block runs.
            ErBnaam = ""
            ' Row 1 gets an optional group name in column 1 only when SL(19,5) is filled; column 0
            ' of row 1 always carries the section title.
            If SL(19, 5) <> "" Then
                Concept(1, 1) = SL(19, 5)
            End If
            Concept(1, 0) = "Bruto-netto"
            '------------------------------------------------------------------------
            '   Bruto vaste cumulaties
            '------------------------------------------------------------------------
            Dim AFNum As Integer
            ' Runs over SL rows 20 up to SlLaatste - 1, so the row at SlLaatste is not read here,
            ' while the second loop below does read it.
            For I As Integer = 20 To SlLaatste - 1
                AFNum = ConvertToInt32(SL(I, 1))
                ' Codes of 500 and higher never appear in the gross-net section.
                If AFNum < 500 Then
                    Dim Einddotering As Boolean = False
                    ' For codes 100 to 179, a "T" as the 28th character of the LK(4) entry hides
                    ' the line in both gross-net loops; KostPrijsGegevensBijwerken shows such
                    ' lines instead, with the amount negated.
                    If AFNum >= 100 And AFNum < 180 Then
                        If Not IsNothing(LK(4, AFNum - 100)) AndAlso LK(4, AFNum - 100).Length >= 28 Then
                            If LK(4, AFNum - 100).Substring(27, 1) = "T" Then '21-07-2017
                                Einddotering = True
                            End If
                        End If
                    End If
                    If Einddotering = False Then
                        Fase = 303
                        ' The row is claimed before it is known whether a description will be
                        ' found; if none is set, the increment further down gives the row back.
                        ConceptLineNumber = ConceptLineNumber + 1
                        If AFNum >= 100 And AFNum < 180 Then
                            Fase = 305
                            If LK(4, AFNum - 100) <> Nothing Then
                                If LK(4, AFNum - 100).Length >= 24 Then
                                    ' A code from 100 to 179 gets a line only when the 24th
                                    ' character of its LK(4) entry is "N", and LK(2) then supplies
                                    ' the text.
                                    If LK(4, AFNum - 100).Substring(23, 1) = "N" Then      'Is geen intern
                                        Concept(ConceptLineNumber, 1) = LK(2, AFNum - 100)
                                    End If
                                End If
                            End If
                        ElseIf AFNum < 180 Or AFNum >= 200 Then
                            ' Together with the condition above, this skips codes 180 to 199,
                            ' which belong to the second block. Codes 200 to 299 and 300 to 399
                            ' use the same formula, so 203 and 303 both read WG(20 + 3*30) =
                            ' WG(110).
                            If AFNum < 300 Then
                                Fase = 307
                                Concept(ConceptLineNumber, 1) = WG(20 + ((AFNum - 200) * 30))
                            ElseIf AFNum < 400 Then
                                Fase = 309
                                Concept(ConceptLineNumber, 1) = WG(20 + ((AFNum - 300) * 30))
                            ElseIf Val(SL(I, 1)) = 402 Then
                                Fase = 313
                                Concept(ConceptLineNumber, 1) = "Brut.toeslag byz."
                            ElseIf AFNum = 410 Then     'Loonheffing
                                Fase = 315
                                ' The search for "hand" is case-sensitive and matches anywhere in
                                ' column 5 of the SL row.
                                If SL(I, 5).IndexOf("hand") <> -1 Then
                                    Concept(ConceptLineNumber, 1) = "LH handmatig"
                                Else
                                    Concept(ConceptLineNumber, 1) = "LH tabel"
                                End If
                            ElseIf AFNum = 411 Then
                                Fase = 317
                                Concept(ConceptLineNumber, 1) = "LH byzonder"
                            ElseIf AFNum = 499 Then
                                Fase = 317
                                Concept(ConceptLineNumber, 1) = "Netto verschil"
                            End If
                        End If
                        ' Column 3 is always written, while columns 2 and 4 are written only when
                        ' nonzero. Val turns text into a number first, so a value such as "0,00"
                        ' or an empty cell leaves the column empty.
                        If Not IsNothing(Concept(ConceptLineNumber, 1)) Then
                            If Val(SL(I, 2)) <> 0 Then
                                Fase = 324
                                Concept(ConceptLineNumber, 2) = Val(SL(I, 2)).ToString
                            End If
                            Concept(ConceptLineNumber, 3) = Val(SL(I, 3)).ToString
                            If Val(SL(I, 4)) <> 0 Then
                                Concept(ConceptLineNumber, 4) = Val(SL(I, 4)).ToString
                            End If
                        Else
                            ' Giving the row back makes the next code reuse it, so no blank rows
                            ' appear between fixed lines.
                            ConceptLineNumber = ConceptLineNumber - 1
                        End If
                    End If
                End If
            Next
            '------------------------------------------------------------------------
            '   Bruto wisselende cumulaties
            '------------------------------------------------------------------------
            ConceptLineNumber = ConceptLineNumber + 2
            ' Taken together, the cursor moves three rows past the last fixed line, puts the
            ' caption from SL(3,8) there, then leaves one blank row before the varying lines.
            ConceptLineNumber = ConceptLineNumber + 1
            Concept(ConceptLineNumber, 1) = SL(3, 8)
            ConceptLineNumber = ConceptLineNumber + 2
            ' This loop includes the row at SlLaatste, and only codes from 180 to 199 produce
            ' output.
            For I As Integer = 20 To SlLaatste
                AFNum = ConvertToInt32(SL(I, 1))
                Dim Einddotering As Boolean = False
                ' The hide check covers only codes 100 to 179, so it never hides a code from 180
                ' to 199 in this loop.
                If AFNum >= 100 And AFNum < 180 Then
                    If Not IsNothing(LK(4, AFNum - 100)) AndAlso LK(4, AFNum - 100).Length >= 28 Then
                        If LK(4, AFNum - 100).Substring(27, 1) = "T" Then
                            Einddotering = True
                        End If
                    End If
                End If
                If Einddotering = False Then
                    If AFNum >= 180 And AFNum < 200 Then
                        Fase = 403
                        ' Codes 180 to 199 read LK entries 80 to 99, with the same "N" flag rule
                        ' as the first loop.
                        If Not IsNothing(LK(4, AFNum - 100)) AndAlso LK(4, AFNum - 100).Length >= 24 Then
                            If LK(4, AFNum - 100).Substring(23, 1) = "N" Then
                                Concept(ConceptLineNumber, 1) = LK(2, AFNum - 100)
                            End If
                        End If
                        If Not IsNothing(Concept(ConceptLineNumber, 1)) Then
                            If Val(SL(I, 2)) <> 0 Then
                                Concept(ConceptLineNumber, 2) = Val(SL(I, 2)).ToString
                            End If
                            Concept(ConceptLineNumber, 3) = Val(SL(I, 3)).ToString
                            If Val(SL(I, 4)) <> 0 Then
                                Concept(ConceptLineNumber, 4) = Val(SL(I, 4)).ToString
                            End If
                        End If
                        ' The cursor advances for every code from 180 to 199, even without a
                        ' description, so a code that is not flagged "N" leaves a blank row.
                        ConceptLineNumber = ConceptLineNumber + 1
                    End If
                End If
            Next
            '------------------------------------------------------------------------
            '   Totaal
            '------------------------------------------------------------------------
            ConceptLineNumber = ConceptLineNumber + 1
            ' After one blank row, the net line puts the value of SL(3,5) in the amount column
            ' only.
            Concept(ConceptLineNumber, 1) = "Netto"
            Concept(ConceptLineNumber, 3) = Val(SL(3, 5)).ToString
        Catch e As Exception
            ' Any exception stops the section part-way; Concept keeps the rows already written,
            ' and the error is reported through ErModule and ErPres.
            ErModule = "PrintenSlips - PrintenSlipsGeneral - BrutoNettoBijwerken"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the cost-price section after the gross-net rows. Included lines are summed into
    ''' Totaal, a WKO line is inserted after the row of a WAO base, the LKV lines are subtracted,
    ''' and a total line is written at the end.
    ''' </summary>
    Private Sub KostPrijsGegevensBijwerken()
        Dim nuAfnummer As Integer
        Dim Totaal As Double = 0
        Dim Einddotering As Boolean = False
        Dim Afkorting As Boolean = False
        Dim WKOAfnummer As Integer = 0 'Dit afnummer is het WKO AF nummer en wordt gebruikt om WKO op de slip te zetten 
        Dim WKOConceptLineNumber As Integer = 0 'wanneer dit wordt bijgewerkt wordt het nummer regel opgeslagen
        Try
            '------------------------------------------------------------------------
            '   Opschonen
            '------------------------------------------------------------------------
            Fase = 0
            ErBnaam = ""
            ' The section title goes three rows below wherever the cursor was left by the previous
            ' section.
            ConceptLineNumber = ConceptLineNumber + 3
            Concept(ConceptLineNumber, 0) = "Kostprijs"
            '------------------------------------------------------------------------
            '   Afnummers
            '------------------------------------------------------------------------
            For I As Integer = 20 To SlLaatste - 1
                ' Loops over SL rows 20 to SlLaatste - 1. Afkorting marks the current row as
                ' skipped and Einddotering marks it as subtracted; both are reset for each row.
                Fase = 509
                nuAfnummer = ConvertToInt32(SL(I, 1))
                Einddotering = False
                ' Here the whole range 100 to 199 comes from LK, so codes 180 to 199 appear
                ' alongside the fixed ones.
                If nuAfnummer >= 100 And nuAfnummer < 200 Then
                    If Not IsNothing(LK(4, nuAfnummer - 100)) Then
                        If LK(4, nuAfnummer - 100).Length >= 28 Then
                            ' A "T" line is shown and later subtracted from the total. Otherwise a
                            ' "J" as the 18th character includes the line, and anything else skips
                            ' it. An LK(4) entry that is missing or shorter than 28 characters
                            ' sets neither a description nor Afkorting.
                            If LK(4, nuAfnummer - 100).Substring(27, 1) = "T" Then
                                Einddotering = True
                                Concept(ConceptLineNumber, 1) = LK(2, nuAfnummer - 100) 'Deze regel toegevoegd
                            ElseIf LK(4, nuAfnummer - 100).Substring(17, 1) = "J" Then
                                Concept(ConceptLineNumber, 1) = LK(2, nuAfnummer - 100)
                            Else
                                Afkorting = True
                            End If
                        End If
                    End If
                ElseIf SL(I, 1) = "402" Then
                    Concept(ConceptLineNumber, 1) = "Brut. toeslag byz."
                ElseIf nuAfnummer >= 200 And nuAfnummer < 700 Then
                    Afkorting = True
                ElseIf nuAfnummer >= 700 Then
                    If nuAfnummer < 800 Then
                        'Afnummer van de basisgegevens.
                        Dim wgKeuze As String = WG(22 + ((nuAfnummer - 700) * 30)) 'Dit is *BASISS om te bepalen welke basis het is
                        Dim WKOKS As String = "" 'wordt gebruikt om aan te geven of er bij wko wel of niet KS moet worden gebruikt. Nu wordt eerst gekeken. 
                        Dim pdfSelectie As String = SL(I, 12) ' Selectie alleen voor  suwe type basis variabele
                        'Controleer eerst of het om een suwe basis gaat
                        If wgKeuze = "WNSWAOBASIS*" Then
                            ' The comparison ignores case, so any casing of "wao uitkering"
                            ' becomes "Uitkering".
                            If pdfSelectie.ToLower = "wao uitkering" Then 'er moet Uitkering op de slip
                                pdfSelectie = "Uitkering"
                            End If
                            If pdfSelectie.Length > 0 Then
                                WKOKS = " (" & pdfSelectie & ")"
                            End If
                            ' Despite its name, WKOAfnummer stores the SL row index, not the code;
                            ' the WKO insertion below reads the count and amount from that row.
                            WKOAfnummer = I
                            WKOConceptLineNumber = ConceptLineNumber
                        End If
                        ' For this basis, column 12 of the SL row picks the label: the three known
                        ' values map to Herzien, laag and uitkering, and anything else, including
                        ' empty, maps to hoog.
                        If wgKeuze = "WNSWE*" Then
                            'Hier moet KS erachter, een verteller wordt hier eraf geschraapt
                            If pdfSelectie = "AWFHerzien" Then
                                WKOKS = " (Herzien)"
                            ElseIf pdfSelectie = "AWFVast" Then
                                WKOKS = " (laag)"
                            ElseIf pdfSelectie = "AWFUitkering" Then
                                WKOKS = " (uitkering)"
                            Else
                                WKOKS = " (hoog)"
                            End If
                        End If
                        ' Worked case: text "AWf Vast en Flex en Herzien" with suffix " (laag)"
                        ' becomes "AWf (laag)" after the replace, then "AWf laag" once the
                        ' parentheses are removed.
                        Concept(ConceptLineNumber, 1) = WG(20 + ((nuAfnummer - 700) * 30)) & WKOKS
                        'De volgende regel is een stukje maatwerk wie weet wordt het mooier
                        Concept(ConceptLineNumber, 1) = Concept(ConceptLineNumber, 1).Replace("AWf Vast en Flex en Herzien", "AWf")
                        Concept(ConceptLineNumber, 1) = Concept(ConceptLineNumber, 1).Replace("(", "").Replace(")", "")
                    ElseIf nuAfnummer < 900 Then 'Verder nog de variabelen van Mig en klein pensioen
                        ' Codes 800 to 899 also mark a WAO base for WKO insertion, but they get no
                        ' suffix from column 12 of the SL row.
                        If WG(22 + ((nuAfnummer - 800) * 30)) = "WNSWAOBASIS*" Then 'Als de variabele een basis is dan wordt het bijgehouden
                            WKOAfnummer = I
                            WKOConceptLineNumber = ConceptLineNumber
                        End If
                        Dim wgTekst As String = WG(20 + ((nuAfnummer - 800) * 30))
                        Concept(ConceptLineNumber, 1) = wgTekst
                        'Voor de koppeling met het tabblad variabelen was AWF een met de ene sleutel van Vast en Flex en een sleutel Herzien, De Vervang sleutel is hieroer losgelaten waardoor er geen scheiding meer is tussen vast en flex maar een scheiling tussen Herzien en de twee vorige. De code is aangepast zodat de cal-tule ook juist is. AWF-Vast en Flex blijft dus bestaan om de oude calcules wel goed te laten lopen. 29032018
                        If Concept(ConceptLineNumber, 1) = "AWf Vast en Flex en Herzien" Then
                            If SL(I, 12) = "AWFHerzien" Then
                                Concept(ConceptLineNumber, 1) = "AWf-herzien"
                            ElseIf SL(I, 12) = "AWFVast" Then
                                Concept(ConceptLineNumber, 1) = "AWf-laag"
                            Else
                                Concept(ConceptLineNumber, 1) = "AWf-hoog"
                            End If
                        End If
                    ElseIf nuAfnummer >= 950 And nuAfnummer <= 959 Then
                        ' Codes 950 to 959 map to ResStam rows 0 to 9.
                        ResNr = nuAfnummer - 950
                        If ResStam(ResNr, 13) = "W" And Val(ResStam(ResNr, 9)) < 16 Then 'Deze geeft het soort weergave Als het een W is dan is de beschrijving beschikbaar
                            Concept(ConceptLineNumber, 1) = ResStam(ResNr, 2) 'dit is de beschrijving
                        Else
                            Afkorting = True 'Als 16 en hoger dan is deze niet voorkomend als loon bestanddeel. Dus ook geen beschrijving.
                        End If
                    End If
                Else
                    Afkorting = True
                End If
                ' The count is copied as the raw text from SL, unlike the gross-net section, which
                ' normalises it through Val. Example: amounts 1000 on a normal line and 200 on a
                ' "T" line give Totaal 800, and the "T" line shows -200.
                If Not Afkorting AndAlso Not IsNothing(Concept(ConceptLineNumber, 1)) Then
                    If Val(SL(I, 2)) <> 0 Then
                        Concept(ConceptLineNumber, 2) = SL(I, 2)
                    End If
                    If Einddotering = True Then
                        Concept(ConceptLineNumber, 3) = (Val(SL(I, 3)) * -1).ToString
                        Totaal = Totaal - Val(SL(I, 3))
                    Else
                        Concept(ConceptLineNumber, 3) = Val(SL(I, 3)).ToString
                        Totaal = Totaal + Val(SL(I, 3))
                    End If
                    If Val(SL(I, 4)) <> 0 Then
                        Concept(ConceptLineNumber, 4) = Val(SL(I, 4)).ToString
                    End If
                Else
                    ' A skip applies to one SL row only.
                    Afkorting = False
                End If
                ' The cursor advances only when a description was written. A skipped row leaves no
                ' gap, but a stale description already in that Concept row would still advance it.
                If Not IsNothing(Concept(ConceptLineNumber, 1)) Then
                    ConceptLineNumber = ConceptLineNumber + 1
                End If
                ' When a WAO base was just written, Concept is rebuilt one row larger, with a
                ' "WKO" line directly after the base row. Rows after the base row shift down by
                ' one, and the cursor follows.
                If WKOAfnummer > 0 Then
                    Dim oldUpperBound As Integer = Concept.GetUpperBound(0)
                    ' tempArray has one more row than Concept, so every existing row plus the
                    ' single inserted row fits exactly.
                    Dim tempArray(oldUpperBound + 1, 4) As String
                    Dim ConceptCount = 0
                    For j As Integer = 0 To Concept.GetUpperBound(0)
                        tempArray(ConceptCount, 0) = Concept(j, 0)
                        tempArray(ConceptCount, 1) = Concept(j, 1)
                        tempArray(ConceptCount, 2) = Concept(j, 2)
                        tempArray(ConceptCount, 3) = Concept(j, 3)
                        tempArray(ConceptCount, 4) = Concept(j, 4)
                        ConceptCount += 1
                        If j = WKOConceptLineNumber Then
                            Dim TempWKOAantaal As String = SL(WKOAfnummer, 2)
                            Dim tempWKOBedrag As String = SL(WKOAfnummer, 14)
                            ' Column 4 of the WKO line comes from GetFixValue for the SlipX header
                            ' line number, not from SL.
                            Dim tempWKON As String = GetFixValue(FixTypes.KopTekstRegelNummer, FixValueTypes.SlipX)
                            'Code aangepast Er moeten lege velden worden toegevoegd zodat in de tabel nummers in kolomb 3 en 4 komen te staan
                            tempArray(ConceptCount, 0) = ""
                            tempArray(ConceptCount, 1) = "WKO"
                            tempArray(ConceptCount, 2) = TempWKOAantaal
                            tempArray(ConceptCount, 3) = tempWKOBedrag
                            tempArray(ConceptCount, 4) = tempWKON
                            ConceptCount += 1
                            ' The WKO amount is added to the total, so with Totaal 800 and a WKO
                            ' amount of 50 the total becomes 850.
                            Totaal = Totaal + Val(tempWKOBedrag)
                        End If
                    Next
                    Concept = tempArray
                    ' The extra increment keeps the cursor on the first free row after the shifted
                    ' rows; resetting WKOAfnummer stops a second insertion on the next SL row.
                    ConceptLineNumber = ConceptLineNumber + 1
                    WKOAfnummer = 0
                End If
            Next
            '------------------------------------------------------------------------
            '   LosseKostenVergoedingen
            '------------------------------------------------------------------------
            If Val(SL(12, 6)) <> 0 Then
                ConceptLineNumber = ConceptLineNumber + 1
                Concept(ConceptLineNumber, 1) = "LKV Oudere *"
                ' Column 2 shows an AP value formatted by DoubleToString, and column 4 repeats
                ' SL(5,6) on every LKV line.
                Concept(ConceptLineNumber, 2) = DoubleToString(AP(120))
                Concept(ConceptLineNumber, 3) = SL(12, 6)
                Concept(ConceptLineNumber, 4) = SL(5, 6)
                ' LKV amounts lower the total; with Totaal 850, an LKV of 100 leaves 750.
                Totaal = Totaal - Val(SL(12, 6))
            End If
            If Val(SL(12, 7)) <> 0 Then
                ConceptLineNumber = ConceptLineNumber + 1
                Concept(ConceptLineNumber, 1) = "LKV AGH *"
                Concept(ConceptLineNumber, 2) = DoubleToString(AP(122))
                Concept(ConceptLineNumber, 3) = SL(12, 7)
                Concept(ConceptLineNumber, 4) = SL(5, 6)
                Totaal = Totaal - Val(SL(12, 7))
            End If
            If Val(SL(12, 8)) <> 0 Then
                ConceptLineNumber = ConceptLineNumber + 1
                Concept(ConceptLineNumber, 1) = "LKV Doelgroep *"
                Concept(ConceptLineNumber, 2) = DoubleToString(AP(124))
                Concept(ConceptLineNumber, 3) = SL(12, 8)
                Concept(ConceptLineNumber, 4) = SL(5, 6)
                Totaal = Totaal - Val(SL(12, 8))
            End If
            If Val(SL(12, 9)) <> 0 Then
                ConceptLineNumber = ConceptLineNumber + 1
                Concept(ConceptLineNumber, 1) = "LKV Herplaats *"
                Concept(ConceptLineNumber, 2) = DoubleToString(AP(126))
                Concept(ConceptLineNumber, 3) = SL(12, 9)
                Concept(ConceptLineNumber, 4) = SL(5, 6)
                Totaal = Totaal - Val(SL(12, 9))
            End If
            '------------------------------------------------------------------------
            '   Totaal
            '------------------------------------------------------------------------
            ConceptLineNumber = ConceptLineNumber + 2

            ' The total line comes after one blank row and shows the sum in the amount column.
            Concept(ConceptLineNumber, 1) = "Totaal "
            Concept(ConceptLineNumber, 3) = Totaal.ToString
        Catch e As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - KostprijsgegevensBijwerken"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a PDF name from the 11th character of the value AddCharToString returns for WG(40):
    ''' "1" gives BSN and period, "2" gives employee name and period, and anything else gives
    ''' employer and employee numbers. Example: employer 12, employee 7, period 3 gives
    ''' "W12EM7P3.pdf".
    ''' </summary>
    Private Function CreatebestandsNaam(ByVal specificatie As objSalarisSpecificatie) As String

        Try
            Fase = 0
            ErBnaam = ""
            Dim IndPdf = AddCharToString(WG(40), " ", 13, StartPosition.Right, 0)
            ' Substring(10, 1) throws when the returned text is shorter than 11 characters, and
            ' the catch block then returns Nothing.
            Dim IndexPdf = IndPdf.Substring(10, 1)
            Dim pdfFileName As String
            If IndexPdf = "1" Then
                pdfFileName = specificatie.BSN & "P" & specificatie.periodeNummer & ".pdf"
            ElseIf IndexPdf = "2" Then
                pdfFileName = specificatie.werkNemerNaam & "-P" & specificatie.periodeNummer & ".pdf"
            Else
                pdfFileName = "W" & specificatie.werkGeverNummer & "EM" & specificatie.werkNemerNummer & "P" & specificatie.periodeNummer & ".pdf"
            End If

            Return pdfFileName
        Catch e As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - CreatebestandsNaam"
            ErPres()
            ' Callers receive Nothing on failure, so they must check for it before using the name.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a unique PDF name from scheme code "0", "1" or "2" (as returned by
    ''' BepaalOpbouwPdfbestand), adds it to pdfFileNames, and returns it through pdfFileName.
    ''' Returns False only when an exception occurs.
    ''' </summary>
    Public Function MaakNaamPdf(ByVal onderdeelSlipFiles As Boolean, ByVal item As objSalarisSpecificatie, ByVal opbouwbestandsNaam As String, ByRef pdfFileName As String,
                                ByRef pdfFileNames As List(Of String)) As Boolean
        Dim I As Integer = 1
        Try
            ErBnaam = opbouwbestandsNaam
            ' The fallback writes into the item that was passed in, so the caller's item keeps
            ' BSNess as its BSN afterwards.
            If IsNothing(item.BSN) Then
                item.BSN = item.BSNess
            End If
            Dim jaar As String = GeneralFunctions.GetAssemblyVersionYear()
            ' Any other code leaves pdfFileName as the caller passed it; the prefix and uniqueness
            ' steps then work on that value.
            Select Case opbouwbestandsNaam
                Case "0"
                    pdfFileName = "W" & item.werkGeverNummer & "E" & item.werkNemerNummer & "P" & item.periodeNummer & jaar & ".pdf"
                Case "1"
                    pdfFileName = item.BSN.Replace(".", "") & "P" & item.periodeNummer & jaar & ".pdf"
                Case "2"
                    pdfFileName = item.werkNemerAchterNaam & "-" & item.werkNemerVoorNaam & "-" & item.werkNemerTussenVoegsel & "-P" & item.periodeNummer & jaar & ".pdf"
            End Select

            ' Files that are not part of the slip files get "KP" in front, so they never clash
            ' with slip names.
            If onderdeelSlipFiles = False Then
                pdfFileName = "KP" & pdfFileName
            End If

            ' The last four characters are assumed to be ".pdf". Each retry cuts them off and
            ' appends the counter, so "A.pdf" becomes "A(1).pdf" and then "A(1)(2).pdf".
            While CheckBestandsNaam(pdfFileName, pdfFileNames) = False
                pdfFileName = pdfFileName.Substring(0, pdfFileName.Length - 4) + "(" + CStr(I) + ").pdf"
                I = I + 1
            End While

            ' Adding the name to the shared list makes later calls see it as taken.
            pdfFileNames.Add(pdfFileName)

            Return True
        Catch e As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - MaakNaamPdf"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the name is not yet in the list. Matching is exact and case-sensitive.
    ''' </summary>
    Private Function CheckBestandsNaam(ByRef pdfFileName As String, ByVal pdfFileNames As List(Of String)) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            Dim zoekNaam As String = pdfFileName
            ' Find returns Nothing when no element matches, which makes the name count as free.
            Dim bestaand = pdfFileNames.Find(Function(X) X = zoekNaam)
            If Not bestaand = Nothing Then
                Return False
            Else
                Return True
            End If
        Catch e As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - CheckBestandsNaam"
            ErPres()
            ' On an exception the name counts as free, so the caller's loop stops rather than
            ' retrying.
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Asks for the naming scheme, showing the stored one as the default. Returns True with
    ''' opbouwPdfbestand set to "0", "1" or "2", or returns False on Cancel or an error without
    ''' changing opbouwPdfbestand.
    ''' </summary>
    Private Function BepaalOpbouwPdfbestand(ByRef opbouwPdfbestand As String) As Boolean
        Dim InputBoxDiag As New InputBox
        Dim Vraag As String
        Dim Keuze As String = ""
        Try
            Fase = 0
            ErBnaam = ""
            ' The 11th character of WG(40) holds the stored scheme, 0 to 2; padding avoids an
            ' exception when the value is short, and a blank character defaults to choice 1.
            Dim Indexpdf = WG(40).PadRight(11).Substring(10, 1)
            If Indexpdf.Trim.Length = 0 Then
                Indexpdf = "1"
            Else
                ' The stored value is 0-based while the prompt is 1-based, so a stored "1" shows
                ' "2", the BSN option. A non-digit makes Integer.Parse throw, which ends in the
                ' catch block with False.
                Indexpdf = (Integer.Parse(Indexpdf) + 1).ToString
            End If
            Vraag = "Bepaal de naam van de bestanden" & Environment.NewLine & "1 = Werkgever en werknemer nummer en periode" & Environment.NewLine &
                    "2 = BSN en periode" & Environment.NewLine & "3 = Naam, voorletters en voorvoegsel"
            ' The dialog is shown again until Keuze holds exactly "1", "2" or "3".
            While Not (Keuze = "1" Or Keuze = "2" Or Keuze = "3")
                If InputBoxDiag.ShowDialog("Pdf opslaan als", Vraag, Indexpdf, Keuze, False, 0, 0) = DialogResult.Cancel Then
                    BepaalOpbouwPdfbestand = False
                    Exit Function
                End If
            End While

            ' The choice goes back to the 0-based code MaakNaamPdf expects: choosing 3, the name
            ' option, returns "2".
            opbouwPdfbestand = (Integer.Parse(Keuze) - 1).ToString
            BepaalOpbouwPdfbestand = True
            Exit Function
        Catch e As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - BepaalOpbouwPdfbestand"
            ErPres()
            BepaalOpbouwPdfbestand = False
        End Try
    End Function

End Module
