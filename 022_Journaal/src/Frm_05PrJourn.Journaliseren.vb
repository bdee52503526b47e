' Builds an index of the journal files in a folder, loads one journal file into the shared
' three-dimensional array Aa, and posts the rows of a slip held in SL into Aa and PerList.
' Indexeer scans the folder for names ending in "JRN", stores them in index and sets PerList for
' each period seen from that period's first file. LeesGeboektJournaal clears Aa and fills it from
' one comma-separated file. Journaliseer walks the slip rows and, through ErIn, books each one
' against a pair of accounts looked up in LK, WG, ResStam or Grt2. All three record their progress
' in Fase and ErBnaam before ErPres is called from their catch blocks.
Imports SelnoDor.BaseForm
Imports SelnoDor.BasePanel
Imports SelnoDor.Digit
Imports SelnoDor.GeneralFunctions
Imports SelnoDor.SelnoDorDataSet
Imports SelnoDor.SharedDeclarations


Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

#Region "Variable declaration"

#End Region

    ''' <summary>
    ''' Fills index(1..T) with the matching file names in the order Dir returns them, not by date.
    ''' It also sets JRNlaatste to the number found and HoogsteVolgnr to the highest three-digit
    ''' sequence number in those names.
    ''' </summary>
    Public Sub Indexeer()
        Try
            Fase = 0
            ErBnaam = ""
            Dim Bestand As String
            ' Indexed by the two-digit period taken from the file name, so any period above 100
            ' raises an exception and ends the scan in the catch block.
            Dim Temp(100) As Boolean ' vlag die op True wordt gezet als er minstens één boeking in de betreffende periode is geboekt.
            Fase = 2
            Dim T As Integer = 0
            JRNlaatste = 0
            HoogsteVolgnr = 0
            ' Dir with a path starts the listing. Each later call to Dir() with no argument
            ' returns the next name, and an empty string once the listing is done.
            Bestand = Dir(Pad & WgNr & "\", vbNormal)
            ErBnaam = Bestand
            Fase = 4
            Do Until Bestand = ""
                If Bestand <> "." And Bestand <> ".." Then
                    If UCase$(Microsoft.VisualBasic.Right(Bestand, 3)) = "JRN" Then
                        Fase = 6
                        T = T + 1  ' de gegevens staan in het bestand maar niet op volgorde van datum
                        index(T) = Bestand
                        ' Characters 4 to 6 of the name hold the sequence number and characters 7
                        ' and 8 hold the period. A name whose characters 4 to 8 read "01203" gives
                        ' sequence number 12 and period 3.
                        Dim volgnr As Integer = ConvertToInt32(Bestand.Substring(3, 3))
                        If volgnr > HoogsteVolgnr Then
                            HoogsteVolgnr = volgnr
                        End If

                        ' De onderstaande twee 'if-statements' zorgen ervoor dat bij elke periode
                        ' met minstens één record er een datum komt.

                        Fase = 8
                        Temp(Convert.ToInt32(Mid(Bestand, 7, 2))) = True  'per van boeking in bestand
                        Fase = 10
                        If Temp(Convert.ToInt32(Mid(Bestand, 7, 2))) = True Then
                            ' Only the first file met for a period is read, so later files for the
                            ' same period leave its PerList entry as it is.
                            If PerList(Convert.ToInt32(Mid(Bestand, 7, 2))) = "" Then ' als er in perlist nog geen datum is op vul hem met eerste datum van bestand
                                Fase = 12   ' vul de datums in
                                Bnaam = Pad & WgNr & "\" & Bestand
                                LeesJournaalBoeking(Bnaam, 0)
                                Fase = 1619
                                ' Reads the date text from the position where LeesJournaalBoeking
                                ' left it in Aa for the current Per.
                                PerList(Convert.ToInt32(Mid(Bestand, 7, 2))) = Aa(1, 2, Per).ToString
                            End If
                        End If
                    End If
                End If
                Bestand = Dir()  ' volgende bestand
            Loop
            ' Set only after the whole listing has been read. If an exception occurs during the
            ' scan, JRNlaatste stays 0.
            JRNlaatste = T
            Fase = 20
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - Sub Indexeer"
            ErPres()
        End Try ' End Sub Indexeer
    End Sub

#Region "--- Sub Inlezen"

    ''' <summary>
    ''' Clears Aa and then stores every field of the file jBnaam in Aa(row, field, period). Row and
    ''' field numbers both start at 1, and the period comes from the file name.
    ''' </summary>
    Public Sub LeesGeboektJournaal(jBnaam As String)
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 0
            Dim per As Integer
            Dim kol As Integer
            Dim i, sp, veld As Integer
            Fase = 3
            ' Clears the first index 0..100, the second index 0..100 and the period index 1..100,
            ' so period 0 keeps its values.
            For per = 0 To 100
                For kol = 0 To 100
                    For i = 1 To 100
                        Aa(kol, per, i) = 0
                    Next
                Next
            Next
            Fase = 5
            ErBnaam = jBnaam
            ' Uses the same name layout as Indexeer: characters 7 and 8 give the period and
            ' characters 4 to 6 give HistNr. Pvan and Ptm are both set to that single period.
            Dim Periode As Integer = Convert.ToInt32(Mid(System.IO.Path.GetFileName(jBnaam), 7, 2))
            Pvan = Periode
            Ptm = Periode
            HistNr = DoubleToString(Val(Mid(System.IO.Path.GetFileName(jBnaam), 4, 3)))
            Spec = False
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(ErBnaam)
                Fase = 6
                MyReader.TextFieldType = FileIO.FieldType.Delimited
                MyReader.Delimiters = New String() {","}
                Dim currentRow As String()
                Try
                    While Not MyReader.EndOfData
                        currentRow = MyReader.ReadFields()
                        sp = sp + 1
                        For ofs = 0 To currentRow.Length - 1
                            veld = veld + 1
                            Oude = currentRow(ofs)
                            Aa(sp, veld, Periode) = Val(AanhalingstekensWeg(Oude))
                        Next
                        ' Field numbering restarts at 1 for each row, while sp keeps counting rows
                        ' across the whole file.
                        veld = 0
                    End While
                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    ErBnaam = ErBnaam & " malformed"
                    ErPres()
                Catch ex As Exception
                    ErPres()
                End Try
            End Using
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - Sub Indexeer"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Sub Journaliseer"

    ''' <summary>
    ''' Books the current slip. It sets the period and its date, posts each detail row from row 20
    ''' onward as a paired entry, then adds the totals for codes 410 and 411, subsidies, the
    ''' home-sale benefit and the WvenA levy.
    ''' </summary>
    Private Sub Journaliseer()
        Try
            ErBnaam = ""
            Fase = 0
            Fase = 5  '  Journaliseer
            ' SpT counts calls. When Spec is set, the period, date and column 4 of slip row 1 are
            ' kept in column SpT of Specs, together with EmpDex(Tel).
            SpT = SpT + 1 ' splitten 
            If Spec = True Then  ' Splitten van journaliseer 
                Specs(0, SpT) = EmpDex(Tel)
                Specs(1, SpT) = SL(1, 2)
                Specs(2, SpT) = SL(1, 3)
                Specs(3, SpT) = SL(1, 4)
            End If
            If Keuze = 1 Then
                Fase = 9
                If Boeken = True Then
                    Fase = 11
                    Per = TVperiode
                    Oude = DDtm.Day.ToString
                    If Len(Oude) = 1 Then Oude = "0" & Oude
                    Dim Mand = DDtm.Month.ToString
                    If Len(Mand) = 1 Then Mand = "0" & Mand
                    ' Builds dd-MM-yyyy. The year is the last four characters of the short date
                    ' string, so it depends on a culture whose short date ends in the year.
                    Oude = Oude & "-" & Mand & "-" & Microsoft.VisualBasic.Right(DDtm.ToShortDateString, 4)
                    PerList(TVperiode) = Oude
                Else
                    Fase = 15
                    Per = TVperiode
                    Oude = DDtm.Day.ToString
                    If Len(Oude) = 1 Then Oude = "0" & Oude
                    Dim Mand = DDtm.Month.ToString
                    If Len(Mand) = 1 Then Mand = "0" & Mand
                    Oude = Oude & "-" & Mand & "-" & Microsoft.VisualBasic.Right(DDtm.ToShortDateString, 4)
                    PerList(TVperiode) = Oude
                End If
            Else
                Fase = 19
                ' Without Keuze 1, the period number and its date text come from slip row 1,
                ' columns 2 and 3.
                Per = Convert.ToInt32(SL(1, 2))
                PerList(Per) = SL(1, 3)
            End If
            Fase = 21
            Dim T As Integer = 19
            ' The end marker is checked before T is raised, so rows 20 up to the row before
            ' "EINDESLIP" are posted. If row 20 is the marker, nothing is posted. A code that does
            ' not parse as an integer raises an exception, and the rest of the method is skipped.
            Do While SL(T + 1, 1) <> "EINDESLIP"
                Fase = 23
                T = T + 1
                ErBnaam = T & "  xx  " & SL(T, 1)
                ' Each code range picks two accounts. Tek holds the sign of each ErIn call: 1 for
                ' one account and -1 for the other. Codes 100 to 199 take their accounts from
                ' columns 5 and 6 of LK, at row code minus 100.
                If Convert.ToInt32(SL(T, 1)) >= 100 And Convert.ToInt32(SL(T, 1)) < 200 Then
                    Fase = 26
                    GT = Convert.ToInt32(LK(5, Convert.ToInt32(SL(T, 1)) - 100))  ' geen crediteuren in geplaveide code
                    Tek = 1
                    ErIn(GT, T)
                    Fase = 261
                    ErBnaam = SL(T, 1)
                    ErBnaam = LK(6, Convert.ToInt32(SL(T, 1)) - 100)
                    GT = Convert.ToInt32(LK(6, Convert.ToInt32(SL(T, 1)) - 100))
                    Tek = -1
                    Fase = 262
                    ErIn(GT, T)
                    Getal = Aa(1, 0, 1)
                    Fase = 263
                ElseIf Convert.ToInt32(SL(T, 1)) >= 200 And Convert.ToInt32(SL(T, 1)) < 300 Then
                    Fase = 29
                    ' WG holds 30 entries per item. Code 205 books WG(179) with sign -1 and
                    ' WG(180) with sign 1.
                    GT = Convert.ToInt32(WG(((Convert.ToInt32(SL(T, 1)) - 200) * 30) + 29))
                    Tek = -1
                    Fase = 291
                    ErIn(Convert.ToInt32(GT), T)
                    Fase = 292
                    GT = Convert.ToInt32(WG(((Convert.ToInt32(SL(T, 1)) - 200) * 30) + 30))
                    Tek = 1
                    Fase = 293
                    ErIn(Convert.ToInt32(GT), T)
                    Fase = 294
                ElseIf Convert.ToInt32(SL(T, 1)) >= 300 And Convert.ToInt32(SL(T, 1)) < 400 Then
                    Fase = 34
                    GT = Convert.ToInt32(WG(((Convert.ToInt32(SL(T, 1)) - 300) * 30) + 29))
                    Tek = -1
                    Fase = 341
                    ErIn(Convert.ToInt32(WG(((Convert.ToInt32(SL(T, 1)) - 300) * 30) + 29)), T)
                    Fase = 342
                    GT = Convert.ToInt32(WG(((Convert.ToInt32(SL(T, 1)) - 300) * 30) + 30))
                    Tek = 1
                    Fase = 343
                    ErIn(Convert.ToInt32(WG(((Convert.ToInt32(SL(T, 1)) - 300) * 30) + 30)), T)
                    Fase = 344
                ElseIf Convert.ToInt32(SL(T, 1)) >= 700 And Convert.ToInt32(SL(T, 1)) < 800 Then
                    Fase = 39

                    ' Geplaveide saldolijsten hebben geen crediteurnrs.
                    Dim p As Integer = (Convert.ToInt32(SL(T, 1)) - 700) * 30 + 20
                    Dim posS As Integer = p + 2   ' positie van AD en WNS creditnummer/naam. 
                    If WG(posS) = "WNSWAOBASIS*" Then   ' alleen crediteurnummer is van belang, niet naam
                        ' Is de code actief?
                        Dim posCNR As Integer = p + 8 ' positie crediteurnummer
                        Dim Credcode As String = WG(posCNR)
                        Dim CrnrA As Integer

                        If Not String.IsNullOrWhiteSpace(Credcode) AndAlso IsNumeric(Credcode) Then
                            CrnrA = Convert.ToInt32(Credcode)
                        End If

                        ' Is de code redelijk, hoeft niet.
                        Dim posCBdrag As Integer = p + 10 ' positie zum(dr, cr)
                        Dim Bdrag As String = WG(posCBdrag)
                        Dim BdragA As Integer

                        If Not String.IsNullOrWhiteSpace(Bdrag) AndAlso IsNumeric(Bdrag) Then
                            BdragA = Convert.ToInt32(Bdrag)
                        End If

                    End If

                    GT = Convert.ToInt32(WG(((Convert.ToInt32(SL(T, 1)) - 700) * 30) + 28))
                    Tek = 1
                    Fase = 391
                    ErIn(Convert.ToInt32(WG(((Convert.ToInt32(SL(T, 1)) - 700) * 30) + 28)), T)
                    Fase = 392
                    GT = Convert.ToInt32(WG(((Convert.ToInt32(SL(T, 1)) - 700) * 30) + 30))
                    Tek = -1
                    Fase = 393
                    ErIn(Convert.ToInt32(WG(((Convert.ToInt32(SL(T, 1)) - 700) * 30) + 30)), T)
                ElseIf Convert.ToInt32(SL(T, 1)) >= 800 And Convert.ToInt32(SL(T, 1)) < 900 Then
                    Fase = 46
                    GT = Convert.ToInt32(WG(((Convert.ToInt32(SL(T, 1)) - 800) * 30) + 28))
                    Tek = 1
                    Fase = 461
                    ErIn(Convert.ToInt32(WG(((Convert.ToInt32(SL(T, 1)) - 800) * 30) + 28)), T)
                    Fase = 462
                    GT = Convert.ToInt32(WG(((Convert.ToInt32(SL(T, 1)) - 800) * 30) + 30))
                    Tek = -1
                    Fase = 463
                    ErIn(Convert.ToInt32(WG(((Convert.ToInt32(SL(T, 1)) - 800) * 30) + 30)), T)
                ElseIf Convert.ToInt32(SL(T, 1)) >= 951 And Convert.ToInt32(SL(T, 1)) <= 959 Then
                    Fase = 52
                    ' Codes 951 to 959 use ResStam rows 1 to 9. Rows whose column 9 is from 16 to
                    ' 19 are not booked. Other rows book column 16 with sign 1 and column 17 with
                    ' sign -1.
                    If Not (Convert.ToInt32(ResStam(Convert.ToInt32(SL(T, 1)) - 950, 9)) >= 16 And Convert.ToInt32(ResStam(Convert.ToInt32(SL(T, 1)) - 950, 9)) <= 19) Then
                        Fase = 54
                        GT = Convert.ToInt32(ResStam(Convert.ToInt32(SL(T, 1)) - 950, 16))
                        Tek = 1
                        Fase = 541
                        ErIn(Convert.ToInt32(ResStam(Convert.ToInt32(SL(T, 1)) - 950, 16)), T)
                        Fase = 542
                        GT = Convert.ToInt32(ResStam(Convert.ToInt32(SL(T, 1)) - 950, 17))
                        Tek = -1
                        Fase = 543
                        ErIn(Convert.ToInt32(ResStam(Convert.ToInt32(SL(T, 1)) - 950, 17)), T)
                        Fase = 544
                    End If

                ElseIf Convert.ToInt32(SL(T, 1)) = 401 Then
                    Fase = 59
                    GT = Grt2(1)
                    Tek = 1
                    ErIn(Convert.ToInt32(Grt2(1)), T)
                    GT = Grt2(2)
                    Tek = -1
                    ErIn(Convert.ToInt32(Grt2(2)), T)
                ElseIf Convert.ToInt32(SL(T, 1)) = 402 Then
                    Fase = 64
                    GT = Grt2(3)
                    Tek = 1
                    ErIn(Convert.ToInt32(Grt2(3)), T)
                    GT = Grt2(4)
                    Tek = -1
                    ErIn(Convert.ToInt32(Grt2(4)), T)
                ElseIf Convert.ToInt32(SL(T, 1)) = 410 Then
                    Fase = 68
                    GT = Grt2(5)
                    Tek = -1
                    ErIn(Convert.ToInt32(Grt2(5)), T)
                    GT = Grt2(6)
                    Tek = 1
                    ErIn(Convert.ToInt32(Grt2(6)), T)
                ElseIf Convert.ToInt32(SL(T, 1)) = 411 Then
                    Fase = 72
                    GT = Grt2(7)
                    Tek = -1
                    ErIn(Convert.ToInt32(Grt2(7)), T)
                    GT = Grt2(8)
                    Tek = 1
                    ErIn(Convert.ToInt32(Grt2(8)), T)
                ElseIf Convert.ToInt32(SL(T, 1)) = 499 Then ' Niet opgenomen LH's
                    Fase = 76
                    GT = Grt2(13)
                    Tek = 1
                    ErIn(Convert.ToInt32(Grt2(13)), T)
                    GT = Grt2(14)
                    Tek = -1
                    ErIn(Convert.ToInt32(Grt2(14)), T)
                ElseIf Convert.ToInt32(SL(T, 1)) = 900 Then
                    Fase = 84
                    GT = Grt2(9)
                    Tek = 1
                    ErIn(Convert.ToInt32(Grt2(9)), T)
                    GT = Grt2(10)
                    Tek = -1
                    ErIn(Convert.ToInt32(Grt2(10)), T)
                ElseIf Convert.ToInt32(SL(T, 1)) = 901 Then
                    Fase = 91
                    GT = Grt2(11)
                    Tek = 1
                    ErIn(Convert.ToInt32(Grt2(11)), T)
                    GT = Grt2(12)
                    Tek = -1
                    ErIn(Convert.ToInt32(Grt2(12)), T)
                End If
                ' Getal keeps the last account number used. For a code that matches no branch, it
                ' keeps the value from the previous row.
                Getal = GT
            Loop
            Fase = 103
            Fase = 213
            ' LH (501/542) en EH (510/542) plus
            T = 19
            Do While SL(T + 1, 1) <> "EINDESLIP"
                Fase = 216
                T = T + 1
                ' Adds the column-3 amounts of every row with code 410 or 411 to the running total
                ' for the period. The total is never reset here, so repeated calls keep adding to
                ' it.
                If Convert.ToInt32(SL(T, 1)) >= 410 And Convert.ToInt32(SL(T, 1)) < 412 Then
                    Fase = 219
                    LHplusEH(Per) = LHplusEH(Per) + Val(SL(T, 3))
                End If
            Loop

            ' Subsidies in saldolijst SUBS , bijv. o.g.v. koop van een leasewoning
            SubsidiesGeprint = False
            If DoeOokSubsLkv = True Then
                ' Calls Subsidies once for each of the four values in slip row 12, columns 6 to 9.
                Subsidies(Val(SL(12, 6)))
                Subsidies(Val(SL(12, 7)))
                Subsidies(Val(SL(12, 8)))
                Subsidies(Val(SL(12, 9)))
            End If

            ' Als er vrom na is ingevuld:  Voordeel uit hoofde van eigen woning bij verkoop
            If Val(SL(4, 4)) <> 0 Then
                Fase = 331
                ' Row 0 of Aa is never used for a booking here. A zero in SL(1,5) is replaced by
                ' "1" before it is used as the first index.
                If Convert.ToInt32(SL(1, 5)) = 0 Then SL(1, 5) = "1"
                GT = Grt2(15)
                ' Books the amount in SL(4,4) as a pair that nets to zero: plus on account
                ' Grt2(15) and minus on account Grt2(16), for the current period.
                Aa(Convert.ToInt32(SL(1, 5)), GT, Per) = Aa(Convert.ToInt32(SL(1, 5)), GT, Per) + Val(SL(4, 4))
                GT = Grt2(16)
                Aa(Convert.ToInt32(SL(1, 5)), GT, Per) = Aa(Convert.ToInt32(SL(1, 5)), GT, Per) + Val(SL(4, 4)) * -1
            End If
            Fase = 337

            Fase = 92

            ' WvenA's
            T = 19
            ' This loop starts with T at 19 and looks at row T+2 after raising T, so the first row
            ' checked is 22. It stops when the row three past T, which is one past the row just
            ' checked, is "EINDESLIP".
            If SlLaatste >= 22 Then
                Do Until SL(T + 3, 1) = "EINDESLIP"

                    ErBnaam = T & "  ***   " & SL(T, 1)
                    T = T + 1
                    Dim p As Integer = 0

                    ' p is the code's offset within its hundred. Boundary codes such as 300 match
                    ' the earlier branch and give 100, which the 1..30 check below rejects. Codes
                    ' 400 to 699 and 900 and above keep p at 0.
                    If Convert.ToInt32(SL(T + 2, 1)) >= 200 And Convert.ToInt32(SL(T + 2, 1)) <= 300 Then
                        p = Convert.ToInt32(SL(T + 2, 1)) - 200
                    ElseIf Convert.ToInt32(SL(T + 2, 1)) >= 300 And Convert.ToInt32(SL(T + 2, 1)) <= 400 Then
                        p = Convert.ToInt32(SL(T + 2, 1)) - 300
                    ElseIf Convert.ToInt32(SL(T + 2, 1)) >= 700 And Convert.ToInt32(SL(T + 2, 1)) <= 800 Then
                        p = Convert.ToInt32(SL(T + 2, 1)) - 700
                    ElseIf Convert.ToInt32(SL(T + 2, 1)) >= 800 And Convert.ToInt32(SL(T + 2, 1)) <= 900 Then
                        p = Convert.ToInt32(SL(T + 2, 1)) - 800
                    End If

                    Fase = 93
                    If p > 0 And p < 31 Then
                        Oude = WG((p * 30) + 39)
                        If Mid(Oude, 5, 3) = "555" Then
                            ' The levy is Vutheffing percent of the absolute row amount, rounded
                            ' to 2 decimals. With Vutheffing 12 and an amount of -250, Getal
                            ' becomes 30.
                            Getal = AfrondXDec((Vutheffing / 100) * Math.Abs(Val(SL(T + 2, 3))), 2)
                            If Convert.ToInt32(SL(1, 5)) = 0 Then SL(1, 5) = "1"
                            ' When BHP(7) is 1 and Bestand is set, the booking goes to row 1
                            ' whatever SL(1,5) held.
                            If Convert.ToInt32(BHP(7)) = 1 And Bestand = True Then SL(1, 5) = "1"
                            Fase = 94
                            GT = Grt2(11)
                            ' The levy is booked as a pair that nets to zero: plus on account
                            ' Grt2(11) and minus on account Grt2(12).
                            Aa(Convert.ToInt32(SL(1, 5)), GT, Per) = Aa(Convert.ToInt32(SL(1, 5)), GT, Per) + Getal
                            GT = Grt2(12)
                            Aa(Convert.ToInt32(SL(1, 5)), GT, Per) = Aa(Convert.ToInt32(SL(1, 5)), GT, Per) + Getal * -1
                        End If
                    End If

                    Fase = 99

                Loop
            End If


        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - SubJournaliseer"
            ErPres()
        End Try
    End Sub

#End Region


End Class
