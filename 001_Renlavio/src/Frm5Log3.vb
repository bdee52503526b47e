' Builds the period's declaration as an ISO-8859-1 XML file named apgxml.tmp in the employer's
' folder, logging each step to LL and moving the PB1 progress bar. Log3Actief first totals the
' amount due and opens the class-level Writer. It then writes the root element and the
' delivery-level sections. Unless JaarCorr is set, it walks every employee, decides whether each
' belongs in this period, and writes an inkomstenverhouding block for those that do. Closing
' sections and tags follow in a fixed order, the writer is closed, and only then does AangifteZien
' point at the file.
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports System.Xml
Imports SelnoDor


Partial Public Class Frm5Log3
    Dim Act2Gedaan As Boolean
    ''' <summary>
    ''' Kept at class level so the file stays open across every section written during Log3Actief;
    ''' it is closed on success and in the Catch.
    ''' </summary>
    Dim Writer As StreamWriter
    Dim EersteEmpIvmKop As Boolean
    ''' <summary>
    ''' Holds the include-or-skip decision for the employee currently being processed; it is reset
    ''' to False before each employee is tested.
    ''' </summary>
    Dim Aangeven As Boolean
    Dim PaProdloonTot(200) As Double
    Dim PaGrondslagTot(200) As Double
    Dim PaUrenTot(200) As Double
    Dim PATotIkvReg As Integer
    Dim DatumEindVoorgaandeBoeking As String
    Dim IPDatumAanvang As String
    Dim IPDatumEinde As String
    Dim DatEersteDag As String
    Dim CodeMeetelling As String
    Dim Conditie1512 As Boolean
    Dim Conditie1513 As Boolean
    Dim Conditie1514 As Boolean
    Dim CdAardArbVerh As String
    Dim IVIDatumEinde As Boolean
    Dim UpaHeader2 As String
    Dim VorigeIpDatumEinde As String
    Dim VorigeIpDatumAanvang As String
    Dim AEddAanvTijdv As String
    Dim ErZijnAspiranten As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FrmLog3_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub
    Public Sub Log3Actief()
        Try
            ' Fase is set before each step, so when an exception leaves the Try it still holds the
            ' last step reached.
            Fase = 2
            LTe = "Aangifte in XML samenstellen"
            LL.Items.Add(LTe)
            LTe = "Tijdvak " & LaTV(AangifteTijdvak, 0) & " tm " & LaTV(AangifteTijdvak, 1)
            LL.Items.Add(LTe)

            Fase = 4

            PB1.Minimum = 0
            ' The maximum is set to EmpLaatste + 3 and the bar starts at 1, so each employee step
            ' fits without reaching the limit.
            PB1.Maximum = EmpLaatste + 3
            PB1.Value = 1
            Refresh()

            Dim Datum1 As Boolean
            ' For a normal period, the total is this period's amount plus the correction balances
            ' of earlier periods (indexes 0 to AangifteTijdvak-1) that are marked for correction.
            ' For example, with AangifteTijdvak = 3, CorrSaldo(1) = 50 and TeKorrigerenTV(1) = 1,
            ' the total becomes TotTeBet(1,3) + 50.
            If Not JaarCorr Then
                TotGen = TotTeBet(1, AangifteTijdvak)
                For II As Integer = 0 To AangifteTijdvak - 1
                    If CorrSaldo(II) <> 0 And TeKorrigerenTV(II) > 0 Then
                        TotGen = TotGen + CorrSaldo(II)
                    End If
                Next
            Else
                ' In year-correction mode the total is only correction balances, and the range
                ' also includes the current period's index.
                TotGen = 0
                For II As Integer = 0 To AangifteTijdvak
                    If CorrSaldo(II) <> 0 And TeKorrigerenTV(II) > 0 Then
                        TotGen = TotGen + CorrSaldo(II)
                    End If
                Next
            End If

            Fase = 104

            ErBnaam = Pad & WgNr & "\apgxml.tmp"
            ' The writer overwrites an earlier apgxml.tmp; AutoFlush puts every line on disk as it
            ' is written.
            Writer = New StreamWriter(ErBnaam, False, System.Text.Encoding.GetEncoding("ISO-8859-1"))
            Writer.AutoFlush = True

            Fase = 109
            ' The declared encoding matches the StreamWriter's ISO-8859-1 encoding.
            Writer.WriteLine("<?xml version=""1.0"" encoding=""ISO-8859-1"" ?>")
            Writer.WriteLine("<leveringRENLAVIO xmlns=""http://sbc.renlavio.nl/gegevensintakeEnControle/levering/"">")
            RenlavioRubriek4Levering()
            RenlavioRubriek5AdministratieveEenheidRENLAVIO()
            If Not JaarCorr Then
                Fase = 200
                PATotIkvReg = 0
                For EmpT = 1 To EmpLaatste
                    ' The employee number is the first four characters of the index entry.
                    EmpNr = Strings.Left(EmpDex(EmpT), 4)
                    Fase = 202
                    LeesEmpStam()
                    ' Emp(45) values shorter than three characters are replaced with two spaces
                    ' followed by a double quote.
                    If Emp(45).Length < 3 Then
                        Emp(45) = "  " & Chr(34)
                    End If
                    Fase = 203
                    ' Clears the whole 151 x 16 SL grid so values from the previous employee
                    ' cannot carry into this one.
                    For II As Integer = 0 To 150
                        For JJ As Integer = 0 To 15
                            SL(II, JJ) = ""
                        Next
                    Next
                    Fase = 204
                    Aangeven = False

                    Fase = 210
                    ' An employee is included when any of the three period amounts for their
                    ' number is nonzero.
                    If LnLbPh(1, ConvertToInt32(EmpDex(EmpT)), AangifteTijdvak) <> 0 Then
                        Aangeven = True
                    End If
                    If LnSV(1, ConvertToInt32(EmpDex(EmpT)), AangifteTijdvak) <> 0 Then
                        Aangeven = True
                    End If
                    If Reisk(1, ConvertToInt32(EmpDex(EmpT)), AangifteTijdvak) <> 0 Then
                        Aangeven = True
                    End If

                    Fase = 206
                    If Not Aangeven Then
                        Datum1 = False
                        Fase = 207
                        ' Otherwise the employee is included when Emp(14), or Emp(19) if it holds
                        ' a valid date, falls within DatAanvTv to DatEindTv inclusive, counted in
                        ' days.
                        If DateDiff("d", CDatum(DatAanvTv, "00/00/0000"), CDatum(Emp(14), "00/00/0000")) >= 0 And DateDiff("d", CDatum(DatEindTv, "00/00/0000"), CDatum(Emp(14), "00/00/0000")) <= 0 Then
                            Datum1 = True
                        End If
                        Fase = 208
                        If IsDatum(Emp(19)) Then
                            If DateDiff("d", CDatum(DatAanvTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000")) >= 0 And DateDiff("d", CDatum(DatEindTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000")) <= 0 Then
                                Datum1 = True
                            End If
                        End If
                        Fase = 209
                        If Datum1 Then
                            Aangeven = True
                            Datum1 = False
                        End If
                    End If

                    Fase = 220
                    If Not Aangeven Then
                        'Als in dit tijdvak werk- of ziekte uit dienst verlaten, dan ook bij liquidatie mee laten tot en met laatste gaf
                        Fase = 220
                        Datum1 = True
                        ' As a last test the employment must overlap the period: Emp(14) must not
                        ' be after DatEindTv, and a dated Emp(19) must not be before DatAanvTv. An
                        ' employee who started before the period with an empty Emp(19) is
                        ' included.
                        Getal = DateDiff("n", CDatum(DatEindTv, "00/00/0000"), CDatum(Emp(14), "00/00/0000"))
                        If Getal > 0 Then
                            Datum1 = False
                        End If
                        Fase = 230
                        If Datum1 AndAlso IsDatum(Emp(19)) Then
                            Getal = DateDiff("n", CDatum(DatAanvTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000"))
                            If Getal < 0 Then
                                Datum1 = False
                            End If
                        End If
                        Fase = 235
                        Fase = 240
                        If Datum1 Then Aangeven = True
                    End If

                    Fase = 235
                    If Aangeven Then
                        Fase = 62
                        ' A selected employee is still excluded when invloedVerzekeringsPlicht
                        ' equals 3.
                        If sociaalInformatie.invloedVerzekeringsPlicht = 3 Then Aangeven = False
                    End If
                    Fase = 2081
                    If PB1.Value < PB1.Maximum Then
                        PB1.Value = PB1.Value + 1
                    End If
                    Fase = 210
                    If Aangeven Then
                        LTe = EmpDex(EmpT) & " Wordt aangegeven in dit tijdvak"
                        LL.Items.Add(LTe)
                        Refresh()
                        ' EN holds the numeric employee key while that employee's sections are
                        ' written.
                        EN = ConvertToInt32(EmpDex(EmpT))
                        ' Sections 6, the income periods and 12 are written in this order inside
                        ' one inkomstenverhouding element.
                        Writer.WriteLine(Tabs(3) & "<inkomstenverhouding>")
                        RenlavioRubriek6Inkomstenverhouding(AangifteTijdvak)
                        RenlavioInkomstenperiodenDoen()
                        RenlavioRubriek12NatuurlijkPersoon()
                        Writer.WriteLine(Tabs(3) & "</inkomstenverhouding>")
                    Else
                        LTe = EmpDex(EmpT) & " Wordt niet aangegeven in dit tijdvak"
                        LL.Items.Add(LTe)
                    End If
                    Refresh()
                Next

                Fase = 300
                ' Section 8 is written once, after all employees, and only outside year-correction
                ' mode.
                RenlavioRubriek8Intrekkingen()
            End If

            RenlavioRubriek16CollectieveAangifteAansluiting()

            ' Employee blocks and section 16 are written before this tag, so they end up inside
            ' administratieveEenheid; section 15 comes after it.
            Writer.WriteLine(Tabs(2) & "</administratieveEenheid>")
            CheckIso8859()
            RenlavioRubriek15CollectieveAangifteLevering()
            Writer.WriteLine("</leveringRENLAVIO>")
            Fase = 310
            Writer.Close()

            Fase = 511
            ' AangifteZien is set only after the writer has closed without error.
            AangifteZien = Pad & WgNr & "\apgxml.tmp"
        Catch ex As Exception
            ' Closing here releases the file handle even when the XML is incomplete.
            If Writer IsNot Nothing Then Writer.Close()
            ErModule = "APGolp - FrmLog3 - SubLog3Actief"
            ErPres()
        End Try
    End Sub
End Class
