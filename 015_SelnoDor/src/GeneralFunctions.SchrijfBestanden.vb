' Reads and writes the semicolon-separated slip file for a wgNr and number. It also writes the
' quoted one-value-per-line files for the WGdex list, the ResStam grid and the WG array, and turns
' numbers and window positions into strings. Slips come either as a 0-based String array from
' GetSlips or as the shared 1-based lsf array, and GetNextSlipSerial and SaveSlips tell the two
' apart by the second upper bound. SchrijfSlipFile saves lsf and then repairs serials. Most
' routines use the shared Pad, WgNr, Fase, ErBnaam and ErModule fields and report failures through
' ErPres rather than passing them to the caller.
Imports System.Windows.Forms

Partial Public Class GeneralFunctions



    ''' <summary>
    ''' Returns the highest serial among the STARTSLIP rows of requestedPeriod, plus one, as text.
    ''' Prepending "0" makes an empty period or serial count as 0. For example, serials "2" and "5"
    ''' in period 3 with requestedPeriod 3 give "6"; with no matching row the result is "1".
    ''' </summary>
    Public Shared Function GetNextSlipSerial(slipsArray As String(,), requestedPeriod As Integer) As String
        Dim slipsUbound As Integer = slipsArray.GetUpperBound(0)
        Dim volgendeSerieNr As Integer = 0
        ' A second bound of Slipvelden means 16 columns in the 1-based layout of lsf, so
        ' marker, period and serial sit one column further right than in the 0-based array from
        ' GetSlips.
        Dim blnNewFile As Boolean = (slipsArray.GetUpperBound(1) = Slipvelden)
        Dim intOffSet As Integer = If(blnNewFile, 1, 0)
        Dim iPer As Integer = If(blnNewFile, 2, 1)
        Dim isNr As Integer = If(blnNewFile, 9, 8)
        Dim sSerie As String = ""
        Dim iSerie As Integer = 0

        For x = 0 To slipsUbound
            If slipsArray(x, intOffSet) = "STARTSLIP" AndAlso System.Convert.ToInt32("0" & slipsArray(x, iPer)) = requestedPeriod Then
                sSerie = slipsArray(x, isNr)
                iSerie = System.Convert.ToInt32("0" & sSerie)
                If iSerie > volgendeSerieNr Then volgendeSerieNr = iSerie
            End If
        Next

        Return System.Convert.ToString(volgendeSerieNr + 1)
    End Function

    ''' <summary>
    ''' Loads the slip file into a 0-based array of rows by Slipvelden columns. A missing or empty
    ''' file yields one row of Nothing values; with no STARTSLIP marker, GetNextSlipSerial returns
    ''' "1" for it and SaveSlips writes no rows from it.
    ''' </summary>
    Public Shared Function GetSlips(wgNr As String, wnNr As String) As String(,)
        Dim slArray(0, Slipvelden - 1) As String
        Dim slipsFileName As String = Pad & wgNr & "\" & wgNr & "SL" & wnNr & ".dat"
        If Not System.IO.File.Exists(slipsFileName) Then Return slArray ' we verwachten na 2026 lege slips-bestanden, oude bestanden niet, die hebben alleen de StartSlip regel
        Dim readText() As String = System.IO.File.ReadAllLines(slipsFileName)
        Dim slipsUbound As Integer = readText.GetUpperBound(0)
        If slipsUbound = -1 Then Return slArray
        ReDim slArray(readText.GetUpperBound(0), Slipvelden - 1)
        For x As Integer = 0 To slipsUbound
            ' Quotes are stripped from the whole line before splitting, so every line needs at
            ' least Slipvelden semicolon-separated fields or the index throws.
            Dim s As String = readText(x).Replace(Chr(34), "")
            For y As Integer = 0 To Slipvelden - 1
                slArray(x, y) = s.Split(";")(y)
            Next
        Next
        Return slArray
    End Function

    ''' <summary>
    ''' Rewrites the whole slip file from either layout. A second upper bound of Slipvelden - 1
    ''' marks the 0-based array from GetSlips: rows 0 to its bound, columns 0 to Slipvelden - 1,
    ''' marker in column 0. Any other bound is read as the 1-based lsf: rows 1 to lsfLaatste,
    ''' columns 1 to Slipvelden, marker in column 1.
    ''' </summary>
    Private Shared Sub SaveSlips(slArray(,) As String, wgNr As String, wnNr As String)
        Dim nRows As Integer = slArray.GetUpperBound(0)
        Dim nCols As Integer = slArray.GetUpperBound(1)
        Dim bHasSerialAndPeriodNumber As Boolean = (nCols = Slipvelden - 1)
        Dim iOneBasisOffSetStart As Integer = If(slArray.GetUpperBound(1) = Slipvelden - 1, 0, 1)
        Dim toRow As Integer = If(bHasSerialAndPeriodNumber, nRows, lsfLaatste)
        Dim iOffSet As Integer = If(bHasSerialAndPeriodNumber, 0, 1)
        Dim toCol As Integer = If(bHasSerialAndPeriodNumber, nCols, Slipvelden)
        Dim iStartSlipOffSet As Integer = If(bHasSerialAndPeriodNumber, 0, 1)
        Dim field As String, fldLine As String, startslipmetReeks As Boolean = False
        Dim sb As New Text.StringBuilder
        Dim row As Integer, col As Integer
        Try
            For row = iOneBasisOffSetStart To toRow
                If nCols >= Slipvelden - 1 Then
                    ' The flag is never reset. Rows before the first row marked startslip, in any
                    ' letter case, are dropped, and every row after it is written.
                    If If(slArray(row, iStartSlipOffSet), "").Trim.ToLower = "startslip" Then startslipmetReeks = True
                End If
                If startslipmetReeks Then
                    fldLine = ""
                    For col = iOffSet To toCol
                        field = If(slArray(row, col), "").Trim
                        fldLine += field
                        ' No separator follows the last column and Nothing becomes empty text, so
                        ' with Slipvelden of 16 a row becomes 16 unquoted values with 15
                        ' semicolons.
                        If col < nCols Then fldLine += ";"
                    Next
                    sb.AppendLine(fldLine)
                End If
            Next
            System.IO.File.WriteAllText(Pad & wgNr & "\" & wgNr & "SL" & wnNr & ".dat", sb.ToString)
        Catch ex As Exception
            ' Developers receive the exception itself; other users get the shared error report.
            If IsDeveloper() Then Throw ex
            ErModule = "GeneralFunctions - SchrijfSlipfile"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' A missing serial in the first row counts as non-numeric, because Nothing is turned into
    ''' empty text before the check.
    ''' </summary>
    Public Shared Sub SchrijfSlipFile(strLocWgNr As String, strLocEmpnr As String)
        SaveSlips(lsf, strLocWgNr, strLocEmpnr)
        ' In the 1-based lsf, (1, 9) is the serial of the first row. FixSlipsSerials runs
        ' only after the file is written.
        If Not IsNumeric(If(lsf(1, 9), "")) Then
            FixSlipsSerials(strLocWgNr, strLocEmpnr)
        End If
    End Sub

    ''' <summary>
    ''' Adds regel as one line at the end of fileName and creates the file when it does not exist.
    ''' The writer is flushed and closed before returning.
    ''' </summary>
    Public Shared Sub SchrijfVPMeld(fileName As String, regel As String)
        Try
            ' Fase and ErBnaam are shared fields. They are reset on entry and then set to the step
            ' reached, and ErModule names the routine before ErPres is called.
            Fase = 0
            ErBnaam = ""
            Fase = 5
            Dim strCheck As IO.StreamWriter
            If Not IO.File.Exists(fileName) Then
                strCheck = IO.File.CreateText(fileName)
                strCheck.WriteLine(regel)
            Else
                strCheck = IO.File.AppendText(fileName)
                strCheck.WriteLine(regel)
            End If
            strCheck.Flush()
            strCheck.Close()
        Catch myerror As Exception
            ErModule = "GeneralFunctions - SchrijfVPMeld"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites DEXWG.KOP under Pad with WGdex entries 1 to WGDexlaatste, each in double quotes
    ''' on its own line. When WGDexlaatste is 0 the file ends up empty.
    ''' </summary>
    Public Shared Sub SchrijfWgDex()
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 4
            ' ErBnaam holds the file path so the error report shows which file failed.
            ErBnaam = Pad & "DEXWG.KOP"
            Dim myStream As System.IO.StreamWriter = New IO.StreamWriter(ErBnaam)
            Dim myCount As Integer
            Using myStream
                For myCount = 1 To WGDexlaatste
                    myStream.Write(Chr(34) & WGdex(myCount) & Chr(34) & System.Environment.NewLine)
                Next
                myStream.Flush()
            End Using
        Catch myerror As Exception
            ErModule = "GeneralFunctions - SchrijfWgDex"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Writes the 9 by 30 ResStam grid as 270 quoted lines: all 30 columns of row 1 first, then row
    ''' 2, and so on. Anything reading the file must use the same order. Row and column 0 are not
    ''' written.
    ''' </summary>
    Public Shared Sub SchrijfWgReserv()
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 15
            ErBnaam = Pad & WgNr & "\" & WgNr & "reser.dat"
            Using myStream As New IO.StreamWriter(ErBnaam)
                For num As Integer = 1 To 9
                    For num2 As Integer = 1 To 30
                        myStream.Write(Chr(34) & ResStam(num, num2) & Chr(34) & System.Environment.NewLine)
                    Next
                Next
                myStream.Flush()
            End Using
        Catch myerror As Exception
            ErModule = "GeneralFunctions - SchrijfWgReserv"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites WG.dat in the folder of the current WgNr, with each WG value in double quotes on
    ''' its own line.
    ''' </summary>
    Public Shared Sub SchrijfWgStam()
        Try
            Fase = 0
            ErBnaam = ""
            ErBnaam = Pad & WgNr & "\" & WgNr & "WG.dat"
            Fase = 6
            Using myStream As New IO.StreamWriter(ErBnaam)
                ' WG needs an upper bound of at least 950. Index 0 is not written.
                For num As Integer = 1 To 950
                    myStream.Write(Chr(34) & WG(num) & Chr(34) & System.Environment.NewLine)
                Next
                myStream.Flush()
            End Using
        Catch myerror As Exception
            ErModule = "GeneralFunctions - SchrijfWgStam"
            ErPres()
        End Try
    End Sub

    Public Shared Sub SetReportPosition(frm As Form)
        Try
            Fase = 0
            ErBnaam = ""
            ' A minimized form leaves the stored setting unchanged.
            If frm.WindowState = FormWindowState.Minimized Then Exit Sub
            Dim waar As String
            If frm.WindowState = FormWindowState.Maximized Then
                waar = "@W2"
            Else
                waar = "@W1"
            End If
            Fase = 7
            ' A negative coordinate moves the form itself to 100, so the stored value and the
            ' actual position agree.
            If frm.Top < 0 Then frm.Top = 100
            waar += "@T" & CStr(frm.Top)
            Fase = 9
            If frm.Left < 0 Then frm.Left = 100
            waar += "@L" & CStr(frm.Left)
            Fase = 11
            waar += "@H" & CStr(frm.Height)
            Fase = 13
            waar += "@B" & CStr(frm.Width) & "@"
            Fase = 15
            instellingen.schermInstelling = waar
            ' The per-user copy is kept only when multiUser holds the value compared here.
            If instellingen.multiUser = "199959" Then
                gebruiker.schermInstelling = waar
            End If
        Catch myerror As Exception
            ErModule = "GeneralFunctions - SetReportPosition"
            ErPres()
        End Try
    End Sub
    Public Shared Function DoubleToString(LsWaarde As Double) As String   ' maakt van 22,250000 => 22,25 ; 22,000000 => 22
        Try
            ' Convert.ToString gives the Double in the current culture without group separators,
            ' so replacing commas only swaps a decimal comma for a point. For example, 22.25 gives
            ' "22.25" and 22 gives "22".
            Dim NrStr As String = System.Convert.ToString(LsWaarde).Replace(",", ".").Trim
            If InStr(NrStr, ".") > 0 Then
                If Right(NrStr, 5) = ".0000" Then
                    NrStr = NrStr.Substring(0, NrStr.Length() - 6)
                ElseIf Right(NrStr, 4) = ".000" Then
                    NrStr = NrStr.Substring(0, NrStr.Length() - 5)
                ElseIf Right(NrStr, 3) = ".00" Then
                    NrStr = NrStr.Substring(0, NrStr.Length() - 4)
                ElseIf Right(NrStr, 2) = ".0" Then
                    NrStr = NrStr.Substring(0, NrStr.Length() - 3)
                End If
            End If
            Return NrStr
        Catch myerror As Exception
            ErModule = "GeneralFunctions - DoubleToString"
            ErPres()
            Return ""
        End Try
    End Function
    Public Shared Function IntegerToString(LsWaarde As Integer) As String
        Try
            ' An Integer converts to plain digits with an optional sign, so -42 gives "-42".
            Dim NrStr As String = System.Convert.ToString(LsWaarde).Replace(",", ".").Trim
            If InStr(NrStr, ".") > 0 Then
                If Right(NrStr, 5) = ".0000" Then
                    NrStr = NrStr.Substring(0, NrStr.Length() - 6)
                ElseIf Right(NrStr, 4) = ".000" Then
                    NrStr = NrStr.Substring(0, NrStr.Length() - 5)
                ElseIf Right(NrStr, 3) = ".00" Then
                    NrStr = NrStr.Substring(0, NrStr.Length() - 4)
                ElseIf Right(NrStr, 2) = ".0" Then
                    NrStr = NrStr.Substring(0, NrStr.Length() - 3)
                End If
            End If
            Return NrStr
        Catch myerror As Exception
            ErModule = "GeneralFunctions - IntegerToString"
            ErPres()
            Return ""
        End Try
    End Function
    Public Shared Function DoubleToDecs(LsWaarde As Double, NrDecs As Integer) As String       ' xxxx,xx => xxxx,xxx en meer of minder
        Dim NrStr As String = ""
        Dim PntPos As Integer = 0                                   ' positie decimale punt in retourstring NrStr
        Dim myCount As Integer = 0                                  ' teller
        Dim Verschil As Integer = 0
        Try
            ' Rounds with AfrondXDec, then pads the point-formatted text with zeros up to NrDecs
            ' decimals. For example, 5 with NrDecs 2 becomes "5.00". With NrDecs 0, only a
            ' trailing point is removed.
            LsWaarde = AfrondXDec(LsWaarde, NrDecs)
            NrStr = Replace(DoubleToString(LsWaarde), ",", ".")        ' omzetting opmaak
            PntPos = InStr(NrStr, ".")                          ' positie punt opsporen
            If NrDecs = 0 Then                                  'geen decimalen gewenst
                If NrStr.IndexOf(".") = NrStr.Length - 1 Then
                    Return NrStr.Substring(0, NrStr.Length - 1)
                Else
                    Return NrStr
                End If
            ElseIf PntPos <= 0 Then                             ' geheel getal
                NrStr &= "."
                For myCount = 1 To NrDecs
                    NrStr &= "0"                                ' opvullen met nullen tot vereiste decimalen
                Next
                Return NrStr
            Else
                ' Verschil counts the missing decimals. For "3.1" with NrDecs 3, PntPos is 2 and
                ' the length is 3, so 1 decimal is present and 2 zeros are added, giving "3.100".
                ' A gap above 6, or more decimals than NrDecs, leaves the text unchanged.
                Verschil = NrStr.Length - PntPos
                Verschil = NrDecs - Verschil
                If Verschil = 1 Then
                    NrStr = NrStr & "0"
                ElseIf Verschil = 2 Then
                    NrStr = NrStr & "00"
                ElseIf Verschil = 3 Then
                    NrStr = NrStr & "000"
                ElseIf Verschil = 4 Then
                    NrStr = NrStr & "0000"
                ElseIf Verschil = 5 Then
                    NrStr = NrStr & "00000"
                ElseIf Verschil = 6 Then
                    NrStr = NrStr & "000000"
                End If
            End If
            Return NrStr
        Catch myerror As Exception
            ' After an error the function ends without a Return, so it yields Nothing.
            ErModule = "GeneralFunctions - DoubleToDecs"
            ErPres()
        End Try
    End Function
    ''' <summary>
    ''' Sets the shared UniekePeriode to False when a STARTSLIP row among lsf rows 1 to lsfLaatste
    ''' has period Upernr; otherwise it stays True. With lsfLaatste of 0 or 1, no row is checked and
    ''' the result is True.
    ''' </summary>
    Public Shared Sub UniekePeriodeJaNee(Upernr As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            UniekePeriode = True
            Dim periodenr As Integer = 0
            If lsfLaatste > 1 Then
                Dim fromper As Short = lsf(1, 2)
                For periodenr = 1 To lsfLaatste
                    ' CShort throws on a non-numeric period, which ends the scan through the error
                    ' report with UniekePeriode holding whatever it had reached.
                    If lsf(periodenr, 1) = "STARTSLIP" AndAlso CShort(lsf(periodenr, 2)) = Upernr Then
                        UniekePeriode = False
                    End If
                Next
            End If
        Catch myerror As Exception
            ErModule = "GeneralFunctions - UniekePeriodeJaNee"
            ErPres()
        End Try
    End Sub
    Public Shared Function VervangDeelString(OorsprStr As String, Pos As Integer, Vervangdoor As String) As String
        Dim stringlengte As Integer
        Dim beginPos As Integer
        Try
            Fase = 0
            ' ErBnaam holds the input text so an error report shows it. Pos is 1-based.
            ErBnaam = OorsprStr
            stringlengte = Len(OorsprStr)
            beginPos = Pos - 1
            If stringlengte < Pos Then                                                          ' als oorsprstring te klein wordt opgevuld met spaties
                ' Padding makes the length Pos + 1. For example, "AB" with Pos 5 and "x" is padded
                ' to "AB    " (6 characters) and returns "AB  x ".
                OorsprStr = OorsprStr & Space(Pos - stringlengte + 1)
                stringlengte += Pos - stringlengte + 1
            End If
            ' This overwrites in place and keeps the length. For example, "ABCDEF", Pos 3, "xy"
            ' gives "ABxyEF". If the replacement runs past the end, nothing of the original is
            ' kept after it.
            Return Left(OorsprStr, beginPos) & Vervangdoor & Right(OorsprStr, Math.Max(0, stringlengte - beginPos - Len(Vervangdoor)))
        Catch myerror As Exception
            ErModule = "GeneralFunctions - Function VervangDeelString"
            ErBnaam = OorsprStr
            ErPres()
            Return OorsprStr
        End Try
    End Function
    ''' <summary>
    ''' Calls LeesEmployeeForVPmeld and then VPMeldSchrijven for each employee 1 to EmpLaatste,
    ''' passing both flags on unchanged.
    ''' </summary>
    Public Shared Sub VPmeldExportAlles(mSVMeenemen As Boolean, vpReady As Boolean)
        Try
            Fase = 0
            ErBnaam = ""
            For myCount As Integer = 1 To EmpLaatste
                ' Neither call takes an employee argument, so the shared EmpNr is set first, from
                ' the first four characters of the EmpDex entry. An entry shorter than four
                ' characters throws, and because the Catch is outside the loop, the remaining
                ' employees are skipped.
                EmpNr = EmpDex(myCount).Substring(0, 4)
                LeesEmployeeForVPmeld()
                VPMeldSchrijven(mSVMeenemen, vpReady)
            Next
        Catch myerror As Exception
            ErModule = "GeneralFunctions - VpMeldExportAlles"
            ErPres()
        End Try
    End Sub

End Class
