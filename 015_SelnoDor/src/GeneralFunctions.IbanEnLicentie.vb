' Groups shared helpers used by the forms: choosing a folder or list items, validating an IBAN,
' limiting how many employees may be created according to a digit of the settings key, copying a
' layout block from LO into SV, parsing semicolon-separated lines into structures, and turning a
' mapped network drive into its share path. IBAN checking runs as a chain. CheckIban cleans and
' rearranges the text, IbanLettersToCijfers turns letters into two-digit numbers, and Mod97
' reduces the digit string. Most methods write context into the shared Fase and ErBnaam fields
' while they work. On an exception they set ErModule, call ErPres and return a fallback such as
' False, an empty string or Nothing instead of throwing. Several methods read or change shared
' state such as instellingen, EmpLaatste, WgNr, WG, LO, SV and Pad, so their results depend on
' what other code stored there first.
Imports System.Data.SqlClient
Imports System.IO
Imports LogiSalDataClasses
Imports System.Management

Partial Public Class GeneralFunctions

    Public Shared Function SelectFolder(title As String, ByRef selectedPath As String,
                            Optional ByRef startFolder As String = vbNullString) As Boolean
        ' Returns True and fills both ByRef arguments only when the user confirms; Cancel returns
        ' False and leaves them unchanged.
        Dim folderDialog As New FolderBrowserDialog
        Try
            Fase = 0 : ErBnaam = title

            ' vbNullString is Nothing, so the optional default skips this block and the dialog
            ' opens at its own default location; an empty string passed by the caller still enters
            ' it.
            If startFolder IsNot Nothing Then
                folderDialog.RootFolder = System.Environment.SpecialFolder.MyComputer
                folderDialog.SelectedPath = startFolder
            End If
            ' Description is built before ShowDialog, so it shows the start folder passed in, or
            ' an empty path when none was given.
            folderDialog.Description = "Laatst geselecteerde folder: " & folderDialog.SelectedPath
            If folderDialog.ShowDialog() = DialogResult.Cancel Then Return False
            ' A trailing backslash is appended to both results so a file name can be concatenated
            ' directly; writing startFolder back lets the caller pass it in as the next start
            ' folder.
            selectedPath = folderDialog.SelectedPath & "\"
            startFolder = folderDialog.SelectedPath & "\"
            Return True

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - SelectFolder"
            ErPres()
            Return False
        End Try
    End Function

    Public Shared Sub SelectItem(listBox As ListBox,searchFor As String,lengte As Integer)
        Try
            ' Only lengths 3 and 4 shorten the search text, to its last three or four characters,
            ' and only when it is at least that long; any other value searches for the whole text.
            ' Example: lengte 4 turns "AB12345" into "2345".
            Select Case lengte
                Case 3
                    If searchFor.Length >= 3 Then searchFor = searchFor.Substring(searchFor.Length - 3)
                Case 4
                    If searchFor.Length >= 4 Then searchFor = searchFor.Substring(searchFor.Length - 4)
            End Select
            ' IndexOf with a string argument is case-sensitive; the first item containing the text
            ' anywhere is selected and the loop stops, earlier selections are not cleared, and no
            ' match leaves the selection as it was.
            For i As Integer = 0 To listBox.Items.Count - 1
                If listBox.Items(i).ToString.IndexOf(searchFor) <> -1 Then
                    listBox.SetSelected(i,True)
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - SelectItem"
            ErPres()
        End Try
    End Sub

    Public Shared Function CheckIban(ByRef input As String,Optional noMessage As Boolean = False) As Boolean
        Dim iban,controleString As String, fout As Boolean

        iban = input
        Try
            ErBnaam = "checkIban " & input

            ' An empty string is marked invalid here, and the length test below fails it as well.
            If iban.Length = 0 Then fout = True

            iban = iban.Replace(" ", "") : iban = iban.Replace(".", "")

            For i As Integer = 0 To iban.Length - 1
                ' Char.IsLetter also accepts letters outside A to Z; such a letter survives the
                ' conversion, Integer.Parse in Mod97 then throws and Mod97 returns False, so the
                ' input still ends as invalid.
                If Not Char.IsLetter(iban(i)) And Not Char.IsNumber(iban(i)) Then fout = True
            Next

            ' The length limits are applied after spaces and dots are stripped, so input written
            ' in spaced groups of four is measured without them.
            If iban.Length < 6 Or iban.Length > 34 Then fout = True

            If Not fout Then
                ' The first four characters (country code and check digits) move to the end, as
                ' the mod 97 check requires. Example: "AB12CDEF" becomes "CDEFAB12", which the
                ' letter step turns into "12131415101112".
                controleString = iban.Substring(4) & iban.Substring(0, 4)
                controleString = IbanLettersToCijfers(controleString.ToUpper)
                fout = Not Mod97(controleString)
            End If

            If fout Then
                ' With noMessage True the method returns False without showing anything.
                If noMessage = False Then MessageBox.Show("Geen geldige IBAN", "IBAN check", MessageBoxButtons.OK,
                                                          MessageBoxIcon.Information)
                Return False
            Else
                ' The caller's string is rewritten only when the IBAN is valid: spaces and dots
                ' removed and letters uppercased.
                input = input.Replace(" ", "").Replace(".", "").ToUpper
            End If

            Return True

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - CheckIban"
            ErPres()

            Return False
        End Try
    End Function

    Private Shared Function IbanLettersToCijfers(iban As String) As String
        Try
            ' ErBnaam is set and then cleared on the same line, so an error report from here
            ' carries no IBAN. Only uppercase letters are replaced and CheckIban passes uppercased
            ' text. Each Replace inserts digits only, so no later Replace can match text an
            ' earlier one produced.
            ErBnaam = "IbanLettersToCijfers " & iban : Fase = 0 : ErBnaam = ""

            ' vervangingsregels:
            '  A-> 10
            '  B-> 11
            '  C-> 12
            '  etc
            iban = iban.Replace("A", "10") : iban = iban.Replace("B", "11") : iban = iban.Replace("C", "12") _
           : iban = iban.Replace("D", "13") : iban = iban.Replace("E", "14") : iban = iban.Replace("F", "15") _
           : iban = iban.Replace("G", "16") : iban = iban.Replace("H", "17") : iban = iban.Replace("I", "18") _
           : iban = iban.Replace("J", "19") : iban = iban.Replace("K", "20") : iban = iban.Replace("L", "21") _
           : iban = iban.Replace("M", "22") : iban = iban.Replace("N", "23") : iban = iban.Replace("O", "24") _
           : iban = iban.Replace("P", "25") : iban = iban.Replace("Q", "26") : iban = iban.Replace("R", "27") _
           : iban = iban.Replace("S", "28") : iban = iban.Replace("T", "29") : iban = iban.Replace("U", "30") _
           : iban = iban.Replace("V", "31") : iban = iban.Replace("W", "32") : iban = iban.Replace("X", "33") _
           : iban = iban.Replace("Y", "34") : iban = iban.Replace("Z", "35")

            ' The result grows by one character per letter; for example "AB" becomes "1011".
            Return iban

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - IbanLettersToCijfers"
            ErPres()
            ' An empty string gives Mod97 no digits, so its remainder stays 0 and the IBAN is
            ' reported invalid.
            Return ""
        End Try
    End Function

    Private Shared Function Mod97(ibanNummer As String) As Boolean
        ' doorgetal holds only the running remainder, so digit strings far longer than a Long
        ' could hold are still handled.
        Dim cijfer As Integer, doorgetal As Long=0
        Try
            Fase = 0 : ErBnaam = "Mod97 " & ibanNummer

            For i As Integer = 0 To ibanNummer.Length - 1
                cijfer = Integer.Parse(ibanNummer.Substring(i, 1))
                ' Each step multiplies the remainder by 10, adds the next digit and reduces modulo
                ' 97 again, so the value stays below 970. Example: "123" gives 1, then 12, then
                ' 123 mod 97 = 26.
                doorgetal = (10 * doorgetal + cijfer) Mod 97
            Next

            If doorgetal = 1 Then Return True Else Return False

        Catch
            ' Any non-digit makes Integer.Parse throw; nothing is reported and the check simply
            ' fails.
            Return False
        End Try
    End Function

    Public Shared Function LicentieCheck() As Boolean
        Dim licentie As Integer
        Try
            Fase = 0 : ErBnaam = ""
            ' The character at index 16 of the key selects the rule; a key shorter than 17
            ' characters or a non-digit there throws, and the catch returns False, which blocks
            ' the action.
            licentie = Convert.ToInt16(instellingen.sleutel.Substring(16, 1))

            ' Rules are tested in order and the first match decides. Digits 1 to 4 are limited
            ' only when WgNr equals instellingen.kleineLicentie; the rules for 5 to 8 apply to
            ' every WgNr. Digit 1 or 2 blocks once EmpLaatste exceeds 1.
            If (licentie = 2 Or licentie = 1) And EmpLaatste > 1 And WgNr = instellingen.kleineLicentie Then
                MessageBox.Show("Administratie is geblokkeerd ivm overschrijding van maximale aantal van 1." &
                                Environment.NewLine & "Overleg met Renvofen voor een upgrade.", "Licentie LogiSal")
                Return False
            End If

            If licentie = 3 And EmpLaatste >= 5 And WgNr = instellingen.kleineLicentie Then
                MessageBox.Show("U kunt met deze licentie maximaal 5 werknemers aanmaken." & Environment.NewLine &
                                "Overleg met Renvofen voor een upgrade.", "Licentie LogiSal")
                Return False
            End If

            If licentie = 4 And EmpLaatste >= 50 And WgNr = instellingen.kleineLicentie Then
                MessageBox.Show("U kunt met deze licentie maximaal 50 werknemers aanmaken." & Environment.NewLine &
                                "Overleg met Renvofen voor een upgrade.", "Licentie LogiSal")
                Return False
            End If

            ' One below the limit the method warns but returns True, so the last permitted
            ' employee can still be created; at the limit the next rule returns False. Example:
            ' digit 7 with EmpLaatste 99 warns and allows, with 100 it blocks.
            If (licentie = 5 Or licentie = 6) And EmpLaatste = 49 Then
                MessageBox.Show("U maakt nu werknemer 50." & Environment.NewLine &
                                "U kunt met deze licentie maximaal 50 werknemers aanmaken." & Environment.NewLine &
                                "Overleg met Renvofen voor een upgrade.", "Licentie logiSal")
                Return True
            End If

            If (licentie = 5 Or licentie = 6) And EmpLaatste >= 50 Then
                MessageBox.Show("U kunt met deze licentie maximaal 50 werknemers aanmaken." & Environment.NewLine &
                                "Overleg met Renvofen voor een upgrade.", "Licentie logiSal")
                Return False
            End If

            If licentie = 7 And EmpLaatste = 99 Then
                MessageBox.Show("U maakt nu werknemer 100." & Environment.NewLine &
                                "U kunt met deze licentie maximaal 100 werknemers aanmaken." & Environment.NewLine &
                                "Overleg met Renvofen voor een upgrade.", "Licentie logiSal")
                Return True
            End If

            If licentie = 7 And EmpLaatste >= 100 Then
                MessageBox.Show("U kunt met deze licentie maximaal 100 werknemers aanmaken." & Environment.NewLine &
                                "Overleg met Renvofen voor een upgrade.", "Licentie logiSal")
                Return False
            End If

            If licentie = 8 And EmpLaatste = 249 Then
                MessageBox.Show("U maakt nu werknemer 250." & Environment.NewLine &
                                "U kunt met deze licentie maximaal 250 werknemers aanmaken." & Environment.NewLine &
                                "Overleg met Renvofen voor een upgrade.", "Licentie logiSal")
                Return True
            End If

            If licentie = 8 And EmpLaatste >= 250 Then
                MessageBox.Show("U kunt met deze licentie maximaal 250 werknemers aanmaken." & Environment.NewLine &
                                "Overleg met Renvofen voor een upgrade.", "Licentie logiSal")
                Return False
            End If

            ' Any other digit, such as 0 or 9, and any count under the thresholds pass without a
            ' message.
            Return True

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - LicentieCheck"
            ErPres()
            Return False
        End Try
    End Function

    Public Shared Sub CloseForm(formName As String)
        Try
            Fase = 0 : ErBnaam = ""

            ' Names are compared without regard to case, and only the first matching form is
            ' closed.
            For Each item As Form In Application.OpenForms
                ' Leaving the loop right after Close stops the For Each from going on over
                ' OpenForms, which closing a form changes.
                If item.Name.ToUpper = formName.ToUpper Then item.Close() : Exit For
            Next

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - CloseForm"
            ErPres()
        End Try
    End Sub

    Public Shared Sub ModuleUitLijst(moduleNaam As String)
        Try
            Fase = 0 : ErBnaam = ""

            If instellingen.listOpenModules.Count = 0 Then Exit Sub

            ' The upper bound is computed once, so the Exit For after RemoveAt is what keeps the
            ' index from running past the shortened list; only the first case-insensitive match is
            ' removed.
            For i As Integer = 0 To instellingen.listOpenModules.Count - 1
                If instellingen.listOpenModules(i).ToUpper = moduleNaam.ToUpper Then _
                        instellingen.listOpenModules.RemoveAt(i) _
                        : Exit For
            Next

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - ModuleUitLijst"
            ErPres()
        End Try
    End Sub

    Public Shared Sub LeegOpenBestandModule()
        Try
            Fase = 0 : ErBnaam = ""

            ' Leaves both files present and empty. Dispose releases the handle that File.Create
            ' keeps open, so other code can open the files. Pad must end with a path
            ' separator.
            File.Delete(Pad & "openmodu.fix") : File.Delete(Pad & "openbest.fix")
            ' File.Delete does nothing for a missing file, so this works even when the files were
            ' never made; a missing folder throws and is reported through ErPres.
            File.Create(Pad & "openmodu.fix").Dispose() : File.Create(Pad & "openbest.fix").Dispose()

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - LeegOpenBestandModule"
            ErPres()
        End Try
    End Sub

    Public Shared Sub SelectAll(listBox As ListBox)
        Try
            Fase = 0 : ErBnaam = ""

            listBox.Focus()

            ' A list box whose SelectionMode is None throws on SetSelected; the error is reported
            ' and nothing is selected.
            For i As Integer = 0 To listBox.Items.Count - 1
                listBox.SetSelected(i, True)
            Next

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - SelectAll"
            ErPres()
        End Try
    End Sub

    Public Shared Sub SelectAll(listView As ListView)
        Try
            Fase = 0 : ErBnaam = ""

            ' Focus comes first because a ListView with its default HideSelection setting does not
            ' show the selection while unfocused.
            listView.Focus()

            For i As Integer = 0 To listView.Items.Count - 1
                listView.Items(i).Selected = True
            Next

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - SelectAll"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Each layout takes a block of 200 entries in LO. Entries 11 to 200 of the block are
    ''' copied to SV(1..190). Example: layout 2 reads LO(211..400). Layout 30
    ''' needs LO to reach index 6000.
    ''' </summary>
    Public Shared Sub GetLayout(layoutCode As Integer)
        Try
            Fase = 0 : ErBnaam = ""

            ' Codes above 100 fold back by 100, so 102 reads layout 2; 250 becomes 150, fails the
            ' range test and falls back to layout 1.
            If layoutCode > 100 Then layoutCode -= 100

            Fase = 2

            ' Zero, negative codes and codes from 31 to 100 after folding are reported and
            ' replaced by layout 1, so SV is still filled.
            If layoutCode < 1 Or layoutCode > 30 Then
                MessageBox.Show("Layoutcode = " & layoutCode.ToString & ". Waarschuw helpdesk. " & Environment.NewLine &
                                "LogiSal gaat door met layout 1", "Layout", MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
                layoutCode = 1
            End If

            Fase = 3

            ' Only SV(1) to SV(190) are written; SV(0) and any later entries keep their previous
            ' values.
            For i As Integer = 1 To 190
                ' ErBnaam is refreshed every pass, so an out-of-range LO index is reported with
                ' the position and layout that caused it.
                ErBnaam = i.ToString & " layout-100   " & layoutCode.ToString
                SV(i) = (LO((layoutCode - 1)*200 + 10 + i))
            Next

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - GetLayout"
            ErPres()
        End Try
    End Sub

    Private Shared Function CheckIfTijdelijkeSleutel(sleutel As String) As Boolean
        Try
            Dim maand As Integer = Date.Today.Month

            ' boekJaar is held as text: it is compared with the current year here and its last two
            ' digits are taken below. Before the book year starts the month counts as 1.
            If Date.Today.Year < instellingen.boekJaar Then maand = 1
            ' A prefix equal to the book year's last two digits returns at once; Exit Function
            ' returns the default False, as every non-matching branch below does. A key shorter
            ' than two characters throws and the catch returns False.
            If sleutel.Substring(0, 2) = instellingen.boekJaar.Substring(2, 2) Then Exit Function
            ' Each listed prefix has a window of months in which the function returns True.
            ' Example: prefix "47" passes in months 3 to 5 and fails in month 6.
            Select Case sleutel.Substring(0, 2)
                Case "11" : If maand > 3 Then Exit Function Else Return True
                Case "17" : If maand > 3 Then Exit Function Else Return True
                Case "25" : If maand < 2 Or maand > 4 Then Exit Function Else Return True
                Case "47" : If maand < 3 Or maand > 5 Then Exit Function Else Return True
                Case "52" : If maand < 4 Or maand > 6 Then Exit Function Else Return True
                Case "64" : If maand < 5 Or maand > 7 Then Exit Function Else Return True
                Case "39" : If maand < 6 Or maand > 8 Then Exit Function Else Return True
                Case "76" : If maand < 7 Or maand > 9 Then Exit Function Else Return True
                Case "85" : If maand < 8 Or maand > 10 Then Exit Function Else Return True
                Case "31" : If maand < 9 Or maand > 11 Then Exit Function Else Return True
                Case "29" : If maand < 9 Or maand > 12 Then Exit Function Else Return True
                Case "57" : If maand <> 12 Then Exit Function Else Return True
                Case Else
                    Exit Function
            End Select

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - CheckIfTijdelijkeSleutel"
            ErPres()
            Return False
        End Try
    End Function

    Public Shared Function GetValueFromRegel(regel As String,optie As eOlpInformatie) As String
        Try
            ' ReDim Preserve resizes the split result to exactly 12 slots, 0 to 11: missing
            ' trailing fields become Nothing instead of failing, and fields past the twelfth are
            ' dropped. Example: "a;b" with an option whose value is 5 returns Nothing.
            Dim veld As String() = regel.Split(";")
            ReDim Preserve veld(11)
            ' The enum value is used as the array index; a value above 11 throws and the method
            ' returns Nothing.
            Return veld(optie)

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - GetValueFromRegel"
            ErPres()
            Return Nothing
        End Try
    End Function

    Public Shared Function LeesOlpInfo(regel As String) As sOlpInformatie
        Try
            Dim olpInfo As New sOlpInformatie : olpInfo = Nothing
            ' Fields are read by position 0 to 10; fewer than 11 fields throws and the method
            ' returns Nothing, while extra fields are ignored.
            Dim olp As String() = regel.Split(";")

            ' Fase changes before each field, so an error report shows which position failed to
            ' read or convert.
            Fase = 2 : olpInfo.caoCode = olp(0)
            Fase = 3 : olpInfo.beroepenCode = olp(1)
            Fase = 4 : olpInfo.aanleveringsCode = olp(2)
            Fase = 5 : olpInfo.olpCode = olp(3)
            Fase = 6 : olpInfo.verbijzonderingIkvCode = olp(4)
            Fase = 7 : olpInfo.redenEindeIkvCode = olp(5)
            Fase = 8 : olpInfo.aardIkvCode = olp(6)
            ' Positions 7 to 9 go through ConvertToBoolean; the other fields are stored as text.
            Fase = 9 : olpInfo.meetellen = ConvertToBoolean(olp(7))
            Fase = 10 : olpInfo.gemoedsBezwaard = ConvertToBoolean(olp(8))
            Fase = 11 : olpInfo.individueleVrijstelling = ConvertToBoolean(olp(9))
            Fase = 12 : olpInfo.soortLoonCode = olp(10)
            Fase = 13 : Return olpInfo

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - LeesOlpInfo"
            ErPres()
            Return Nothing
        End Try
    End Function

    Public Shared Function LeesSociaalInfo(regel As String) As sSociaalInformatie
        Try
            Dim sociaalInfo As New sSociaalInformatie : sociaalInfo = Nothing
            Dim sociaal As String() = regel.Split(";"c)

            ' Positions 0 to 8 are required: a missing or non-numeric one reaches the outer catch
            ' and the method returns Nothing.
            Fase = 1 : sociaalInfo.invloedVerzekeringsPlicht = sociaal(0)
            ' A letter O in either case in this field is read as 0.
            Fase = 2 : sociaalInfo.contractDuur = CInt(If(sociaal(1).ToUpper = "O", "0", sociaal(1)))
            Fase = 3 : sociaalInfo.codeLagerLoon = CInt(sociaal(2))
            Fase = 4 : sociaalInfo.arbeidsPatroon = CInt(sociaal(3))
            Fase = 5 : sociaalInfo.codeCollandAgrarisch = CInt(sociaal(4))
            Fase = 6 : sociaalInfo.gehandicaptenKorting = CInt(sociaal(5))
            Fase = 7 : sociaalInfo.nietMeenemenInSepa = CInt(sociaal(6))
            Fase = 8 : sociaalInfo.nietMeenemenOlp = CInt(sociaal(7))
            Fase = 9 : sociaalInfo.CodeRedenEindeFlexwerker = CInt(sociaal(8))

            Fase = 10
            ' Positions 9, 10 and 11 are optional: each has its own Try, so a missing or
            ' non-numeric value leaves that member at Nothing, the type's default, while the rest
            ' of the record is kept.
            Try
                sociaalInfo.Less = CInt(sociaal(9))
            Catch ex As Exception
                sociaalInfo.Less = Nothing
            End Try

            Fase = 11
            Try
                sociaalInfo.SchriftelijkeAO = CInt(sociaal(10))
            Catch ex As Exception
                sociaalInfo.SchriftelijkeAO = Nothing
            End Try

            Try
                sociaalInfo.Jaarurennorm = CInt(sociaal(11))
            Catch ex As Exception
                sociaalInfo.Jaarurennorm = Nothing
            End Try

            Return sociaalInfo

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - LeesSociaalInfo"
            ErPres()
            Return Nothing
        End Try
    End Function

    Public Shared Function BepaalOpbouwPdfbestand(ByRef opbouwPdfbestand As String) As Boolean
        Dim input As New InputBox(), boodschap As String, antw As String = ""
        Try
            Fase = 0 : ErBnaam = ""
            ' Padding to 11 makes a short WG(40) give a blank here, which suggests 1; a digit d
            ' suggests d + 1, the inverse of the minus one applied to the answer at the end. A
            ' non-digit throws and the method returns False.
            Dim suggestie As String = WG(40).PadRight(11).Substring(10, 1)
            If suggestie.Trim.Length = 0 Then
                suggestie = "1"
            Else
                suggestie = (Integer.Parse(suggestie) + 1).ToString
            End If
            boodschap = "Bepaal de naam van de bestanden" & Environment.NewLine &
                        "1 = Werkgever en werknemer nummer en periode" & Environment.NewLine &
                        "2 = BSN en periode" & Environment.NewLine &
                        "3 = Naam, voorletters en voorvoegsel"
            ' The dialog repeats until the answer is 1, 2 or 3; Cancel returns False and leaves
            ' opbouwPdfbestand unchanged.
            Do Until antw = "1" Or antw = "2" Or antw = "3"
                If input.ShowDialog("Pdf opslaan als", boodschap, suggestie, antw, False, 0, 0) = DialogResult.Cancel Then Return _
                        False
            Loop
            ' The result is zero-based: answer 1 gives "0", answer 3 gives "2".
            opbouwPdfbestand = (Integer.Parse(antw) - 1).ToString
            Return True

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - BepaalOpbouwPdfbestand"
            ErPres()
            Return False
        End Try
    End Function

    Public Shared Function ConvertToUncPath(folder As String) As String
        Dim t As String = folder
        Try
            Dim connType As String = ""
            ' Blank input, a path already starting with a double backslash and, below, a path on a
            ' non-network drive come back unchanged.
            If (folder Is Nothing) OrElse (folder.Trim.Length = 0) Then Return folder
            If folder.IndexOf("\\") = 0 Then Return folder
            ' DriveInfo takes the root of the path; a path without a drive root throws, and the
            ' input is returned.
            Dim di As New IO.DriveInfo(folder)
            If di.DriveType <> IO.DriveType.Network Then Return folder
            ' For "Z:\data" the root "Z:\" becomes "Z:", the form Win32_LogicalDisk uses in its
            ' Caption property.
            Dim drive As String = IO.Path.GetPathRoot(folder) _
                                    .Replace("\", "")
            ' The numeric value of DriveType.Network goes into the WQL filter, where it equals the
            ' Win32_LogicalDisk code for network drives.
            Dim win32Drive As New ObjectQuery("select * from Win32_LogicalDisk " &
                                              "where DriveType = " & CStr(DriveType.Network))
            Using devSearch As New ManagementObjectSearcher(win32Drive)
                Dim win32 As ManagementObject
                For Each disk As ManagementBaseObject In devSearch.Get
                    win32 = disk
                    ' ProviderName holds the share path of the mapped drive, which replaces the
                    ' drive letter: "Z:\data" returns that share path followed by "\data".
                    If drive = win32.Item("Caption").ToString Then
                        connType = win32.Item("ProviderName").ToString
                        Return folder.Replace(drive, connType)
                    End If
                Next
            End Using

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - ConvertToUncPath"
            ErPres()
        End Try

        ' Reached when no disk matches or after an error; t still holds the original folder.
        Return t
    End Function

    ''' <summary>
    ''' The files of a folder whose names fit the pattern (* any run of characters, ? one), matched
    ''' without regard to case as Windows matches it: "*.fix" also gives ALGPERC.FIX.
    ''' </summary>
    Public Shared Function GetFiles(folder As String, pattern As String) As String()
        ' Only the file-name part of each full path is matched. The Like operator also gives #
        ' (one digit) and [ ] (a character list) special meaning, so such characters in the
        ' pattern are not literal.
        Return Directory.GetFiles(folder).Where(Function(f) LCase(Path.GetFileName(f)) Like LCase(pattern)).ToArray
    End Function

    Public Shared Function GetFiles(folder As DirectoryInfo, pattern As String) As FileInfo()
        ' Same matching as the string overload, but returns FileInfo objects instead of path
        ' strings.
        Return folder.GetFiles().Where(Function(f) LCase(f.Name) Like LCase(pattern)).ToArray
    End Function

    Public Shared Function GetFrameworkVersion() As String
        Dim version As String = ""
        Try
            ' Environment.Version is the version of the running common language runtime.
            version = Environment.Version.ToString()
        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - GetFrameworkVersion"
            ErPres()
        End Try
        Return version
    End Function

    Public Shared Function GetOSVersion() As String
        Try
            ' OperatingSystem.ToString gives the platform name followed by the version numbers.
            Return (Environment.OSVersion).ToString()

        Catch ex As Exception
            ErModule = "LogiSalClasses - GeneralFunctions - GetOSVersion"
            ErPres()
            Return Nothing
        End Try
    End Function
End Class
