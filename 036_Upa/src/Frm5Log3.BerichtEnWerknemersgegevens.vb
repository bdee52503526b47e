' Writes the header of an XML declaration file, the opening of its administrative unit and each
' employee's wage and leave figures, one line at a time, to the shared myStreamWriter. Each step
' builds the line in the shared X string, writes it and calls CheckIso8859, with Fase set first so
' that ErPres can report which step failed. Several elements are opened here but not closed here,
' such as AdministratieveEenheid, the period element and the declaration-kind element. The output
' is well formed only if later writes close them in reverse order. UpaWerknemersgegevens ends by
' handing over to UpaRegelingGegevens unless one of its filters stops it.
Imports System.IO
Imports SelnoDor

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read only at the end of UpaWerknemersgegevens, after DoeEmpSector has run. A value of "7"
    ''' together with UpaVoorZW skips the regulation data for that employee.
    ''' </summary>
    Private CdAardArbVerh As String

    ''' <summary>
    ''' Writes the Bericht block at one tab of indentation. If any step throws, the catch reports it
    ''' and the remaining lines are not written, so the file is left with an unclosed Bericht
    ''' element.
    ''' </summary>
    Private Sub UpaBericht()
        Try
            Fase = 1
            X = vbTab
            X = X & "<Bericht>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 10
            Fase = 20
            ' Drops the first character of the customer number. An empty LogiKlantnr makes
            ' Substring(1) throw, which ends the block at the catch.
            Dim SSS As String = LogiKlantnr.Substring(1)
            ' The message id is the executor mark (or the fixed "PFZW" for PZW), then K, the
            ' shortened customer number, W with WgNr, J with the last two characters of Jaar, P
            ' with the period code and T with the sequence number. For example, executor "ABC",
            ' customer "91234", employer "5", period "03" and sequence "1" give
            ' ABCK1234W5J..P03T1, with the two year characters in place of the dots.
            If UitvoerderKenmerk = "PZW" Then
                Oude = "PFZWK" & SSS & "W" & WgNr & "J" & Strings.Right(Jaar, 2) & "P" & TijdvakcodeDezeAangifte & "T" & XOpslagVolgNr
            Else
                Oude = UitvoerderKenmerk & "K" & SSS & "W" & WgNr & "J" & Strings.Right(Jaar, 2) & "P" & TijdvakcodeDezeAangifte & "T" & XOpslagVolgNr
            End If
            ' Ids longer than 32 characters are cut from the right, so the sequence part is lost
            ' first.
            If Len(Oude) > 32 Then Oude = Strings.Left(Oude, 32)

            X = vbTab & vbTab
            X = X & "<IdBer>" & Oude & "</IdBer>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 30
            ' The timestamp is created only while XmlTijdstip is empty. Later calls therefore
            ' reuse the same value instead of taking a new one.
            If XmlTijdstip = "" Then XmlTijdstip = DatumTijdVoorXml()
            X = vbTab & vbTab & "<DatTdAanm>" & XmlTijdstip & "</DatTdAanm>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 40
            X = vbTab & vbTab & "<ContPers>" & xContPers & "</ContPers>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 50
            X = vbTab & vbTab & "<TelNr>" & xTelnr & "</TelNr>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 60
            ' RelNr is written as a fixed literal and does not come from employer data.
            X = vbTab & vbTab & "<RelNr>RELNR_XXX</RelNr>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 70
            X = vbTab & vbTab & "<GebrSwPakket>LogiSal</GebrSwPakket>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 80
            Oude = xUpaRelatie.Trim
            ' Leading zeros are stripped, but the loop stops once one character or none is left,
            ' so "0005" becomes "5", "000" becomes "0" and a lone "0" becomes empty. An empty
            ' relation number stays empty.
            Do While Oude.StartsWith("0")
                Oude = Oude.Substring(1)
                If Oude.Length < 2 Then Exit Do
            Loop
            ' When sending via LIS, the first true UpaVoor flag in this order replaces the
            ' stripped relation number with a fixed code and sets the supplier name. If no flag is
            ' set, the stripped number is kept.
            If InzendenViaLis = True Then
                If UpaVoorPGB Then
                    Oude = "IDLCR_PGB"
                    xUpaLeverancier = "Renvofen b.v."
                ElseIf UpaVoorAGH Then
                    Oude = "IDLCR_AGH"
                    xUpaLeverancier = "Renvofen b.v."
                ElseIf UpaVoorTKP Then
                    Oude = "IDLCR_TKP"
                    xUpaLeverancier = "Renvofen b.v."
                ElseIf UpaVoorCEN Then
                    Oude = "IDLCR_CEN"
                    xUpaLeverancier = "Renvofen b.v."
                ElseIf UpaVoorSAG Then
                    Oude = "RELNR_XXX"
                    xUpaLeverancier = "Renvofen b.v."
                ElseIf UpaVoorCAP Then
                    Oude = "relnr_xxx"
                    xUpaLeverancier = "Renvofen b.v."
                End If
            End If
            ' IdLcr may hold at most 9 characters. A longer value is cut to 9, and a warning goes
            ' into the list box and into PrFouten. Because Pft is raised before the store,
            ' PrFouten keeps only warnings 1 to 100. "IDLCR_PGB" is exactly 9 characters and
            ' passes unchanged.
            If Oude.Length > 9 Then
                LTe = "IdLcr is te lang " & Oude & "en wordt ingekort naar " & Oude.Substring(0, 9)
                Oude = Oude.Substring(0, 9)
                LL.Items.Add(LTe)
                VermoedFout = True
                Pft += 1
                If Pft <= 100 Then PrFouten(Pft) = LTe
                Refresh()
            End If
            X = vbTab & vbTab & "<IdLcr>" & Oude & "</IdLcr>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 90
            X = vbTab & vbTab
            ' The supplier name is cut to 35 characters before the tags are added, and the whole
            ' line then goes through TekenCheck with 45.
            If xUpaLeverancier.Length > 35 Then xUpaLeverancier = xUpaLeverancier.Substring(0, 35)
            X = X & "<NmLcr>" & xUpaLeverancier & "</NmLcr>"
            X = TekenCheck(X, 45)
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 100
            X = vbTab
            X = X & "</Bericht>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
        Catch ex As Exception
            ' The error is reported without being rethrown, so the caller carries on writing the
            ' next sections.
            ErModule = "UPA - FrmLog3 - Sub UPAbericht" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Opens AdministratieveEenheid and the period element, writes the payroll tax number, name,
    ''' period code and dates, and then opens the declaration kind. None of these elements is closed
    ''' here.
    ''' </summary>
    Private Sub UpaAdministratieveEenheid()
        Try
            Fase = 32
            X = vbTab
            X = X & "<AdministratieveEenheid>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 501
            ' The tax number without dots is left-padded with zeros to 12 characters, so "ABC"
            ' becomes "000000000ABC". A number longer than 12 only raises a message box and is
            ' still written in full.
            Oude = LBnrZonderPunten(WG(12))
            If Len(Oude) > 12 Then MessageBox.Show("Loonbelastingnummer is te lang")
            Do While Len(Oude) < 12
                Oude = "0" & Oude
            Loop

            X = vbTab & vbTab
            X = X & "<LhNr>" & Oude & "</LhNr>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 510
            X = vbTab & vbTab
            ' Uses WG(35) as the name and falls back to WG(1) when WG(35) is blank. The result is
            ' cut to 35 characters.
            Oude = WG(35).Trim
            If Oude = "" Then Oude = WG(1).Trim
            If Oude.Length > 35 Then Oude = Oude.Substring(0, 35)
            X = X & "<NmIP>" & Oude & "</NmIP>"
            X = TekenCheck(X, 200)
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 515
            ' Period codes below 13 map to MND and codes 13 to 53 map to VWK. Codes 91 and 92 map
            ' to HJR and 90 maps to JAR. Every other code, including 54 to 89 and above 92, falls
            ' back to MND. The order of the checks matters because 90 would otherwise never be
            ' reached after a wider range.
            If ConvertToInt32(TijdvakcodeDezeAangifte) < 13 Then
                Oude = "MND"
            ElseIf ConvertToInt32(TijdvakcodeDezeAangifte) <= 53 Then
                Oude = "VWK"
            ElseIf ConvertToInt32(TijdvakcodeDezeAangifte) = 91 Or ConvertToInt32(TijdvakcodeDezeAangifte) = 92 Then
                Oude = "HJR"
            ElseIf ConvertToInt32(TijdvakcodeDezeAangifte) = 90 Then
                Oude = "JAR"
            Else
                Oude = "MND"
            End If
            X = vbTab & vbTab
            X = X & "<TvkCd>" & Oude & "</TvkCd>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 520
            X = vbTab & vbTab
            ' A correction opens TijdvakCorrectie, and every other declaration opens
            ' TijdvakAangifte.
            If OudeOvernieuwViaCorrectie Then
                X = X & "<TijdvakCorrectie>"
            Else
                X = X & "<TijdvakAangifte>"
            End If
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 530
            ' Expects DatAanvTv as DD-MM-YYYY, taking the day from characters 1-2, the month from
            ' 4-5 and the year from the last four. It rearranges these into YYYY-MM-DD. Any other
            ' layout produces a scrambled date without raising an error.
            Oude = Strings.Right(DatAanvTv, 4) & "-" & Mid(DatAanvTv, 4, 2) & "-" & Strings.Left(DatAanvTv, 2)
            X = vbTab & vbTab & vbTab
            X = X & "<DatAanvTv>" & Oude & "</DatAanvTv>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 540
            Oude = Strings.Right(DatEindTv, 4) & "-" & Mid(DatEindTv, 4, 2) & "-" & Strings.Left(DatEindTv, 2)
            X = vbTab & vbTab & vbTab
            X = X & "<DatEindTv>" & Oude & "</DatEindTv>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 550
            X = vbTab & vbTab & vbTab
            ' Corrections get no kind element. Otherwise the declaration opens either
            ' AanvullendeAangifte or VolledigeAangifte, depending on the supplement flag.
            If Not OudeOvernieuwViaCorrectie Then
                If OudeOvernieuwViaAanvulling Then
                    X = X & "<AanvullendeAangifte>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                Else
                    X = X & "<VolledigeAangifte>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If
            End If
        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - Sub UPAAdministratieveEenheid" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the per-employee element at four tabs. No Fase is set here, so an error in this sub is
    ''' reported with whatever Fase was set last.
    ''' </summary>
    Private Sub UPAWerknemerStart()
        '            <InkomstenverhoudingInitieel>
        Try
            X = vbTab & vbTab & vbTab & vbTab
            X = X & "<InkomstenverhoudingInitieel>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - Sub UPAWerknemerStart" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Closes the element opened by UPAWerknemerStart. It must be called once for each start call
    ''' so that the tags pair up.
    ''' </summary>
    Private Sub UpaWerknemerSlot()
        Try
            X = vbTab & vbTab & vbTab & vbTab
            X = X & "</InkomstenverhoudingInitieel>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - Sub UPAWerknemerSlot" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Gtv selects the period slot, and 1 is passed as the first index of every wage array for
    ''' employeeNo. The Fase numbers label steps for the error report and do not follow the order in
    ''' which lines are written.
    ''' </summary>
    Private Sub UpaWerknemersgegevens(Gtv As Integer, Optional ErIsIetsAanTeLeveren As Boolean = True)
        Try
            Fase = 400
            X = vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<Werknemersgegevens>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 430
            ' The hourly wage comes from the LnUBruto array, and BepaalUurloonBruto is tried when
            ' that is zero. If both give zero, a warning is logged but 0 is still written.
            Dim LnLU As Double = LnUBruto(1, employeeNo, Gtv)
            If LnLU = 0.0 Then LnLU = BepaalUurloonBruto()
            If LnLU = 0.0 Then
                LTe = EmpDex(EmpT) & " LogiSal kan geen uurloon vinden. "
                LL.Items.Add(LTe)
                VermoedFout = True
                Pft += 1
                If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                Refresh()
            End If
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnUBruto>" & Mooigetal(LnLU) & "</LnUBruto>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 402
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnLbPh>" & Mooigetal(LnLbPh(1, employeeNo, Gtv)) & "</LnLbPh>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 404
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnSV>" & Mooigetal(LnSV(1, employeeNo, Gtv)) & "</LnSV>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 405
            Fase = 408
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnTabBB>" & Mooigetal(LnTabBB(1, employeeNo, Gtv)) & "</LnTabBB>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 410
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<VakBsl>" & Mooigetal(VakBsl(1, employeeNo, Gtv)) & "</VakBsl>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 412
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<OpgRchtVakBsl>" & Mooigetal(OpgRchtVakbsl(1, employeeNo, Gtv)) & "</OpgRchtVakBsl>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 414
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<OpnAvwb>" & Mooigetal(OpnAvwb(1, employeeNo, Gtv)) & "</OpnAvwb>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 416
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<OpbAvwb>" & Mooigetal(OpbAvwb(1, employeeNo, Gtv)) & "</OpbAvwb>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 418
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnInGld>" & Mooigetal(LnInGld(1, employeeNo, Gtv)) & "</LnInGld>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 420
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnOwrk>" & Mooigetal(LnOwrk(1, employeeNo, Gtv)) & "</LnOwrk>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 406
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            ' Rounds leave hours half up. For 7.5 Int gives 7 and the remainder 0.5 raises it to
            ' 8, while 7.4 stays 7.
            Getal = Int(AantVerlU(1, employeeNo, Gtv))
            If AantVerlU(1, employeeNo, Gtv) - Getal >= 0.5 Then Getal = Getal + 1
            X = X & "<AantVerlU>" & MooiIntGetal(Getal) & "</AantVerlU>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 431
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            ' Prov is always written as 0.
            X = X & "<Prov>0</Prov>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 432
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<OnrTsl>" & Mooigetal(ORT(1, employeeNo, Gtv)) & "</OnrTsl>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Dim Totalverloftijd As Double = UrenVerlof(employeeNo, Gtv, 0)

            Fase = 440
            ' The Verlof wrapper is opened only when at least one of the five leave slots is
            ' non-zero. The closing check at the end uses the same condition, so the open and
            ' close tags always pair.
            If UrenVerlof(employeeNo, Gtv, 0) <> 0 Or
                       UrenVerlof(employeeNo, Gtv, 1) <> 0 Or
                       UrenVerlof(employeeNo, Gtv, 2) <> 0 Or
                       UrenVerlof(employeeNo, Gtv, 3) <> 0 Or
                       UrenVerlof(employeeNo, Gtv, 4) <> 0 Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<Verlof>"
                myStreamWriter.WriteLine(X)
            End If

            ' Slots 0 to 4 map in order to the codes LLP, OSP, OBD, SBL and ONB. Each slot writes
            ' its code and hours only when its hours are non-zero.
            If UrenVerlof(employeeNo, Gtv, 0) <> 0 Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<CdSrtVerl>LLP</CdSrtVerl>"
                myStreamWriter.WriteLine(X)

                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<UrenVerl>" & Mooigetal(UrenVerlof(employeeNo, Gtv, 0)) & "</UrenVerl>"
                myStreamWriter.WriteLine(X)
            End If

            If UrenVerlof(employeeNo, Gtv, 1) <> 0 Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<CdSrtVerl>OSP</CdSrtVerl>"
                myStreamWriter.WriteLine(X)

                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<UrenVerl>" & Mooigetal(UrenVerlof(employeeNo, Gtv, 1)) & "</UrenVerl>"
                myStreamWriter.WriteLine(X)
            End If

            If UrenVerlof(employeeNo, Gtv, 2) <> 0 Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<CdSrtVerl>OBD</CdSrtVerl>"
                myStreamWriter.WriteLine(X)

                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<UrenVerl>" & Mooigetal(UrenVerlof(employeeNo, Gtv, 2)) & "</UrenVerl>"
                myStreamWriter.WriteLine(X)
            End If

            If UrenVerlof(employeeNo, Gtv, 3) <> 0 Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<CdSrtVerl>SBL</CdSrtVerl>"
                myStreamWriter.WriteLine(X)

                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<UrenVerl>" & Mooigetal(UrenVerlof(employeeNo, Gtv, 3)) & "</UrenVerl>"
                myStreamWriter.WriteLine(X)
            End If

            If UrenVerlof(employeeNo, Gtv, 4) <> 0 Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<CdSrtVerl>ONB</CdSrtVerl>"
                myStreamWriter.WriteLine(X)

                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<UrenVerl>" & Mooigetal(UrenVerlof(employeeNo, Gtv, 4)) & "</UrenVerl>"
                myStreamWriter.WriteLine(X)
            End If

            If UrenVerlof(employeeNo, Gtv, 0) <> 0 Or
                       UrenVerlof(employeeNo, Gtv, 1) <> 0 Or
                       UrenVerlof(employeeNo, Gtv, 2) <> 0 Or
                       UrenVerlof(employeeNo, Gtv, 3) <> 0 Or
                       UrenVerlof(employeeNo, Gtv, 4) <> 0 Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "</Verlof>"
                myStreamWriter.WriteLine(X)
            End If
            Fase = 499
            X = vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "</Werknemersgegevens>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            ' Called after Werknemersgegevens is closed, and before the tests below that read
            ' CdAardArbVerh.
            DoeEmpSector(Gtv)

            ' For ZW declarations, relation type "7" ends the sub here, and Fase 2000 marks that
            ' exit.
            If CdAardArbVerh = "7" And UpaVoorZW Then
                Fase = 2000
                Exit Sub
            End If
            ' The income code from Emp(70) goes through an integer conversion and back to a string
            ' before it is compared with the two-digit codes.
            Dim E As String = IntegerToString(ConvertToInt32(Emp(70)))
            ' For ZW declarations, only income codes 11, 13, 15, 17, 61 and 63 go on to regulation
            ' data. Other codes are noted in the list box and the sub exits. Declarations that are
            ' not ZW always continue.
            If UpaVoorZW And E <> "11" And
                    E <> "13" And
                    E <> "15" And
                    E <> "17" And
                    E <> "61" And
                    E <> "63" Then
                Fase = 2008
                LL.Items.Add("Wn " & EmpNr & " inkomenscode = " & E & " derhalve worden geen regelinggegevens aangeleverd.")
                Exit Sub
            End If
            UpaRegelingGegevens(Gtv)

        Catch ex As Exception
            ' The error is reported without being rethrown, so the caller still writes the closing
            ' tags for the employee.
            ErModule = "UPA - FrmLog3 - Sub UpaWerknemersgegevens" : ErPres()
        End Try
    End Sub

End Class
