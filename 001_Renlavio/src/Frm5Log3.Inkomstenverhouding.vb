' Writes the XML elements of an income relationship for the current employee: personnel number, a
' four-digit number derived from Emp(37), start date, an optional end date with its reason, and
' the kind. Along the way it checks the in-service and out-of-service dates against each other and
' against LaTV(Gtv, 1). Problems are added to LL and set FataalFout or VermoedFout, and the first
' 20 are also kept in PrFouten.
Imports SelnoDor
Imports System.IO

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    Public Sub RenlavioRubriek6Inkomstenverhouding(ByVal Gtv As Integer)
        Try
            ' Wrat opschrijven...
            Writer.WriteLine(Tabs(4) & "<personeelsnummer>{0}</personeelsnummer>", EmpDex(EmpT))
            Fase = 603 : Oude = ""
            ' When Emp(37) is blank, it is filled from EmpDex(EmpT) and stored through
            ' SchrijfEmpStam before it is used as the number.
            If Trim(Emp(37)) = "" Then
                Emp(37) = EmpDex(EmpT)       ' In verklaring werkgever personeelsnummer afwezig
                SchrijfEmpStam()
                Oude = Emp(37)
            Else
                Oude = Trim(Emp(37))
                If Len(Oude) > 4 Then Oude = Strings.Right(Oude, 4)
                Do While Strings.Left(Oude, 1) = "0" And Len(Oude) > 1
                    Oude = Strings.Right(Oude, Len(Oude) - 1)
                Loop
            End If
            Oude = "0000" & Oude : Oude = Strings.Right(Oude, 4)

            ' An all-zero result is replaced by a fixed number.
            If Oude = "0000" Then Oude = "9753"        ' als laatste nog niet gered

            Writer.WriteLine(Tabs(4) & "<nummer>{0}</nummer>", Oude)

            Oude = DatumAanvangInkVerhoudingEmp(EN, Gtv)
            Writer.WriteLine(Tabs(4) & "<datumAanvang>{0}</datumAanvang>", Oude)

            ' Hoogstens 00/00/0000 mogelijk zo...
            Fase = 611
            ' Only this exact placeholder string is treated as fatal here; other unreadable dates
            ' just skip the checks below.
            If Did(EN, Gtv) = "00/00/0000" Then
                LTe = "FATAAL: DATUM IN DIENST KLOPT NIET: " & Oude
                LL.Items.Add(LTe) : FataalFout = True
                ' Pft counts every error, but PrFouten only holds the first 20.
                Pft += 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                Refresh()
            End If

            Fase = 617
            If IsDatum(Did(EN, Gtv)) Then
                ' A negative day difference means the in-service date falls after LaTV(Gtv, 1);
                ' this is flagged as suspect, not fatal.
                If DateDiff("d", CDatum(Did(EN, Gtv), "00/00/0000"), CDatum(LaTV(Gtv, 1), "00/00/0000")) < 0 Then
                    LTe = "FOUT: DATUM IN DIENST LIGT NA DATUM EINDE TIJDVAK" : LL.Items.Add(LTe) : VermoedFout = True
                    Pft += 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                End If
            End If

            Fase = 621
            If IsDatum(DuitD(EN, Gtv)) Then
                Dim DEIV As Long
                Fase = 623
                DEIV = DateDiff("d", CDatum(DuitD(EN, Gtv), "00/00/0000"), CDatum(LaTV(Gtv, 1), "00/00/0000"))
                Fase = 625
                ' The end date and reason are only written when the out-of-service date is on or
                ' before LaTV(Gtv, 1).
                If DEIV >= 0 Then
                    LTe = "Datum uit dienst opnemen " & DuitD(EN, Gtv) : LL.Items.Add(LTe)
                    ' Reorders dd/mm/yyyy into yyyy-mm-dd using the year, month and day
                    ' substrings.
                    Oude = Strings.Right(DuitD(EN, Gtv), 4) & "-" & Mid(DuitD(EN, Gtv), 4, 2) & "-" & Strings.Left(DuitD(EN, Gtv), 2)
                    Writer.WriteLine(Tabs(4) & "<datumEinde>{0}</datumEinde>", Oude)
                    Writer.WriteLine(Tabs(4) & "<redenEinde>{0}</redenEinde>", olpInformatie.redenEindeIkvCode)

                    Fase = 627
                    ' Kijk euitdienst ligt na indienst  (gek eigenlijk)...
                    If IsDatum(Did(EN, Gtv)) Then
                        Fase = 629
                        ' A positive difference means the in-service date is later than the
                        ' out-of-service date.
                        If DateDiff("d", CDatum(DuitD(EN, Gtv), "00/00/0000"), CDatum(Did(EN, Gtv), "00/00/0000")) > 0 Then
                            LTe = "FATAAL: DATUM UITDIENST LIGT VOOR DATUM IN DIENST: " : LL.Items.Add(LTe) : FataalFout = True
                            Pft += 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                            Refresh()
                        End If
                    End If
                End If
            End If

            Writer.WriteLine(Tabs(4) & "<aard>WN</aard>")       ' Arbeidsovereenkomst type... Voorlopig alleen WN, welke soorten zijn er?

        Catch ex As Exception
            ' On any exception, the routine stops after reporting through ErPres, so the remaining
            ' elements, including aard, are not written.
            ErModule = "APGolp - FrmLog3 - Sub RenlavioRubriek6Inkomstenverhouding" : ErPres()
        End Try
    End Sub

End Class
