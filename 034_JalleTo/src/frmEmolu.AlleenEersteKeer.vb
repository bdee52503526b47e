' Prepares a payroll calculation for one employee and period before the user runs it. It warns or
' asks about events tied to the period: the dismissal date, reaching state-pension age, birthdays,
' contract end, service anniversaries, and starting or leaving mid-period. It can recompute pay
' days, hours and wage from the work roster, then rebuilds the cumulative totals from the employee
' record and every earlier booking. Input and output go almost entirely through form-level fields
' and the shared GeneralFunctions arrays (Emp, WG, SL, Wlk, BW), so these must be loaded before it
' runs. Each section writes a step number to GeneralFunctions.Fase, and any unexpected exception
' ends in the single outer Catch.
Imports SelnoDor

Partial Public Class frmEmolu
    Inherits Form

    ''' <summary>
    ''' Runs once before the user calculates; sender and e are only passed on to GLD_LostFocus and
    ''' GUren_LostFocus when days or hours are changed from here. It stops early through GaTerug
    ''' when the user chooses to go back at the state-pension, period or density questions, and when
    ''' either Zvw check finds a conflict.
    ''' </summary>
    Sub AlleenEersteKeer(sender As Object, e As System.EventArgs)
        Try

            Dim DagenFl As Double
            Dim UurLoonFl As Double
            Dim LoonGevraagdFl As Double
            Dim UrenGuz As Double
            Dim LoonGuz As Double
            ' Window dates for the previous period (StartVorigeper to StartDezePer) and the next
            ' period (LaatstePDdit to LaatstePDdat), filled by the Select Case on Emp(90) further
            ' down and used by the next- and previous-period notices.
            Dim StartVorigeper As Date
            Dim StartDezePer As Date
            Dim LaatstePDdit As Date
            Dim LaatstePDdat As Date
            ' UrenGuz must start at zero because the in/out-of-service branch only raises it to
            ' the recalculated hours, never lowers it.
            UrenGuz = 0
            LoonGuz = 0
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0
            ' Fase holds the number of the step being run; it is overwritten before each section,
            ' so the outer Catch sees the last step reached.
            GeneralFunctions.Fase = 1439

            ' When the employee leaves in this period (Dmud) in construction or cleaning, the
            ' period date must equal the dismissal date Emp(19); on Yes the current PerDatum is
            ' kept in BewaarPerDatum before it is replaced.
            If (sectorBouw Or SectorSchoonmaak) AndAlso Dmud Then   'van bouw of 4weken is in de laatste werkdag bijzonder verloning
                If GeneralFunctions.Emp(19) <> PerDatum Then
                    GeneralFunctions.Oude = "Bij bouw en schoonmaak moet de periodedatum uiterlijk zijn de datum uit dienst "
                    GeneralFunctions.Oude &= Environment.NewLine

                    GeneralFunctions.Oude &= "Wilt u de periodedatum aanpassen naar de ontslagdatum = " & GeneralFunctions.Emp(19)
                    Antw = MessageBox.Show(GeneralFunctions.Oude, "LogiSal Waarschuwing", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If Antw = DialogResult.Yes Then
                        BewaarPerDatum = PerDatum
                        PerDatum = GeneralFunctions.Emp(19)
                    End If
                    ' Refresh repaints the form after the dialog; BringToFront sits in its own Try
                    ' so a failure there cannot abort the whole method through the outer Catch.
                    Me.Refresh()
                    Try
                        Me.BringToFront()
                    Catch ex As Exception
                    End Try

                End If
            End If

            ' The flag tested next is read right after this call, so VraagAowGerechtigd must run
            ' first.
            VraagAowGerechtigd()
            If IsInDezePeriodeAowerGeworden Then
                GeneralFunctions.Fase = 1437
                ' Both values are the first two characters of the date strings as integers, and
                ' the one from the birth date Emp(10) is lowered by one. Example: a birth date
                ' starting with 05 gives 4, so the warning shows unless PerDatum starts with 04; a
                ' birth date starting with 01 gives 0 and never warns.
                Dim mndPerDat As Integer = GeneralFunctions.ConvertToInt32(PerDatum.Substring(0, 2))
                Dim mndAow = GeneralFunctions.ConvertToInt32(GeneralFunctions.Emp(10).Substring(0, 2))
                mndAow = mndAow - 1
                If mndAow > 0 AndAlso mndPerDat <> mndAow Then
                    GeneralFunctions.Fase = 1438
                    Dim AowPeriodeDatum As String = mndAow.ToString & PerDatum.Substring(2, 8)
                    MessBody = "Werknemer wordt in deze periode of maand AOW-gerechtigd. Dan zijn vanaf de eerste van de maand geen premies meer verschuldigd."
                    MessBody &= Environment.NewLine
                    MessBody &= "Afhankelijk van het verloningstijdvak moet u de verloning splitsen in 2 of 3 boekingen."
                    MessBody &= Environment.NewLine
                    MessBody &= "De dagen na de AOW-datum mag u niet op dezelfde werknemer (inkomstenverhouding) verlonen. "
                    MessBody &= "Maak een 2e contract aan indien de werknemer blijft werken na de AOW-datum."
                    MessBody &= Environment.NewLine
                    MessBody &= "Belangrijk: Druk op Help voor meer informatie over dit onderwerp."
                    MessBody &= Environment.NewLine
                    MessBody &= "Wilt u terug? "
                    MessKop = "LogiSal Waarschuwing"

                    ' Yes means go back: GaTerug is called and nothing further is prepared. No
                    ' continues with the form repainted and brought forward.
                    Antw = MessageBox.Show(Me, MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, options:=0, helpFilePath:="https://support.software.example/kennisbank/aow-gerechtigde-leeftijd")
                    If Antw = DialogResult.Yes Then
                        GaTerug()
                        Exit Sub
                    End If
                    Me.Refresh()
                    Try
                        Me.BringToFront()
                    Catch ex As Exception
                    End Try
                End If
            End If


            GeneralFunctions.Fase = 1436
            ' ZD takes the value from BW(3,4) only when BoekWyz1 is set; otherwise it is zero.
            If Not BoekWyz1 Then
                ZD = 0
            Else
                ZD = Val(BW(3, 4))
            End If

            GeneralFunctions.Fase = 110
            ' TabelChange is set when BW(2,3) equals DAG in any letter case; it is cleared and
            ' worked out again at step 2600, where TWK is also considered.
            If BoekWyz1 And UCase(BW(2, 3)) = "DAG" Then TabelChange = True

            GeneralFunctions.Fase = 200

            ' Skipped when UrenImport is set, so imported hours in GUren are left as they are.
            If Not UrenImport Then
                If Not BoekWyz1 Then
                    ' Without BoekWyz1 the hours box starts from fixed plus variable hours, and
                    ' the GotFocus and OudeUren fields keep that starting value.
                    GUren.AddValue(GeneralFunctions.DoubleToString(UUvast + UUvari))
                    AantalUrenGotFocus = Val(GUren.Text)
                    UrenGotFocus = Val(GUren.Text)
                    OudeUren = Val(GUren.Text)
                    OudeUren = UUvast + UUvari

                    ' For one specific office name, and only when Emp(92) is zero, the requested
                    ' value starts from Emp(93).
                    If UCase(GeneralFunctions.instellingen.naamKantoor) = "VOORBEELDKLANT" AndAlso Val(GeneralFunctions.Emp(92)) = 0 Then
                        LoonGevraagdFl = Val(GeneralFunctions.Emp(93))
                    End If
                Else
                    ' With BoekWyz1 the requested value comes from BW(5,4) instead.
                    LoonGevraagdFl = Val(BW(5, 4))
                End If
                UrenChanged = False
                ' UrenChanged is set only when BoekWyz1 is on and the hours text differs from
                ' LoonGevraagdFl; otherwise the original hours are recorded, with PtOorsprUren
                ' rounded to two decimals and replaced by OorsprUrenTwee when that is positive.
                If BoekWyz1 And Val(GUren.Text) <> LoonGevraagdFl Then
                    UrenChanged = True
                Else
                    OorsprUren = UUvast + UUvari
                    PtOorsprUren = GeneralFunctions.AfrondXDec(UUvast + UUvari, 2)
                    If OorsprUrenTwee > 0 Then
                        PtOorsprUren = GeneralFunctions.AfrondXDec(OorsprUrenTwee, 2)
                    End If
                End If

                GeneralFunctions.Fase = 210

                ' Hourly workers without BoekWyz1 get the hours controls shown and the cursor in
                ' GUren; everyone else gets focus on the calculate button. A focus failure is
                ' cleared and ignored.
                If DitIsEenUurloner And Not BoekWyz1 Then
                    lblPijl.Visible = True
                    GUren.Visible = True
                    lblUren.Visible = True
                    UrenGotFocus = Val(GUren.Text)
                    Try
                        GUren.Focus()
                    Catch exp As Exception
                        Err.Clear()
                    End Try

                Else
                    Try
                        CmdBereken.Focus()
                    Catch exp As Exception
                        Err.Clear()
                    End Try

                End If
            End If

            GeneralFunctions.Fase = 239
            ' Called before the birthday and age checks below, which read
            ' GeneralFunctions.Leeftijd.
            BepaalDezePeriodeJarig()

            GeneralFunctions.Fase = 240
            GeneralFunctions.Fout = 0

            ' Agriculture sector: characters 4-5 of the birth date and the period date must match,
            ' and the year parts from character 7 on must differ by exactly 21. Example: both in
            ' month 03 with years 2003 and 2024 gives 21, so the split-contract notice appears. It
            ' only informs; nothing is changed.
            If SectorAgra Then
                If Mid(GeneralFunctions.Emp(10), 4, 2) = Mid(PerDatum, 4, 2) And
                        Val(PerDatum.Substring(6)) - Val(GeneralFunctions.Emp(10).Substring(6)) = 21 Then
                    GeneralFunctions.Oude = "Werknemer wordt 21 in de maand waarin de periodedatum valt en werkt in de AGRA"
                    GeneralFunctions.Oude &= Environment.NewLine
                    GeneralFunctions.Oude &= "Geboortedatum = " & GeneralFunctions.Emp(10)
                    GeneralFunctions.Oude &= Environment.NewLine
                    GeneralFunctions.Oude &= "U dient een nieuwe inkomstenverhouding (2e contract) te maken."
                    GeneralFunctions.Oude &= Environment.NewLine
                    GeneralFunctions.Oude &= "Verloon het loon tm de laatste dag van de maand voorafgaand aan de verjaarmaand in deze inkomstenverhouding."
                    GeneralFunctions.Oude &= Environment.NewLine
                    GeneralFunctions.Oude &= "Verloon vervolgens vanaf de eerste van de maand waarin de verjaardag in de nieuwe werknemer en ga daar ook verder."
                    GeneralFunctions.Oude &= Environment.NewLine
                    GeneralFunctions.Oude &= "Dit ivm de premieberekening."
                    MessageBox.Show(GeneralFunctions.Oude, "Agra en 21", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Refresh()
                End If
            End If
            ' Shown only while today lies strictly between two months and one month before the
            ' contract end date Emp(15). Example: for an end on day 15 of month 6 the notice
            ' appears after day 15 of month 4 and before day 15 of month 5.
            If GeneralFunctions.IsDatum(GeneralFunctions.Emp(15)) Then
                If Date.Now < DateAdd(DateInterval.Month, -1, ConvDatum(GeneralFunctions.Emp(15))) And
                    Date.Now > DateAdd(DateInterval.Month, -2, ConvDatum(GeneralFunctions.Emp(15))) Then
                    MessKop = "Datum einde contract"
                    MessBody = "Datum einde contract is " & GeneralFunctions.Emp(15) & Environment.NewLine

                    MessBody &= "De wet schrijft in veel gevallen een aanzegtermijn van 1 maand voor. "
                    Antw = MessageBox.Show(MessBody, MessKop,
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Try
                        Me.BringToFront()
                    Catch ex As Exception
                    End Try

                End If
            End If

            GeneralFunctions.Fase = 250

            GeneralFunctions.Fase = 2499
            ' Emp(90) selects the pay period length, and each case moves PerBeginDd and PerDatum
            ' back and forward by one period. Example, monthly: a period from day 1 to day 31 of
            ' month 3 gives a next window of day 1 to day 30 of month 4, because AddMonths keeps
            ' the day inside the target month. Any other Emp(90) leaves all four dates at their
            ' default, so the next- and previous-period notices never match.
            Select Case GeneralFunctions.ConvertToInt32(GeneralFunctions.Emp(90))
                Case 0 'maand
                    GeneralFunctions.Fase = 2500
                    StartVorigeper = ConvDatum(PerBeginDd).AddMonths(-1)
                    StartDezePer = ConvDatum(PerDatum).AddMonths(-1)
                    LaatstePDdit = ConvDatum(PerBeginDd).AddMonths(1)
                    LaatstePDdat = ConvDatum(PerDatum).AddMonths(1)
                Case 1 'week
                    GeneralFunctions.Fase = 2501
                    StartVorigeper = ConvDatum(PerBeginDd).AddDays(-7)
                    StartDezePer = ConvDatum(PerDatum).AddDays(-7)
                    LaatstePDdit = ConvDatum(PerBeginDd).AddDays(7)
                    LaatstePDdat = ConvDatum(PerDatum).AddDays(7)
                Case 2 '4weken
                    GeneralFunctions.Fase = 2502
                    StartVorigeper = ConvDatum(PerBeginDd).AddDays(-28)
                    StartDezePer = ConvDatum(PerDatum).AddDays(-28)
                    LaatstePDdit = ConvDatum(PerBeginDd).AddDays(28)
                    LaatstePDdat = ConvDatum(PerDatum).AddDays(28)
                Case 3 'kwartaal
                    GeneralFunctions.Fase = 2503
                    StartVorigeper = ConvDatum(PerBeginDd).AddMonths(-3)
                    StartDezePer = ConvDatum(PerDatum).AddMonths(-3)
                    LaatstePDdit = ConvDatum(PerBeginDd).AddMonths(3)
                    LaatstePDdat = ConvDatum(PerDatum).AddMonths(3)
                Case 4 'dag
                    GeneralFunctions.Fase = 2504
                    StartVorigeper = ConvDatum(PerBeginDd).AddDays(-1)
                    StartDezePer = ConvDatum(PerDatum).AddDays(-1)
                    LaatstePDdit = ConvDatum(PerBeginDd).AddDays(1)
                    LaatstePDdat = ConvDatum(PerDatum).AddDays(1)
                Case 5 'jaar
                    GeneralFunctions.Fase = 2505
                    StartVorigeper = ConvDatum(PerBeginDd).AddMonths(-12)
                    StartDezePer = ConvDatum(PerDatum).AddMonths(-12)
                    LaatstePDdit = ConvDatum(PerBeginDd).AddMonths(12)
                    LaatstePDdat = ConvDatum(PerDatum).AddMonths(12)

            End Select

            GeneralFunctions.Fase = 2510
            ' Birthday and service anniversary in the current year, built from the first six
            ' characters of Emp(10) and Emp(14) followed by ditJaar.
            Dim DVerjDag As Date = ConvDatum(GeneralFunctions.Emp(10).Substring(0, 6) & GeneralFunctions.ditJaar.ToString)
            Dim DatIndienst As Date = ConvDatum(GeneralFunctions.Emp(14).Substring(0, 6) & GeneralFunctions.ditJaar.ToString)

            GeneralFunctions.Fase = 2520
            ' ***** verjaardag jarig
            Dim GewezenJarig As Boolean = False

            ' Birthday inside the current period. The notice shows when the first WG(43) switch is
            ' 1, and without that switch for four-week pay (Emp(90)=2) at age 21, for cleaning at
            ' 67 whatever the period type, and for construction with four-week pay at 67.
            If DVerjDag >= ConvDatum(PerBeginDd) And DVerjDag <= ConvDatum(PerDatum) Then
                ' The added space makes an empty WG(43) read as switched off.
                If Strings.Left(GeneralFunctions.WG(43) & " ", 1) = "1" Then
                    GewezenJarig = True
                ElseIf (Val(GeneralFunctions.Emp(90)) = 2 And GeneralFunctions.Leeftijd = 21) Or
                       ((GeneralFunctions.Leeftijd = 67) And SectorSchoonmaak) Then
                    GewezenJarig = True
                ElseIf (Val(GeneralFunctions.Emp(90)) = 2 And GeneralFunctions.Leeftijd = 67) And sectorBouw Then
                    GewezenJarig = True
                End If


                GeneralFunctions.Fase = 2521
                If GewezenJarig Then
                    ' The age shown is the age at the end of the month of PerDatum, stored in
                    ' LftEindMnd; the extra four-week lines for cleaning and construction also
                    ' appear when that end-of-month age is 67 even if Leeftijd is not.
                    GeneralFunctions.LftEindMnd = GeneralFunctions.LeeftijdEindMaand(GeneralFunctions.Emp(10), PerDatum)
                    MessKop = "Gefeliciteerd"
                    MessBody = "Werknemer is jarig in deze periode en wordt " & GeneralFunctions.LftEindMnd.ToString & "." & Environment.NewLine
                    MessBody &= "Deze melding kunt u beheren bij Werkgever > Diversen."
                    If Val(GeneralFunctions.Emp(90)) = 2 And (GeneralFunctions.Leeftijd = 21 Or GeneralFunctions.Leeftijd = 67 Or GeneralFunctions.LftEindMnd = 67) And SectorSchoonmaak Then
                        MessBody &= Environment.NewLine & Environment.NewLine & "Voor schoonmaak/4weken gelden bij 21 en 67 speciale instructies. De boeking moet voor RENLAVIO gesplitst in een deel vorige maand en een deel deze maand."
                    End If
                    If Val(GeneralFunctions.Emp(90)) = 2 And (GeneralFunctions.Leeftijd = 67 Or GeneralFunctions.LftEindMnd = 67) And sectorBouw Then
                        MessBody &= Environment.NewLine & Environment.NewLine & "Voor bouw/4weken gelden bij 67 speciale instructies. De boeking moet voor RENLAVIO gesplitst in een deel vorige maand en een deel deze maand."
                    End If
                    Antw = MessageBox.Show(MessBody, MessKop,
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Try
                        Me.BringToFront()
                    Catch ex As Exception
                    End Try

                End If
            End If

            GeneralFunctions.Fase = 2530
            ' Service anniversary in this period: the start date is Emp(14), replaced by Emp(44)
            ' when that holds a value other than blank or 00/00/0000.
            Dim driejr As Date
            driejr = ConvDatum(GeneralFunctions.Emp(14).Trim())
            Dim einJrStr = GeneralFunctions.Emp(44).Trim()
            If Not String.IsNullOrEmpty(einJrStr) AndAlso einJrStr <> "00/00/0000" Then
                driejr = ConvDatum(einJrStr)
            End If
            ' The second WG(43) switch controls this notice, and WG(43) must be at least three
            ' characters long or it counts as off. There is no notice in the starting year itself,
            ' because then the anniversary year equals the start year.
            If If(Len(GeneralFunctions.WG(43)) >= 3, Mid(GeneralFunctions.WG(43), 2, 1) = "1", False) Then
                Dim verjaardagJaar = New DateTime(GeneralFunctions.ditJaar, driejr.Month, driejr.Day)
                If verjaardagJaar.Year <> driejr.Year Then
                    If verjaardagJaar >= ConvDatum(PerBeginDd) And verjaardagJaar <= ConvDatum(PerDatum) Then
                        MessKop = "Melding dienstjaren"
                        MessBody = "Werknemer is deze periode in dienst getreden. " & Environment.NewLine & "Datum is " & driejr.ToShortDateString & "." & Environment.NewLine
                        MessBody &= "Deze melding kunt u beheren bij Werkgever > Diversen."
                        Antw = MessageBox.Show(MessBody, MessKop,
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Try
                            Me.BringToFront()
                        Catch ex As Exception
                        End Try

                    End If
                End If

            End If


            ' Third WG(43) switch: the contract end date Emp(15) falls between PerBeginDd and
            ' PerDatum, both ends included. The three padding spaces let a short WG(43) read as
            ' off.
            GeneralFunctions.Fase = 2540
            'check op Datum einde contract
            If GeneralFunctions.IsDatum(GeneralFunctions.Emp(15)) Then
                Dim dumBoeken As Date = ConvDatum(GeneralFunctions.Emp(15))
                If _
                    ConvDatum(GeneralFunctions.Emp(15)) >= ConvDatum(PerBeginDd) And
                    ConvDatum(GeneralFunctions.Emp(15)) <= ConvDatum(PerDatum) Then

                    If Mid(GeneralFunctions.WG(43) & "   ", 3, 1) = "1" Then
                        MessKop = "Melding datum einde contract"
                        MessBody = "Datum einde contract ligt in deze periode en is " & GeneralFunctions.Emp(15) & "." & Environment.NewLine
                        MessBody &= "Deze melding kunt u beheren bij Werkgever > Diversen."
                        Antw = MessageBox.Show(MessBody, MessKop,
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Try
                            Me.BringToFront()
                        Catch ex As Exception
                        End Try

                    End If

                End If
            End If

            ' Next-period birthday, controlled by the 11th WG(43) switch; the age shown is
            ' Leeftijd plus one.
            GeneralFunctions.Fase = 2550
            '4e verjaardag
            If DVerjDag >= LaatstePDdit AndAlso DVerjDag <= LaatstePDdat Then
                If Mid(GeneralFunctions.WG(43) & Space(11), 11, 1) = "1" Then
                    MessKop = "Jarig geweest"
                    MessBody = "Werknemer wordt jarig in de volgende periode en wordt " & (GeneralFunctions.Leeftijd + 1).ToString & "."
                    MessBody &= Environment.NewLine
                    MessBody &= "Deze melding kunt u beheren bij Werkgever > Diversen."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Try
                        Me.BringToFront()
                    Catch ex As Exception
                    End Try

                End If
            End If

            '5e dienstjaren
            GeneralFunctions.Fase = 2560
            ' Next-period service anniversary (12th switch). DatIndienst always carries ditJaar,
            ' so comparing its year with the real start year leaves out employees who started this
            ' year.
            If DatIndienst.Year <> ConvDatum(GeneralFunctions.Emp(14)).Year AndAlso
                DatIndienst >= LaatstePDdit AndAlso DatIndienst <= LaatstePDdat Then

                If Mid(GeneralFunctions.WG(43) & Space(11), 12, 1) = "1" Then
                    MessKop = "Melding dienstjaren"
                    MessBody = "Werknemer is volgende periode in dienst getreden. " & Environment.NewLine & "Datum is " & GeneralFunctions.Emp(14) & "." & Environment.NewLine
                    MessBody &= "Deze melding kunt u beheren bij Werkgever > Diversen."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Try
                        Me.BringToFront()
                    Catch ex As Exception
                    End Try

                End If
            End If

            GeneralFunctions.Fase = 2570

            '6e verjaardag
            GeneralFunctions.Fase = 2580
            ' Previous-period birthday (14th switch), using the window StartVorigeper to
            ' StartDezePer; the age shown is Leeftijd without adding one.
            If DVerjDag >= StartVorigeper AndAlso DVerjDag <= StartDezePer Then
                If Mid(GeneralFunctions.WG(43) & Space(14), 14, 1) = "1" Then
                    MessKop = "Jarig geweest"
                    MessBody = "Werknemer was jarig in de vorige periode en werd " & GeneralFunctions.Leeftijd.ToString() & "." & Environment.NewLine
                    MessBody &= "Deze melding kunt u beheren bij Werkgever > Diversen."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Try
                        Me.BringToFront()
                    Catch ex As Exception
                    End Try

                End If
            End If


            '7e dienstjaren
            GeneralFunctions.Fase = 2590
            ' Previous-period service anniversary (15th switch), with the same starting-year
            ' exclusion as the next-period check.
            If DatIndienst.Year <> ConvDatum(GeneralFunctions.Emp(14)).Year AndAlso
                DatIndienst >= StartVorigeper AndAlso DatIndienst <= StartDezePer Then

                If Mid(GeneralFunctions.WG(43) & Space(15), 15, 1) = "1" Then
                    MessKop = "Melding dienstjaren"
                    MessBody = "Werknemer is vorige periode in dienst getreden." & Environment.NewLine & "Datum is " & GeneralFunctions.Emp(14) & "." & Environment.NewLine
                    MessBody &= "Deze melding kunt u beheren bij Werkgever > Diversen."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Try
                        Me.BringToFront()
                    Catch ex As Exception
                    End Try

                End If
            End If

            ' TabelChange is cleared and worked out again here, now also set by TWK together with
            ' a DAG entry in BW(2,3).
            GeneralFunctions.Fase = 2600
            TabelChange = False
            If BoekWyz1 And UCase(BW(2, 3)) = "DAG" Then TabelChange = True
            If TWK And UCase(BW(2, 3)) = "DAG" Then TabelChange = True

            GeneralFunctions.Fase = 260

            ' Val of a date such as 15/03/yyyy is 15, so a blank or 00/00/0000 start date skips
            ' this check. A positive day difference between Emp(14) and WG(28) is reported as a
            ' start date after the period date; it is only a warning.
            If Val(GeneralFunctions.Emp(14)) <> 0 Then
                Ddif = GeneralFunctions.ConvertToInt32(GeneralFunctions.DateDifference(GeneralFunctions.Emp(14), GeneralFunctions.WG(28), GeneralFunctions.returnType.dagen))

                If Ddif > 0 Then
                    GeneralFunctions.Oude = "Datum in dienst ligt na periodedatum " & GeneralFunctions.Emp(14)
                    GeneralFunctions.Oude &= Environment.NewLine
                    GeneralFunctions.Oude &= "Dit leidt tot afkeuring in de loonaangifte."
                    MessageBox.Show(GeneralFunctions.Oude, "LogiSal Waarschuwing", MessageBoxButtons.OK,
                    MessageBoxIcon.Information)
                    Try
                        Me.BringToFront()
                        Me.Refresh()
                    Catch ex As Exception
                    End Try
                End If
            End If

            ' OntslagenVoorPeriode is cleared first and set only when the dismissal date lies
            ' before the period start.
            OntslagenVoorPeriode = False

            GeneralFunctions.Fase = 273
            ' Not done for daily pay (Emp(90)=4). With a valid PerBeginDd the dismissal date is
            ' compared with it; otherwise WG(28) is used, and that branch only warns without
            ' setting OntslagenVoorPeriode. DateDiff("d", a, b) is negative when b lies before a.
            If Val(GeneralFunctions.Emp(90)) <> 4 Then
                If GeneralFunctions.IsDatum(PerBeginDd) Then
                    If Val(GeneralFunctions.Emp(19)) <> 0 Then
                        Ddif = DateDiff("d", PerBeginDd, GeneralFunctions.Emp(19))
                        If Ddif < 0 Then
                            GeneralFunctions.Oude = "Datum ontslag (" & GeneralFunctions.Emp(19) & ") ligt voor de begindatum van de periode. "
                            Antw = MessageBox.Show(GeneralFunctions.Oude, "LogiSal Waarschuwing", MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
                            OntslagenVoorPeriode = True
                            Try
                                Me.BringToFront()
                            Catch ex As Exception
                            End Try
                            Me.Refresh()

                        End If
                    End If
                Else
                    GeneralFunctions.Fase = 275
                    If Val(GeneralFunctions.Emp(19)) <> 0 Then
                        Ddif = DateDiff("d", GeneralFunctions.WG(28), GeneralFunctions.Emp(19))
                        If Ddif < 0 Then
                            GeneralFunctions.Oude = "Datum ontslag ligt voor periodedatum " & GeneralFunctions.Emp(19)
                            MessageBox.Show(GeneralFunctions.Oude, "LogiSal Waarschuwing", MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
                            Me.Refresh()
                        End If
                    End If
                End If
            End If

            GeneralFunctions.Fase = 1320
            ' Sets ByzP, which is shown in lblByzPerc further on.
            ByzPercBepalen()
            Dim ByzPBewaar As Double = ByzP

            GeneralFunctions.Fase = 1330
            Dim roosterNulDag As Boolean = False
            Dim DienstMelding As String
            Dim DatumTjm As String
            Dim vraagUren As Boolean

            ' This whole block is skipped when the form was opened from Historie; DagenFl starts
            ' from the pay-days field GLD.
            If VanForm <> "Historie" Then
                DagenFl = GLD.GetalAsDouble
                DienstMelding = "Deze maand in en/of uit dienst getreden. U dient zelf het aantal loondagen aan te passen."
                ' Roster path: Emp(86) must be exactly 28 characters and not numerically zero. It
                ' holds seven four-character fields, each divided by 100 to give hours for one
                ' day; for example 0800 gives 8.00.
                If Len(GeneralFunctions.Emp(86)) = 28 AndAlso Val(GeneralFunctions.Emp(86)) <> 0 Then
                    ' And binds tighter than Or, so this runs for Dmid, for Dmud, or for Dmud2
                    ' when PerDatum equals Emp(19), and only when Wlk(1,1) is 100. Wlk(2,1) is
                    ' scaled by worked roster hours over full-period roster hours, counting from
                    ' Emp(14) when starting and up to Emp(19) when leaving. Example: 80 of 160
                    ' roster hours on 3000 gives 1500.00.
                    If GeneralFunctions.Wlk(1, 1) = "100" AndAlso (Dmid Or Dmud Or Dmud2 And PerDatum = GeneralFunctions.Emp(19)) Then
                        ' Roster hours for the whole period, from PerBeginDdVoorCorrInDienst to
                        ' PerDatum, used as the divisor of the ratio below.
                        UurLoonFl = BepaalRoosterUren(ConvDatum(PerBeginDdVoorCorrInDienst), ConvDatum(PerDatum), Val(Strings.Left(GeneralFunctions.Emp(86), 4)) / 100, Val(Mid(GeneralFunctions.Emp(86), 5, 4)) / 100, Val(Mid(GeneralFunctions.Emp(86), 9, 4)) / 100, Val(Mid(GeneralFunctions.Emp(86), 13, 4)) / 100, Val(Mid(GeneralFunctions.Emp(86), 17, 4)) / 100, Val(Mid(GeneralFunctions.Emp(86), 21, 4)) / 100, Val(Mid(GeneralFunctions.Emp(86), 25, 4)) / 100)
                        GeneralFunctions.Oude = PerBeginDd
                        If Dmid And GeneralFunctions.IsDatum(GeneralFunctions.Emp(14)) Then GeneralFunctions.Oude = GeneralFunctions.Emp(14)
                        DatumTjm = PerDatum
                        If Dmud And GeneralFunctions.IsDatum(GeneralFunctions.Emp(19)) Then DatumTjm = GeneralFunctions.Emp(19)
                        LoonGevraagdFl = GeneralFunctions.AfrondXDec(BepaalRoosterUren(ConvDatum(GeneralFunctions.Oude), ConvDatum(DatumTjm), Val(Strings.Left(GeneralFunctions.Emp(86), 4)) / 100, Val(Mid(GeneralFunctions.Emp(86), 5, 4)) / 100, Val(Mid(GeneralFunctions.Emp(86), 9, 4)) / 100, Val(Mid(GeneralFunctions.Emp(86), 13, 4)) / 100, Val(Mid(GeneralFunctions.Emp(86), 17, 4)) / 100, Val(Mid(GeneralFunctions.Emp(86), 21, 4)) / 100, Val(Mid(GeneralFunctions.Emp(86), 25, 4)) / 100) / UurLoonFl * Val(GeneralFunctions.Wlk(2, 1)), 2)
                        ' The scaled value is written back to Wlk(2,1) with two decimals before
                        ' FlexGridVul is called.
                        GeneralFunctions.Wlk(2, 1) = GeneralFunctions.DoubleToDecs(LoonGevraagdFl, 2)
                        FlexGridVul()
                    End If

                    ' Same Dmid/Dmud/Dmud2 test: the user is told the roster was applied, and the
                    ' day-table question is asked only while TabelVraagGesteld is still unset,
                    ' which it then becomes.
                    If Dmid Or Dmud Or Dmud2 And PerDatum = GeneralFunctions.Emp(19) Then
                        DienstMelding = "Deze maand in en/of uit dienst getreden. Dagen en uren en loon zijn aangepast op basis van rooster."
                        Antw = MessageBox.Show(DienstMelding, "Rooster in/uit dienst", MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
                        If Not TabelVraagGesteld Then
                            If StelDeDagtabelVraag() Then TabelChange = True
                            TabelVraagGesteld = True
                        End If

                    End If
                    GeneralFunctions.Oude = ""
                Else
                    ' Without a roster, days between the relevant start and end are counted with
                    ' the pattern 1,1,1,1,1,0,0 for the seven days. The start is Emp(14) when
                    ' starting, else PerBeginDd; the end is Emp(19) when leaving, else PerDatum.
                    ' Oude set to niets marks that neither applies.
                    If Dmid And Dmud Then
                        DagenFl = BepaalDagenInEenTijdvak(ConvDatum(GeneralFunctions.Emp(14)), ConvDatum(GeneralFunctions.Emp(19)), 1, 1, 1, 1, 1, 0, 0)
                    ElseIf Dmid And Not Dmud Then
                        DagenFl = BepaalDagenInEenTijdvak(ConvDatum(GeneralFunctions.Emp(14)), ConvDatum(PerDatum), 1, 1, 1, 1, 1, 0, 0)
                    ElseIf Not Dmid And Dmud Or Dmud2 And PerDatum = GeneralFunctions.Emp(19) Then
                        DagenFl = BepaalDagenInEenTijdvak(ConvDatum(PerBeginDd), ConvDatum(GeneralFunctions.Emp(19)), 1, 1, 1, 1, 1, 0, 0)
                    Else
                        GeneralFunctions.Oude = "niets"
                    End If


                    If GeneralFunctions.Oude <> "niets" Then
                        ' Emp(92) of 5 keeps the counted days, 0 sets them to 1, and any other
                        ' value scales by Emp(92)/5. Example: Emp(92)=3 and 10 counted days gives
                        ' 6.
                        If Val(GeneralFunctions.Emp(92)) <> 5 Then
                            If Val(GeneralFunctions.Emp(92)) = 0 Then
                                DagenFl = 1
                            Else
                                DagenFl = Val(GeneralFunctions.Emp(92)) / 5 * DagenFl
                            End If
                        End If
                    Else
                        ' When no start or leave falls in the period but ByzP13 is set, the user
                        ' is told to adjust amounts by hand and to answer Yes to the day-table
                        ' question.
                        If ByzP13 Then
                            GeneralFunctions.Fase = 123
                            GeneralFunctions.Oude = "Let op: U verloont een bijzonder tijdvak van " & PerBeginDd & " tm " & PerDatum
                            GeneralFunctions.Oude &= Environment.NewLine
                            GeneralFunctions.Oude &= "U moet nu zelf uren/dagen/loon enz. aanpassen."
                            GeneralFunctions.Oude &= Environment.NewLine
                            GeneralFunctions.Oude &= "Op de vraag of de dagtabel moet worden toegepast moet u Ja antwoorden."
                            MessageBox.Show(GeneralFunctions.Oude, "Bijzonder tijdvak", MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
                            GeneralFunctions.Oude = ""
                        End If

                    End If

                    DienstMelding &= DagenFl.ToString
                End If

                ' The hours question is skipped when any of Emp(72), Emp(76), Emp(78) or Emp(79)
                ' is 1, or when Emp92wasnul is set and Emp(93) is zero; the second case also sets
                ' roosterNulDag, which brings up the reserve question below for a leaver.
                vraagUren = True
                If Val(GeneralFunctions.Emp(72)) = 1 Or Val(GeneralFunctions.Emp(76)) = 1 Or
                Val(GeneralFunctions.Emp(78)) = 1 Or Val(GeneralFunctions.Emp(79)) = 1 Then
                    vraagUren = False
                ElseIf Emp92wasnul And Val(GeneralFunctions.Emp(93)) = 0 Then
                    vraagUren = False
                    roosterNulDag = True
                End If

                If vraagUren Then
                    GeneralFunctions.Fase = 280
                    Dim winloondagenIn As String
                    ' Period end for the current Periode, read from WG(21) at position 7 +
                    ' (Periode - 1) * 10, five characters plus the year; Periode 3 reads from
                    ' character 27. If that read fails, the year-end default stays.
                    winloondagenIn = "31-12-" & GeneralFunctions.ditJaar.ToString()
                    Try
                        winloondagenIn = Mid(GeneralFunctions.WG(21), 7 + (GeneralFunctions.ConvertToInt32(Periode) - 1) * 10, 5) & "/" &
                                         GeneralFunctions.ditJaar.ToString()
                    Catch ex As Exception
                    End Try
                    ' And before Or again: this runs for Dmid, for Dmud, or for Dmud2 when
                    ' PerDatum equals Emp(19) and differs from winloondagenIn.
                    If Dmid Or Dmud Or Dmud2 And PerDatum = GeneralFunctions.Emp(19) And PerDatum <> winloondagenIn Then
                        ' With a usable roster and a valid period start the recalculation is left
                        ' to GLD_LostFocus; otherwise it is done here.
                        If Len(GeneralFunctions.Emp(86)) = 28 And Val(GeneralFunctions.Emp(86)) <> 0 And GeneralFunctions.IsDatum(PerBeginDd) Then

                            GeneralFunctions.Oude = ""
                            GLD_LostFocus(sender, e)
                        Else
                            Try
                                ' Hourly worker: hours are recomputed for the period, with zero
                                ' replaced by 1. On OK, days and hours go into the fields and both
                                ' LostFocus handlers run, hours first.
                                If DitIsEenUurloner Then
                                    BepaalUrenInTijdvak(True, False, False)
                                    UrenGuz = UUvast + UUvari
                                    If UrenGuz = 0 Then UrenGuz = 1
                                    DienstMelding = "Deze maand in en/of uit dienst getreden. " & Environment.NewLine & "Loondagen worden aangepast naar " & _
                                        GeneralFunctions.DoubleToString(DagenFl) & Environment.NewLine & "Uren worden aangepast naar " & GeneralFunctions.DoubleToString(UrenGuz) & Environment.NewLine & "Loon wordt navenant aangepast (uren x uurloon). "
                                    Antw = MessageBox.Show(DienstMelding, "Uurloner in/uit dienst", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                                    Try
                                        Me.BringToFront()
                                    Catch ex As Exception
                                    End Try

                                    If Antw = DialogResult.OK Then
                                        GLD.AddValue(DagenFl)
                                        DagenGotFocus = DagenFl
                                        GUren.AddValue(UrenGuz)
                                        GUren_LostFocus(sender, e)
                                        SalAanpasWyzDag = True
                                        GLD_LostFocus(sender, e)
                                    End If
                                Else
                                    ' Scans the 30 WG blocks starting at 50, 80 and so on up to
                                    ' 920. A block with J in WG(start+1) is passed to
                                    ' CheckKaldagenVereist, and the first match sets
                                    ' RekenKaldagenVereist for BepaalUrenInTijdvak and
                                    ' BerekenLoonBijInUitDienst.
                                    Dim RekenKaldagenVereist As Boolean = False
                                    Dim start As Integer = 50
                                    Do
                                        If GeneralFunctions.WG(start + 1) = "J" Then
                                            If CheckKaldagenVereist(start) Then
                                                RekenKaldagenVereist = True
                                                Exit Do
                                            End If
                                        End If
                                        start = start + 30
                                    Loop While start <= 920
                                    'Hierna zijn uren bijgewerkt
                                    Dim UitzendUrenBewUUvastTmpFl = UUvast
                                    Dim UitzendUrenBewUUvariTmpFl = UUvari
                                    BepaalUrenInTijdvak(True, False, RekenKaldagenVereist)
                                    ' UrenGuz, zero on entry, is raised to the recalculated hours
                                    ' and rounded to two decimals.
                                    If UrenGuz < UUvast + UUvari Then UrenGuz = UUvast + UUvari
                                    UrenGuz = GeneralFunctions.AfrondXDec(UrenGuz, 2)
                                    LoonGuz = BerekenLoonBijInUitDienst(DagenFl, RekenKaldagenVereist)
                                    ' No dialog and no change when the computed wage is zero and
                                    ' the hours still reach UUvast + UUvari.
                                    If LoonGuz = 0 And UrenGuz >= UUvast + UUvari Then
                                    Else
                                        DienstMelding = "Deze maand in en/of uit dienst getreden. " & Environment.NewLine & "Loondagen worden aangepast naar " & _
                                            GeneralFunctions.DoubleToString(DagenFl) & Environment.NewLine & "Uren worden aangepast naar " & _
                                            GeneralFunctions.DoubleToString(UrenGuz) & Environment.NewLine & "Loon wordt aangepast naar " & _
                                            GeneralFunctions.DoubleToString(LoonGuz) & Environment.NewLine
                                        Antw = MessageBox.Show(DienstMelding, "Werknemer in/uit dienst", MessageBoxButtons.OKCancel,
                                        MessageBoxIcon.Information)
                                        Try
                                            Me.BringToFront()
                                        Catch ex As Exception
                                        End Try

                                        ' On OK the previous loonDagen is kept in
                                        ' loonDagenVoorVerandering, and the new days, hours and
                                        ' wage go into the fields and into Wlk(2, bldiudPlek). The
                                        ' day-table question follows if it was not asked yet.
                                        If Antw = DialogResult.OK Then
                                            loonDagenVoorVerandering = loonDagen
                                            loonDagen = DagenFl
                                            UrenVanGuren = UrenGuz
                                            GLD.AddValue(DagenFl)
                                            GUren.AddValue(UrenGuz)

                                            GeneralFunctions.Wlk(2, bldiudPlek) = GeneralFunctions.DoubleToString(LoonGuz)
                                            FlexGridVul()
                                            DagenGotFocus = DagenFl
                                            SalAanpasWyzDag = True
                                            If Not TabelVraagGesteld Then
                                                GeneralFunctions.Fase = 171
                                                Dim NietVragen As Boolean = False
                                                ' The day-table question is not asked when none of
                                                ' the four Emp flags is 1, invloedVerzekeringsPlicht
                                                ' is not 4, and Emp(92) is neither 5 nor 0.
                                                ' TabelVraagGesteld is set either way so it is not
                                                ' offered again.
                                                If Not (Val(GeneralFunctions.Emp(72)) = 1 _
                                                    Or Val(GeneralFunctions.Emp(76)) = 1 _
                                                    Or Val(GeneralFunctions.Emp(78)) = 1 _
                                                    Or Val(GeneralFunctions.Emp(79)) = 1) _
                                                    AndAlso GeneralFunctions.sociaalInformatie.invloedVerzekeringsPlicht <> 4 Then
                                                    If Val(GeneralFunctions.Emp(92)) <> 5 And Not Val(GeneralFunctions.Emp(92)) = 0 Then NietVragen = True
                                                End If
                                                If Not NietVragen Then
                                                    If StelDeDagtabelVraag() Then TabelChange = True
                                                End If
                                                TabelVraagGesteld = True
                                            End If
                                            Try
                                                Me.BringToFront()
                                            Catch ex As Exception
                                            End Try

                                        Else
                                            ' Cancel restores the hours saved before the
                                            ' recalculation.
                                            UUvari = UitzendUrenBewUUvariTmpFl
                                            UUvast = UitzendUrenBewUUvastTmpFl
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                                ' Any error in the in/out-of-service recalculation is caught here,
                                ' so the user is only told to check pay days and the method
                                ' carries on.
                                GeneralFunctions.Oude = "Dit tijdvak in/uit dienst getreden. "
                                GeneralFunctions.Oude &= Environment.NewLine
                                GeneralFunctions.Oude &= "U dient zelf eventueel de loondagen aan te passen."
                                MessageBox.Show(GeneralFunctions.Oude, "Werknemer in dienst", MessageBoxButtons.OK, _
                                 MessageBoxIcon.Information)
                            End Try
                        End If
                    End If
                End If
            End If

            ' Asked when Dmud2 is set, or when Dmud is set and the hours question was skipped for
            ' a zero roster. Yes marks every reserve 1-9 whose ResStam(n,1) is J with ResPay "*"
            ' and VrijValAlles True.
            If Dmud2 OrElse (Dmud AndAlso roosterNulDag) Then
                GeneralFunctions.Oude = "Dit tijdvak uit dienst getreden. "
                GeneralFunctions.Oude &= Environment.NewLine
                GeneralFunctions.Oude &= "De vraag is: "
                GeneralFunctions.Oude &= Environment.NewLine
                GeneralFunctions.Oude &= "Wilt u alle reserveringen nu uitkeren?"
                Antw = MessageBox.Show(GeneralFunctions.Oude, "Werknemer uit dienst", MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question)
                Me.Refresh()
                Try
                    Me.BringToFront()
                Catch ex As Exception
                End Try
                If Antw = DialogResult.Yes Then
                    For ResTel As Integer = 1 To 9
                        If GeneralFunctions.ResStam(ResTel, 1) = "J" Then
                            ResPay(ResTel) = "*"
                            VrijValAlles(ResTel) = True
                        End If
                    Next
                End If
            End If


            'soc. info
            '******************************************************
            GeneralFunctions.Fout = 0
            GeneralFunctions.Fase = 319
            ' VraagAowGerechtigd is called again here; when RechtAowPerDatum is set, the special
            ' label shows Aower.
            VraagAowGerechtigd()
            GeneralFunctions.Fase = 3191
            If RechtAowPerDatum Then
                lblByz.Text = "Aower"
                lblByz.Visible = True
            End If
            '************************************************

            GeneralFunctions.Fase = 320
            GeneralFunctions.Fase = 3201
            Refresh()
            lblByzPerc.Text = GeneralFunctions.DoubleToString(ByzP)


            GeneralFunctions.Fase = 330
            '*** Lees slipfile met boekingen *************************
            Dim Bapl(100) As Integer
            Dim Nbapl(100) As Integer
            GeneralFunctions.UniekePeriode = True

            ' The cumulative arrays and totals are form-level, so each is zeroed here before being
            ' refilled from Emp and the bookings.
            FoutSit = "cumtel"
            GeneralFunctions.Fase = 340
            UurVerhogingVakDagenGedaan = False
            UurVerhogingUitzendGedaan = False

            Dim Q As Integer
            Dim Kol As Integer
            For Q = 0 To 10
                UitzendUrenPinh(Q) = 0
            Next

            For Q = 0 To 30
                EmpPremNormLoon(Q) = 0
            Next Q

            For Q = 1 To 40
                For Kol = 0 To 6
                    Cum(Q, Kol) = 0
                Next Kol
            Next Q

            For Q = 1 To 30
                GrCum(Q, 1) = 0
                GrCum(Q, 2) = 0
                GrCum(Q, 3) = 0
                GrCum(Q, 4) = 0
            Next Q

            For Q = 1 To 7
                GrWnsCum(Q) = 0
            Next Q

            For Q = 1 To 100
                Fp(Q) = 0
            Next Q

            For Q = 1 To 9
                ResPay(Q) = "0"
            Next Q

            For Q = 0 To 31
                GrI(Q) = ""
                GrIcum(Q) = 0
                FrI(Q) = 0
                GrIcumAf8(Q) = 0
                FrIcum(Q) = 0
            Next Q

            For Q = 0 To 10
                GrVTcum(Q) = 0
                GrPrcum(Q) = 0
            Next Q

            'netto afrekening
            For Q = 1 To 99
                PtPp(Q) = 0
                TvPp(Q) = 0
            Next

            VcrCumTtD = 0
            VcrCumTtW = 0
            VcrCumTt4 = 0
            VcrCumTtM = 0
            VcrCumTtK = 0
            CumTvSpaww = 0
            CumLnInGldNorm = 0
            CumLnInGldSpaww = 0

            CumLkvO = 0
            CumLkvA = 0
            CumLkvD = 0
            CumLkvH = 0


            ' HoogstePeriode and FpT start at zero; BepaalHoogstePeriode sets the highest period,
            ' which the period check after the booking loop reads.
            GeneralFunctions.HoogstePeriode = 0
            FpT = 0

            GeneralFunctions.Fase = 360

            ' Opening totals from the employee record: Cum(1-10, 1) from Emp(121-130), Cum(1-10,
            ' 2) from Emp(171-180), Cum(1-20, 3) from Emp(131-150) and Cum(1-20, 4) from
            ' Emp(181-200).
            For Q = 1 To 10
                Cum(Q, 1) = Val(GeneralFunctions.Emp(120 + Q))
                Cum(Q, 2) = Val(GeneralFunctions.Emp(170 + Q))
            Next

            For Q = 1 To 20
                Cum(Q, 3) = Val(GeneralFunctions.Emp(130 + Q))
                Cum(Q, 4) = Val(GeneralFunctions.Emp(180 + Q))
            Next

            Cum(33, 2) = Val(GeneralFunctions.Emp(107))
            Cum(34, 1) = Val(GeneralFunctions.Emp(165))
            Cum(34, 2) = Val(GeneralFunctions.Emp(166))
            Cum(34, 3) = 1       'GebrTk=maal 1
            Cum(34, 0) = Val(GeneralFunctions.Emp(103))
            Cum(33, 0) = Val(GeneralFunctions.Emp(102))
            Cum(35, 1) = 0
            Cum(35, 2) = 0
            Cum(33, 3) = Val(GeneralFunctions.Emp(110))
            ' CumSn(1-9) reads the last seven characters of Emp(111-119) as cents, and a trailing
            ' minus negates. Example: a value ending in 012345- gives Val 12345, so 123.45, then
            ' -123.45.
            For Q = 1 To 9
                If Q = 9 Then GeneralFunctions.Oude = ""
                CumSn(Q) = Val(Strings.Right(GeneralFunctions.Emp(110 + Q), 7)) / 100
                If Strings.Right(GeneralFunctions.Emp(110 + Q), 1) = "-" Then CumSn(Q) = CumSn(Q) * -1
            Next

            ' ResBeginJaar runs after the opening totals are loaded and before any booking is
            ' read.
            ResBeginJaar()

            GeneralFunctions.Fase = 5620

            PerTel = 0      'tellen aantal periodes
            Dim Nemem As Integer = 0
            SlipPlek = 1

            GeneralFunctions.Fase = 5621
            ' Loads the slip file for the current employer and employee; the 10000 by 15 lsf table
            ' is then copied cell by cell into QL.
            GeneralFunctions.LeesSlipFile(GeneralFunctions.WgNr, GeneralFunctions.EmpNr)

            For Q = 1 To 10000
                For Kol = 1 To 15
                    QL(Q, Kol) = GeneralFunctions.lsf(Q, Kol)
                Next
            Next

            GeneralFunctions.Fase = 5630
            GeneralFunctions.BepaalHoogstePeriode()

            GeneralFunctions.Fase = 5640
            ' Sets GeneralFunctions.UniekePeriode for Periode; the test below can set it back to
            ' True.
            GeneralFunctions.UniekePeriodeJaNee(CShort(Periode))

            GeneralFunctions.Fase = 5650
            ' UniekePeriode is forced to True when it came back False, one of the Emp flags 72,
            ' 76, 78 or 79 is 1, pay is not daily, and SL(19,4) contains TD.
            If _
                GeneralFunctions.UniekePeriode = False AndAlso
                (Val(GeneralFunctions.Emp(72)) = 1 Or Val(GeneralFunctions.Emp(76)) = 1 Or
                 Val(GeneralFunctions.Emp(78)) = 1 Or Val(GeneralFunctions.Emp(79)) = 1) _
                AndAlso Not Val(GeneralFunctions.Emp(90)) = 4 And InStr(GeneralFunctions.SL(19, 4), "TD") > 0 Then

                GeneralFunctions.UniekePeriode = True
            End If

            FoutSit = ""

            GeneralFunctions.Fase = 5660
            DezePerAlEenVcrTv = False
            Dim BoekTeller As Integer = 0
            GeneralFunctions.BoeknEind = False
            Qy = 0

            ' Reads bookings one by one with a running counter until a record whose SL(1,1) is
            ' LEEG marks the end; LoonGevraagdFl is then set to 9999, which the check after the
            ' Zvw tests reads.
            While Not GeneralFunctions.BoeknEind
                BoekTeller = BoekTeller + 1

                GeneralFunctions.Fase = 5670
                GeneralFunctions.LeesBoeking(BoekTeller)

                GeneralFunctions.Fase = 5680

                If GeneralFunctions.SL(1, 1) = "LEEG" Then   'als sqlrecord leeg is dan dit..
                    GeneralFunctions.BoeknEind = True
                    LoonGevraagdFl = 9999
                Else
                    ' Only bookings whose period SL(1,2) is at most WG(27) count. For sector 053
                    ' each one adds to Bapl; other sectors add only when SL(3,3) and SL(15,2) are
                    ' both non-zero. Nbapl always counts it, then takes it back when SL(10,2) is a
                    ' date before SL(11,1) and SL(3,3) is zero; date errors there are ignored.
                    If Val(GeneralFunctions.SL(1, 2)) <= Val(GeneralFunctions.WG(27)) Then

                        If GeneralFunctions.SectorID = "053" Then
                            Bapl(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(1, 2))) = Bapl(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(1, 2))) + 1
                        Else
                            If Val(GeneralFunctions.SL(3, 3)) <> 0 And Val(GeneralFunctions.SL(15, 2)) <> 0 Then
                                Bapl(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(1, 2))) = Bapl(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(1, 2))) + 1
                            End If
                        End If

                        Nbapl(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(1, 2))) += 1
                        Try
                            If _
                                IsDate(GeneralFunctions.SL(10, 2)) AndAlso IsDate(GeneralFunctions.SL(11, 1)) AndAlso
                                ConvDatum(GeneralFunctions.SL(10, 2)) < ConvDatum(GeneralFunctions.SL(11, 1)) AndAlso
                                Val(GeneralFunctions.SL(3, 3)) = 0 Then
                                Nbapl(GeneralFunctions.ConvertToInt32(GeneralFunctions.SL(1, 2))) -= 1
                            End If
                        Catch exc As Exception
                        End Try


                        'Vul cum en tv ptp-table
                        GeneralFunctions.Fase = 5685


                        If Val(GeneralFunctions.SL(18, 8)) > 0 Then HistorieVoller = True
                        Val(GeneralFunctions.SL(18, 12))
                        GeneralFunctions.Fase = 5690
                        ' Cumulatieven(False) adds this booking into the totals zeroed above;
                        ' BoekingLeeg follows, Qy grows by SlLaatste and SlipPlek moves on.
                        Cumulatieven(False)
                        GeneralFunctions.Fase = 5700
                        GeneralFunctions.BoekingLeeg()

                        GeneralFunctions.Fase = 5705
                        Qy = Qy + GeneralFunctions.SlLaatste

                        GeneralFunctions.Fase = 5710
                        SlipPlek = SlipPlek + 1

                    End If      '= als boekperiode <= Tekenperiode
                End If      '= als niet-leeg-record

                Nemem = 0
            End While   '= einde boekingen-voorraad boek-lus

            ' Qy, the sum of SlLaatste over all counted bookings, is kept in Qlaatste.
            Qlaatste = Qy

            Nemem = 0

            ' Zvw check: walks the same 30 WG blocks, with ZvwTel (1-30) pointing at the matching
            ' character of Emp(94). A block is active when WG(block+2) contains WNSZVW*,
            ' WG(block+1) is J and that Emp(94) character is 1. WNSZVWV* does not contain WNSZVW*,
            ' since the seventh character differs, so the two scans find different entries.
            GeneralFunctions.Fase = 5720
            Dim ZvwTel As Integer = 0
            Dim ZvwPlek As Integer = 50
            Do
                ZvwTel = ZvwTel + 1
                If GeneralFunctions.ConvertToInt32(InStr(GeneralFunctions.WG(ZvwPlek + 2), "WNSZVW*")) > 0 And GeneralFunctions.WG(ZvwPlek + 1) = "J" _
                   AndAlso Mid(GeneralFunctions.Emp(94), ZvwTel, 1) = "1" Then
                    Nemem = 1
                    Exit Do
                End If
                ZvwPlek = ZvwPlek + 30
            Loop While ZvwPlek <= 920

            ' An active block together with HistZvwV ends the calculation: the user is told and
            ' GaTerug is called.
            If Nemem = 1 And HistZvwV Then
                GeneralFunctions.Oude = "Bij deze werknemer staat Zvw hoog (wg-heffing) aan en is eerder dit jaar Zvw laag (wn-bijdrage) geboekt."
                GeneralFunctions.Oude &= Environment.NewLine
                GeneralFunctions.Oude &= "Dat mag niet in 1 inkomstenverhouding."
                GeneralFunctions.Oude &= Environment.NewLine
                GeneralFunctions.Oude &= "U dient 2 inkomstenverhoudingen te maken."
                GeneralFunctions.Oude &= Environment.NewLine
                GeneralFunctions.Oude &= "Deze berekening wordt stopgezet."
                MessageBox.Show(GeneralFunctions.Oude, "LogiSal Zvw controle", MessageBoxButtons.OK,
                MessageBoxIcon.Information)
                GaTerug()
                Exit Sub

            End If


            ' Second scan, for WNSZVWV*; an active block ends the calculation when HistZvw is set.
            Nemem = 0
            ZvwTel = 0
            ZvwPlek = 50
            Do
                ZvwTel = ZvwTel + 1
                If InStr(GeneralFunctions.WG(ZvwPlek + 2), "WNSZVWV*") > 0 And GeneralFunctions.WG(ZvwPlek + 1) = "J" _
                   AndAlso Mid(GeneralFunctions.Emp(94), ZvwTel, 1) = "1" Then
                    Nemem = 1
                    Exit Do
                End If
                ZvwPlek = ZvwPlek + 30
            Loop While ZvwPlek <= 920

            If Nemem = 1 And HistZvw Then
                GeneralFunctions.Oude = "Bij deze werknemer staat Zvw laag (wn-bijdrage) aan en is eerder dit jaar Zvw hoog (wg-heffing) geboekt."
                GeneralFunctions.Oude &= Environment.NewLine
                GeneralFunctions.Oude &= "Dat mag niet in 1 inkomstenverhouding."
                GeneralFunctions.Oude &= Environment.NewLine
                GeneralFunctions.Oude &= "U dient 2 inkomstenverhoudingen te maken."
                GeneralFunctions.Oude &= Environment.NewLine
                GeneralFunctions.Oude &= "Deze berekening wordt stopgezet."
                MessageBox.Show(GeneralFunctions.Oude, "LogiSal Zvw controle", MessageBoxButtons.OK,
               MessageBoxIcon.Information)
                GaTerug()
                Exit Sub
            End If
            GeneralFunctions.Fase = 5630
            ' LoonGevraagdFl is 9999 when the booking loop ended on the LEEG record; any other
            ' value sets SlipPlek to 9999.
            If LoonGevraagdFl <> 9999 Then SlipPlek = 9999

            ' When a period at or after WG(27) is already booked and BoekWyz1 is off: Yes sets pay
            ' days and hours to 0.00 for a separate booking, Cancel goes back, and No continues,
            ' leaving pekop in Oude.
            If GeneralFunctions.HoogstePeriode >= Val(GeneralFunctions.WG(27)) AndAlso Not BoekWyz1 Then        'NIEUW 12-JAN-2019

                GeneralFunctions.Oude = "U wilt gaan berekenen/boeken in periode " & GeneralFunctions.DoubleToString(Val(GeneralFunctions.WG(27))) &
                    "," & Environment.NewLine & "maar periode " & GeneralFunctions.DoubleToString(GeneralFunctions.HoogstePeriode) & " is reeds geboekt."
                GeneralFunctions.Oude &= Environment.NewLine
                GeneralFunctions.Oude &= Environment.NewLine
                GeneralFunctions.Oude &= "Als u in een bepaalde periode een tweede boeking maakt:"
                GeneralFunctions.Oude &= Environment.NewLine
                GeneralFunctions.Oude &= "Franchises en max(dag)lonen zijn in de eerste boeking (gedeeltelijk) verwerkt."
                GeneralFunctions.Oude &= Environment.NewLine
                GeneralFunctions.Oude &= Environment.NewLine
                GeneralFunctions.Oude &= "Wilt u dat loondagen op 0 wordt gesteld? "
                GeneralFunctions.Oude &= Environment.NewLine
                GeneralFunctions.Oude &= "Als u vakantiegeld of bijzondere beloning apart wilt boeken dan: JA."

                MessKop = "LogiSal Periodecontrole"
                MessBody = GeneralFunctions.Oude
                Antw = MessageBox.Show(MessBody, MessKop,
                MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
                Try
                    Me.BringToFront()
                Catch ex As Exception
                End Try

                If Antw = DialogResult.Yes Then
                    GLD.Text = "0.00"
                    loonDagen = 0
                    GUren.Text = "0.00"
                ElseIf Antw = DialogResult.Cancel Then
                    GaTerug()
                    Exit Sub
                Else
                    GeneralFunctions.Oude = "pekop"
                End If
            End If


            ' BoekWyz1 is handed on to BoekWyz2 and then cleared, so later code sees BoekWyz2
            ' instead.
            If BoekWyz1 Then
                BoekWyz2 = True
            End If
            BoekWyz1 = False

            Dim TweedeEmpNr As String = ""
            GeneralFunctions.Fase = 6601
            ' When Emp(59) starts with v2n, its last four characters give a second employee
            ' number. That employee's bookings up to WG(27) are added with Cumulatieven(True), and
            ' any of them in Periode makes UniekePeriode False. The current employee's slip file
            ' is then read again for the code that follows.
            If Strings.Left(GeneralFunctions.Emp(59) & "   ", 3) = "v2n" Then
                TweedeEmpNr = Strings.Right(GeneralFunctions.Emp(59), 4)
                If Val(TweedeEmpNr) <> 0 Then
                    GeneralFunctions.Fout = 0
                    GeneralFunctions.LeesSlipFile(GeneralFunctions.WgNr, TweedeEmpNr)

                    BoekTeller = 0
                    GeneralFunctions.BoeknEind = False

                    While GeneralFunctions.BoeknEind = False
                        BoekTeller = BoekTeller + 1
                        GeneralFunctions.LeesBoeking(BoekTeller)
                        If GeneralFunctions.SL(1, 1) <> "LEEG" Then

                            If Val(GeneralFunctions.SL(1, 2)) <= Val(GeneralFunctions.WG(27)) Then

                                Cumulatieven(True)
                                GeneralFunctions.Fase = 6606

                                If Val(GeneralFunctions.SL(1, 2)) = Val(Periode) Then GeneralFunctions.UniekePeriode = False
                                GeneralFunctions.Fase = 6607
                                GeneralFunctions.BoekingLeeg()
                                GeneralFunctions.Fase = 6609
                                SlipPlek = SlipPlek + 1

                            End If
                        Else            '= als niet- lege sqlrecord
                            GeneralFunctions.BoeknEind = True
                            LoonGevraagdFl = 9999
                        End If
                    End While   '= Not Boeknein = einde boekingen-voorraad lus

                    GeneralFunctions.LeesSlipFile(GeneralFunctions.WgNr, GeneralFunctions.EmpNr)
                End If

            End If

            GeneralFunctions.Fase = 5650


            ' The booking about to be made is counted for period WG(27) in both arrays before the
            ' periods are counted.
            Bapl(GeneralFunctions.ConvertToInt32(GeneralFunctions.WG(27))) = Bapl(GeneralFunctions.ConvertToInt32(GeneralFunctions.WG(27))) + 1
            Nbapl(GeneralFunctions.ConvertToInt32(GeneralFunctions.WG(27))) += 1

            ' PerTel counts the periods 1-100 with at least one booking, taken from Nbapl when
            ' SectorPFZW is set and from Bapl otherwise.
            If SectorPFZW Then
                For Tel As Integer = 1 To 100
                    If Nbapl(Tel) <> 0 Then PerTel = PerTel + 1
                Next Tel
            Else
                For Tel As Integer = 1 To 100
                    If Bapl(Tel) <> 0 Then PerTel = PerTel + 1
                Next Tel
            End If

            DezePer2e = False

            ' DezePer2e is set when the current period now has more than one counted booking, that
            ' is at least one besides the one being made.
            If Bapl(GeneralFunctions.ConvertToInt32(GeneralFunctions.WG(27))) > 1 Then
                GeneralFunctions.Oude = GeneralFunctions.DoubleToString(Bapl(6))
                DezePer2e = True
            End If

            ' Density check under SectorPFZW: DNaarPrWk receives a period without any booking. For
            ' a start before this year it is the first empty period before Periode; the years
            ' compared are four-digit strings, which sort like numbers.
            If SectorPFZW Then     ' PFZW berekening aantal sub-periodes tm dienstjren

                Dim DNaarPrWk As Integer = 0

                If GeneralFunctions.Emp(14).Substring(6, 4) < GeneralFunctions.ditJaar.ToString Then

                    GeneralFunctions.Fase = 1020
                    For i As Integer = 1 To (GeneralFunctions.ConvertToInt32(Periode) - 1)
                        If Nbapl(i) = 0 Then
                            DNaarPrWk = i
                            Exit For
                        End If
                    Next i

                Else
                    ' gaat als dit jaar in dienst
                    PerTel = 0      'tellen aantal periodes
                    ' Weekly pay with a start this year: PerTel is the whole weeks from Emp(14) to
                    ' PerDatum plus one, so 14 days gives 3.
                    If Val(GeneralFunctions.Emp(90)) = 1 Then  'worden de eerste hele weken geteld
                        Dim GPeriod As Long = DateDiff(DateInterval.Day, ConvDatum(GeneralFunctions.Emp(14)), ConvDatum(PerDatum))

                        PerTel = GeneralFunctions.ConvertToInt32(GeneralFunctions.ConvertToDouble(GPeriod.ToString()) / 7) + 1
                    Else  'worden de eerste hele periodes geteld

                        Dim date1 As String = ""
                        Dim dagsta As Integer
                        dagsta = 117
                        If Val(GeneralFunctions.Emp(90)) = 2 Then dagsta = 127
                        ' Walks the WG(21) period slots 10 characters apart, reading 13 slots when
                        ' Emp(90) is 2 and 12 otherwise. A slot of "00/00" stands for year end.
                        ' The walk stops at the first slot ending after WG(28).
                        For i As Integer = 7 To dagsta Step 10
                            date1 = GeneralFunctions.WG(21).Substring(i - 1, 5) & "/" & GeneralFunctions.ditJaar.ToString
                            If date1.Substring(0, 5) = "00/00" Then date1 = "31/12/" & GeneralFunctions.ditJaar.ToString
                            If _
                                ConvDatum(date1) >
                                ConvDatum(GeneralFunctions.WG(28)) Then
                                GeneralFunctions.Fase = 4563
                                Exit For
                            End If
                            ' Each slot ending after the start date adds one to PerTel, and j = (i
                            ' + 3) / 10 turns the position back into a period number: 7 gives 1,
                            ' 17 gives 2, 127 gives 13. The last empty period found stays in
                            ' DNaarPrWk.
                            If ConvDatum(GeneralFunctions.Emp(14)) < ConvDatum(date1) Then
                                PerTel = PerTel + 1
                                GeneralFunctions.Fase = 1021    ' 12-5-05
                                Dim j As Integer = GeneralFunctions.ConvertToInt32((i + 3) / 10)
                                If Nbapl(j) = 0 Then DNaarPrWk = j
                            End If
                        Next

                    End If

                End If
                GeneralFunctions.Fase = 1022   ' 2-5-05
                ' A gap found when invloedVerzekeringsPlicht is neither 4 nor 5 gives an OK/Cancel
                ' warning, and Cancel goes back.
                If Not (GeneralFunctions.sociaalInformatie.invloedVerzekeringsPlicht = 4 Or GeneralFunctions.sociaalInformatie.invloedVerzekeringsPlicht = 5) AndAlso DNaarPrWk > 0 Then
                    '56+ of ww dan niet testen op dichtheid
                    GeneralFunctions.Fase = 1023   ' 2-5-05
                    GeneralFunctions.Oude = "U wilt gaan berekenen/boeken in periode " & Periode
                    GeneralFunctions.Oude &= Environment.NewLine
                    GeneralFunctions.Oude = GeneralFunctions.Oude & "LogiSal vindt geen boeking met loondagen van (oa) periode " &
                               DNaarPrWk.ToString
                    GeneralFunctions.Oude &= Environment.NewLine
                    GeneralFunctions.Oude &= "In de Zorg is het van groot belang dat er voor elke periode een boeking is. Ook bij onbetaald verlof. "
                    GeneralFunctions.Oude &= Environment.NewLine
                    GeneralFunctions.Oude &= "Anders zal de berekening van de pensioenpremie verkeerd gaan. "
                    MessKop = "LogiSal Periodedichtheid Zorg"
                    MessBody = GeneralFunctions.Oude
                    Antw = MessageBox.Show(Me, MessBody, MessKop,
                    MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1,
                     options:=0, helpFilePath:="https://support.software.example/kennisbank/ouderschapsverlof")
                    Try
                        Me.BringToFront()
                    Catch ex As Exception
                    End Try

                    If Antw = DialogResult.Cancel Then
                        GaTerug()
                        Exit Sub
                    End If
                End If
            End If

            ' The label shows WG(27), the counted periods and the highest booked period, for
            ' example 5 (4) (4); with BoekWyzSlipfile it shows only Periode.
            lblNaam.Text = GeneralFunctions.WG(27) & " (" & GeneralFunctions.DoubleToString( _
                PerTel) & ") (" & GeneralFunctions.HoogstePeriode.ToString() & ")"
            If BoekWyzSlipfile Then
                lblNaam.Text = Periode
            End If

            ' LoonGevraagdFl is cleared after serving as the end marker.
            LoonGevraagdFl = 0

            lblPdat.Text = PerDatum

            GeneralFunctions.Fase = 5652
            ' A note stored in Emp(20) is shown, and on Yes it is removed and the employee record
            ' written. Emp(92) is set to 0 for the write when LdWasNul or Emp92wasnul is set, and
            ' back to 1 afterwards only for Emp92wasnul, so with only LdWasNul it stays 0 in
            ' memory.
            If GeneralFunctions.Emp(20).Trim() <> "" Then
                MessBody = GeneralFunctions.Emp(20)
                MessBody &= Environment.NewLine
                MessBody &= Environment.NewLine
                MessBody &= "Wilt u deze melding nu verwijderen?"
                Antw = MessageBox.Show(MessBody, "Melding", MessageBoxButtons.YesNo, MessageBoxIcon.Question, defaultButton:=MessageBoxDefaultButton.Button2)
                If Antw = DialogResult.Yes Then
                    GeneralFunctions.Emp(20) = ""
                    If LdWasNul Then GeneralFunctions.Emp(92) = "0"
                    If Emp92wasnul Then GeneralFunctions.Emp(92) = "0"
                    GeneralFunctions.SchrijfEmpStam()
                    If Emp92wasnul Then GeneralFunctions.Emp(92) = "1"
                End If
                Try
                    Me.BringToFront()
                Catch ex As Exception
                End Try

                Me.Refresh()
            End If

        Catch ea As Exception
            ' Any unexpected exception ends here: the module name is recorded and ErPres is
            ' called, with Fase still holding the last step reached.
            GeneralFunctions.ErModule = "JalleToN - FrmEmolu - AlleenEersteKeer"
            GeneralFunctions.ErPres()
        End Try
    End Sub
End Class
