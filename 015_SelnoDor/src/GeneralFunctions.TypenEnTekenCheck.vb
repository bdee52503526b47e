' Shared helpers for a payroll program. TekenCheck reduces text to a limited character set and
' length. BerekenVastOvereengekomenLoon builds an agreed wage from a scale salary and the
' wage-element tables. Other routines save user settings, compute an age at the start of a
' reporting period, show errors and read one value from a slip table. Most routines read
' module-wide arrays such as Wlk, LK, WG, Emp and ResStam. They set Fase before each stage, and in
' their catch blocks they set ErModule before calling ErPres or show a message, then return a
' default value.
Partial Public Class GeneralFunctions

    Public Enum StartPosition
        ToStart
        ToEnd
        ''' <summary>
        ''' ToUserposition has no alias, so it is the only third value. Because several names share
        ''' a value, Enum.ToString on ToStart or ToEnd may return any of the names that share it.
        ''' </summary>
        ToUserposition
        ' The names the modules use for the same two ways.
        Left = ToStart
        Links = ToStart
        Begin = ToStart
        addbeginmeth = ToStart
        Right = ToEnd
        LeftChar = ToEnd
        rechts = ToEnd
        Achteraan = ToEnd
        Fixed = ToEnd
        addendmeth = ToEnd
    End Enum

#Region "Structured Metadata members"
    ''' <summary>
    ''' Holds one Integer for each of twelve items. eSociaalInformatie below lists the same twelve
    ''' names in the same order, which gives each field a number from 0 to 11.
    ''' </summary>
    Public Structure sSociaalInformatie
        Public invloedVerzekeringsPlicht As Integer
        Public contractDuur As Integer
        Public codeLagerLoon As Integer
        Public arbeidsPatroon As Integer
        Public codeCollandAgrarisch As Integer
        Public gehandicaptenKorting As Integer
        Public nietMeenemenInSepa As Integer
        Public nietMeenemenOlp As Integer
        Public CodeRedenEindeFlexwerker As Integer
        Public Less As Integer
        Public SchriftelijkeAO As Integer
        Public Jaarurennorm As Integer
    End Structure
    Public Enum eSociaalInformatie
        invloedVerzekeringsPlicht
        contractDuur
        codeLagerLoon
        arbeidsPatroon
        codeCollandAgrarisch
        gehandicaptenKorting
        nietMeenemenInSepa
        nietMeenemenOlp
        CodeRedenEindeFlexwerker
        Less
        SchriftelijkeAO
        Jaarurennorm
    End Enum

    ''' <summary>
    ''' Mixes code strings, flags and one Integer code. eOlpInformatie below numbers the same eleven
    ''' names from 0 to 10 in field order.
    ''' </summary>
    Public Structure sOlpInformatie
        Public caoCode As String
        Public beroepenCode As String
        Public aanleveringsCode As String
        Public olpCode As String
        Public verbijzonderingIkvCode As String
        Public redenEindeIkvCode As String
        Public aardIkvCode As String
        Public meetellen As Boolean
        Public gemoedsBezwaard As Boolean
        Public individueleVrijstelling As Boolean
        Public soortLoonCode As Integer
    End Structure
    Public Enum eOlpInformatie
        caoCode
        beroepenCode
        aanleveringsCode
        olpCode
        verbijzonderingIkvCode
        redenEindeIkvCode
        aardIkvCode
        meetellen
        gemoedsBezwaard
        individueleVrijstelling
        soortLoonCode
    End Enum


#End Region

#Region "FIELDS"



    Public Enum returnType
        jaren
        maanden
        dagen
        uren
        minuten
        seconden
        ''' <summary>
        ''' soortDatum shares the value of dagen, so a comparison against either name gives the same
        ''' result.
        ''' </summary>
        soortDatum = dagen
    End Enum

