' Builds semicolon-separated text sections for a payroll statement export, one method per section:
' per-employee deductions, statutory wage figures and per-period basis amounts. Each method takes
' the same objLoonStaatPrint and a ByRef string and appends to that string, so a caller can run
' them in sequence to build one text with an empty line between sections. The first two methods
' read only the last entry of each employee's list and end with a Totalen row summed in Doubles.
' The third writes every basis row except period-total rows and adds no totals row. Errors are
' caught locally, tagged through the shared ErModule field and passed to ErPres, and data keeps
' whatever was appended before the failure.
Imports Microsoft.Office.Interop
Imports LogiSal.Base
Imports LogiSal.Elem
Imports SelnoDor.GeneralFunctions
Imports LogiSal.MagTijd
Imports LogiSal.PcInstellingen
Imports C1.Win.C1Report
Imports LogiSalClasses
Imports LogiSalDataClasses

Partial Public Class frm_03KeuzePeriode
    Inherits System.Windows.Forms.Form

#Region " Properties & Declarations "

#End Region 'Properties & Declarations

#Region " Methods "

    ''' <summary>
    ''' Appends a deductions section with a header row, one row per employee in
    ''' listLoonStaatWerknemer order, and a closing Totalen row. Each data row and the totals row
    ''' have thirty value columns after the employee number, matching the thirty WG header columns.
    ''' </summary>
    Private Sub InhoudingenWn2Csv(ByVal loonStaatPrint As objLoonStaatPrint, ByRef data As String)
        ' A semicolon separator keeps fields apart even when Double values are written with a
        ' comma as decimal mark, because the & operator formats numbers using the current culture.
        Dim SeparC As Char = ";"
        Dim cavalueInhoudingenWn As objInhoudingenWn
        ' The thirty running totals start at 0 on each call, so totals never carry over between
        ' sections or calls.
        Dim MijnBedr1Totaal As Double
        Dim MijnBedr2Totaal As Double
        Dim MijnBedr3Totaal As Double
        Dim MijnBedr4Totaal As Double
        Dim MijnBedr5Totaal As Double
        Dim MijnBedr6Totaal As Double
        Dim MijnBedr7Totaal As Double
        Dim MijnBedr8Totaal As Double
        Dim MijnBedr9Totaal As Double
        Dim MijnBedr10Totaal As Double
        Dim MijnBedr11Totaal As Double
        Dim MijnBedr12Totaal As Double
        Dim MijnBedr13Totaal As Double
        Dim MijnBedr14Totaal As Double
        Dim MijnBedr15Totaal As Double
        Dim MijnBedr16Totaal As Double
        Dim MijnBedr17Totaal As Double
        Dim MijnBedr18Totaal As Double
        Dim MijnBedr19Totaal As Double
        Dim MijnBedr20Totaal As Double
        Dim MijnBedr21Totaal As Double
        Dim MijnBedr22Totaal As Double
        Dim MijnBedr23Totaal As Double
        Dim MijnBedr24Totaal As Double
        Dim MijnBedr25Totaal As Double
        Dim MijnBedr26Totaal As Double
        Dim MijnBedr27Totaal As Double
        Dim MijnBedr28Totaal As Double
        Dim MijnBedr29Totaal As Double
        Dim MijnBedr30Totaal As Double
        Try
            ' Resets the shared Fase and ErBnaam fields before the work starts, so an error
            ' reported from the Catch below does not pick up values left by earlier code.
            Fase = 0
            ErBnaam = ""
            ' Text from an earlier section already ends with a NewLine, so this extra NewLine
            ' leaves one empty line before the new header. For example, "x;y" & NewLine becomes
            ' "x;y" & NewLine & NewLine. An empty data gets no leading line.
            If data.Length > 0 Then
                data = data & Environment.NewLine
            End If
            ' The header labels come from WG called with 50, 80, 110 … 920, stepping by 30, which
            ' gives thirty labels in the same order as inhouding1Wn … inhouding30Wn below.
            data = data & "Werknemer" & SeparC & WG(50) & SeparC & WG(80) & SeparC & WG(110) & SeparC _
                               & WG(140) & SeparC & WG(170) & SeparC & WG(200) & SeparC _
                               & WG(230) & SeparC & WG(260) & SeparC & WG(290) & SeparC _
                               & WG(320) & SeparC & WG(350) & SeparC & WG(380) & SeparC _
                               & WG(410) & SeparC & WG(440) & SeparC & WG(470) & SeparC _
                               & WG(500) & SeparC & WG(530) & SeparC & WG(560) & SeparC _
                               & WG(590) & SeparC & WG(620) & SeparC & WG(650) & SeparC _
                               & WG(680) & SeparC & WG(710) & SeparC & WG(740) & SeparC _
                               & WG(770) & SeparC & WG(800) & SeparC & WG(830) & SeparC _
                               & WG(860) & SeparC & WG(890) & SeparC & WG(920) & Environment.NewLine
            For Each objLoonStaatWerknemer As objWerkNemer In loonStaatPrint.listLoonStaatWerknemer
                ' Only the last element of listInhoudingenWn is exported (index Count - 1). An
                ' employee with an empty list gives index -1, which raises an error and ends the
                ' method in the Catch, leaving the rows already appended in data.
                cavalueInhoudingenWn = objLoonStaatWerknemer.listInhoudingenWn(objLoonStaatWerknemer.listInhoudingenWn.Count - 1)
                ' The field order here must stay in step with the header above and the totals row
                ' below. Adding or moving a column means changing all three.
                data = data & objLoonStaatWerknemer.nummer & SeparC _
                       & cavalueInhoudingenWn.inhouding1Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding2Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding3Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding4Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding5Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding6Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding7Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding8Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding9Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding10Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding11Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding12Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding13Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding14Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding15Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding16Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding17Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding18Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding19Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding20Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding21Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding22Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding23Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding24Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding25Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding26Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding27Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding28Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding29Wn & SeparC _
                       & cavalueInhoudingenWn.inhouding30Wn & Environment.NewLine
                ' Each total adds the same value that was just written to this employee's row. For
                ' example, inhouding1Wn values of 12.5 and 7.5 for two employees give 20 in the
                ' first Totalen column.
                MijnBedr1Totaal += cavalueInhoudingenWn.inhouding1Wn
                MijnBedr2Totaal += cavalueInhoudingenWn.inhouding2Wn
                MijnBedr3Totaal += cavalueInhoudingenWn.inhouding3Wn
                MijnBedr4Totaal += cavalueInhoudingenWn.inhouding4Wn
                MijnBedr5Totaal += cavalueInhoudingenWn.inhouding5Wn
                MijnBedr6Totaal += cavalueInhoudingenWn.inhouding6Wn
                MijnBedr7Totaal += cavalueInhoudingenWn.inhouding7Wn
                MijnBedr8Totaal += cavalueInhoudingenWn.inhouding8Wn
                MijnBedr9Totaal += cavalueInhoudingenWn.inhouding9Wn
                MijnBedr10Totaal += cavalueInhoudingenWn.inhouding10Wn
                MijnBedr11Totaal += cavalueInhoudingenWn.inhouding11Wn
                MijnBedr12Totaal += cavalueInhoudingenWn.inhouding12Wn
                MijnBedr13Totaal += cavalueInhoudingenWn.inhouding13Wn
                MijnBedr14Totaal += cavalueInhoudingenWn.inhouding14Wn
                MijnBedr15Totaal += cavalueInhoudingenWn.inhouding15Wn
                MijnBedr16Totaal += cavalueInhoudingenWn.inhouding16Wn
                MijnBedr17Totaal += cavalueInhoudingenWn.inhouding17Wn
                MijnBedr18Totaal += cavalueInhoudingenWn.inhouding18Wn
                MijnBedr19Totaal += cavalueInhoudingenWn.inhouding19Wn
                MijnBedr20Totaal += cavalueInhoudingenWn.inhouding20Wn
                MijnBedr21Totaal += cavalueInhoudingenWn.inhouding21Wn
                MijnBedr22Totaal += cavalueInhoudingenWn.inhouding22Wn
                MijnBedr23Totaal += cavalueInhoudingenWn.inhouding23Wn
                MijnBedr24Totaal += cavalueInhoudingenWn.inhouding24Wn
                MijnBedr25Totaal += cavalueInhoudingenWn.inhouding25Wn
                MijnBedr26Totaal += cavalueInhoudingenWn.inhouding26Wn
                MijnBedr27Totaal += cavalueInhoudingenWn.inhouding27Wn
                MijnBedr28Totaal += cavalueInhoudingenWn.inhouding28Wn
                MijnBedr29Totaal += cavalueInhoudingenWn.inhouding29Wn
                MijnBedr30Totaal += cavalueInhoudingenWn.inhouding30Wn
            Next
            ' The totals row uses the label "Totalen" in the employee-number column. With no
            ' employees it still appears, with every total 0.
            data = data & "Totalen" & SeparC & MijnBedr1Totaal & SeparC _
                             & MijnBedr2Totaal & SeparC & MijnBedr3Totaal & SeparC _
                             & MijnBedr4Totaal & SeparC & MijnBedr5Totaal & SeparC _
                             & MijnBedr6Totaal & SeparC & MijnBedr7Totaal & SeparC _
                             & MijnBedr8Totaal & SeparC & MijnBedr9Totaal & SeparC _
                             & MijnBedr10Totaal & SeparC & MijnBedr11Totaal & SeparC _
                             & MijnBedr12Totaal & SeparC & MijnBedr13Totaal & SeparC _
                             & MijnBedr14Totaal & SeparC & MijnBedr15Totaal & SeparC _
                             & MijnBedr16Totaal & SeparC & MijnBedr17Totaal & SeparC _
                             & MijnBedr18Totaal & SeparC & MijnBedr19Totaal & SeparC _
                             & MijnBedr20Totaal & SeparC & MijnBedr21Totaal & SeparC _
                             & MijnBedr22Totaal & SeparC & MijnBedr23Totaal & SeparC _
                             & MijnBedr24Totaal & SeparC & MijnBedr25Totaal & SeparC _
                             & MijnBedr26Totaal & SeparC & MijnBedr27Totaal & SeparC _
                             & MijnBedr28Totaal & SeparC & MijnBedr29Totaal & SeparC _
                             & MijnBedr30Totaal & Environment.NewLine
        Catch ex As Exception
            ' ErModule names the method for ErPres. Because data is ByRef and is assigned step by
            ' step, the caller still receives the partial text built before the exception.
            ErModule = "LoonStaat - frm_03KeuzePeriode - InhoudingenWn2Csv"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Appends a statutory-wage section in the same shape as the deductions section: a fixed
    ''' twelve-column header, one row per employee taken from the last listWettelijkeLoonStaat
    ''' entry, and a Totalen row of eleven summed columns.
    ''' </summary>
    Private Sub LoonstaatLogiSal2Csv(ByVal loonStaatPrint As objLoonStaatPrint, ByRef data As String)
        Dim SeparC As Char = ";"
        Dim cavalue As objWettelijkeLoonStaat
        Dim dagenTotaal As Double
        Dim GrondSlagLoonTotaal As Double
        Dim LoonGewoonTotaal As Double
        Dim LoonBijzonderTotaal As Double
        Dim OverigTotaal As Double
        Dim SvwLoonTotaal As Double
        Dim LhLoonTotaal As Double
        Dim LoonHeffingTotaal As Double
        Dim InhoudingTotaal As Double
        Dim NettoTotaal As Double
        Dim ArbeidsKortingTotaal As Double
        Try
            Fase = 0
            ErBnaam = ""
            If data.Length > 0 Then
                data = data & Environment.NewLine
            End If
            ' The header is a literal string with the separator built in, so it does not use
            ' SeparC. If SeparC changes, this line must change with it.
            data = data & "Werknemer;Dagen;GrondslagLoon;GewLoon;Byzloon;Overig;Svwloon;LHloon;LH;Inhouding;Netto;Arbeidskorting" & Environment.NewLine
            For Each objLoonStaatWerknemer As objWerkNemer In loonStaatPrint.listLoonStaatWerknemer
                ' As in the deductions section, only the final entry is used, and an employee with
                ' an empty listWettelijkeLoonStaat sends control to the Catch.
                cavalue = objLoonStaatWerknemer.listWettelijkeLoonStaat(objLoonStaatWerknemer.listWettelijkeLoonStaat.Count - 1)
                data = data & objLoonStaatWerknemer.nummer & SeparC _
                    & cavalue.dagen & SeparC _
                    & cavalue.grondSlagLoon & SeparC _
                    & cavalue.loonGewoon & SeparC _
                    & cavalue.loonBijzonder & SeparC _
                    & cavalue.overig & SeparC _
                    & cavalue.svwLoon & SeparC _
                    & cavalue.lhLoon & SeparC _
                    & cavalue.loonHeffing & SeparC _
                    & cavalue.inhouding & SeparC _
                    & cavalue.netto & SeparC _
                    & cavalue.arbeidsKorting & Environment.NewLine
                ' Days are summed as a Double alongside the money amounts, so the Totalen row
                ' shows the total days for all employees in the Dagen column.
                dagenTotaal += cavalue.dagen
                GrondSlagLoonTotaal += cavalue.grondSlagLoon
                LoonGewoonTotaal += cavalue.loonGewoon
                LoonBijzonderTotaal += cavalue.loonBijzonder
                OverigTotaal += cavalue.overig
                SvwLoonTotaal += cavalue.svwLoon
                LhLoonTotaal += cavalue.lhLoon
                LoonHeffingTotaal += cavalue.loonHeffing
                InhoudingTotaal += cavalue.inhouding
                NettoTotaal += cavalue.netto
                ArbeidsKortingTotaal += cavalue.arbeidsKorting
            Next
            ' The total columns follow the header order Dagen through Arbeidskorting. Each total
            ' is the plain sum of the per-employee values written above.
            data = data & "Totalen" & SeparC & dagenTotaal & SeparC _
                     & GrondSlagLoonTotaal & SeparC & LoonGewoonTotaal & SeparC _
                     & LoonBijzonderTotaal & SeparC & OverigTotaal & SeparC _
                     & SvwLoonTotaal & SeparC & LhLoonTotaal & SeparC _
                     & LoonHeffingTotaal & SeparC & InhoudingTotaal & SeparC _
                     & NettoTotaal & SeparC & ArbeidsKortingTotaal & Environment.NewLine
        Catch ex As Exception
            ' The same error path applies: ErModule is set, ErPres is called, and data keeps any
            ' rows appended before the exception.
            ErModule = "LoonStaat - frm_03KeuzePeriode - CreateCsvBestand"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Appends a basis-amount section: six fixed header labels plus ten labels taken from
    ''' loonStaatPrint.GrondSlagHeaders, then one row per objGrondSlagen entry for every employee.
    ''' Unlike the other two sections, it exports all entries rather than only the last one, and it
    ''' writes no totals row.
    ''' </summary>
    Private Sub Grondslagen2Csv(ByVal loonStaatPrint As objLoonStaatPrint, ByRef data As String)
        Try
            Dim SeparC As Char = ";"
            Fase = 0
            ErBnaam = ""
            If data.Length > 0 Then
                data = data & Environment.NewLine
            End If
            ' The ten dynamic header labels come from grondSlagHeader1 … grondSlagHeader10 in
            ' order, so they line up with grondSlag1 … grondSlag10 in each data row.
            Dim grondSlagHeaders As objGrondSlagHeaders = loonStaatPrint.GrondSlagHeaders
            data = data & "Emp" & SeparC & "Naam" & SeparC & "P" & SeparC & "Lk" & SeparC & "omschrijving" & SeparC & "kostprijs" & SeparC _
                 & grondSlagHeaders.grondSlagHeader1 & SeparC _
                 & grondSlagHeaders.grondSlagHeader2 & SeparC _
                 & grondSlagHeaders.grondSlagHeader3 & SeparC _
                 & grondSlagHeaders.grondSlagHeader4 & SeparC _
                 & grondSlagHeaders.grondSlagHeader5 & SeparC _
                 & grondSlagHeaders.grondSlagHeader6 & SeparC _
                 & grondSlagHeaders.grondSlagHeader7 & SeparC _
                 & grondSlagHeaders.grondSlagHeader8 & SeparC _
                 & grondSlagHeaders.grondSlagHeader9 & SeparC _
                 & grondSlagHeaders.grondSlagHeader10 & Environment.NewLine
            For Each objLoonStaatWerknemer As objWerkNemer In loonStaatPrint.listLoonStaatWerknemer
                Dim cvTotaal As List(Of objGrondSlagTotaalPeriodes) = objLoonStaatWerknemer.listGrondSlagenTotaal
                ' An employee with an empty listGrondSlagen simply adds no rows, and no error is
                ' raised.
                For Each cv As objGrondSlagen In objLoonStaatWerknemer.listGrondSlagen
                    ' Rows whose omschrijving equals "Totaal deze periode" exactly are skipped, so
                    ' only the detail rows are exported.
                    If Not cv.omschrijving = "Totaal deze periode" Then
                        ' Emp and Naam are read from each row itself, not from the employee
                        ' object, so every line stands on its own when the CSV is filtered or
                        ' sorted.
                        data = data & cv.Emp & SeparC _
                               & cv.Naam & SeparC _
                               & cv.periode & SeparC _
                               & cv.loonCode & SeparC _
                               & cv.omschrijving & SeparC _
                               & cv.kostPrijs & SeparC _
                               & cv.grondSlag1 & SeparC _
                               & cv.grondSlag2 & SeparC _
                               & cv.grondSlag3 & SeparC _
                               & cv.grondSlag4 & SeparC _
                               & cv.grondSlag5 & SeparC _
                               & cv.grondSlag6 & SeparC _
                               & cv.grondSlag7 & SeparC _
                               & cv.grondSlag8 & SeparC _
                               & cv.grondSlag9 & SeparC _
                               & cv.grondSlag10 & Environment.NewLine
                    End If
                Next
            Next
        Catch ex As Exception
            ' The error path matches the other two methods. Any row text already appended to data
            ' stays in place when ErPres is called.
            ErModule = "LoonStaat - frm_03KeuzePeriode - Grondslagen2Csv"
            ErPres()
        End Try
    End Sub

#End Region 'Methods

End Class
