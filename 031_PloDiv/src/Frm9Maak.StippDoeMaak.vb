' Builds one fixed-width text record per employee and group from the first selected employer's
' data, collects the records in ER and writes them to the file at DoelPadNaam. The employer data
' is read first, and its WG fields decide which line codes apply. Each employee's slips are then
' read booking by booking into the ten-group totals GrPens, GrPensWG and Suren. Each group with a
' positive total becomes a record. All of this state lives in class-level fields shared with the
' called helpers, so those helpers must run in the order shown. Fase changes at each stage, so its
' value when an exception reaches the Catch shows how far the run got.
#Region "Imports"
Imports System.IO
Imports SelnoDor.GeneralFunctions
#End Region

Partial Public Class Frm9Maak
    Inherits System.Windows.Forms.Form

    Public Sub StippDoeMaak()    '16-05-2024

        Try
            Fase = 0
            ErBnaam = ""
            Fase = 2
            AantalWGs = 0
            TotLoonLH = 0
            TotLoonSvw = 0
            TotLH = 0
            VolgNr = 0
            PB1.Visible = False                                           '3-01-2018
            Dim Tel As Integer = WgSelectDexLaatste + 1                   '3-01-2018
            If Tel <= 0 Then Tel = 1
            PB2.Minimum = 0
            PB2.Value = 0                                                 '3-01-2018

            ' When HelemaalOver is set, the list keeps the lines from the previous pass and the
            ' flag is cleared. Otherwise the list starts empty.
            If HelemaalOver = True Then
                HelemaalOver = False
            Else
                LL.Items.Clear()                                              '15-08-2024
            End If
            Fase = 9
            LL.Items.Add("Doel = " & DoelPadNaam)                        '26-08-2022
            LL.Items.Add("LBnummer = " & EigenLB)                        '26-08-2022
            LL.Items.Add("LBnr akk = " & EigenLBnr)                      '26-08-2022
            LL.Items.Add("UVInummer = " & EigenUVI)                      '26-08-2022
            LL.Items.Add("UVInr akk = " & EigenUVInr)                    '26-08-2022
            LL.Items.Add("Inzender = " & Inzender)                       '26-08-2022
            LL.Items.Add("Bestand - " & DoelPadNaam)                     '26-08-2022
            LL.Items.Add("Aantal wgs = " & WgSelectDexLaatste)           '1-05-2018
            Fase = 10

            Fase = 19
            TotLoonLH = 0
            TotLoonSvw = 0
            TotLH = 0
            PensLoon = 0
            TotPensLoon = 0
            AantalRecords = 0

            InhNr = 0 : VolgNr = 0                                        '16-05-2024
            ' Clears slots 1 to 10000 of ER and PrGeg, so both arrays must reach index 10000 or
            ' the loop throws into the Catch.
            For Tel = 1 To 10000
                ER(Tel) = ""
                For Kol As Integer = 0 To 3
                    PrGeg(Tel, Kol) = ""                                      '9-08-2019
                Next
            Next
            ERlaatste = 0
            ' VolgNr goes from 0 to 1 here, so the period dates come from row 1 of TV.
            VolgNr = VolgNr + 1
            DDvan = CDatum(TV(VolgNr, 2), "00/00/0000")                  '2-01-2018
            DDtm = CDatum(TV(VolgNr, 3), "00/00/0000")                   '2-01-2018
            ' Only the first selected entry is processed, and its first three characters give the
            ' employer number used in the path and in every later read.
            WgNr = WgSelectDex(1).Substring(0, 3)                        '16-02-2023
            Bnaam = Pad & WgNr & "\" & WgNr & "wg.dat"                   '4-08-2022
            LL.Items.Add("Openen en lezen " & Bnaam)
            LeesWgStam()                                                  '2-01-2018         
            Fase = 23
            For Tel = 1 To 10000
                EmpDex(Tel) = ""
            Next
            InhNr = 0
            InhNr2 = 0
            InhNr3 = 0
            InhNr4 = 0
            CN1 = ""
            CN2 = ""
            CN3 = ""
            CN4 = ""
            ' Scans 30 WG slots at index Tel*30+43 (73, 103, … 943). Fout stops one slot from
            ' filling two numbers, and each number takes only the first free match. For example,
            ' with 130 in slots 2 and 7 and 141 in slot 5, InhNr=2, InhNr2=5, InhNr3=7 and
            ' InhNr4=0.
            For Tel = 1 To 30                                             '16-05-2024
                Fout = 0 'niks aan de hand                                '16-05-2024
                If Val(WG((Tel * 30) + 43)) = 130 And InhNr = 0 Then InhNr = Tel : Fout = 1     'Pensioen                                                '16-05-2024
                If Fout = 0 And Val(WG((Tel * 30) + 43)) = 141 And InhNr2 = 0 Then InhNr2 = Tel : Fout = 1     'Pensioen                               '16-05-2024
                If Fout = 0 And Val(WG((Tel * 30) + 43)) = 130 And InhNr3 = 0 Then InhNr3 = Tel : Fout = 1     'Pensioen                               '16-05-2024
                If Fout = 0 And Val(WG((Tel * 30) + 43)) = 141 And InhNr4 = 0 Then InhNr4 = Tel : Fout = 1     'Pensioen                               '16-05-2024
            Next
            If InhNr > 0 Or InhNr2 > 0 Or InhNr3 > 0 Or InhNr4 > 0 Then     '16-05-2024
                ' Str puts a leading space before non-negative numbers, so InhNr=2 gives " 202"
                ' and " 702". A number that was never found stays 0 and gives " 200" and " 700".
                LkA = Str(200 + InhNr)
                LkB = Str(700 + InhNr)
                LL.Items.Add("Loonkodes waaronder de pensioenpremie is geboekt: " & LkA & " en " & LkB)
                Lk2A = Str(200 + InhNr2)                                        '16-05-2024
                Lk2B = Str(700 + InhNr2)                                        '16-05-2024
                LL.Items.Add("Loonkodes waaronder de pensioenpremie is geboekt: " & Lk2A & " en " & Lk2B)
                Lk3A = Str(200 + InhNr3)
                Lk3B = Str(700 + InhNr3)
                LL.Items.Add("Loonkodes waaronder de pensioenpremie is geboekt: " & Lk3A & " en " & Lk3B)
                Lk4A = Str(200 + InhNr4)                                        '16-05-2024
                Lk4B = Str(700 + InhNr4)                                        '16-05-2024
                LL.Items.Add("Loonkodes waaronder de pensioenpremie is geboekt: " & Lk4A & " en " & Lk4B)
            Else
                ' Reached only when none of the 30 slots holds 130 or 141.
                MsgBox("Deze werkgever heeft geen inhouding Pensioen Stiplu!")           '30-07-2020
                QuitApplication()
            End If                                                         '8-06-2023
            Fase = 25
            LeesLoonKode(WgNr)
            Fase = 27
            LeesEmpDex()
            For EmpTel As Integer = 1 To EmpLaatste
                ' Maximum is set before Value, so the first assignment of 1 stays in range. Value
                ' rises only for employees whose slip data was found.
                PB2.Maximum = EmpLaatste + 1                              '3-01-2018
                If EmpTel = 1 Then PB2.Value = 1                          '3-01-2018
                Fase = 101
                ' An EmpDex entry shorter than four characters makes Substring throw, which ends
                ' the whole run in the Catch.
                EmpNr = EmpDex(EmpTel).Substring(0, 4)
                WgEMWn = WgNr & "E" & EmpNr
                Fase = 103
                LeesEmpStam()

                EmpWelDoen = True                                             '10-08-2019
                Fase = 117
                If EmpWelDoen = True Then
                    EmpDdPerTm = TV(VolgNr, 3)
                    TellersNaarNul()
                    LeesSlipFile(WgNr, EmpNr)               '7-11-2020      '####################################################
                    Fase = 121
                    ' "LEEG" in lsf(1, 1) marks an employee with no slip data. Such an employee
                    ' gets no records and is neither counted nor shown on the progress bar.
                    If lsf(1, 1) <> "LEEG" Then
                        ' The ten group totals are cleared for each employee, because
                        ' StippBoekingTellen adds to them across all of that employee's bookings.
                        For Tel = 0 To 9
                            GrPens(Tel) = 0
                            GrPensWG(Tel) = 0
                            Suren(Tel) = 0
                        Next
                        Dim BoekNr As Integer = 0                             '16-05-2024
                        BoeknEind = False
                        ' Bookings are read as 1, 2, 3… until LeesBoeking leaves "LEEG" in SL(1,
                        ' 1). BoekingControles can turn BoekingWelDoen off, which skips counting
                        ' for that booking only.
                        Do Until BoeknEind = True
                            BoekNr = BoekNr + 1                               '16-05-2024            
                            Fase = 127
                            BoekingWelDoen = True                                     '10-08-2019
                            LeesBoeking(BoekNr)                      '13-08-2024
                            If SL(1, 1) = "LEEG" Then
                                BoeknEind = True
                            Else
                                BoekingWelDoen = True
                                BoekingControles()                   '2-07-2024
                                Fase = 249
                                If BoekingWelDoen = True Then
                                    ' The done-flags and LD are reset before each booking is
                                    ' counted. After the loop, LD keeps the value left by the last
                                    ' counted booking.
                                    LKAgedaan = False : LKBgedaan = False
                                    LK2Agedaan = False : LK2Bgedaan = False
                                    LK3Agedaan = False : LK3Bgedaan = False
                                    LK4Agedaan = False : LK4Bgedaan = False     '16-05-2024
                                    LD = 0
                                    StippBoekingTellen()
                                End If                                         '10-08-2019
                                Fase = 6057                              '15-08-2024
                            End If
                        Loop
                    End If                                                    '10-08-2019
                    If lsf(1, 1) <> "LEEG" Then

                        For GrNr As Integer = 0 To 9
                            ' A group with no pension of its own takes the employer figure from
                            ' GrPensWG.
                            If GrPens(GrNr) = 0 And GrPensWG(GrNr) > 0 Then GrPens(GrNr) = GrPensWG(GrNr) '16-04-2018
                            ' Math.Round uses banker's rounding here, so 2.5 hours becomes 2 and
                            ' 3.5 becomes 4.
                            Suren(GrNr) = Math.Round(Suren(GrNr))
                        Next
                        For GrNr As Integer = 0 To 9
                            Getal = GrPens(GrNr)                                  '8-06-2023
                            If GrPens(GrNr) > 0 Then
                                LD = Math.Round(LD, 0)                                   '10-08-2019
                                ' Converts the amount to whole cents. For example, 12.345 becomes
                                ' 1234.5, which Int cuts to 1234.
                                GrPens(GrNr) = GrPens(GrNr) * 100
                                GrPens(GrNr) = Int(Math.Round(GrPens(GrNr), 2))
                                ' Each employee adds one record per group with a positive total.
                                ' ERlaatste is both the record count and the PrGeg row.
                                ERlaatste = ERlaatste + 1
                                PrGeg(ERlaatste, 0) = EmpNr & " " & Trim(Emp(1)) & Trim(Emp(2))
                                PrGeg(ERlaatste, 1) = Suren(GrNr)                                        '11/08/2020
                                PrGeg(ERlaatste, 2) = GrPens(GrNr).ToString
                                ' R is extended below and is not reset in this method, so the
                                ' record starts with whatever R holds after this call.
                                StippDoeRecordNAW(GrNr)                                                   '26-08-2022
                                Cnrs(GrNr, ConvertToInt32(EmpNr)) = True
                                '--- uurloon ------------------------------------------------------------------------------------------

                                Oude = Math.Abs(Suren(GrNr))
                                ' The hours field is three digits. Longer values keep their first
                                ' three digits (1234 gives "123"), and shorter ones are
                                ' zero-padded (7 gives "007"). The sign comes from LD, not from
                                ' Suren.
                                If Len(Oude) > 3 Then Oude = Oude.Substring(0, 3)
                                Do Until Len(Oude) >= 3
                                    Oude = "0" & Oude
                                Loop
                                If LD < 0 Then Oude = "-" & Oude Else Oude = " " & Oude
                                R = R & Oude

                                ' The amount field is 18 zero-padded digits plus a sign. For
                                ' example, 1234 cents becomes " 000000000000001234".
                                Oude = GrPens(GrNr)                                        '16-08-2021
                                If Len(Oude) > 18 Then Oude = Oude.Substring(0, 18)
                                Do Until Len(Oude) >= 18
                                    Oude = "0" & Oude
                                Loop
                                If LD < 0 Then Oude = "-" & Oude Else Oude = " " & Oude    '10-08-2019
                                R = R & Oude

                                ' After the amounts come 34 blank positions and then Emp(26), cut
                                ' or padded with spaces to exactly 50 characters.
                                Dim DefR As String = Space(34)
                                R = R & DefR
                                Dim DefT As String = Emp(26)
                                If DefT.Length > 50 Then DefT = DefT.Substring(0, 50)
                                Do Until DefT.Length >= 50
                                    DefT = DefT & " "
                                Loop
                                R = R & DefT                                      '8-07-2020
                                ' TekenCheck works on X, so R is copied into X and taken back
                                ' afterwards.
                                X = R                                             '25-03-2023
                                TekenCheck()                                      '15-08-2024
                                R = X


                                ' The record is stored in upper case, so every character is
                                ' uppercased in the file.
                                ER(ERlaatste) = UCase(R)                               '8-06-2023           
                            End If                                         '10-08-2019
                        Next
                        AantalEmps = AantalEmps + 1
                        PB2.Value = PB2.Value + 1                            '3-01-2018
                    End If
                End If
            Next                                                 '10-08-2019         
            Fase = 400
            ' HelemaalOver was cleared at the start of the method, so a True value here was set by
            ' one of the calls made during this run.
            If HelemaalOver = True Then                                       '25-02-2021 vanwege melding op 18-01-2021 en infest 13003
                QuitApplication()
            End If
            LL.Items.Add("Werknemers klaar. Bestand schrijven " & DoelPadNaam)
            PB1.Value = PB1.Value + 1                                 '3-01-2018
            Fase = 500
            Fase = 11 : ErBnaam = DoelPadNaam                            '30-08-2022 '8-06-2023
            ' File.CreateText replaces any existing file at this path and writes UTF-8.
            myStreamWriter = File.CreateText(ErBnaam)                 '3-01-2018
            ' StippInstelRecord runs after the writer is opened and before any ER record is
            ' written.
            StippInstelRecord()                                           '8-07-2020
            For RecNr As Integer = 1 To ERlaatste                         '25-03-2023
                ' Characters 30 to 39 of each record are echoed to the list, with Mid counting
                ' from 1.
                LL.Items.Add(Mid(ER(RecNr), 30, 10))                     '8-06-2023
                myStreamWriter.Write(ER(RecNr) & Environment.NewLine)      '3-01-2018 8-06-2023
            Next                                                                  '25-03-2023
            ' Flushing and closing the writer finishes the file before the employer's sequence
            ' number is written back.
            myStreamWriter.Flush()
            myStreamWriter.Close()
            ' The employer keeps this file's sequence number, so the next file gets the next one.
            WG(31) = NweVolgNr
            SchrijfWgStam()

        Catch ex As Exception
            ' ErModule names this routine before ErPres is called, and Fase still holds the last
            ' stage reached.
            ErModule = "PloDiv(dn) - Frm9Maak - StippDoeMaak"
            ErPres()                                                       '7-09-2021
        End Try
    End Sub

End Class
