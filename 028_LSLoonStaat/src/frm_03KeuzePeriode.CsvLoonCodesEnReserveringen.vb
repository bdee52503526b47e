' Builds semicolon-separated text for several sections of a payroll statement, and also switches
' some of the form's options on or off and sets their tooltips. Each export method takes the same
' objLoonStaatPrint and walks listLoonStaatWerknemer. From each employee it uses only the last
' entry of that section's list, writing one row keyed by the employee's nummer and adding to
' Double running totals that end up in a final "Totalen" row. The text travels through the ByRef
' data string, so sections can be chained; three methods append to what is already there, while
' LoonstaatWettelijk2Csv replaces it. Each method resets Fase and ErBnaam first, and on an
' exception sets ErModule, calls ErPres and leaves behind whatever was built up to that point.
Option Strict Off
Option Explicit On
Imports C1.C1Report
Imports C1.Win
Imports System.Runtime.InteropServices
Imports C1.C1Excel
Imports SelnoDor

Partial Public Class frm_03KeuzePeriode
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the reservations section with nine columns. The header labels come from
    ''' reserveringHeaders, and each row comes from the employee's last listReserveringenVrijval
    ''' entry. An employee with an empty list gives index -1, which throws and sends control to the
    ''' Catch with the section cut short.
    ''' </summary>
    Private Sub Reserveringen2Csv(loonStaatPrint As objLoonStaatPrint, ByRef data As String)

        Try
            Fase = 0
            ErBnaam = ""

            Dim veldscheider As Char

            veldscheider = ";"

            ' When data already holds text, this newline either ends a previous section's
            ' unterminated totals row or adds a blank line after a section that already ended with
            ' a newline.
            If data.Length <> 0 Then
                data = data & Environment.NewLine
            End If
            'write the header
            Dim rsvhead As objReserveringHeaders = loonStaatPrint.reserveringHeaders
            Dim rsv As objReserveringenVrijval


            data = data & "Werknemer" & veldscheider &
            rsvhead.reserveringHeader1 & veldscheider & rsvhead.reserveringHeader2 & veldscheider & rsvhead.reserveringHeader3 & veldscheider & rsvhead.reserveringHeader4 & veldscheider & rsvhead.reserveringHeader5 & veldscheider & rsvhead.reserveringHeader6 & veldscheider & rsvhead.reserveringHeader7 & veldscheider & rsvhead.reserveringHeader8 & veldscheider & rsvhead.reserveringHeader9 & Environment.NewLine

            'adding the data
            Dim r1 As Double = 0
            Dim r2 As Double = 0
            Dim r3 As Double = 0
            Dim r4 As Double = 0
            Dim r5 As Double = 0
            Dim r6 As Double = 0
            Dim r7 As Double = 0
            Dim r8 As Double = 0
            Dim r9 As Double = 0

            For Each werknemer As objWerkNemer In loonStaatPrint.listLoonStaatWerknemer
                ' Only the most recent entry is exported and totalled, so any earlier entries in
                ' the list are ignored.
                rsv = werknemer.listReserveringenVrijval(werknemer.listReserveringenVrijval.Count - 1)
                ' The Double values are turned into text by & in the current culture, so a Dutch
                ' culture writes decimal commas, which do not clash with the semicolon separator.
                data = data & werknemer.nummer & veldscheider & rsv.ReserveringVrijVal1 & veldscheider & rsv.ReserveringVrijVal2 & veldscheider & rsv.ReserveringVrijVal3 & veldscheider & rsv.ReserveringVrijVal4 & veldscheider & rsv.ReserveringVrijVal5 & veldscheider & rsv.ReserveringVrijVal6 & veldscheider & rsv.ReserveringVrijVal7 & veldscheider & rsv.ReserveringVrijVal8 & veldscheider & rsv.ReserveringVrijVal9 & Environment.NewLine

                ' Each running total matches its column in order. The totals row below ends
                ' without a newline, so a section appended later starts it with the newline above.
                r1 = r1 + rsv.ReserveringVrijVal1
                r2 = r2 + rsv.ReserveringVrijVal2
                r3 = r3 + rsv.ReserveringVrijVal3
                r4 = r4 + rsv.ReserveringVrijVal4
                r5 = r5 + rsv.ReserveringVrijVal5
                r6 = r6 + rsv.ReserveringVrijVal6
                r7 = r7 + rsv.ReserveringVrijVal7
                r8 = r8 + rsv.ReserveringVrijVal8
                r9 = r9 + rsv.ReserveringVrijVal9

            Next
            'totalrow
            data = data & "Totalen" & veldscheider & r1 & veldscheider & r2 & veldscheider & r3 & veldscheider & r4 & veldscheider & r5 & veldscheider & r6 & veldscheider & r7 & veldscheider & r8 & veldscheider & r9

        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - Reserveringen2Csv"
            ErPres()
       End Try

    End Sub

    ''' <summary>
    ''' Writes the wage-code section: ten amount columns, plus ten usage-count columns when
    ''' LoonStaatGeneral.InclAant is set. Header, data rows and totals row all end with a separator
    ''' before the newline, so each line has a trailing empty field.
    ''' </summary>
    Private Sub LoonCodes2Csv(loonStaatPrint As objLoonStaatPrint, ByRef data As String)
        Dim veldscheider As Char

        veldscheider = ";"

        Try
            Fase = 0
            ErBnaam = ""
            If data.Length <> 0 Then
                data = data & Environment.NewLine
            End If

            ' Fase moves through 675, 677 and 681 as header, rows and totals are written, so its
            ' value at an exception shows how far the method got.
            Fase = 675
            'Write the headers
            Dim lc As obj10LoonCodes
            Dim lch As obj10LoonCodesHeaders = loonStaatPrint.loonCodeHeaders

            data = data & "Werknemer" & veldscheider &
                lch.loonCode1Header & veldscheider & lch.loonCode2Header & veldscheider & lch.loonCode3Header & veldscheider & lch.loonCode4Header & veldscheider & lch.loonCode5Header & veldscheider & lch.loonCode6Header & veldscheider & lch.loonCode7Header & veldscheider & lch.loonCode8Header & veldscheider & lch.loonCode9Header & veldscheider & lch.loonCode10Header & veldscheider & Environment.NewLine

            Fase = 677

            Dim r1 As Double = 0
            Dim r2 As Double = 0
            Dim r3 As Double = 0
            Dim r4 As Double = 0
            Dim r5 As Double = 0
            Dim r6 As Double = 0
            Dim r7 As Double = 0
            Dim r8 As Double = 0
            Dim r9 As Double = 0
            Dim r10 As Double = 0

            'numbers of LC-usage
            Dim c1 As Double = 0
            Dim c2 As Double = 0
            Dim c3 As Double = 0
            Dim c4 As Double = 0
            Dim c5 As Double = 0
            Dim c6 As Double = 0
            Dim c7 As Double = 0
            Dim c8 As Double = 0
            Dim c9 As Double = 0
            Dim c10 As Double = 0

            For Each werknemer As objWerkNemer In loonStaatPrint.listLoonStaatWerknemer
                ' As in the other sections, only the last listLoonCodes entry counts, and an empty
                ' list throws into the Catch.
                lc = werknemer.listLoonCodes(werknemer.listLoonCodes.Count - 1)
                data = data & werknemer.nummer & veldscheider &
                    lc.loonCode1 & veldscheider & lc.loonCode2 & veldscheider & lc.loonCode3 & veldscheider & lc.loonCode4 & veldscheider & lc.loonCode5 & veldscheider & lc.loonCode6 & veldscheider & lc.loonCode7 & veldscheider & lc.loonCode8 & veldscheider & lc.loonCode9 & veldscheider & lc.loonCode10 & veldscheider

                ' The count fields come after the ten amounts and the trailing separator, so each
                ' row gets ten more fields than the header names. The same flag is checked again
                ' for the totals row, which keeps row and total widths equal.
                If LoonStaatGeneral.InclAant Then
                    data = data & lc.lcAant1 & veldscheider
                    data = data & lc.lcAant2 & veldscheider
                    data = data & lc.lcAant3 & veldscheider
                    data = data & lc.lcAant4 & veldscheider
                    data = data & lc.lcAant5 & veldscheider
                    data = data & lc.lcAant6 & veldscheider
                    data = data & lc.lcAant7 & veldscheider
                    data = data & lc.lcAant8 & veldscheider
                    data = data & lc.lcAant9 & veldscheider
                    data = data & lc.lcAant10 & veldscheider
                End If
                data = data & Environment.NewLine

                r1 = r1 + lc.loonCode1
                r2 = r2 + lc.loonCode2
                r3 = r3 + lc.loonCode3
                r4 = r4 + lc.loonCode4
                r5 = r5 + lc.loonCode5
                r6 = r6 + lc.loonCode6
                r7 = r7 + lc.loonCode7
                r8 = r8 + lc.loonCode8
                r9 = r9 + lc.loonCode9
                r10 = r10 + lc.loonCode10

                c1 = c1 + lc.lcAant1
                c2 = c2 + lc.lcAant2
                c3 = c3 + lc.lcAant3
                c4 = c4 + lc.lcAant4
                c5 = c5 + lc.lcAant5
                c6 = c6 + lc.lcAant6
                c7 = c7 + lc.lcAant7
                c8 = c8 + lc.lcAant8
                c9 = c9 + lc.lcAant9
                c10 = c10 + lc.lcAant10

            Next

            Fase = 681
            'totalrow
            data = data & "Totalen" & veldscheider & r1 & veldscheider & r2 & veldscheider & r3 & veldscheider & r4 & veldscheider & r5 & veldscheider & r6 & veldscheider & r7 & veldscheider & r8 & veldscheider & r9 & veldscheider & r10 & veldscheider
            If LoonStaatGeneral.InclAant Then
                data = data & c1 & veldscheider
                data = data & c2 & veldscheider
                data = data & c3 & veldscheider
                data = data & c4 & veldscheider
                data = data & c5 & veldscheider
                data = data & c6 & veldscheider
                data = data & c7 & veldscheider
                data = data & c8 & veldscheider
                data = data & c9 & veldscheider
                data = data & c10 & veldscheider
            End If
            data = data & Environment.NewLine

        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - LoonCodes2Csv"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Writes the miscellaneous section with eleven fixed Dutch column names. Unlike the other
    ''' sections, an employee whose listDiversen is empty is skipped instead of throwing.
    ''' </summary>
    Private Sub Diversen2Csv(loonStaatPrint As objLoonStaatPrint, ByRef data As String)
        Dim veldscheider As Char

        veldscheider = ";"

        Try


            Dim ld As objLoonStaatDiversen

            Dim r1 As Double = 0
            Dim r2 As Double = 0
            Dim r3 As Double = 0
            Dim r4 As Double = 0
            Dim r5 As Double = 0
            Dim r6 As Double = 0

            Dim afdeling As String = ""
            Dim leeftijd As String = ""

            Fase = 0
            ErBnaam = ""
            If data.Length <> 0 Then
                data = data & Environment.NewLine
            End If

            'Write the headers
            data = data & "Werknemer" & veldscheider &
            "Afd" & veldscheider & "Leeftijd" & veldscheider & "Per=0/Cum=1" & veldscheider & "Ziektedagen" & veldscheider & "Kostprijs" & veldscheider & "Uren" & veldscheider & "normUren" & veldscheider & "Overuren" & veldscheider & "ContractU" & veldscheider & "Parttime" & Environment.NewLine

            For Each werknemer As objWerkNemer In loonStaatPrint.listLoonStaatWerknemer
                ' With Option Strict Off the Integer Count is converted to Boolean, so any
                ' non-zero count passes and zero skips the employee.
                If werknemer.listDiversen.Count Then


                    ' These are reset for each employee so an earlier employee's department and
                    ' age cannot carry over.
                    afdeling = ""
                    leeftijd = ""
                    ' Department and age come from the last entry whose afdeling is not Nothing.
                    ' For example, with three entries where only the first has an afdeling, that
                    ' first entry supplies afdeling and leefijd, and the other columns come from
                    ' the third.
                    For i As Integer = 0 To werknemer.listDiversen.Count - 1
                        ld = werknemer.listDiversen(i)
                        If ld.afdeling <> Nothing Then
                            afdeling = ld.afdeling
                            leeftijd = ld.leefijd
                        End If
                    Next

                    ' All columns after Leeftijd are taken from the final entry, whether or not
                    ' that entry had an afdeling.
                    ld = werknemer.listDiversen(werknemer.listDiversen.Count - 1)

                    data = data & werknemer.nummer & veldscheider
                    data = data & afdeling & veldscheider
                    data = data & leeftijd & veldscheider
                    data = data & ld.PeriodeCum & veldscheider
                    data = data & ld.ziekteDagen & veldscheider
                    data = data & ld.kostPrijs & veldscheider
                    data = data & ld.uren & veldscheider
                    data = data & ld.normUren & veldscheider
                    data = data & ld.overUren & veldscheider
                    data = data & ld.Contracturen & veldscheider
                    data = data & ld.partTimeFactor & Environment.NewLine

                    ' Six columns are totalled. In the totals row three empty fields line up under
                    ' Afd, Leeftijd and Per=0/Cum=1, ContractU gets a fixed 0 instead of a sum,
                    ' and partTimeFactor is summed under Parttime, followed by a trailing
                    ' separator.
                    r1 = r1 + ld.ziekteDagen
                    r2 = r2 + ld.kostPrijs
                    r3 = r3 + ld.uren
                    r4 = r4 + ld.normUren
                    r5 = r5 + ld.overUren
                    r6 = r6 + ld.partTimeFactor


                End If
            Next
            'totalrow
            data = data & "Totalen" & veldscheider & veldscheider & veldscheider & veldscheider & r1 & veldscheider & r2 & veldscheider & r3 & veldscheider & r4 & veldscheider & r5 & veldscheider & 0 & veldscheider & r6 & veldscheider & Environment.NewLine

        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - Diversen2Csv"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Writes the statutory payroll section: twelve amounts per employee from the last
    ''' listWettelijkeLoonStaat entry. The header is assigned to data rather than appended, which
    ''' discards any text the caller passed in. When chaining, this method must therefore run first
    ''' or its earlier sections are lost.
    ''' </summary>
    Private Sub LoonstaatWettelijk2Csv(loonStaatPrint As objLoonStaatPrint, ByRef data As String)
        Dim veldscheider As Char

        veldscheider = ";"

        Try
            Fase = 0
            ErBnaam = ""

            Dim lw As objWettelijkeLoonStaat

            Dim r1 As Double = 0
            Dim r2 As Double = 0
            Dim r3 As Double = 0
            Dim r4 As Double = 0
            Dim r5 As Double = 0
            Dim r6 As Double = 0
            Dim r7 As Double = 0
            Dim r8 As Double = 0
            Dim r9 As Double = 0
            Dim r10 As Double = 0
            Dim r11 As Double = 0
            Dim r12 As Double = 0

            'write the header
            data = "Werknemer;Loon in geld;Loon anders;Aftrekposten;SvwLoon;ZvwLoon;LH loon;Loonheffing;Bijdrage Zvw;Betaald;Netto;Arbeidskorting;LLverlofkorting" & Environment.NewLine

            For Each werknemer As objWerkNemer In loonStaatPrint.listLoonStaatWerknemer
                ' An empty listWettelijkeLoonStaat gives index -1 and ends the method in the Catch
                ' with only the header and earlier rows in data.
                lw = werknemer.listWettelijkeLoonStaat(werknemer.listWettelijkeLoonStaat.Count - 1)
                data = data & werknemer.nummer & veldscheider &
                    lw.loonInGeld & veldscheider & lw.loonAnders & veldscheider & lw.aftrekPosten & veldscheider & lw.svwLoon & veldscheider & lw.zvwLoon & veldscheider & lw.lhLoon & veldscheider & lw.loonHeffing & veldscheider & lw.bijdrageZvw & veldscheider & lw.betaald & veldscheider & lw.netto & veldscheider & lw.arbeidsKorting & veldscheider & lw.llVerlofKorting & Environment.NewLine

                ' The twelve totals follow the header order from loonInGeld to llVerlofKorting.
                ' Unlike the reservations section, this totals row ends with a newline.
                r1 = r1 + lw.loonInGeld
                r2 = r2 + lw.loonAnders
                r3 = r3 + lw.aftrekPosten
                r4 = r4 + lw.svwLoon
                r5 = r5 + lw.zvwLoon
                r6 = r6 + lw.lhLoon
                r7 = r7 + lw.loonHeffing
                r8 = r8 + lw.bijdrageZvw
                r9 = r9 + lw.betaald
                r10 = r10 + lw.netto
                r11 = r11 + lw.arbeidsKorting
                r12 = r12 + lw.llVerlofKorting
            Next

            'totalrow
            data = data & "Totalen" & veldscheider & r1 & veldscheider & r2 & veldscheider & r3 & veldscheider & r4 & veldscheider & r5 & veldscheider & r6 & veldscheider & r7 & veldscheider & r8 & veldscheider & r9 & veldscheider & r10 & veldscheider & r11 & veldscheider & r12 & Environment.NewLine


        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - LoonstaatWettelijkToCsv"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Ties two options to chk_TotaalLijst: while it is checked, chk_GrondslagenOpbouw and
    ''' chk_MutatieLijsten are disabled and cleared. Unchecking it enables them again but does not
    ''' restore their previous checked state.
    ''' </summary>
    Private Sub SetMutatiesGrondslagenOnOf()

        Try
            Fase = 0
            ErBnaam = ""
            Dim noUse As Boolean

            If chk_TotaalLijst.Checked Then ' check 01 totaal Lijst is activated
                noUse = True
            Else
                noUse = False
            End If

            chk_GrondslagenOpbouw.Enabled = Not noUse
            chk_MutatieLijsten.Enabled = Not noUse

            ' Clearing a disabled box stops an earlier checked state from staying active while the
            ' user can no longer change it.
            If Not chk_GrondslagenOpbouw.Enabled Then chk_GrondslagenOpbouw.Checked = False
            If Not chk_MutatieLijsten.Enabled Then chk_MutatieLijsten.Checked = False

        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - SetMutatiesGrondslagenOnOf"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Gives the print button and five option checkboxes Dutch hover texts through one new ToolTip
    ''' instance. chk_GrondslagenOpbouw and chk_MutatieLijsten share the same text.
    ''' </summary>
    Private Sub SetToolTips()
        Dim ttip As New ToolTip
        Try
            Fase = 0
            ErBnaam = ""

            ttip.SetToolTip(cmd_Printen, "Direct printen")

            ttip.SetToolTip(chk_SpecificatieInhoudingen, "Handig aan het eind van het jaar.")
            ttip.SetToolTip(chk_SpecificatiePremiesWg, "Handig aan het eind van het jaar.")
            ttip.SetToolTip(chk_Diversen, "Advies: Doen!")
            ttip.SetToolTip(chk_LoonCodes, "U kunt zelf 10 loonkodes kiezen.")
            ttip.SetToolTip(chk_GrondslagenOpbouw, "Tellingen kostprijs/svwloon/lhloon per loonmutatie.")
            ttip.SetToolTip(chk_MutatieLijsten, "Tellingen kostprijs/svwloon/lhloon per loonmutatie.")
        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - SetToolTips"
            ErPres()
        End Try
    End Sub

End Class