#End Region


    ''' <summary>
    ''' Returns the input with ampersands and apostrophes turned into spaces, accented letters
    ''' mapped to plain ones and every character outside codes 32 to 125 except tab dropped. The
    ''' result is then cut to lengte characters. Example: "Tom &amp; Jerry" with lengte 6 becomes
    ''' "Tom   Jerry" and then "Tom   ".
    ''' </summary>
    Shared Function TekenCheck(ByVal myString As String, ByVal lengte As Integer) As String
        TekenCheck = ""
        Try
            Dim achar As Integer = 0
            Dim tekst As String = ""
            Dim s As String
            Dim pos As Integer
            ' Set before any change, so an exception later in the method returns the input
            ' unchanged. A Nothing input is stored here and then throws at the first Replace, so
            ' the method returns Nothing after showing the message.
            TekenCheck = myString
            ' The replacement characters are spaces, so the string keeps its length up to the
            ' truncation step.
            myString = myString.Replace("&", " ")
            myString = myString.Replace("'", " ")
            myString = myString.Replace("Ł", "l")
            'Eerst de accenten verwijderen
            For i = 1 To myString.Length
                ' Each branch passes position i and one plain letter to VervangDeelString. The
                ' loop bound is read once, from the length on entry.
                achar = Asc(Mid$(myString, i, 1))
                If achar >= 192 And achar <= 198 Then
                    myString = VervangDeelString(myString, i, "A")
                ElseIf achar >= 200 And achar <= 203 Then
                    myString = VervangDeelString(myString, i, "E")
                ElseIf achar >= 204 And achar <= 207 Then
                    myString = VervangDeelString(myString, i, "I")
                ElseIf achar >= 210 And achar <= 214 Then
                    myString = VervangDeelString(myString, i, "O")
                ElseIf achar >= 217 And achar <= 220 Then
                    myString = VervangDeelString(myString, i, "U")
                ElseIf achar >= 224 And achar <= 230 Then
                    myString = VervangDeelString(myString, i, "a")
                ElseIf achar >= 232 And achar <= 235 Then
                    myString = VervangDeelString(myString, i, "e")
                ElseIf achar >= 236 And achar <= 239 Then
                    myString = VervangDeelString(myString, i, "i")
                ElseIf achar >= 242 And achar <= 246 Then
                    myString = VervangDeelString(myString, i, "o")
                ElseIf achar >= 249 And achar <= 252 Then
                    myString = VervangDeelString(myString, i, "u")
                ElseIf achar = 138 Then
                    myString = VervangDeelString(myString, i, "S")
                ElseIf achar = 215 Then
                    myString = VervangDeelString(myString, i, "x")
                ElseIf achar = 216 Then
                    myString = VervangDeelString(myString, i, "O")
                ElseIf achar = 142 Then
                    myString = VervangDeelString(myString, i, "Z")
                ElseIf achar = 154 Then
                    myString = VervangDeelString(myString, i, "s")
                ElseIf achar = 156 Then
                    myString = VervangDeelString(myString, i, "e")
                ElseIf achar = 158 Then
                    myString = VervangDeelString(myString, i, "z")
                ElseIf achar = 159 Then
                    myString = VervangDeelString(myString, i, "Y")
                ElseIf achar = 199 Then
                    myString = VervangDeelString(myString, i, "C")
                ElseIf achar = 209 Then
                    myString = VervangDeelString(myString, i, "N")
                ElseIf achar = 221 Then
                    myString = VervangDeelString(myString, i, "Y")
                ElseIf achar = 222 Or achar = 254 Then
                    myString = VervangDeelString(myString, i, "p")
                ElseIf achar = 223 Then
                    myString = VervangDeelString(myString, i, "s")
                ElseIf achar = 231 Then
                    myString = VervangDeelString(myString, i, "c")
                ElseIf achar = 241 Then
                    myString = VervangDeelString(myString, i, "n")
                ElseIf achar = 248 Then
                    myString = VervangDeelString(myString, i, "o")
                ElseIf achar = 240 Then
                    myString = VervangDeelString(myString, i, "o")
                ElseIf achar = 253 Or achar = 255 Then
                    myString = VervangDeelString(myString, i, "y")
                End If
                ' A second check on the same position compares whole characters rather than codes,
                ' after any replacement above.
                If Mid$(myString, i, 1) = "ȍ" Then
                    myString = VervangDeelString(myString, i, "o")
                ElseIf Mid$(myString, i, 1) = "Č" Then
                    myString = VervangDeelString(myString, i, "C")
                ElseIf Mid$(myString, i, 1) = "ń" Then
                    myString = VervangDeelString(myString, i, "n")
                ElseIf Mid$(myString, i, 1) = "ł" Then
                    myString = VervangDeelString(myString, i, "l")
                ElseIf Mid$(myString, i, 1) = "Ł" Then
                    myString = VervangDeelString(myString, i, "L")

                End If
            Next
            tekst = ""
            'De controlekarakters verwijderen
            For i = 1 To myString.Length
                s = Mid$(myString, i, 1)
                achar = Asc(s)
                ' And binds tighter than Or, so this reads as (32 to 125) or tab. Line breaks, the
                ' tilde and every code above 125 are removed, including any accented letter that
                ' the loop above did not map.
                If achar >= 32 And achar <= 125 Or achar = 9 Then
                    tekst = tekst + s
                End If
            Next
            myString = tekst

            'lengte
            pos = InStr(myString, ">")
            If pos > 0 Then
                Dim t As Integer
                ' With no "<" after the ">", t is 0 and the length passed to Mid is negative. Mid
                ' then throws, and the catch returns the input as it was on entry.
                t = InStr(pos, myString, "<")
                tekst = Mid(myString, pos + 1, t - pos - 1)
                If tekst.Length > lengte Then
                    myString = Left(myString, pos) + Left(tekst, lengte) + Right(myString, myString.Length - t + 1)
                    Oude = "" 'Toevoeging 17/11/'04
                End If
            Else
                If myString.Length > lengte Then myString = Left(myString, lengte)
            End If
            TekenCheck = myString
        Catch ex As Exception
            MessageBox.Show("GeneralFunctions - Tekencheck " + Environment.NewLine + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Starts from Schaalsal and adds the weekly elements in Wlk whose codes run from 100 to 199.
    ''' Wlk row 1 holds the code and row 2 the amount. The sum is converted with the Emp(90)
    ''' multiplier, elements flagged for after the conversion are added, and the WG(74) percentage
    ''' increase is applied. On any exception the result stays 0.
    ''' </summary>
    Public Shared Function BerekenVastOvereengekomenLoon(ByVal UrenInDeWeek As Double, ByVal Schaalsal As Double, ByVal Zorg As Boolean, ByVal wlkPos As Integer) As Double
        BerekenVastOvereengekomenLoon = 0
        Dim EindLoon As Double
        Dim Som As Double = 0
        Try
            Dim Weekloon As Double = 0
            ErBnaam = ""
            Fase = 0
            EindLoon = Schaalsal
            'Vaste wekelijkse loonelementen toevoegen
            Fase = 2
            For i As Integer = 1 To 30
                If (Val(Wlk(1, i)) > 99 And Val(Wlk(1, i)) < 200) Then
                    ' Code 100 only counts when Schaalsal is zero or negative.
                    If Not (Schaalsal > 0 And Val(Wlk(1, i)) = 100) Then
                        ' Rows of LK are numbered from code 100, so code 137 reads row
                        ' 37. Character 11 of that row set to "J" puts the element into the weekly
                        ' wage. A row shorter than 11 characters throws, and the method then
                        ' returns 0.
                        If LK(4, ConvertToInt32(Val(Wlk(1, i)) - 100)).Substring(10, 1) = "J" Then 'loonelement in weekloon?
                            Weekloon += ConvertToDouble(Wlk(2, i))
                        End If
                    End If
                End If
            Next
            'Op ploegloon
            Fase = 4
            If Weekloon > 0 AndAlso Val(WG(18)) <> Val(Emp(93)) Then
                ' Rescales the weekly elements by WG(18) over Emp(93),
                ' rounded to cents: 50 * 38 / 40 = 47.5.
                Weekloon = AfrondXDec(Weekloon * Val(WG(18)) / Val(Emp(93)), 2)
            End If
            ' The weekly elements join the scale salary before the conversion below, so both are
            ' multiplied by the same factor.
            EindLoon += Weekloon

            '-- Omzetten in maand of jaarbasis
            Fase = 6
            ' Emp(90) picks the multiplier: 0 gives 12, 1 gives 52, 2 gives 13, 3 gives
            ' 4 and 4 gives 260. Any other value leaves the amount as it is. The weekly elements
            ' added just before are multiplied too.
            If Val(Emp(90)) = 0 Then EindLoon *= 12
            If Val(Emp(90)) = 1 Then EindLoon *= 52
            If Val(Emp(90)) = 2 Then EindLoon *= 13
            If Val(Emp(90)) = 3 Then EindLoon *= 4
            If Val(Emp(90)) = 4 Then EindLoon *= 260

            ' Vaste maandelijkse loonelementen toevoegen
            Fase = 8
            For i As Integer = 1 To 30
                If Val(Wlk(1, i)) > 99 And Val(Wlk(1, i)) < 200 Then
                    ' Character 12 of the code's row set to "J" marks an element added after the
                    ' conversion. Its amount comes from row wlkPos of Wlk, chosen by
                    ' the caller.
                    If LK(4, ConvertToInt32(Val(Wlk(1, i)) - 100)).Substring(11, 1) = "J" Then
                        ' Val turns a non-numeric amount into 0, so such an element adds nothing.
                        Som += Val(Wlk(wlkPos, i))
                    End If
                End If
            Next
            Fase = 10
            ' When no flagged element has an amount, Som stays 0 and the factor selection below is
            ' skipped.
            If Som <> 0 Then
                Dim B As Double = AP(7)
                ' Zorg is tested first, so WG(43) is never read for the care sector.
                ' Otherwise its seventh character picks the factor, and a shorter string throws.
                If Zorg Then
                    B = 260
                ElseIf WG(43).Substring(6, 1) = "0" Then
                    B = 261
                ElseIf WG(43).Substring(6, 1) = "1" Then
                    B = AP(7)
                ElseIf WG(43).Substring(6, 1) = "2" Then
                    B = 260
                Else
                    B = AP(7)
                End If
                ' Example: Som 2, WG(18) 38 and B 260 give 2 * 38 / 5 * 260 = 3952.
                Som = Som * Val(WG(18)) / 5 * B
                EindLoon += Som
            End If

            '-- Forfaitaire verhoging bij zorgsector
            Fase = 12
            If Zorg Then
                'Het laagste eindloon
                If Val(ResStam(1, 12)) > 0 Then 'het laagste loon
                    Fase = 121
                    Dim LIPmaand As Double = Val(ResStam(1, 10))
                    ' RulesKort is the part of the WG(74) percentage above LIPmaand. It is applied
                    ' to the wage separately from the minimum check on opt1.
                    Dim RulesKort As Double = Val(WG(74)) - LIPmaand
                    Dim opt1 As Double = 0
                    Dim opt2 As Double = 0
                    ' opt1 is the larger of the minimum in ResStam(1, 12) and LIPmaand percent of
                    ' the wage. opt2 adds the rest of the WG(74) percentage. Example:
                    ' wage 30000, LIPmaand 8, WG(74) 8.5 and minimum 1000 give opt1 =
                    ' 2400 and opt2 = 150, so the result is 32550.
                    If Val(ResStam(1, 12)) > EindLoon * LIPmaand / 100 Then
                        opt1 = Val(ResStam(1, 12))
                    Else
                        opt1 = EindLoon * LIPmaand / 100
                    End If
                    opt2 = EindLoon * RulesKort / 100
                    ' Math.Ceiling rounds up to a whole amount, so 32549.2 becomes 32550.
                    EindLoon = Math.Ceiling(EindLoon + opt1 + opt2)
                Else 'oud zorg loon
                    Fase = 125
                    ' Without a minimum in ResStam(1, 12), the whole WG(74) percentage is applied
                    ' and rounded up: 30000 at 8.5 gives 32550.
                    EindLoon = Math.Ceiling(EindLoon * (1 + (Val(WG(74)) / 100)))
                End If
            Else
                ' Outside the care sector the same percentage is applied, but the result is
                ' rounded to two decimals instead of up.
                EindLoon = AfrondXDec(EindLoon * (1 + (Val(WG(74)) / 100)), 2)
            End If

            Fase = 14
            BerekenVastOvereengekomenLoon = EindLoon

        Catch ex As Exception
            ErModule = "GeneralFunctions - BerekenVastOvereengekomenLoon"
            ErPres()
        End Try
    End Function

    ''' <summary>
    ''' When instellingen.multiUser holds the fixed code, the last-opened and order settings for
    ''' employers and employees, plus the start screen setting, are copied into gebruiker and
    ''' gebruiker is written. instellingen.WriteFile is called with gebruiker on every path that
    ''' does not throw.
    ''' </summary>
    Public Shared Sub lcSchrijfGebruikerEnInstellingen()
        Try
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
                gebruiker.WriteFile(False)
            End If
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "General functions - lcSchrijfGebruikerEnInstellingen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the string by appending one tab per step. A count of zero or less returns an empty
    ''' string, and 3 gives three tab characters.
    ''' </summary>
    Shared Function Tabs(ByVal numberOfTabs As Integer) As String
        Tabs = ""
        For t = 1 To numberOfTabs
            Tabs = Tabs + Chr(9)
        Next
    End Function

    ''' <summary>
    ''' Returns True on every call without testing anything.
    ''' </summary>
    Public Shared Function IsNorratecCustomer() As Boolean
        IsNorratecCustomer = True
    End Function

    ''' <summary>
    ''' Returns the age on ffGebDd at the start of the reporting period that contains ffPerdd, or on
    ''' the service start date if that is later. The value 1000 is returned when either date fails
    ''' IsDatum or when an exception occurs.
    ''' </summary>
    Public Shared Function LeeftijdEersteDagAangiftetijdvak(ffPerdd As String, ffGebDd As String) As Integer
        LeeftijdEersteDagAangiftetijdvak = 1000
        Try
            Fase = 480
            Dim datumsAanwezigVoorDagLeeftijdBerekening As Boolean
            datumsAanwezigVoorDagLeeftijdBerekening = False
            If IsDatum(ffPerdd) And IsDatum(ffGebDd) Then datumsAanwezigVoorDagLeeftijdBerekening = True
            'BerekenenLeeftijdsDag en ander Aangifte-bedrag
            If datumsAanwezigVoorDagLeeftijdBerekening Then
                Fase = 485
                ' LeesWgStam is called when WG(21) is shorter than 10 characters, before its
                ' period blocks are read.
                If WG(21).Length < 10 Then LeesWgStam()
                'Probeer via aangifte-minimumbedrag-tijdvakken een match te vinden met de periode van de aangifte
                Fase = 501
                ' Falls back to the first of January of ditJaar, in the same day/month/year form
                ' as the blocks, when no block contains the period date.
                Dim leeftijdsDag As String = "01/01/" + ditJaar.ToString
                Dim LeeftijdsDagVanTijdvakken(13, 1) As String
                For luk As Integer = 0 To 13
                    ' WG(21) holds 14 blocks of 10 characters starting at position 2.
                    ' Each block has five characters for the start day and month and five for the
                    ' end, and ditJaar is added to both. Block 1 reads positions 12 and 17.
                    LeeftijdsDagVanTijdvakken(luk, 0) = Mid(WG(21), 2 + luk * 10, 5) + "/" + ditJaar.ToString
                    LeeftijdsDagVanTijdvakken(luk, 1) = Mid(WG(21), 7 + luk * 10, 5) + "/" + ditJaar.ToString
                Next
                Fase = 503
                Try
                    For luk As Integer = 0 To 13
                        ' The first block whose start and end include ffPerdd wins, and its start
                        ' date becomes the day on which the age is taken. Example: a block from
                        ' 01/04 to 30/06 with ffPerdd 15/05 gives 01/04 of ditJaar.
                        If CDatum(ffPerdd, "00/00/0000") >= CDatum(LeeftijdsDagVanTijdvakken(luk, 0), "00/00/0000") And CDatum(ffPerdd, "00/00/0000") <= CDatum(LeeftijdsDagVanTijdvakken(luk, 1), "00/00/0000") Then
                            leeftijdsDag = LeeftijdsDagVanTijdvakken(luk, 0)
                            Exit For
                        End If
                    Next luk
                Catch ex As Exception
                    ' A block that cannot be read as a date ends the search, and the default first
                    ' of January is used instead.
                    Err.Clear()
                    leeftijdsDag = "01/01/" + ditJaar.ToString
                End Try

                'Dienstdatum in dit jaar
                Fase = 510
                ' An Emp(14) date later than the chosen day replaces it. With the block above and
                ' Emp(14) 20/04 of the same year, the age is taken on 20/04.
                If CDatum(Emp(14), "00/00/0000") > CDatum(leeftijdsDag, "00/00/0000") Then leeftijdsDag = Emp(14)

                Fase = 610
                LeeftijdEersteDagAangiftetijdvak = LeeftijdOpDatum(ffGebDd, leeftijdsDag)
            End If
        Catch ex As Exception
            LeeftijdEersteDagAangiftetijdvak = 1000
            ErModule = "General functions - lcSchrijfGebruikerEnInstellingen"
            ErPres()
        End Try
    End Function

#Region "Exception Handling"
    ''' <summary>
    ''' Developers see the exception text, the stack trace and then the user message, while other
    ''' users see only the user message. An empty userMessage suppresses the dialog for everyone,
    ''' developers included.
    ''' </summary>
    Public Shared Sub HandleException(ByVal ex As Exception, ByVal userMessage As String)
        Dim LogiSalexceptionText As String = ""
        If IsDeveloper() Then
            LogiSalexceptionText &= ex.Message
            LogiSalexceptionText &= vbCrLf & vbCrLf & ex.StackTrace
            LogiSalexceptionText &= vbCrLf & vbCrLf & "(Gewone gebruikers krijgen deze user-friendly melding:)"
            LogiSalexceptionText &= vbCrLf & vbCrLf & userMessage
        Else
            LogiSalexceptionText = userMessage
        End If
        If Not (userMessage = String.Empty) Then
            ShowMessage(LogiSalexceptionText, MessageBoxIcon.Error)
        End If
    End Sub


    'Komt bovenop messagebox.show, zodat lastige messageboxen makkelijk gecopied/replaced kunnen worden in de solution
    Private Shared Function ShowMessage(ByVal text As String, Optional ByVal messageBoxIcon As MessageBoxIcon = MessageBoxIcon.Error, Optional ByVal messageBoxButtons As MessageBoxButtons = MessageBoxButtons.OK) As Boolean
        Dim antwoord As DialogResult
        antwoord = MessageBox.Show(text, "Probleem vastgesteld", messageBoxButtons, messageBoxIcon)

        ' True when the dialog closes with OK or Yes. Any other button, such as No or Cancel,
        ' gives False.
        Return antwoord = DialogResult.OK OrElse
            antwoord = DialogResult.Yes
    End Function
#End Region

#Region "Slips"

    ''' <summary>
    ''' Finds the row in the employee's slip table that starts the requested period and returns the
    ''' cell at rowNumber and colNumber relative to that row. The employee number is padded or cut
    ''' to its last four characters, so "7" becomes "0007" and "12345" becomes "2345". An empty
    ''' string is returned when no row matches.
    ''' </summary>
    Shared Function GetSlipValue(ByVal wgNr As String, ByVal wnNr As String, ByVal requestedPeriod As Integer, ByVal rowNumber As Integer, ByVal colNumber As Integer) As String
        wnNr = Microsoft.VisualBasic.Right(String.Format("0000{0}", wnNr), 4)

        Dim slips(,) As String = GetSlips(wgNr, wnNr)
        Dim ru As Integer = UBound(slips, 1)
        If ru = 0 Then
            Return ""
        End If
        ' When the column bound equals Slipvelden, the table is treated as 1-based: column 1 is
        ' searched and the offsets are used as given. Otherwise column 0 is searched and 1 is
        ' taken from both offsets.
        Dim rowsHasFormInfo As Boolean = (UBound(slips, 2) = Slipvelden)
        If rowsHasFormInfo Then ru += 1 'rii.slips starts at 1 and not 0, 'UBound doesnt add 1
        Dim startLineFinderRowIdx As Integer = If(rowsHasFormInfo, 1, 0)

        For i As Integer = startLineFinderRowIdx To UBound(slips, 1)
            If Not IsSlipPeriodStartLine(slips, i, startLineFinderRowIdx, requestedPeriod) Then Continue For

            'Period Found.
            Dim frmRowIdx As Integer = (If(rowsHasFormInfo, rowNumber, rowNumber - 1) + i)
            Dim frmColIdx As Integer = If(rowsHasFormInfo, colNumber, colNumber - 1)
            Return slips(frmRowIdx, frmColIdx)
        Next
        Return ""
    End Function

    ''' <summary>
    ''' A row matches when its colIdx cell reads "startslip", ignoring case and surrounding spaces,
    ''' and the next cell is numeric and equal to period. A Nothing cell throws at ToLower.
    ''' </summary>
    Private Shared Function IsSlipPeriodStartLine(ByVal slipsArray(,) As String, ByVal rowIdx As Integer, ByVal colIdx As Integer, ByVal period As Integer) As Boolean
        If slipsArray(rowIdx, colIdx).ToLower.Trim <> "startslip" Then Return False

        'Startslip-rij gevonden,kijk of is het begin is van de gevraagde periode
        Dim slipPeriodStartJaar As String = slipsArray(rowIdx, colIdx + 1)
        If Not Microsoft.VisualBasic.IsNumeric(slipPeriodStartJaar) Then Return False

        ' IsNumeric also accepts values with decimals, for which Convert.ToInt32 throws a
        ' FormatException that propagates to the caller.
        Dim slipPeriodStartJaarAsInt As Integer = Convert.ToInt32(slipPeriodStartJaar)
        If period <> slipPeriodStartJaarAsInt Then Return False

        Return True
    End Function

#End Region
End Class
