Option Strict On
Imports System.Globalization
Imports System.IO

Partial Public Class GeneralFunctions

    ''' <summary>
    ''' Deze functie doet exact wat je bij Afrond verwacht, 
    ''' alleen dan met Afkap zoals in moteur en oude lsgb
    ''' </summary>
    ''' <param name="KapBedrag">Het af te kappen bedrag</param>
    ''' <param name="Decs">Het aantal decimalen waarop 
    ''' afgekapt moet worden</param>
    ''' <returns>Afgekapt bedrag</returns>
    Public Shared Function Afkap(ByVal KapBedrag As Double, ByVal Decs As Integer) As Double
        Dim Ntal As Long
        Dim Nul As String
        Dim IsNeg As Boolean
        Dim NewBedr As Double
        Try
            Fase = 00
            ErBnaam = DoubleToString(KapBedrag)
            Fase = 04
            Fase = 08
            If KapBedrag < 0 Then
                IsNeg = True
                KapBedrag = KapBedrag * -1
            End If
            Fase = 12
            Nul = "1"
            For q As Integer = 1 To Decs
                Nul = Nul + "0"
            Next
            ' Decs 0 gives 1 and truncates to whole units. Decs above 18 makes the digit string
            ' too large for Long and ends in the catch.
            Ntal = CLng(Nul)
            ' Ntal is 10 to the power Decs, so Decs 2 gives 100 and 20.649 becomes Int(2064.9) /
            ' 100 = 20.64. Int rounds down, which is why the sign is removed first: -20.649 would
            ' otherwise give -20.65.
            NewBedr = Int(KapBedrag * Ntal) / Ntal
            ' Bedragen als 20.64 geven na afkappen 
            ' 20.6399999997 door een rekenknikje in 
            ' excel/vba. Deze 0.0000...nnnn correctie
            ' er hier uitgehaald.
            Fase = 14
            If Decs = 2 Then
                ' This applies only for two decimals and to the positive amount. When AfrondXDec
                ' returns a value less than 0.0001 above KapBedrag, or any value below it, that
                ' value replaces the truncated one.
                If AfrondXDec(KapBedrag, Decs) - KapBedrag < 0.0001 Then
                    NewBedr = AfrondXDec(KapBedrag, Decs)
                End If
            End If
            Fase = 16
            ' Restoring the sign here makes truncation go toward zero for both signs.
            If IsNeg Then NewBedr = NewBedr * -1
            Afkap = NewBedr
            Exit Function
        Catch ex As Exception
            ErModule = "GeneralFunctions - Function Afkap"
            ErPres()
            Afkap = KapBedrag
        Finally
        End Try
    End Function
    Public Shared Sub BepaalHoogstePeriode()
        Dim q As Integer = 0
        Dim HoogsteSN As Integer = 0
        Try
            Fase = 00
            ErBnaam = ""
            ' Bepaal hoogste periode
            Fase = 08
            If lsfLaatste > 1 Then
                ' Row 1, column 2 is the starting value whether or not row 1 is a STARTSLIP row.
                ' With one row or none, the result is 0.
                HoogsteSN = CShort(lsf(1, 2))
                For q = 1 To lsfLaatste
                    If lsf(q, 1) = "STARTSLIP" Then
                        If CShort(lsf(q, 2)) > HoogsteSN Then HoogsteSN = CShort(lsf(q, 2))
                    End If
                Next
            End If
            ' A non-numeric period raises in CShort before this line, so HoogstePeriode keeps its
            ' previous value.
            HoogstePeriode = HoogsteSN
        Catch ex As Exception
            ErModule = "GeneralFunctions - BepaalHoogstePeriode"
            ErPres()
        Finally
        End Try
    End Sub

    Public Shared Function BepaalLeeftijd(blGebDat As String, blCompare As String) As Integer
        Dim GebDat As Date
        Dim Vergelijk As Date
        Dim leeftijd As Integer = 0
        Dim VertaalTaal As CultureInfo = CultureInfo.CreateSpecificCulture("nl-NL")
        Dim DatFormaat As DateTimeFormatInfo = New DateTimeFormatInfo()
        Try
            Fase = 00
            ErBnaam = blGebDat
            DatFormaat.ShortDatePattern = "dd/MM/yyyy"
            DatFormaat.DateSeparator = "/"
            Fase = 01
            ' nl-NL parsing reads the day before the month, so 03/04/2000 is 3 April. On failure a
            ' message is shown and 0 is returned, the same value as a valid age under one.
            If Not DateTime.TryParse(blGebDat, VertaalTaal, DateTimeStyles.None, GebDat) Then
                MessageBox.Show("Geen geldige geboortedatum", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return 0
            End If
            Fase = 02
            If Not DateTime.TryParse(blCompare, VertaalTaal, DateTimeStyles.None, Vergelijk) Then
                MessageBox.Show("Geen geldige vergelijkingsdatum", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return 0
            End If
            Fase = 03
            leeftijd = Vergelijk.Year - GebDat.Year
            ' Month followed by a two-digit day gives a sortable number: 15 March is 315 and 5
            ' December is 1205. If the birthday falls later in the year than the reference date,
            ' it has not been reached yet. Born 15/03/1980 with reference 14/03/2020 gives 40 - 1
            ' = 39.
            Dim m1 As Integer = CInt(CStr(GebDat.Month) & GebDat.Day.ToString.PadLeft(2, "0"c))
            Dim m2 As Integer = CInt(CStr(Vergelijk.Month) & Vergelijk.Day.ToString.PadLeft(2, "0"c))
            If m1 > m2 Then leeftijd -= 1
            Return leeftijd
        Catch ex As Exception
            ErModule = "GeneralFunctions - Function BepaalLeeftijd"
            ErBnaam = blGebDat
            ErPres()
            Return 0
        Finally
        End Try
    End Function

    Public Shared Sub BoekingLeeg()
        ' Deze procedure leegt de lijst met slipregels
        ' voor dat er weer nieuwe worden ingelezen.
        Try
            Fase = 00
            ErBnaam = ""
            ' Only rows 0 to 149 are cleared here, while LeesBoeking clears up to row 150.
            For k = 0 To 149
                For kk = 0 To Slipvelden
                    SL(k, kk) = ""
                Next
            Next
        Catch ex As Exception
            ErModule = "GeneralFunctions - BoekingLeeg"
            ErPres()
        Finally
        End Try
    End Sub

    Public Shared Function CheckBestandOpen() As Boolean
        Dim i As Integer
        Try
            Fase = 00
            ErBnaam = ""
            ' In bulk mode the open-file check is skipped, and the caller always continues.
            If Bulken Then Return False ' Bij bulken het hele lot van de band accepteren
            CBO = 0 ' Check Best Open
            Fase = 23
            ' Each line of OPENBEST.FIX has its quotes removed and is compared with
            ' Bnaam without regard to case. Oude ends up holding the last line read.
            Using reader As New StreamReader(Pad & "OPENBEST.FIX")
                Do While Not reader.EndOfStream
                    i = i + 1
                    Oude = reader.ReadLine.Replace("""", "")
                    If UCase(Oude) = UCase(Bnaam) Then CBO = 1
                Loop
            End Using
            ' True tells the caller to stop and False to continue. Answering Yes continues despite
            ' the match.
            If CBO = 1 Then
                If MessageBox.Show("Bestand " & Bnaam & " is al geopend." & Environment.NewLine _
                & "Wilt u toch doorgaan?", applicationTitle, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    Return False
                Else
                    Return True
                End If
            End If
            Return False
        Catch ex As Exception
            ErModule = "GeneralFunctions-CheckBestandOpen"
            ErPres()
            ' A missing or unreadable OPENBEST.FIX also returns True, so the caller stops.
            Return True
        Finally
        End Try
    End Function

    Public Shared Function CheckBSNNummer(bsnNummer As String, acceptDummy As Boolean) As Boolean
        Dim checkDigit As Integer
        Dim totalDigits As Integer
        Dim sum As Integer
        Dim i As Integer
        totalDigits = 9
        Try
            ErBnaam = "WG " & WgNr & " emp " & EmpNr & " bsn " & bsnNummer
            bsnNummer = bsnNummer.Replace(".", "")
            bsnNummer = bsnNummer.Replace(",", "")
            bsnNummer = bsnNummer.Trim
            ' This runs after dots and commas are stripped and before the zero test, so eight
            ' zeros also count as the nine-zero number.
            If bsnNummer.Length = 8 Then bsnNummer = "0" & bsnNummer ' De foutgelopen versie met een 0 ervoor
            ' Nine zeros also pass the modulus test (sum 0, check digit 0), so only these two
            ' lines decide whether that number is accepted.
            If acceptDummy And bsnNummer = "000000000" Then Return True
            If Not acceptDummy And bsnNummer = "000000000" Then Return False
            If bsnNummer.Length <> 9 Then Return False ' Is het B8.5 nr wel 9 cijfers lang?
            ' Any character other than a digit makes Convert raise, and the catch returns False.
            checkDigit = Convert.ToInt16(bsnNummer.Substring(bsnNummer.Length - 1, 1))
            For i = 0 To bsnNummer.Length - 2
                sum = sum + Convert.ToInt16(Convert.ToInt16(bsnNummer.Substring(i, 1)) * totalDigits)
                totalDigits = totalDigits - 1
            Next
            ' Weights 9 down to 2 apply to the first eight digits, and the sum mod 11 must equal
            ' the last digit. Example 111222333: 9+8+7+12+10+8+9+6 = 69, and 69 mod 11 = 3, which
            ' matches the last digit. A remainder of 10 never matches a single digit, so it is
            ' always rejected.
            Return sum Mod 11 = checkDigit
        Catch ex As Exception
            ErModule = "GeneralFunctions-CheckBSNNummer"
            ErPres()
            Return False
        Finally
        End Try
    End Function

    Public Shared Function CheckEmail(Email As String, Optional showMessage As Boolean = True) As Boolean
        Try
            Dim Mess As String = ""
            ErBnaam = Email
            ' Welke controles zijn er mogelijk?
            ' Niet meer dan een @
            ' Moet een @ hebben
            ' Moet een punt hebben
            ' @ niet als laatste teken
            Dim ERR01 As Boolean
            ' Several addresses may be separated by semicolons. Each is trimmed and checked, and
            ' the first failure ends the loop, so the message names only that problem. An empty
            ' part, such as one after a trailing semicolon, fails on the missing @.
            Dim Adresje As String() = Email.Split(";"c)
            For i As Integer = 0 To Adresje.Count - 1
                Adresje(i) = Adresje(i).Trim
                If Not Adresje(i).IndexOf("@") <> -1 Then
                    Mess = "Geen @ gevonden."
                    ERR01 = True : Exit For
                End If
                If Not Adresje(i).IndexOf(".") <> -1 Then
                    Mess = "Geen punt gevonden."
                    ERR01 = True : Exit For
                End If
                ' An address that starts with @ and holds a second @ skips this test, but the
                ' start test below rejects it.
                If Adresje(i).IndexOf("@") > 0 And Not Adresje(i).IndexOf("@") = Adresje(i).LastIndexOf("@") Then
                    Mess = "2 x @ is niet toegestaan"
                    ERR01 = True : Exit For
                End If
                If Not Adresje(i).LastIndexOf("@") <> Adresje(i).Length - 1 Then
                    Mess = "Kan niet eindigen met @."
                    ERR01 = True : Exit For
                End If
                If Not Adresje(i).LastIndexOf(".") <> Adresje(i).Length - 1 Then
                    Mess = "Kan niet eindigen met punt."
                    ERR01 = True : Exit For
                End If
                If Not Adresje(i).IndexOf("@") <> 0 Then
                    Mess = "Kan niet beginnen met @."
                    ERR01 = True : Exit For
                End If
                If Not Adresje(i).IndexOf(".") <> 0 Then
                    Mess = "Kan niet beginnen met punt."
                    ERR01 = True : Exit For
                End If
                If Adresje(i).IndexOf(" ") <> -1 Then
                    Mess = "Spatie gevonden"
                    ERR01 = True : Exit For
                End If
            Next
            If ERR01 Then
                If showMessage Then
                    MessageBox.Show("Geen geldig E-mail adres:  " & Mess, "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Return False
            End If
            Return True
        Catch ex As Exception
            ErModule = "GeneralFunctions-CheckEmail"
            ErPres()
            ' An exception, for instance from a Nothing argument, is reported and then counts as a
            ' valid address.
            Return True
        Finally
        End Try
    End Function

    Public Shared Sub BuildHeaderFooter()
        Try
            For d = 1 To 6 Step 1
                Kop(d) = " "
            Next
            ' In demo mode all six parts read DEMONSTRATIE, but parts 2, 4 and 6 are overwritten
            ' below. The word therefore remains only in parts 1, 3 and 5.
            If DemoVersie Then
                For d = 1 To 6 Step 1
                    Kop(d) = "DEMONSTRATIE"
                Next
            End If

            ' Middendeel (Het 4e element van de kopzin in het midden van het rapport, zie specs van C1Report)
            Kop(4) = "SelnoDor® Salaris"
            Lpos = 4

            ' Links (Het 2e element van de kopzin links in het rapport, zie specs van C1Reports)
            Kop(2) = instellingen.naamKantoor
            Kpos = 2

            ' rechts (Het 6e element van de kopzin rechts in het rapport, zie specs van C1Report)
            Kop(6) = Date.Now.ToString
        Catch ex As Exception
            ErModule = "GeneralFunctions - DoeKopVoet"
            ErPres()
        Finally
        End Try
    End Sub

    Public Shared Sub GetReportPosition(frm As Form)
        Dim Str As String = ""     ' Bevat scherm instelling
        Dim a As Integer = 0       ' Aanwijzer in tekst
        Dim b As Integer = 0       ' Hulpveld voor positie @
        Dim top As Integer = 0     ' positie bovenkant form
        Dim left As Integer = 0    ' positie linkerkant
        Dim height As Integer = 0  ' Hoogte
        Dim width As Integer = 0   ' Breedte
        Try
            Fase = 00
            ErBnaam = ""
            Fase = 03
            Str = instellingen.schermInstelling
            ' When multiUser equals this code, the user's own setting replaces the general one
            ' unless it is empty.
            If instellingen.multiUser = "199959" Then
                If String.IsNullOrEmpty(gebruiker.schermInstelling) Then
                    Str = instellingen.schermInstelling
                Else
                    Str = gebruiker.schermInstelling
                End If
            End If
            Fase = 05
            ' @W 1 @Tnnn@Lnnn@Hnnn@Bnnn@
            If Str.Length < 10 Then Exit Sub ' Minimum lengte
            Fase = 07

            ' Toestand van scherm ophalen
            a = Str.IndexOf("@W")
            If a <> -1 Then
                ' The character right after @W must be a digit. The value 2 maximises the form and
                ' skips position and size.
                If Convert.ToInt16(Str.Substring(a + 2, 1)) = 2 Then
                    frm.WindowState = FormWindowState.Maximized
                    Exit Sub
                Else
                    frm.WindowState = FormWindowState.Normal
                End If
            End If

            ' 09, positie TOP vaststellen
            Fase = 09
            ' Each search starts after the previous marker, so the markers must appear in the
            ' order W, T, L, H, B. A missing marker sets a to -1, and the next search then starts
            ' from the beginning.
            a = Str.IndexOf("@T", a + 1)
            If a <> -1 Then
                b = Str.IndexOf("@", a + 1)
                ' Each value runs up to the next @, so the string must end with @. Without it b is
                ' -1, Substring raises and the remaining fields are skipped. Values are read as
                ' Int16, so anything above 32767 also raises.
                top = Convert.ToInt16(Str.Substring(a + 2, b - a - 2))
                If top > 0 Then frm.Top = top Else frm.Top = 100
            End If

            ' Positie Left vaststellen
            Fase = 11
            a = Str.IndexOf("@L", a + 1)
            If a <> -1 Then
                b = Str.IndexOf("@", a + 1)
                left = Convert.ToInt16(Str.Substring(a + 2, b - a - 2))
                ' With exactly two screens, a left position beyond the primary screen width is
                ' kept. With any other count it resets to 100.
                If Screen.AllScreens.Count <> 2 Then
                    If left > Screen.PrimaryScreen.Bounds.Width Then left = 100
                End If
                If left > 0 Then frm.Left = left Else frm.Left = 100
            End If

            ' Hoogte vaststellen
            Fase = 13
            a = Str.IndexOf("@H", a + 1)
            If a <> -1 Then
                b = Str.IndexOf("@", a + 1)
                height = Convert.ToInt16(Str.Substring(a + 2, b - a - 2))
                frm.Height = height
            End If

            ' Breedte vaststellen
            Fase = 15
            a = Str.IndexOf("@B", a + 1)
            If a <> -1 Then
                b = Str.IndexOf("@", a + 1)
                width = Convert.ToInt16(Str.Substring(a + 2, b - a - 2))
                frm.Width = width
            End If
        Catch ex As Exception
            ErModule = "GeneralFunctions - GetReportPosition"
            ErPres()
        Finally
        End Try
    End Sub

    Public Shared Function Leeftijd0101(ByVal EmpGebDat As String) As Integer
        Dim Geb0, JrAan0 As Date
        Dim i As Integer = 0
        Try
            Fase = 00
            ErBnaam = EmpGebDat
            Fase = 04
            If ConvertToDate(EmpGebDat, Geb0, "00/00/0000", False, "") = False Then
                Leeftijd0101 = 0
                Exit Function
            Else
                Fase = 05
                ' Element 33 of AP is used as the year. If it does not form a valid
                ' date, the result stays 0.
                If ConvertToDate("01/01/" & CStr(AP(33)), JrAan0, "00/00/0000", False, "") Then
                    Fase = 07
                    ' The result is one less than the difference in years, unless the birthday
                    ' is 1 January. Born in 1985 with year 2024 gives 38, and someone born on
                    ' 1 January 1985 gets 39.
                    i = JrAan0.Year - Geb0.Year
                    If Geb0.Month <> 1 OrElse Geb0.Day <> 1 Then i = i - 1
                    Leeftijd0101 = i
                    Exit Function
                End If
                Leeftijd0101 = i
            End If
        Catch ex As Exception
            Leeftijd0101 = 0
            ErModule = "GeneralFunctions - Leeftijd0101"
            ErPres()
            Leeftijd0101 = 0
        Finally
        End Try
    End Function

    Public Shared Function LeeftijdBeginMaand(blGebDat As String, blCompare As String) As Integer
        LeeftijdBeginMaand = 0
        Dim GebDat As Date
        Dim Vergelijk As Date
        Try
            Fase = 00
            ErBnaam = blGebDat
            ' Gebdat is een string die een datum bevat. Deze wordt
            ' via CDate omgezet in een datum.
            ' De jarenvergelijking gebeurt eerst,
            ' Daarna de maanden, als de maanden lager of gelijk zijn
            ' wordt de dag er ook bij betrokken.

            ' Zet de datum op de eerste dag van the huidige maand.
            GebDat = CDate(blGebDat)
            ' CDate parses with the current culture. An unreadable date raises, and the function
            ' returns the preset 0.
            Vergelijk = CDate(blCompare)
            ' The reference becomes the first of its month. Born 20/05/1990 against 25/05/2020
            ' uses 01/05/2020, where the birthday is not yet reached, giving 29.
            Vergelijk = DateSerial(Year(Vergelijk), Month(Vergelijk), 1)
            Dim Leeftijd1 As Integer = 0
            Fase = 56
            Leeftijd1 = Vergelijk.Year - GebDat.Year
            Fase = 34

            Dim GeldigeDag = GebDat.Day
            ' A 29 February birth date would make New Date raise in a non-leap year, so it is
            ' compared as 28 February. Such a birthday therefore counts as reached on 28 February
            ' in every year.
            If GeldigeDag = 29 And GebDat.Month = 2 Then
                GeldigeDag = 28
            End If

            Fase = 35
            If New Date(Vergelijk.Year, GebDat.Month, GeldigeDag) > Vergelijk Then Leeftijd1 -= 1
            Return Leeftijd1
        Catch ex As Exception
            ErModule = "GeneralFunctions - Function LeeftijdBeginMaand"
            ErBnaam = blGebDat
            ErPres()
        End Try
    End Function

    Public Shared Function LeeftijdEindVorigeMaand(blGebDat As String, blCompare As String) As Integer
        LeeftijdEindVorigeMaand = 0
        Dim GebDat As Date
        Dim Vergelijk As Date
        Try
            Fase = 00
            ErBnaam = blGebDat
            ' EmpGebDat is een string die een datum bevat. Deze wordt
            ' via CDate omgezet in een datum.
            ' De jarenvergelijking gebeurt eerst,
            ' Daarna de maanden, als de maanden lager of gelijk zijn
            ' wordt de dag er ook bij betrokken.

            GebDat = CDate(blGebDat)
            Vergelijk = CDate(blCompare)
            ' Day 0 of a month is the last day of the month before: 15/03/2024 becomes 29/02/2024,
            ' and January rolls back to 31 December of the previous year. Adding 0 months leaves
            ' the date unchanged.
            Vergelijk = DateAdd("m", 0, DateSerial(Year(Vergelijk), Month(Vergelijk), 0))
            Dim Leeftijd1 As Integer = 0
            Fase = 56
            Leeftijd1 = Vergelijk.Year - GebDat.Year
            Fase = 34

            Dim GeldigeDag = GebDat.Day
            If GeldigeDag = 29 And GebDat.Month = 2 Then
                GeldigeDag = 28
            End If

            Fase = 35
            If New Date(Vergelijk.Year, GebDat.Month, GeldigeDag) > Vergelijk Then Leeftijd1 -= 1
            Return Leeftijd1
        Catch ex As Exception
            ErModule = "GeneralFunctions - Function LeeftijdEindVorigeMaand"
            ErBnaam = blGebDat
            ErPres()
        End Try
    End Function

    Public Shared Function LeeftijdEindMaand(blGebDat As String, blCompare As String) As Integer
        Dim GebDat As Date
        Dim Vergelijk As Date
        LeeftijdEindMaand = 0
        Try
            Fase = 00
            ErBnaam = blGebDat
            ' Gebdat is een string die een datum bevat. Deze wordt
            ' via CDate omgezet in een datum.
            ' De jarenvergelijking gebeurt eerst,
            ' Daarna de maanden, als de maanden lager of gelijk zijn
            ' wordt de dag er ook bij betrokken.
            Fase = 04
            GebDat = CDate(blGebDat)
            Vergelijk = CDate(blCompare)
            ' Month + 1 with day 0 gives the last day of the reference month. December rolls over
            ' to 31 December of the same year.
            Vergelijk = DateSerial(Year(Vergelijk), Month(Vergelijk) + 1, 0)
            Dim Leeftijd1 As Integer = 0
            Leeftijd1 = Vergelijk.Year - GebDat.Year
            Fase = 34

            Dim GeldigeDag = GebDat.Day
            If GeldigeDag = 29 And GebDat.Month = 2 Then
                GeldigeDag = 28
            End If

            Fase = 35
            If New Date(Vergelijk.Year, GebDat.Month, GeldigeDag) > Vergelijk Then Leeftijd1 -= 1
            Return Leeftijd1
        Catch ex As Exception
            ErModule = "GeneralFunctions - Function LeeftijdEindMaand"
            ErBnaam = blGebDat
            ErPres()
        End Try
    End Function

    Public Shared Function LeeftijdEindVolgendeMaand(blGebDat As String, blCompare As String) As Integer
        Dim GebDat As Date
        Dim Vergelijk As Date
        LeeftijdEindVolgendeMaand = 0
        Try
            Fase = 00
            ErBnaam = blGebDat
            ' Gebdat is een string die een datum bevat. Deze wordt
            ' via CDate omgezet in een datum.
            ' De jarenvergelijking gebeurt eerst,
            ' Daarna de maanden, als de maanden lager of gelijk zijn
            ' wordt de dag er ook bij betrokken.
            Fase = 04
            GebDat = CDate(blGebDat)
            Vergelijk = CDate(blCompare)
            ' Month + 2 with day 0 gives the last day of the following month: 10/11/2024 becomes
            ' 31/12/2024, and 10/12/2024 becomes 31/01/2025.
            Vergelijk = DateSerial(Year(Vergelijk), Month(Vergelijk) + 2, 0)
            Dim Leeftijd As Integer = 0
            Leeftijd = Vergelijk.Year - GebDat.Year
            Fase = 34

            Dim GeldigeDag = GebDat.Day
            If GeldigeDag = 29 And GebDat.Month = 2 Then
                GeldigeDag = 28
            End If

            Fase = 35
            If New Date(Vergelijk.Year, GebDat.Month, GeldigeDag) > Vergelijk Then Leeftijd -= 1
            Return Leeftijd
        Catch ex As Exception
            ErModule = "GeneralFunctions - Function LeeftijdEindMaand"
            ErBnaam = blGebDat
            ErPres()
        End Try
    End Function

    Public Shared Function BerekenLeefTijd(geboorteDatum As String, peilDatum As Date, ByRef returnValue As Integer) As Boolean
        Try
            Fase = 00
            ErBnaam = geboorteDatum
            If geboorteDatum.Length <> 10 Then
                FixDatum(geboorteDatum, "00/00/0000")
            End If
            ' When this fails, returnValue is not set, so it keeps the caller's value.
            If Not Date2RegionalSettings(geboorteDatum) Then Return False
            Dim GebDat As Date
            If Not DateTime.TryParse(geboorteDatum, GebDat) Then
                MessageBox.Show("Geen geldige geboortedatum", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                returnValue = 0
                Return False
            End If
            Dim leeftijd As Integer
            leeftijd = peilDatum.Year - GebDat.Year
            Dim m1 As Integer = CInt(CStr(GebDat.Month) & GebDat.Day.ToString.PadLeft(2, "0"c))
            Dim m2 As Integer = CInt(CStr(peilDatum.Month) & peilDatum.Day.ToString.PadLeft(2, "0"c))
            If m1 > m2 Then leeftijd -= 1
            returnValue = leeftijd
            Return True
        Catch ex As Exception
            ErModule = "GeneralFunctions - BerekenLeefTijd"
            ErPres()
            Return False
        End Try
    End Function

    Public Shared Function LeeftijdOpDatum(blGebDat As String, blCompare As String) As Integer
        Dim leeftijd As Integer = 0
        Dim GebDat As Date
        Dim Vergelijk As Date
        Dim VertaalTaal As CultureInfo = CultureInfo.CreateSpecificCulture("nl-NL")
        Dim DatFormaat As DateTimeFormatInfo = New DateTimeFormatInfo()
        LeeftijdOpDatum = 0
        Try
            Fase = 00
            ErBnaam = blGebDat
            'De jarenvergelijking gebeurt eerst,
            'Daarna de maanden, als de maanden lager of gelijk zijn
            'wordt de dag er ook bij betrokken.
            DatFormaat.ShortDatePattern = "dd/MM/yyyy"
            DatFormaat.DateSeparator = "/"
            Fase = 01
            If Not DateTime.TryParse(blGebDat, VertaalTaal, DateTimeStyles.None, GebDat) Then
                MessageBox.Show("Geen geldige geboortedatum", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return 0
            End If

            Fase = 02
            If Not DateTime.TryParse(blCompare, VertaalTaal, DateTimeStyles.None, Vergelijk) Then
                MessageBox.Show("Geen geldige vergelijkingsdatum", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return 0
            End If
            Fase = 03
            leeftijd = Vergelijk.Year - GebDat.Year
            Dim m1 As Integer = CInt(CStr(GebDat.Month) & GebDat.Day.ToString.PadLeft(2, "0"c))
            Dim m2 As Integer = CInt(CStr(Vergelijk.Month) & Vergelijk.Day.ToString.PadLeft(2, "0"c))
            If m1 > m2 Then leeftijd -= 1
            LeeftijdOpDatum = leeftijd
        Catch ex As Exception
            ErModule = "GeneralFunctions - Function LeeftijdPerDatum"
            ErBnaam = blGebDat
            ErPres()
        Finally
        End Try
        Return LeeftijdOpDatum
    End Function

    Public Shared Sub LeesBoeking(Bnr As Integer)
        ' Deze procedure haalt uit de boekingsstrings regels de boekingen tot
        ' de bovenste slipregel en plaatst ze gereed voor afhandeling
        Try
            ErBnaam = ""
            Dim in1x, cw, x1, Herhx As Integer
            in1x = 0 : Herhx = 0
            CurrentSlipRow = 0 : SlLaatste = 0
            ' Rows 0 to 150 are cleared, so SL needs at least 151 rows and Slipvelden
            ' + 1 columns. A single slip of more than 150 rows runs past the array and ends in the
            ' catch.
            For x1 = 0 To 150
                For cw = 0 To Slipvelden
                    SL(x1, cw) = ""
                Next
            Next
            ' With one row or none there is nothing to book. "LEEG" in row 1 marks that, and
            ' BoeknEind is left as it was.
            If lsfLaatste <= 1 Then
                SL(1, 1) = "LEEG"
                Exit Sub
            End If
            Do
                CurrentSlipRow = CurrentSlipRow + 1
                SlLaatste = CurrentSlipRow
                in1x = in1x + 1
                For cw = 1 To Slipvelden
                    SL(CurrentSlipRow, cw) = lsf(in1x, cw)
                Next
                ' Each EINDESLIP closes one booking. After every closing row the next slip is
                ' written from row 1 again, so when slip Bnr (counted from 1) closes, rows 1 to
                ' SlLaatste hold exactly that slip, including its EINDESLIP row.
                If SL(CurrentSlipRow, 1) = "EINDESLIP" Then
                    Herhx = Herhx + 1
                    If Herhx = Bnr Then Exit Do
                    CurrentSlipRow = 0
                End If
            Loop Until in1x >= lsfLaatste
            ' This is set once every row of lsf has been read, including when slip Bnr ends
            ' on the last row. It is never set back to False here. If there are fewer than Bnr
            ' slips, SL holds the rows after the last EINDESLIP.
            If in1x >= lsfLaatste Then
                BoeknEind = True
            End If
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesBoeking"
            ErPres()
        Finally
        End Try
    End Sub

    Private Shared Sub LeesEmployeeForVPmeld()
        Try
            Fase = 00
            Dim regel As Integer = 1
            ' Eerst de juiste file bepalen
            ErBnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"
            Fase = 03
            Using reader As New StreamReader(ErBnaam)
                Do While Not reader.EndOfStream
                    ' Line n of the file goes to index n, and index 0 stays unused.
                    ' OriEmp keeps the lines as read, before the changes below.
                    Emp(regel) = reader.ReadLine.Replace("""", "")
                    OriEmp(regel) = Emp(regel)
                    regel = regel + 1
                Loop
            End Using
            Fase = 08
            ' A field 7 shorter than two characters raises here.
            If Emp(7).Substring(0, 2) = "AN" Then ' Netherlands-Antilles
                Emp(7) = "BQ - Caribisch gebied"
            End If
            If Emp(44).Length < 10 Then Emp(44) = "00/00/0000"
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesEmployeeForVPmeld"
            ErPres()
        End Try
    End Sub

    Public Shared Sub LeesCaoFix()
        Try
            Fase = 00
            Dim a As Integer = 1
            ErBnaam = Pad & "cao.fix"
            Fase = 07
            Using reader As New StreamReader(ErBnaam)
                Do While Not reader.EndOfStream
                    ' Semicolons become " - ". Lines start at index 1, and CaoLaatste holds their
                    ' count.
                    Cao(a) = reader.ReadLine.Replace(";", " - ")
                    a = a + 1
                Loop
            End Using
            Fase = 11
            CaoLaatste = a - 1
            Oude = Cao(1)
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesCaoFix"
            ErPres()
        End Try
    End Sub

    Public Shared Sub LeesDagenFix()
        Try
            Fase = 00
            ErBnaam = ""
            Dim i As Integer = 0
            ErBnaam = Pad & "DAGEN.FIX"
            Fase = 21
            Using reader As New StreamReader(ErBnaam)
                Do While Not reader.EndOfStream
                    ' Lines start at index 1, and no count of them is kept.
                    i = i + 1 : DagenFix(i) = reader.ReadLine.Replace("""", "")
                Loop
            End Using
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesDagenFix"
            ErPres()
        Finally
        End Try
    End Sub

    Public Shared Sub LeesEmpDex()
        Try
            Fase = 00
            ErBnaam = ""
            Fase = 03
            ' All 10000 slots are cleared first, so entries from a longer earlier file do not
            ' survive past the new last line. EmpDex and OrigEDex need at least 10001
            ' elements.
            For p = 1 To 10000
                EmpDex(p) = ""
                OrigEDex(p) = ""
            Next
            Dim p1 As Integer = 0
            Fase = 05
            ErBnaam = Pad & WgNr & "\" & WgNr & "emdex.dat"
            Using reader As New StreamReader(ErBnaam)
                Do While Not reader.EndOfStream
                    p1 = p1 + 1
                    EmpDex(p1) = (reader.ReadLine.Replace("""", ""))
                    OrigEDex(p1) = EmpDex(p1)
                Loop
            End Using
            ' Both counters hold the number of lines read, which is 0 for an empty file.
            EmpLaatste = p1
            OEDlaatste = p1
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesEmpDex"
            ErPres()
        Finally
        End Try
    End Sub

End Class
