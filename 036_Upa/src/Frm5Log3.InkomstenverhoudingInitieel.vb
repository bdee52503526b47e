' Writes the opening elements of an income-relationship block in an XML wage file: the
' relationship number, the start date, an optional end date with its end reason, and the personnel
' number. Each element is written as a tab-indented line through myStreamWriter, followed by
' CheckIso8859. The routine also checks the employment dates against the period's last day and
' against each other. Messages go to LL, and up to 20 error lines are stored in PrFouten. Fase is
' updated along the way so the catch handler can report which step failed.
Imports System.IO
Imports System.Windows.Forms.Application
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Menu
Imports SelnoDor.GeneralFunctions
Imports Upa.Methods

Partial Public Class Frm5Log3
    Inherits Form

    ''' <summary>
    ''' Holds the start date written as DatAanv by the most recent call, kept at class level.
    ''' </summary>
    Dim DdAanvInkVerh As String

    ''' <summary>
    ''' Gtv selects the period row; LaTV(Gtv, 1) is used as the period's last day.
    ''' </summary>
    Private Sub UpaInkomstenverhoudingInitieel(Gtv As Integer)
        Try
            Fase = 300
            Oude = ""
            ' When employee field 37 is blank, it is filled from EmpDex(EmpT) and saved with
            ' SchrijfEmpStam, so later runs take the Else branch.
            If Trim(Emp(37)) = "" Then
                ' employeenumber
                Fase = 310
                Emp(37) = EmpDex(EmpT)
                SchrijfEmpStam()
                Oude = Emp(37)
            Else
                Fase = 320
                Oude = Trim(Emp(37))
                ' Keeps at most the last four characters, then strips leading zeros but never the
                ' final character; "000120" becomes "0120", then "120", and "0000" becomes "0".
                If Len(Oude) > 4 Then Oude = Strings.Right(Oude, 4)
                While Strings.Left(Oude, 1) = "0" And Len(Oude) > 1
                    Oude = Strings.Right(Oude, Len(Oude) - 1)
                End While
            End If
            ' Oude is reused as a scratch string; here it carries the shortened number into
            ' GetYyPp together with Jaar.
            Dim YyPp As String = GetYyPp(Jaar, Oude)
            X = vbTab & vbTab & vbTab & vbTab & vbTab
            X += "<NumIV>" : X += YyPp : X += "</NumIV>" : myStreamWriter.WriteLine(X) : CheckIso8859()
            ' Oude now holds the start date, which feeds both the DatAanv element and
            ' DdAanvInkVerh.
            Oude = GetDatumInDienst()
            X = vbTab & vbTab & vbTab & vbTab & vbTab
            X += "<DatAanv>" : X += Oude : X += "</DatAanv>" : myStreamWriter.WriteLine(X) : CheckIso8859()
            ' DateDiff(interval, date1, date2)
            If IsDatum(DIDEmp(employeeNo)) AndAlso
               ConvertToInt32(DateDiff("d", CDatum(DIDEmp(employeeNo), "00/00/0000"), CDatum(LaTV(Gtv, 1), "00/00/0000"))) < 0 Then
                ' A negative day count means the start date is after the period end; start 15-02
                ' against end 31-01 gives -15. This marks a suspected error, not a fatal one.
                LTe = "FOUT: DATUM IN DIENST LIGT NA DATUM EINDE TIJDVAK"
                LL.Items.Add(LTe)
                VermoedFout = True
                Pft += 1
                ' Pft counts every error, but only the first 20 are kept in PrFouten.
                If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
            End If
            DdAanvInkVerh = Oude
            Fase = 621
            If IsDatum(datumUitDienst(employeeNo, Gtv)) Then
                Fase = 623
                Dim VglLaatsteDagTijdvak = DateDiff("d", CDatum(datumUitDienst(employeeNo, Gtv), "00/00/0000"), CDatum(LaTV(Gtv, 1), "00/00/0000"))
                Fase = 625
                ' End elements are written only when the leaving date is on or before the period's
                ' last day.
                If VglLaatsteDagTijdvak >= 0 Then
                    LTe = "Datum uit dienst opnemen " + DUDEmp(employeeNo)
                    LL.Items.Add(LTe)
                    ' DUDEmp is read as dd-mm-yyyy and reordered to yyyy-mm-dd, so "31-03-2021"
                    ' gives "2021-03-31"; if that is not a valid date, Emp(19) is converted
                    ' instead.
                    Oude = Strings.Right(DUDEmp(employeeNo), 4) + "-" + Mid(DUDEmp(employeeNo), 4, 2) + "-" + Strings.Left(DUDEmp(employeeNo), 2)
                    If Not IsDate(Oude) Then Oude = ConvDdNaarXml(Emp(19))
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X += "<DatEind>" : X += Oude : X += "</DatEind>" : myStreamWriter.WriteLine(X) : CheckIso8859()
                    ' From 2020 the reason code is written unchanged as CdRdnEindArbov, and only
                    ' when it is exactly two characters long.
                    If ditJaar >= 2020 Then
                        ' er gaat iets mis bij het DRAAISCHIJF en bij IKV officieel
                        Dim RedEind As String = olpInformatie.redenEindeIkvCode
                        If RedEind.Length = 2 Then
                            X = vbTab & vbTab & vbTab & vbTab & vbTab
                            X += "<CdRdnEindArbov>" : X += RedEind : X += "</CdRdnEindArbov>" : myStreamWriter.WriteLine(X) : CheckIso8859()
                        End If
                    Else
                        Fase = 641
                        ' bepalen van reden eind dienstverband
                        Dim RedenEindeOverig As String = ""
                        ' Before 2020, letter codes map to digits, other values pass through
                        ' unchanged, and anything outside 1 to 8 falls back to "3".
                        If olpInformatie.redenEindeIkvCode = "O" Then
                            RedenEindeOverig = "1"
                        ElseIf olpInformatie.redenEindeIkvCode = "A" Then
                            RedenEindeOverig = "2"
                        ElseIf olpInformatie.redenEindeIkvCode = "W" Then
                            RedenEindeOverig = "3"
                        ElseIf olpInformatie.redenEindeIkvCode = "V" Then
                            RedenEindeOverig = "6"
                        ElseIf olpInformatie.redenEindeIkvCode = "R" Then
                            RedenEindeOverig = "4"
                        Else
                            RedenEindeOverig = olpInformatie.redenEindeIkvCode
                        End If
                        If RedenEindeOverig <> "1" And RedenEindeOverig <> "2" And RedenEindeOverig <> "3" And
                           RedenEindeOverig <> "4" And RedenEindeOverig <> "5" And RedenEindeOverig <> "6" And
                           RedenEindeOverig <> "7" And RedenEindeOverig <> "8" Then
                            RedenEindeOverig = "3"
                        End If
                        X = vbTab & vbTab & vbTab & vbTab & vbTab
                        X += "<RdnEind>" : X += RedenEindeOverig : X += "</RdnEind>" : myStreamWriter.WriteLine(X) : CheckIso8859()
                    End If
                    Fase = 627
                    ' bepaal datum eind dienstverband
                    If IsDatum(DUDEmp(employeeNo)) Then
                        Fase = 76
                        ' A positive day count means the leaving date is before the start date, so
                        ' this sets FataalFout; Refresh redraws the form so the message shows.
                        If ConvertToInt32(DateDiff("d", CDatum(DUDEmp(employeeNo), "00/00/0000"), CDatum(DIDEmp(employeeNo), "00/00/0000"))) > 0 Then
                            LTe = "FATAAL: DATUM UITDIENST LIGT VOOR DATUM IN DIENST: "
                            LL.Items.Add(LTe)
                            FataalFout = True
                            Pft += 1
                            If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                            Refresh()
                        End If
                    End If
                End If
            End If
            Fase = 600
            X = vbTab & vbTab & vbTab & vbTab & vbTab
            ' adjust to personnel number personeelsnummer
            X += "<PersNr>" : X += EmpDex(EmpT) : X += "</PersNr>" : myStreamWriter.WriteLine(X) : CheckIso8859()
        Catch ex As Exception
            ' ErModule names this routine for ErPres, and Fase tells which step failed.
            ErModule = "UPA - FrmLog3 - UPAInkomstenverhoudingInitieel"
            ErPres()
        End Try
    End Sub
End Class
