' Builds fixed-width text records and writes each one as a line to myStreamWriter: WG begin,
' period, closing and overall closing records, plus per-employee E and H records. Each record is
' built by joining fields that are padded with spaces or zeros and then cut to size. The record is
' padded to Rlengte, upper-cased, checked by TekenCheck through the shared field X, and
' upper-cased again. AantalWGs goes up with each WG begin record, and each closing record writes
' and then zeroes its counter, so a closing record must follow the records it counts. Errors set
' ErModule and call ErPres instead of being thrown onward.
Imports SelnoDor.GeneralFunctions
Imports LogiSal.Constants
Imports System.Data.SqlClient
Imports LogiSalDataClasses
Imports Microsoft.Win32
Imports System.Globalization.CultureInfo
Imports LogiSalClasses
Imports LogiSalCustomControls

Partial Public Class Frm9Maak
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the WG closing record (SLU/Y): a fixed prefix with 62 spaces, the stripped number
    ''' from WG(12), AantalEmps as six digits, thirty zeros, then 15 characters from WG(13) and 30
    ''' spaces.
    ''' </summary>
    Public Sub GuoWgSluitRec()
        'GuoWgSluitRec schrijft het WG-sluitrecord (dd:060403)
        Try
            Fase = 0
            ErBnaam = ""
            Dim Rec As String = ""
            Rec = "LSALWG" & WgNr & "SLU" & "Y" & Space(62)
            Oude2 = LBnrZonderPunten(WG(12))

            '4 nov03: Sluitrec bevat aantal Emps
            Rec += Oude2
            ' The count is read before it is reset, so the next WG's closing record counts from
            ' zero.
            Oude = "" & AantalEmps
            AantalEmps = 0
            ' Longer counts keep their leftmost six characters, so 1234567 becomes "123456".
            ' Shorter ones get leading zeros, so 42 becomes "000042".
            If Len(Oude) > 6 Then Oude = Microsoft.VisualBasic.Left(Oude, 6)
            While Len(Oude) < 6
                Oude = "0" + Oude
            End While
            Rec += Oude
            Rec += "000000000000000000000000000000"
            '28okt03: Niets meer doen met kortingsdd:
            Oude = Microsoft.VisualBasic.Left(WG(13), 3) & Microsoft.VisualBasic.Right(WG(13), 12)
            Rec += Oude
            Rec += Space(30)

            ' Only pads. A record already longer than Rlengte is written at its full length.
            While Len(Rec) < Rlengte
                Rec = Rec & " "
            End While
            Rec = UCase(Rec)
            ' TekenCheck reads and changes the shared X, not a parameter, so Rec is copied in and
            ' read back. The second UCase applies to whatever TekenCheck left in X.
            X = Rec
            TekenCheck()
            Rec = UCase(X)
            myStreamWriter.Write(Rec & Environment.NewLine)

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - GuoWgSluitRec"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Writes the overall closing record (Z): InzendLBnr, AantalWGs as three digits (7 becomes
    ''' "007"), 33 spaces, InzendUVInr and 30 spaces. It must follow every WG begin record, because
    ''' it reads and then zeroes AantalWGs.
    ''' </summary>
    Public Sub GUOSluitRecord()
        'GUOSluitRecord schrijft het GUO-sluitrecord (dd:200403)
        Try
            Fase = 0
            ErBnaam = ""
            Dim Rec As String = ""
            Rec = "LOGISALAFSLU" & "Z" & Space(62)
            Rec += InzendLBnr
            Oude = "" & AantalWGs
            AantalWGs = 0
            If Len(Oude) > 3 Then Oude = Microsoft.VisualBasic.Left(Oude, 3)
            While Len(Oude) < 3
                Oude = "0" + Oude
            End While
            Rec += Oude
            Rec += Space(33)
            Rec += InzendUVInr
            Rec += Space(30)

            While Len(Rec) < Rlengte
                Rec = Rec & " "
            End While
            Rec = UCase(Rec)
            X = Rec
            TekenCheck()
            Rec = UCase(X)
            myStreamWriter.Write(Rec & Environment.NewLine)

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - GuoSluitRec"
            ErPres()
        End Try

    End Sub


    ''' <summary>
    ''' Dots take priority: commas are removed only when there is no dot, so "12.345,6" becomes
    ''' "12345,6". On an error it returns Nothing, which a caller's string concatenation treats as
    ''' empty.
    ''' </summary>
    Public Function LBnrZonderPunten(ByVal tx As String) As String
        Try
            'LbNrZonderPunten is bedoeld om de punten of andere ongewenste
            'tekens uit het loonboekingsnummer tx te verwijderen.
            'De punten zijn daarbij onhandig.
            'Zonder punten worden de komma's verwijderd.
            If InStr(tx, ".") > 0 Then
                LBnrZonderPunten = tx.Replace(".", "")
            Else
                LBnrZonderPunten = tx.Replace(",", "")
            End If
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - LbNrZonderPunten"
            ErPres()
            LBnrZonderPunten = Nothing
        End Try

    End Function


    ''' <summary>
    ''' Sign and fraction are split off first; the integer digits are then zero-padded to Pos-1 and
    ''' get one leading character. Example with F=-12.3, Pos=5, Afrond=1: flag set, F=12, fraction
    ''' 0.3 rounds up to 13, padding gives "0013", the result is "-0013". Positive 12.7 with
    ''' Afrond=0 gives "00012".
    ''' </summary>
    Public Function Bedrag(ByVal F As Double, ByVal Pos As Integer, ByVal Afrond As Integer) As String
        'Bedrag vormt F tot een tekst van Pos posities met voorloopnullen
        'De decimalen worden uit F verwijderd (bij Afrond=1 naar boven afgerond)
        Try
            Dim F2 As Double
            Dim fWt As String
            Dim ImisToBrNeg As Boolean = False

            If F < 0 Then
                ImisToBrNeg = True
            End If
            F = Math.Abs(F)

            F2 = F - Int(F)
            F = Int(F)

            'Int() afronding is niet gewenst. B.v. bij reductie van GSD-werkuren.
            If Afrond = 1 And F2 > 0 Then
                F = F + 1
            End If

            ' Removes any dot or comma that the culture-dependent number-to-text conversion might
            ' produce.
            fWt = "" & F
            Dim q As String = ""
            For iz = 1 To Len(fWt)
                If Not Mid(fWt, iz, 1) = "." And Not Mid(fWt, iz, 1) = "," Then
                    q = q & Mid(fWt, iz, 1)
                End If
            Next iz

            While Len(q) < (Pos - 1)
                q = "0" & q
            End While

            ' Only a positive value shorter than Pos gets the extra "0". Otherwise "-" is added,
            ' and the cut below removes it whenever the digits already fill Pos.
            If ImisToBrNeg = False And Len(q) < Pos Then
                q = "0" & q
            Else
                q = "-" & q
            End If

            ' Keeps the rightmost Pos characters: positive 123456 with Pos=5 gives "23456".
            If Len(q) > Pos Then q = Microsoft.VisualBasic.Right(q, Pos)
            Bedrag = q

        Catch ex As Exception
            ' The fallback is F as plain text, without padding or sign handling.
            Bedrag = F.ToString
            ErModule = "PloDiv(dn) - Frm9Maak - Bedrag"
            ErPres()
        End Try
    End Function

    ''' <summary>
    ''' Keeps the characters at positions 1–2 and 4–5 and the last four, dropping the separators of
    ''' dd/mm/yyyy. Shorter input gives a shorter result, and RecreWnRecord rejects that by its
    ''' length.
    ''' </summary>
    Public Function Datum8(ByVal Dd As String) As String
        'Datum8 vormt datum van dd/mm/yyyy naar ddmmyyyy
        Try
            Datum8 = Microsoft.VisualBasic.Left(Dd, 2) & Mid(Dd, 4, 2) & Microsoft.VisualBasic.Right(Dd, 4)
        Catch ex As Exception
            Datum8 = Dd
            ErModule = "PloDiv(dn) - Frm9Maak - Datum8"
            ErPres()
        End Try
    End Function

    ''' <summary>
    ''' With LevSrt 2 the file is finished and the application quits; otherwise the next form is
    ''' shown and this one is hidden.
    ''' </summary>
    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        If LevSrt = 2 Then
            MessKop = "Bestand gemaakt"
            MessBody = "Het bestand is gemaakt en het programma wordt beeindigd."
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            QuitApplication()
        Else
            'dubbel-click op cmd_Volgende voorkomen dd:110903:
            cmd_Volgende.Text = "Moment a.u.b."
            ' Forces a repaint so the changed caption is visible before FrmGeleideprint.Show runs.
            Me.Refresh()
            FrmGeleideprint.Show()
            Me.Hide()
        End If
    End Sub


    ''' <summary>
    ''' Writes the WG begin record (BEG/C): WG(1) in 22 characters, the trimmed WG(2)+WG(3) in 20,
    ''' WG(4)+trimmed WG(5) in 20, the stripped WG(12), 36 spaces and the WG(13) excerpt. Spaces are
    ''' added before each Substring, so the cut never runs past the end.
    ''' </summary>
    Private Sub RecreWgBeginRecord()           'Recreatie Wg - B-rec
        Try
            Dim Rec As String = ""
            Rec = "LSALWG" & WgNr & "BEG" & "C"
            Oude = WG(1) + "                       "
            Oude = Oude.Substring(0, 22)
            Rec += Oude
            Oude = Trim(WG(2)) + Trim(WG(3))
            Oude = Oude + "                         "
            Oude = Oude.Substring(0, 20)
            Rec += Oude
            Oude = WG(4) + Trim(WG(5))
            Oude = Oude + "                         "
            Oude = Oude.Substring(0, 20)
            Rec += Oude
            Oude2 = LBnrZonderPunten(WG(12))
            Rec += Oude2
            Rec += Space(36)
            ' Unlike the Left call in GuoWgSluitRec, Substring throws if WG(13) has fewer than
            ' three characters. The record is then not written and not counted.
            Oude = WG(13).Substring(0, 3) & Microsoft.VisualBasic.Right(WG(13), 12)
            Rec += Oude
            Rec += Space(30)
            While Len(Rec) < Rlengte
                Rec = Rec & " "
            End While
            Rec = UCase(Rec)
            X = Rec
            TekenCheck()
            Rec = UCase(X)
            ' The count goes up only when the record has been built without error, just before it
            ' is written.
            AantalWGs += 1
            myStreamWriter.Write(Rec & Environment.NewLine)
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - RecreWgBeginRecord"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Writes the period record (PLO/D): 61 spaces, thirty zero day counts, then the begin and end
    ''' dates from PloBas.TV row PloBas.VolgNr, columns 2 and 3, turned into ddmmyyyy the same way
    ''' as Datum8.
    ''' </summary>
    Private Sub RecreWgPloRecord()
        Try
            Fase = 0
            ErBnaam = ""
            Dim Rec As String = ""
            'Identificatie
            Rec = "LSALWG" & WgNr & "PLO" & "D"
            Rec += Space(61)
            'Aantal dagen per ploeg
            For j As Integer = 1 To 30
                Rec = Rec & "0"
            Next
            'Datum begin periode
            'Parameter TV(VolgNr,2)=VanDatumDeeltekst dd/mm/yyyy
            Oude = PloBas.TV(PloBas.VolgNr, 2).Substring(0, 2) & Mid(PloBas.TV(PloBas.VolgNr, 2), 4, 2) & Microsoft.VisualBasic.Right(PloBas.TV(PloBas.VolgNr, 2), 4)
            Rec += Oude
            'Datum einde periode
            'Parameter TV(VolgNr,3)=TotDatumDeeltekst dd/mm/yyyy
            Oude = PloBas.TV(PloBas.VolgNr, 3).Substring(0, 2) & Mid(PloBas.TV(PloBas.VolgNr, 3), 4, 2) & Microsoft.VisualBasic.Right(PloBas.TV(PloBas.VolgNr, 3), 4)
            Rec += Oude

            'Dienstverband EC
            Rec += "   "

            Rec += Space(45)
            While Len(Rec) < Rlengte
                Rec = Rec & " "
            End While
            Rec = UCase(Rec)
            X = Rec
            TekenCheck()
            Rec = UCase(X)
            myStreamWriter.Write(Rec & Environment.NewLine)
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - RecreWgPLORecord"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Same layout as GuoWgSluitRec, but a WG(13) shorter than three characters raises an error
    ''' here instead of being accepted.
    ''' </summary>
    Private Sub RecreSluitRecWg() 'Recreatie WG - Y-rec
        Try
            Fase = 0
            ErBnaam = ""
            Dim Rec As String = ""
            Rec = "LSALWG" & WgNr & "SLU" & "Y"
            Rec += Space(62)
            Oude2 = LBnrZonderPunten(WG(12))
            Rec += Oude2
            'sluitrec-Y bevat het aantal gerecreerde EMP-rec. Gereset voor volgende WG.
            Oude = "" & AantalEmps
            AantalEmps = 0
            If Len(Oude) > 6 Then Oude = Oude.Substring(0, 6)
            While Len(Oude) < 6
                Oude = "0" & Oude
            End While

            Rec += Oude
            Rec += "000000000000000000000000000000"
            Oude = WG(13).Substring(0, 3) & Microsoft.VisualBasic.Right(WG(13), 12)
            Rec += Oude
            Rec += Space(30)
            While Len(Rec) < Rlengte
                Rec = Rec & " "
            End While
            Rec = UCase(Rec)
            X = Rec
            TekenCheck()
            Rec = UCase(X)
            myStreamWriter.Write(Rec & Environment.NewLine)

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - RecreSluitWgRecWg"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Writes the employee E record. Fase moves forward per field, so at an exception its value
    ''' marks the field being built.
    ''' </summary>
    Private Sub RecreWnRecord()              'Recreatie WN - E-rec
        Try
            Fase = 0
            ErBnaam = ""
            Dim Rec As String = ""
            Fase = 801
            Rec = "LSAL" & WgEMWn   'Identificatie
            Fase = 802
            Rec += "E"
            Fase = 803
            Oude = Datum8(Emp(10))  'WN-record: GebDatum dd:170704
            ' A birth date that doesn't come out as eight characters is written as zeros and
            ' listed in LL.
            If Len(Oude) <> 8 Then
                LL.Items.Add("GEBOORTEDATUM " & WgEMWn & " AANGEPAST NAAR 00000000")
                Rec += "00000000"
            Else
                Rec += Oude
            End If

            Fase = 804
            Oude = Emp(1) + Space(50)
            Oude = Oude.Substring(0, 49)
            Rec += Oude

            Fase = 805
            '4 dec13: ChrononumberRijksRegisternr kan een punt bevatten dat
            'verwijderd moet worden. Voorkom verschuiven.
            Oude = ""
            ' Padding to at least 11 characters keeps Substring(0, 10) and the Right call valid.
            ' It changes Emp(2) itself.
            If Len(Emp(2)) < 11 Then Emp(2) += "           "
            ' The first ten characters lose dots and spaces and are then cut to five. For example
            ' "AB.CD EFGH" becomes "ABCDEFGH" and then "ABCDE". Whatever follows the tenth
            ' character goes, padded, into an 8-character field.
            Dim Eerste10 As String = Emp(2).Substring(0, 10)
            For iz As Integer = 1 To Len(Eerste10)
                If Not Mid(Eerste10, iz, 1) = "." And Not Mid(Eerste10, iz, 1) = " " Then
                    Oude += Mid(Eerste10, iz, 1)
                End If
            Next iz
            Oude += Space(13)
            Oude = Oude.Substring(0, 5)
            Rec += Oude
            Dim RrnrDd As String = Microsoft.VisualBasic.Right(Emp(2), Len(Emp(2)) - 10)
            RrnrDd += Space(8)
            RrnrDd = RrnrDd.Substring(0, 8)
            Rec += RrnrDd

            Fase = 806
            Oude = Emp(3) + Space(25)
            Oude = Oude.Substring(0, 25)
            Rec += Oude
            Fase = 807
            Oude = Emp(4) + Space(10)
            Oude = Oude.Substring(0, 10)
            Rec += Oude
            Fase = 808
            Oude = ""
            ' Spaces and underscores are removed before the value is cut to six characters.
            For iz As Integer = 1 To Len(Emp(5))
                If Not Mid(Emp(5), iz, 1) = " " And Not Mid(Emp(5), iz, 1) = "_" Then
                    Oude += Mid(Emp(5), iz, 1)
                End If
            Next iz
            Oude += "       "
            Oude = Oude.Substring(0, 6)
            Rec += Oude
            Fase = 809
            Oude = Emp(6) + Space(20)
            Oude = Oude.Substring(0, 20)
            Rec += Oude
            'SofiNummer
            Fase = 810
            ' SofiCheck reports through Fout. An invalid number is listed in LL but still written,
            ' with no padding added here.
            Oude = SofiNrZonderPunten(Emp(9))
            SofiCheck(Oude)
            If Fout = 1 Then LL.Items.Add("SOFINUMMER IS FOUT " & Oude)
            Rec += Oude
            'Telefoon
            Oude = Emp(7)
            Oude += Space(15)
            Oude = Oude.Substring(0, 15)
            Rec += Oude
            Fase = 812
            While Len(Rec) < Rlengte
                Rec = Rec & " "
            End While
            Rec = UCase(Rec)
            X = Rec
            TekenCheck()
            Rec = UCase(X)
            myStreamWriter.Write(Rec & Environment.NewLine)

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - RecreWnRecord"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Writes the H record per employee: a flag from Tv(VolgNr, 0), a rounded count, amounts, and a
    ''' period clipped to the employee's dates.
    ''' </summary>
    Private Sub RecrePloEmp()              'Recreatie PLO - H-rec
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 3
            Dim Rec As String = ""
            Rec = "PLO " & WgEMWn
            Rec += "H"
            Rec += Space(40)
            Rec += Space(15)
            Rec += Space(8)
            Fase = 9
            Oude = "0"
            If Val(Tv(VolgNr, 0)) = 1 Then Oude = "1"
            Rec += Oude
            Rec += "000"
            Fase = 11
            Dim Pos As Double = 0
            ' Rounds half up in place in Tot, so 7.5 becomes 8 and 7.4 becomes 7. The last three
            ' digits are then kept, so 8 gives "008" and 1234 gives "234".
            Pos = Val(Tot(EmpT, 1) - Int(Tot(EmpT, 1)))
            Tot(EmpT, 1) = Int(Tot(EmpT, 1))
            If Pos >= 0.5 Then
                Tot(EmpT, 1) = Tot(EmpT, 1) + 1
            End If
            Oude = "000" & Tot(EmpT, 1)
            '31 jul03: Er mogen geen spaties staan in N-rec
            Oude = Microsoft.VisualBasic.Right(Oude, 3)
            If Tot(EmpT, 2) = 0 Then Oude = "000"
            Rec += Oude
            Fase = 21
            ' The whole part of Tot(EmpT, 2) in 7 positions, truncated because Afrond is 0.
            Oude = Bedrag(Tot(EmpT, 2), 7, 0)
            Rec += Oude
            Fase = 23
            Rec += "000"
            ' Converted to hundredths and then truncated: 12.345 becomes 1234.5, then 1234, then
            ' "000001234".
            Oude = Bedrag(Int(Math.Round(Tot(EmpT, 7) * 100, 2)), 9, 0)
            Rec += Oude
            Rec += "000000000"
            Rec += "000000000"
            Rec += "000000000"
            Fase = 31
            Oude = Tv(VolgNr, 2)                        'Ploegbegindatum
            ' DateDiff > 0 means Emp(14) is later, so the start is the later of the period start
            ' and Emp(14).
            If DateDiff("d", CDatum(Oude, "00/00/0000"), CDatum(Emp(14), "00/00/0000")) > 0 Then Oude = Emp(14)
            Oude = Oude.Substring(0, 2) & Mid(Oude, 4, 2) & Microsoft.VisualBasic.Right(Oude, 4)
            Rec += Oude

            Fase = 41
            Oude = Tv(VolgNr, 3)
            Fase = 42
            ' The end becomes the earliest of the period end, EmpDdPerTm, and Emp(19) when Emp(19)
            ' is a valid date.
            If DateDiff("d", CDatum(Oude, "00/00/0000"), CDatum(EmpDdPerTm, "00/00/0000")) < 0 Then Oude = EmpDdPerTm
            Fase = 43
            If IsDatum(Emp(19)) Then
                If DateDiff("d", CDatum(Oude, "00/00/0000"), CDatum(Emp(19), "00/00/0000")) < 0 Then Oude = Emp(19)
            End If

            ' EmpNr and the chosen end date are stored before the reformat, which throws on a
            ' value shorter than six characters.
            ErBnaam = EmpNr & "*" & Oude
            Fase = 44
            Oude = Oude.Substring(0, 2) & Mid(Oude, 4, 2) & Microsoft.VisualBasic.Right(Oude, 4)
            Rec += Oude

            Fase = 51
            Rec += "   "

            Fase = 61
            Rec += "000"                                         'PlAant
            Rec += "00000"
            Rec += Space(12)
            Fase = 71
            While Len(Rec) < Rlengte
                Rec = Rec & " "
            End While
            Rec = UCase(Rec)
            X = Rec
            TekenCheck()
            Rec = UCase(X)

            Fase = 81
            myStreamWriter.Write(Rec & Environment.NewLine)

            Fase = 99

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - RecrePloEmp"
            ErPres()
        End Try
    End Sub

End Class
