' Builds the per-employee data for the payroll statement. GetGegevensAlleWerkNemers walks every
' employee in EmpDex, loads each record with LeesEmpStam and adds a new objWerkNemer to the print
' object. It then lets VoorElkeSlip fill the form-level per-employee arrays and folds those into
' per-employee and employer totals. GetCumulatievenBegin turns fields of the loaded Emp record
' into "Begin" rows for each enabled block, and GetZvwNummer finds a flagged entry among the WG
' fields. Every method tracks progress in Fase and sends exceptions to ErPres under its own
' ErModule name instead of throwing to the caller.
Option Explicit On
Option Strict On

Imports SelnoDor
Imports System
Imports SelnoDorClasses
Imports SelnoDorDataClasses
Imports System.Collections.Generic
Imports SelnoDorCustomControls

Partial Public Class frm_03KeuzePeriode
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads the current contents of Emp, so the wanted employee record must already be loaded. For
    ''' each enabled block it adds one row with periode "Begin" to the matching list on
    ''' loonStaatWerkNemer.
    ''' </summary>
    Private Sub GetCumulatievenBegin(ByRef loonStaatWerkNemer As objWerkNemer)

        Try
            ' Fase marks how far the method has got (655 before the betaald step), and ErBnaam is
            ' cleared for this run.
            Fase = 0 : ErBnaam = ""

            GetZvwNummer()
            'Wettelijke Loonstaat
            If blokLoonStaatWettelijk Or blokLoonStaatSelnoDor Then
                ' The row is built when either the statutory or the SelnoDor statement block is
                ' enabled.
                Dim objLoonStaatPeriodenWg As New objWettelijkeLoonStaat
                objLoonStaatPeriodenWg.periode = "Begin"
                objLoonStaatPeriodenWg.dagen = ConvertToDouble(Emp(107))
                objLoonStaatPeriodenWg.loonInGeld = ConvertToDouble(Emp(121))
                ' loonInGeld, loonGewoon and grondSlagLoon all take the same Emp(121) field.
                objLoonStaatPeriodenWg.loonGewoon = ConvertToDouble(Emp(121))
                objLoonStaatPeriodenWg.loonAnders = ConvertToDouble(Emp(171))
                ' The SV wage and the LH wage are each the sum of two Emp fields, 127+177 and
                ' 125+175.
                objLoonStaatPeriodenWg.svwLoon = ConvertToDouble(Emp(127)) + ConvertToDouble(Emp(177))
                objLoonStaatPeriodenWg.zvwLoon = ConvertToDouble(Emp(126))
                objLoonStaatPeriodenWg.lhLoon = ConvertToDouble(Emp(125)) + ConvertToDouble(Emp(175))
                objLoonStaatPeriodenWg.arbeidsKorting = ConvertToDouble(Emp(110))
                objLoonStaatPeriodenWg.grondSlagLoon = ConvertToDouble(Emp(121))
                objLoonStaatPeriodenWg.loonHeffing = ConvertToDouble(Emp(102))
                objLoonStaatPeriodenWg.netto = ConvertToDouble(Emp(130))
                objLoonStaatPeriodenWg.arbeidsKorting = ConvertToDouble(Emp(110))
                Fase = 655
                'Mogelijkheid Berekening Op voorwaarts of achterwaarts basis
                If Val(Emp(72)) = 1 Then
                    ' Val gives 0 for text that is not a number, so only a field reading 1 takes
                    ' this branch, which leaves out aftrekPosten. bijdrageZvw and aftrekPosten are
                    ' not set above, so they add whatever a new object holds. Example: loonInGeld
                    ' 1000 and loonHeffing 200 give betaald 1200 plus bijdrageZvw.
                    objLoonStaatPeriodenWg.betaald = objLoonStaatPeriodenWg.loonInGeld + objLoonStaatPeriodenWg.loonHeffing + objLoonStaatPeriodenWg.bijdrageZvw
                Else
                    objLoonStaatPeriodenWg.betaald = objLoonStaatPeriodenWg.loonInGeld + objLoonStaatPeriodenWg.aftrekPosten + objLoonStaatPeriodenWg.loonHeffing + objLoonStaatPeriodenWg.bijdrageZvw
                End If
                'Add Item to list of bedragen
                loonStaatWerkNemer.listWettelijkeLoonStaat.Add(objLoonStaatPeriodenWg)
            End If

            'Inhoudingen Werkgever
            If blokInhoudingenWg Then
                ' Deduction n takes Emp(130 + n), so deductions 1 to 30 map to fields 131 to 160.
                Dim objInhoudingenPeriodeWg As New objInhoudingenWg
                objInhoudingenPeriodeWg.periode = "Begin"
                objInhoudingenPeriodeWg.inhouding1Wg = ConvertToDouble(Emp(131))
                objInhoudingenPeriodeWg.inhouding2Wg = ConvertToDouble(Emp(132))
                objInhoudingenPeriodeWg.inhouding3Wg = ConvertToDouble(Emp(133))
                objInhoudingenPeriodeWg.inhouding4Wg = ConvertToDouble(Emp(134))
                objInhoudingenPeriodeWg.inhouding5Wg = ConvertToDouble(Emp(135))
                objInhoudingenPeriodeWg.inhouding6Wg = ConvertToDouble(Emp(136))
                objInhoudingenPeriodeWg.inhouding7Wg = ConvertToDouble(Emp(137))
                objInhoudingenPeriodeWg.inhouding8Wg = ConvertToDouble(Emp(138))
                objInhoudingenPeriodeWg.inhouding9Wg = ConvertToDouble(Emp(139))
                objInhoudingenPeriodeWg.inhouding10Wg = ConvertToDouble(Emp(140))
                objInhoudingenPeriodeWg.inhouding11Wg = ConvertToDouble(Emp(141))
                objInhoudingenPeriodeWg.inhouding12Wg = ConvertToDouble(Emp(142))
                objInhoudingenPeriodeWg.inhouding13Wg = ConvertToDouble(Emp(143))
                objInhoudingenPeriodeWg.inhouding14Wg = ConvertToDouble(Emp(144))
                objInhoudingenPeriodeWg.inhouding15Wg = ConvertToDouble(Emp(145))
                objInhoudingenPeriodeWg.inhouding16Wg = ConvertToDouble(Emp(146))
                objInhoudingenPeriodeWg.inhouding17Wg = ConvertToDouble(Emp(147))
                objInhoudingenPeriodeWg.inhouding18Wg = ConvertToDouble(Emp(148))
                objInhoudingenPeriodeWg.inhouding19Wg = ConvertToDouble(Emp(149))
                objInhoudingenPeriodeWg.inhouding20Wg = ConvertToDouble(Emp(150))
                objInhoudingenPeriodeWg.inhouding21Wg = ConvertToDouble(Emp(151))
                objInhoudingenPeriodeWg.inhouding22Wg = ConvertToDouble(Emp(152))
                objInhoudingenPeriodeWg.inhouding23Wg = ConvertToDouble(Emp(153))
                objInhoudingenPeriodeWg.inhouding24Wg = ConvertToDouble(Emp(154))
                objInhoudingenPeriodeWg.inhouding25Wg = ConvertToDouble(Emp(155))
                objInhoudingenPeriodeWg.inhouding26Wg = ConvertToDouble(Emp(156))
                objInhoudingenPeriodeWg.inhouding27Wg = ConvertToDouble(Emp(157))
                objInhoudingenPeriodeWg.inhouding28Wg = ConvertToDouble(Emp(158))
                objInhoudingenPeriodeWg.inhouding29Wg = ConvertToDouble(Emp(159))
                objInhoudingenPeriodeWg.inhouding30Wg = ConvertToDouble(Emp(160))
                'Add Item to list of bedragen
                loonStaatWerkNemer.listInhoudingenWg.Add(objInhoudingenPeriodeWg)
            End If

            'Inhoudingen Werknemer
            If blokInhoudingenWn Then
                ' Deduction n takes Emp(180 + n), so fields 181 to 210 fill deductions 1 to 30.
                Dim objInhoudingenPeriodeWn As New objInhoudingenWn
                objInhoudingenPeriodeWn.periode = "Begin"
                objInhoudingenPeriodeWn.inhouding1Wn = ConvertToDouble(Emp(181))
                objInhoudingenPeriodeWn.inhouding2Wn = ConvertToDouble(Emp(182))
                objInhoudingenPeriodeWn.inhouding3Wn = ConvertToDouble(Emp(183))
                objInhoudingenPeriodeWn.inhouding4Wn = ConvertToDouble(Emp(184))
                objInhoudingenPeriodeWn.inhouding5Wn = ConvertToDouble(Emp(185))
                objInhoudingenPeriodeWn.inhouding6Wn = ConvertToDouble(Emp(186))
                objInhoudingenPeriodeWn.inhouding7Wn = ConvertToDouble(Emp(187))
                objInhoudingenPeriodeWn.inhouding8Wn = ConvertToDouble(Emp(188))
                objInhoudingenPeriodeWn.inhouding9Wn = ConvertToDouble(Emp(189))
                objInhoudingenPeriodeWn.inhouding10Wn = ConvertToDouble(Emp(190))
                objInhoudingenPeriodeWn.inhouding11Wn = ConvertToDouble(Emp(191))
                objInhoudingenPeriodeWn.inhouding12Wn = ConvertToDouble(Emp(192))
                objInhoudingenPeriodeWn.inhouding13Wn = ConvertToDouble(Emp(193))
                objInhoudingenPeriodeWn.inhouding14Wn = ConvertToDouble(Emp(194))
                objInhoudingenPeriodeWn.inhouding15Wn = ConvertToDouble(Emp(195))
                objInhoudingenPeriodeWn.inhouding16Wn = ConvertToDouble(Emp(196))
                objInhoudingenPeriodeWn.inhouding17Wn = ConvertToDouble(Emp(197))
                objInhoudingenPeriodeWn.inhouding18Wn = ConvertToDouble(Emp(198))
                objInhoudingenPeriodeWn.inhouding19Wn = ConvertToDouble(Emp(199))
                objInhoudingenPeriodeWn.inhouding20Wn = ConvertToDouble(Emp(200))
                objInhoudingenPeriodeWn.inhouding21Wn = ConvertToDouble(Emp(201))
                objInhoudingenPeriodeWn.inhouding22Wn = ConvertToDouble(Emp(202))
                objInhoudingenPeriodeWn.inhouding23Wn = ConvertToDouble(Emp(203))
                objInhoudingenPeriodeWn.inhouding24Wn = ConvertToDouble(Emp(204))
                objInhoudingenPeriodeWn.inhouding25Wn = ConvertToDouble(Emp(205))
                objInhoudingenPeriodeWn.inhouding26Wn = ConvertToDouble(Emp(206))
                objInhoudingenPeriodeWn.inhouding27Wn = ConvertToDouble(Emp(207))
                objInhoudingenPeriodeWn.inhouding28Wn = ConvertToDouble(Emp(208))
                objInhoudingenPeriodeWn.inhouding29Wn = ConvertToDouble(Emp(209))
                objInhoudingenPeriodeWn.inhouding30Wn = ConvertToDouble(Emp(210))
                'Add Item to list of bedragen
                loonStaatWerkNemer.listInhoudingenWn.Add(objInhoudingenPeriodeWn)
            End If

            'Diversen
            If blokDiversen Then
                ' Only periode is set, so the row just marks the start position in the list.
                Dim objLoonStaatDiversen As New objLoonStaatDiversen
                objLoonStaatDiversen.periode = "Begin"
                'Add Item to list of bedragen
                loonStaatWerkNemer.listDiversen.Add(objLoonStaatDiversen)
            End If

            'LoonCodes
            If blokLoonCodes Then
                ' As with Diversen, only periode is set on this row.
                Dim obj10LoonCodes As New obj10LoonCodes
                obj10LoonCodes.periode = "Begin"
                'Add Item to list of bedragen
                loonStaatWerkNemer.listLoonCodes.Add(obj10LoonCodes)
            End If

            'Reserveringen
            If blokReserveringen Then GetCumulatievenReserveringenOpbouw(loonStaatWerkNemer)

        Catch ex As Exception
            ' Any exception ends the method. Rows already added to the lists stay there.
            ErModule = "LoonStaat-frm_03KeuzePeriode-GetCumulatievenBegin" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Handles each employee in EmpDex, from 1 to EmpLaatste, and adds it to loonStaatPrint. It
    ''' adds each employee's slip totals to the per-employee and employer arrays. Column totals are
    ''' counted on the first call only.
    ''' </summary>
    Private Sub GetGegevensAlleWerkNemers(ByRef loonStaatPrint As objLoonStaatPrint)

        'Vul Progress Bar
        Try
            Fase = 0 : ErBnaam = ""
            ' On a multidimensional array, Array.Clear counts elements across all dimensions.
            ' 710071 is 10001 rows × 71 columns, which covers employee numbers 0 to 10000 with
            ' columns 0 to 70.
            Array.Clear(werknemersTotalen, 0, 710071)
            Array.Clear(InhoudingenTotalen, 0, 710071)
            Array.Clear(werkgeverEindTotalen, 0, 11)
            Array.Clear(werkgeverTotalen, 0, 71)
            Array.Clear(inhoudingWgTotalen, 0, 71)

            ' The loop starts at 1, so EmpDex(0) is never read.
            For t As Integer = 1 To EmpLaatste
                ' The guard stops Value going past Maximum, which would throw
                ' ArgumentOutOfRangeException.
                If ProgressBar1.Value < ProgressBar1.Maximum Then
                    ProgressBar1.Value += 1
                End If

                ' These per-employee arrays are cleared for each employee, so VoorElkeSlip sums
                ' from zero for that employee only.
                Array.Clear(werknemerTotalen, 0, 71)
                Array.Clear(inhoudingTotalen, 0, 71)
                Array.Clear(looncodesWerkNemerTotalen, 0, 11)
                Array.Clear(reserveringenIn, 0, 1010)
                Array.Clear(reserveringenUit, 0, 1010)
                reserveringenInAantal = 0
                reserveringenUitAantal = 0
                partTimeFactorTeller = 0

                ' The first four characters of the EmpDex entry are the employee number. An entry
                ' shorter than four characters throws and ends the whole loop through the Catch.
                Fase = 4 : EmpNr = EmpDex(t).Substring(0, 4) : EmpNaam = EmpDex(t) : LeesEmpStam()

                'Create the nummer, the naam and achter naam
                Dim loonStaatWerkNemer As New objWerkNemer
                loonStaatWerkNemer.nummer = EmpNr
                loonStaatWerkNemer.volledigeNaam = EmpNaam
                ' Skips the number and one separator. "0012 Jansen" gives "Jansen", and an entry
                ' of exactly four characters gives an empty surname.
                loonStaatWerkNemer.achterNaam = If(EmpNaam.Length = 4, "", EmpNaam.Substring(5))
                loonStaatWerkNemer.code = "NumIV " & Emp(37).Trim
                'Add Item to list
                loonStaatPrint.listLoonStaatWerknemer.Add(loonStaatWerkNemer)

                'Get Item from de list for the bedragen
                Fase = 6 : VoorElkeSlip(loonStaatWerkNemer, loonStaatPrint.loonCodeHeaders)

                'Verwerken slip-totalen
                Fase = 10
                For i As Integer = 1 To 70
                    ' Convert.ToInt32 turns "0012" into row 12. Deduction columns 1 to 70 go into
                    ' that employee's row and into the employer total. Column 0 is skipped.
                    InhoudingenTotalen(Convert.ToInt32(EmpNr), i) += inhoudingTotalen(i) : inhoudingWgTotalen(i) += inhoudingTotalen(i)

                Next i

                '2021-04-09 bug mee / niet meetellen
                'werknemer (alleen het lopende jaar) cumulatieven aanmaken
                'Deze worden in de VoorElkeSlip gesommeerd!!!!
                Fase = 101
                ' Columns 0 to 35 and 37 to 70 are plain sums. Column 36 is handled apart because
                ' it is averaged.
                For i As Integer = 0 To 35
                    werknemersTotalen(Convert.ToInt32(EmpNr), i) += werknemerTotalen(i) : werkgeverTotalen(i) += werknemerTotalen(i)
                Next i
                Fase = 102
                ' Column 36 is averaged over partTimeFactorTeller. Example: a summed factor of 2.4
                ' over 3 slips adds 0.8. With a count of zero the column is skipped, which avoids
                ' dividing by zero.
                If partTimeFactorTeller > 0 Then
                    werknemersTotalen(Convert.ToInt32(EmpNr), 36) = werknemersTotalen(Convert.ToInt32(EmpNr), 36) + werknemerTotalen(36) / partTimeFactorTeller
                    werkgeverTotalen(36) = werkgeverTotalen(36) + werknemerTotalen(36) / partTimeFactorTeller
                End If
                Fase = 103
                For i As Integer = 37 To 70
                    werknemersTotalen(Convert.ToInt32(EmpNr), i) += werknemerTotalen(i) : werkgeverTotalen(i) += werknemerTotalen(i)
                Next i

                '20210621 kolommen 200 en 201 dienen voor 2 jaars-gemiddelde!!
                If Not kolomTotalenGeteld Then
                    Fase = 11
                    If blokLoonStaatWettelijk Then
                        For i As Integer = 1 To 20
                            ' kolomTotalen is indexed as (column, employee), the other way round
                            ' from werknemersTotalen. It adds column i of Kolom row 0.
                            kolomTotalen(i, Convert.ToInt32(EmpNr)) += Kolom(i, 0)
                        Next
                    End If
                End If
                Fase = 12
                If blokLoonCodes Then
                    ' Each of the 10 loon-code totals goes into the employee's row and into the
                    ' employer end total.
                    For i As Integer = 1 To 10
                        looncodesWerkNemersTotalen(Convert.ToInt32(EmpNr), i) += looncodesWerkNemerTotalen(i)
                        werkgeverEindTotalen(i) += looncodesWerkNemerTotalen(i)
                    Next i
                End If

            Next ' EmpLaatste

            ' Row 0 of kolomTotalen becomes the grand total of rows 1 to 10000. Reservation
            ' categories 1 to 9 are added up in the same way. This also runs only on the first
            ' call.
            If Not kolomTotalenGeteld Then
                'Algemeen totaal
                For i As Integer = 1 To 10000
                    For k As Integer = 1 To 20
                        kolomTotalen(k, 0) += kolomTotalen(k, i)
                    Next k
                Next i
                'Reserveringen
                If blokReserveringen Then
                    For r As Integer = 1 To 9
                        For t As Integer = 1 To 10000
                            reserveringenTotalenWg(r) += reserveringenWgTotaal(t, r)
                        Next t
                    Next r
                End If
                ' Set after the grand totals are built, so repeat calls keep both the per-employee
                ' column totals and row 0 unchanged.
                kolomTotalenGeteld = True
            End If

        Catch ex As Exception
            ErModule = "LoonStaat-frm_03KeuzePeriode-GetGegevensAlleWerkNemers" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Steps wgNummer through 50, 80 and so on up to 920, which is 30 groups, and returns the
    ''' 1-based position of the first match. A group matches when field +2 contains the text
    ''' "WNSZVW*" and field +1 equals "J". Example: a match at wgNummer 110 returns 3. It returns 0
    ''' when nothing matches or an error occurs.
    ''' </summary>
    Private Function GetZvwNummer() As Integer

        ' Counts the groups checked, so its value at a match is the group's position.
        Dim DexZvwNummerTot As Integer

        Try
            Fase = 0 : ErBnaam = ""

            For wgNummer As Integer = 50 To 920 Step 30
                DexZvwNummerTot += 1
                ' IndexOf treats "*" as a plain character, not a wildcard. And evaluates both
                ' sides, so a Nothing in either field throws and the method returns 0.
                If (WG(wgNummer + 2).IndexOf("WNSZVW*") <> -1) And WG(wgNummer + 1) = "J" Then
                    Return DexZvwNummerTot
                End If
            Next wgNummer

            Return 0

        Catch ex As Exception
            ErModule = "LoonStaat-frm_03KeuzePeriode-GetZvwNummer" : ErPres()
            Return 0
        End Try

    End Function

End Class
