' Writes the opening of an XML declaration to the shared myStreamWriter. It first writes the XML
' prolog and a root element, whose name, namespace and version depend on JopBel. It then writes a
' Bericht header and starts AdministratieveEenheid with the payroll tax number, name and relation
' number. Unless JaarCorr is set, it opens a period element, writes the period dates and scans
' employees to decide which declaration-type element to open. CheckIso8859 follows each written
' line, and Fase tracks progress; elements opened here are not closed in this routine, and any
' exception goes to ErPres.
Imports System.IO
Imports SelnoDor.GeneralFunctions
Partial Public Class Frm5Log3 : Inherits System.Windows.Forms.Form

    Public Sub XmlKop()
        Try

            Dim nMax As Integer
            Dim I As Integer

            Dim WrTeken As Boolean, Miss As Boolean
            ' Chr(34) supplies the double quotes, so the prolog reads version="1.0"
            ' encoding="ISO-8859-1".
            X = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "ISO-8859-1" & Chr(34) & "?>"
            Fase = 9
            myStreamWriter.WriteLine(X)
            Fase = 10
            ' JopBel is tested three times, choosing the root name, the namespace and the Version
            ' attribute, so any change must keep the three branches matched.
            If JopBel Then
                X = "<Jaarloonopgaaf xmlns="
            Else
                X = "<Pensioenaangifte xmlns="
            End If
            X = X & Chr(34)
            If JopBel Then
                X = X & "http://xml.belastingdienst.nl/schemas/Jaarloonopgaaf/2020/01"
            Else
                X = X & "http://www.pensioenaangifte.nl/schemas/Pensioenaangifte/2020/1/0"
            End If
            X = X & Chr(34) & " Version=" & Chr(34)
            If JopBel Then
                X = X & "1.0"
            Else
                X = X & "2020.1.0"
            End If
            X = X & Chr(34) & ">"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            X = vbTab
            X = X & "<Bericht>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Const PakketNaam As String = "LB"

            ' XmlMessId is set here but not written by this routine; for example, WgNr 5 and
            ' XOpslagVolgNr 12 give "LB-W5N12".
            XmlMessId = PakketNaam & "-W" & WgNr & "N" & XOpslagVolgNr
            Dim KlantNummerKort As String
            ' Substring(1) drops the first character of LogiKlantnr and throws on an empty string,
            ' which the Catch block then reports.
            KlantNummerKort = LogiKlantnr.Substring(1)
            ' IdBer joins K plus the shortened client number, W plus WgNr, J plus the last two
            ' digits of Jaar, T plus XOpslagVolgNr, and L plus the tax number from WG(12) passed
            ' through PuntenWeg; it is then cut to 32 characters.
            Oude = "K" & KlantNummerKort & "W" & WgNr & "J" & Strings.Right(Jaar, 2) & "T" & XOpslagVolgNr & "L" & PuntenWeg(WG(12))
            '==================================================================================================================================================================

            If Len(Oude) > 32 Then Oude = Strings.Left(Oude, 32)
            X = vbTab : X = X & vbTab
            X = X & "<IdBer>" & Oude & "</IdBer>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            XmlTijdstip = XmlDatTdAan
            X = vbTab : X = X & vbTab
            X = X & "<DatTdAanm>" & XmlTijdstip & "</DatTdAanm>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()


            X = vbTab : X = X & vbTab
            X = X & "<ContPers>" & xContPers & "</ContPers>"
            ' TekenCheck is given the whole tagged line plus a number that differs per field: 35
            ' here, 25 for TelNr, 8, 200 and 15 further on.
            X = TekenCheck(X, 35)
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 6
            Fase = 20
            X = vbTab : X = X & vbTab
            X = X & "<TelNr>" & xTelnr & "</TelNr>"
            X = TekenCheck(X, 25)
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 20

            X = vbTab : X = X & vbTab
            X = X & "<RelNr>SWO00222</RelNr>"
            X = TekenCheck(X, 8)
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 22
            X = vbTab : X = X & vbTab
            Oude = "SWO00222-"
            Fase = 24
            Fase = 26

            Oude = Oude & "-" & My.Application.Info.Version.ToString()
            If Len(Oude) > 35 Then Oude = Strings.Left(Oude, 35)
            X = X & "<GebrSwPakket>" & Oude & "</GebrSwPakket>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 30
            X = vbTab
            X = X & "</Bericht>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 32
            X = vbTab
            X = X & "<AdministratieveEenheid>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 34

            ' The tax number must be exactly 12 characters and must not start with "00000".
            ' Otherwise the error is listed unless LaSerie is set, FataalFout is raised, Pft is
            ' counted and the first 20 messages are kept in PrFouten. The value is still written
            ' to LhNr.
            Oude = PuntenWeg(WG(12))
            If Len(Oude) <> 12 Then
                LTe = "FATAAL: LBNUMMER WERKGEVER IS FOUT:" & Oude

                If Not LaSerie Then
                    LL.Items.Add(LTe)
                End If
                FataalFout = True
                Pft = Pft + 1
                If Pft <= 20 Then PrFouten(Pft) = LTe

                Refresh()
            Else
                If Strings.Left(Oude, 5) = "00000" Then
                    LTe = "FATAAL: LBNUMMER WERKGEVER IS FOUT:" & Oude

                    If Not LaSerie Then
                        LL.Items.Add(LTe)
                    End If
                    FataalFout = True
                    Pft = Pft + 1
                    If Pft <= 20 Then PrFouten(Pft) = LTe

                    Refresh()


                End If
            End If

            X = vbTab : X = X & vbTab
            X = X & "<LhNr>" & Oude & "</LhNr>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            ' BetKenmerk keeps the same tax number for later use.
            BetKenmerk = Oude

            Fase = 36
            X = vbTab : X = X & vbTab

            ' WG(35) replaces WG(1) as the name when its trimmed length is more than 2; either way
            ' the name is capped at 200 characters.
            Oude = Trim(WG(1))

            Oude2 = Trim(WG(35))
            If Len(Oude2) > 2 Then
                Oude = Oude2
            End If
            If Len(Oude) > 200 Then Oude = Strings.Left(Oude, 200)
            X = X & "<NmIP>" & Oude & "</NmIP>"
            X = TekenCheck(X, 200)
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            ' Zero-padding and then keeping seven characters fixes the width, so "1234" becomes
            ' "0001234"; a longer value keeps only its last seven characters.
            Oude = "00000000" & Trim(WG(33))
            Oude = Strings.Right(Oude, 7)

            X = vbTab : X = X & vbTab

            X = X & "<RelNrWg>" & Oude & "</RelNrWg>"
            X = TekenCheck(X, 15)
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            ' With JaarCorr set, the whole period section is skipped and nothing more is written.
            If JaarCorr Then

            Else
                Fase = 38
                X = vbTab
                ' And binds tighter than Or, so the correction element is used when (Not PaVoorAZL
                ' And OudeOvernieuwViaCorrectie) is true, or whenever JopBel is set.
                If Not PaVoorAZL And OudeOvernieuwViaCorrectie Or JopBel Then
                    X = X & vbTab & "<TijdvakCorrectie>"
                Else
                    X = X & vbTab & "<TijdvakAangifte>"
                End If

                myStreamWriter.WriteLine(X)
                CheckIso8859()


                Fase = 40

                ' DatAanvTv is taken as dd/mm/yyyy and reordered, so "31/01/2020" becomes
                ' "2020-01-31"; DatEindTv gets the same treatment below.
                Oude = Strings.Right(DatAanvTv, 4) & "-" & Mid(DatAanvTv, 4, 2) & "-" & Strings.Left(DatAanvTv, 2)
                X = vbTab : X = X & vbTab
                X = X & vbTab
                X = X & "<DatAanvTv>" & Oude & "</DatAanvTv>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                Fase = 42

                Oude = Strings.Right(DatEindTv, 4) & "-" & Mid(DatEindTv, 4, 2) & "-" & Strings.Left(DatEindTv, 2)
                X = vbTab : X = X & vbTab
                X = X & vbTab
                X = X & "<DatEindTv>" & Oude & "</DatEindTv>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                Fase = 430
                ErZijnEmps = False
                ' Employees are scanned from index 1 to EmpLaatste, and the loop stops at the
                ' first one that sets ErZijnEmps. LeesEmpStam loads the record for the current
                ' EmpNr into Emp.
                For I = 1 To EmpLaatste
                    EmpT = I
                    EmpNr = Strings.Left(EmpDex(EmpT), 4)


                    Fase = 4202
                    LeesEmpStam()
                    Fase = 4204
                    ' Resetting the flag per employee means its value after the loop describes
                    ' only the last employee examined.
                    ErZijnEmps = False
                    Fase = 4210
                    ' A nonzero amount for this employee and AangifteTijdvak in any of these three
                    ' arrays counts as activity.
                    If LnLbPh(1, ConvertToInt32(EmpDex(EmpT)), AangifteTijdvak) <> 0 Then ErZijnEmps = True
                    If LnSV(1, ConvertToInt32(EmpDex(EmpT)), AangifteTijdvak) <> 0 Then ErZijnEmps = True
                    If Reisk(1, ConvertToInt32(EmpDex(EmpT)), AangifteTijdvak) <> 0 Then ErZijnEmps = True
                    Fase = 4206
                    If Not ErZijnEmps Then
                        Miss = False
                        Fase = 4207
                        ' Without amounts, the employee still counts when Emp(14), or a valid
                        ' Emp(19), falls within the period, start and end dates included.
                        If DateDiff("d", CDatum(DatAanvTv, "00/00/0000"), CDatum(Emp(14), "00/00/0000")) >= 0 And DateDiff("d", CDatum(DatEindTv, "00/00/0000"), CDatum(Emp(14), "00/00/0000")) <= 0 Then Miss = True
                        Fase = 4208
                        If IsDatum(Emp(19)) Then If DateDiff("d", CDatum(DatAanvTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000")) >= 0 And DateDiff("d", CDatum(DatEindTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000")) <= 0 Then Miss = True
                        Fase = 4209
                        If Miss Then
                            ErZijnEmps = True
                            Miss = False
                        End If
                    End If


                    Fase = 4220
                    If Not ErZijnEmps Then
                        Fase = 4220
                        Miss = True
                        ' As a last test, the employee counts when Emp(14) is not after the period
                        ' end and, if Emp(19) is a valid date, Emp(19) is not before the period
                        ' start; the span from Emp(14) to Emp(19) therefore overlaps the period.
                        Getal = DateDiff("n", CDatum(DatEindTv, "00/00/0000"), CDatum(Emp(14), "00/00/0000"))
                        If Getal > 0 Then Miss = False
                        Fase = 4230
                        ' Both statements after Then belong to this single-line If, so Getal is
                        ' only tested when Emp(19) is a date.
                        If Miss AndAlso IsDatum(Emp(19)) Then Getal = DateDiff("n", CDatum(DatAanvTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000")) : If Getal < 0 Then Miss = False
                        Fase = 4240
                        If Miss Then ErZijnEmps = True
                    End If
                    Fase = 210
                    If ErZijnEmps Then Exit For

                Next

                Fase = 44
                ' Only when some employee qualified is a type element written. It is
                ' AanvullendeAangifte when both OudeOvernieuwViaCorrectie and PaVoorAZL are set,
                ' and VolledigeAangifte when both OudeOvernieuwViaCorrectie and JopBel are False;
                ' other combinations write nothing.
                If ErZijnEmps Then
                    If OudeOvernieuwViaCorrectie And PaVoorAZL Then
                        X = vbTab : X = X & vbTab : X = X & vbTab
                        X = X & "<AanvullendeAangifte>"

                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    Else
                        If OudeOvernieuwViaCorrectie = False And JopBel = False Then
                            X = vbTab : X = X & vbTab : X = X & vbTab
                            X = X & "<VolledigeAangifte>"

                            myStreamWriter.WriteLine(X)
                            CheckIso8859()

                        End If

                    End If


                End If

                Return

            End If

        Catch ex As Exception
            ' ErModule names this routine so that ErPres can report where the failure happened.
            ErModule = "PaSaTkp - FrmLog3 - Sub XmlKop"
            ErPres()
        End Try

    End Sub

End Class
