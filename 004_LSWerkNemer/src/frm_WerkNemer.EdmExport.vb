' Builds and saves an XML first-day report for the employee open in the form, and also checks an
' imported employee file and handles some small form events. cmd_Edm_Click drives the export:
' GegevensCheck validates the data and returns the BSN element, BewerkNaamGegevens splits the name
' fields, CreateXml assembles the text line by line with CheckIso8859 checking each line, and
' SchrijfEdmBestand writes the result. CheckImportbestand reads the lines held in Ber through
' GetValueFromArray. The methods share the arrays Emp, WG, Ber and Wlk, and each one resets Fase
' and ErBnaam and sets ErModule before calling ErPres in its Catch.
Imports SelnoDor.GeneralFunctions

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uppercases the BIC once focus leaves the box and leaves an empty box as it is; the Netto3
    ''' handler below does the same for its own box.
    ''' </summary>
    Private Sub txt_Netto2Bic_Leave(sender As System.Object, e As System.EventArgs) Handles txt_Netto2Bic.Leave
        Try
            ErBnaam = ""
            Fase = 0
            If txt_Netto2Bic.Text <> "" Then txt_Netto2Bic.Text = txt_Netto2Bic.Text.ToUpper()
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto2Bic_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Netto3Bic_Enter(sender As System.Object, e As System.EventArgs) Handles txt_Netto3Bic.Enter
        Try
            Fase = 0
            ErBnaam = ""
            ' BeginInvoke runs SelectAll after the Enter event has finished, so the mouse click
            ' that gave the box focus does not clear the selection straight away.
            BeginInvoke(New Action(Sub()
                                       txt_Netto3Bic.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto3Bic_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Netto3Bic_Leave(sender As System.Object, e As System.EventArgs) Handles txt_Netto3Bic.Leave
        Try
            ErBnaam = ""
            Fase = 0
            If txt_Netto3Bic.Text <> "" Then txt_Netto3Bic.Text = txt_Netto3Bic.Text.ToUpper()
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto3Bic_Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the first three characters of the selected pay code match entry (1, i) of
    ''' Wlk for any i from 1 to WlkLaatste, after a message and a return of focus to the list. It
    ''' returns False when nothing is selected, when there is no match, or after an exception.
    ''' </summary>
    Private Function CheckIfLoonCodeGebruikt() As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            If lst_LoonCodes.SelectedIndex <> -1 Then
                For i As Integer = 1 To WlkLaatste
                    ' Only the first selected item is compared; for an item "120 Salaris" the key
                    ' is "120", and an item shorter than three characters throws and ends as
                    ' False.
                    If Wlk(1, i) = lst_LoonCodes.SelectedItems(0).ToString.Substring(0, 3) Then
                        MessageBox.Show("Deze looncode bestaat  al voor deze werknemer. Kies een andere looncode of kies Annuleren.", LI, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        lst_LoonCodes.Select()
                        Return True
                    End If
                Next
            End If
            Return False
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-CheckIfLoonCodeGebruikt"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The three calls before GegevensCheck run first, so the checks and the XML read Emp as those
    ''' calls leave it. Exit Sub inside Try still runs Finally, so the buttons are turned back on
    ''' after a failed check, an exception or a cancelled dialog.
    ''' </summary>
    Private Sub cmd_Edm_Click(sender As Object, e As EventArgs) Handles cmd_Edm.Click
        Dim edmVoorletters As String = ""
        Dim edmVoorvoegsel As String = ""
        Dim edmGeboorteNaam As String = ""
        Dim edmAchterNaam As String = ""
        Dim edmBsn As String = ""
        Try
            Fase = 0
            ErBnaam = ""
            KnoppenUit()
            EmployeeToArray()
            EmployeeToFile()
            SaveOmschrijvingToFile()
            If Not GegevensCheck(edmBsn) Then Exit Sub
            BewerkNaamGegevens(edmVoorletters, edmVoorvoegsel, edmGeboorteNaam, edmAchterNaam)

            ' The suggested name is "LOGI", the employer number without dots, "ED", the BSN
            ' without dots and the last two digits of the year, followed by a two-digit month and
            ' day; day 5 of month 3 appends "0305".
            Dim bestandsNaam As String = "LOGI" & DeleteChar(WG(12), ".", True) & "ED" & DeleteChar(Emp(9), ".", True) & Date.Today.Year.ToString.Substring(2, 2)
            Dim maand As String = Date.Today.Month.ToString
            If maand.Length = 1 Then maand = "0" & maand
            Dim dag As String = Date.Today.Day.ToString
            If dag.Length = 1 Then dag = "0" & dag
            bestandsNaam &= maand & dag

            Dim xmlText As String = CreateXml(edmBsn, edmVoorletters, edmVoorvoegsel, edmGeboorteNaam, edmAchterNaam)
            sfd_EdmExport.Title = "XML-loonaafgifte opslaan als"
            sfd_EdmExport.Filter = "XML bestanden (*.xml)|*.xml"
            sfd_EdmExport.FileName = bestandsNaam
            ' On Cancel the XML already built is dropped and nothing is written.
            If sfd_EdmExport.ShowDialog() = DialogResult.OK Then
                bestandsNaam = sfd_EdmExport.FileName
                SchrijfEdmBestand(bestandsNaam, xmlText)
                MessageBox.Show("EDM is gemaakt als " & bestandsNaam, "EDM", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cmd_Edm_Click"
            ErPres()
        Finally
            KnoppenAan()
        End Try
    End Sub


    ''' <summary>
    ''' Returns False only for fatal faults: an employer number that is not 12 characters long once
    ''' its dots are removed or that holds five zeros in a row, and a start date or birth date that
    ''' does not parse. A BSN that fails CheckBSNNummer is not fatal; edmBsn then gets a PersNr
    ''' element built from WgNr and EmpNr instead of a SofiNr element.
    ''' </summary>
    Private Function GegevensCheck(ByRef edmBsn As String) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            Dim cleanLB As String = DeleteChar(WG(12), ".", True)
            If cleanLB.Length <> 12 Then
                MessageBox.Show("FATAAL: LBNUMMER WERKGEVER IS FOUT: " & WG(12), "EDM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            ' For example "123400000L01" has the right length but is rejected here.
            If cleanLB.IndexOf("00000") <> -1 Then
                MessageBox.Show("FATAAL: LBNUMMER WERKGEVER IS FOUT: " & WG(12), "EDM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If CheckBSNNummer(Emp(9), False) Then
                edmBsn = "<SofiNr>" & DeleteChar(Emp(9), ".", True) & "</SofiNr>"
            Else
                MessageBox.Show("BSN IS FOUT: " & Emp(9) & ". EDM wordt gemaakt met personeelsnummer.", "EDM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                edmBsn = "<PersNr>LogiWg" & WgNr & "Emp" & EmpNr & "</PersNr>"
            End If

            ' The parsed value in dte is thrown away; these checks only prove that the text parses
            ' as a date under the current culture settings.
            Dim dte As Date
            If Not (Date.TryParse(Emp(14), dte)) Then
                MessageBox.Show("FATAAL: DATUM IN DIENST IS GEEN DATUM: " & Emp(14), "EDM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Not (Date.TryParse(Emp(10), dte)) Then
                MessageBox.Show("FATAAL: GEBOORTEDATUM IS GEEN DATUM: " & Emp(10), "EDM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Return True
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-GegevensCheck"
            ErPres()
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Goes through withString one character at a time and keeps every character that differs from
    ''' character, so "12.34.5" with "." gives "12345". A character argument longer than one
    ''' character never matches and leaves the input unchanged, and a withString of Nothing throws
    ''' and returns "".
    ''' </summary>
    Private Function DeleteChar(withString As String, character As String, toEnd As Boolean) As String
        Dim result As String = ""
        Try
            Fase = 0
            ErBnaam = ""
            For i As Integer = 0 To withString.Length - 1
                If withString.Substring(i, 1) <> character Then
                    result &= withString.Substring(i, 1)
                End If
            Next
            Return result
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-DeleteChar"
            ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Fills the ByRef parts from Emp(2), Emp(39) and Emp(1) in a fixed order, where later blocks
    ''' overwrite earlier ones. The prefix that comes out is the tail of Emp(2) unless Emp(39) is
    ''' not blank, in which case Emp(39) supplies both the surname and the prefix. edmGeboorteNaam
    ''' is not assigned here.
    ''' </summary>
    Private Sub BewerkNaamGegevens(ByRef edmVoorletters As String, ByRef edmVoorvoegsel As String, ByRef edmGeboorteNaam As String, ByRef edmAchterNaam As String)
        Try
            Fase = 0
            ErBnaam = ""
            ' Initials come from the first 10 characters of Emp(2) with dots, spaces and hyphens
            ' removed, then capped at 6; "A.B.C. van" turns into "ABC van" and then into "ABCvan".
            Dim name As String = Emp(2)
            If name.Length >= 10 Then
                name = name.Substring(0, 10)
            End If
            name = DeleteChar(name, ".", True)
            name = DeleteChar(name, " ", True)
            name = DeleteChar(name, "-", True)
            ' A blank result only gives a warning, and edmVoorletters becomes "".
            If name.Length = 0 Then
                MessageBox.Show("WAARSCHUWING: Geen voorletters. het programma gaat wel door.", "EDM", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                If name.Length > 6 Then
                    name = name.Substring(0, 6)
                End If
            End If
            edmVoorletters = name

            ' Takes at most 25 characters of Emp(39), trimmed, with dots and spaces removed.
            name = Emp(39)
            If name.Length > 25 Then
                name = name.Substring(0, 25).Trim
            End If
            name = DeleteChar(name, ".", True)
            name = DeleteChar(name, " ", True)
            edmVoorvoegsel = name

            ' The surname is Emp(1) with every space removed.
            name = DeleteChar(Emp(1), " ", True)
            edmAchterNaam = name

            ' The prefix is replaced with the last 10 characters of Emp(2) without spaces; for a
            ' 14-character Emp(2) that is characters 4 to 13.
            name = Emp(2)
            If name.Length > 10 Then
                name = name.Substring(name.Length - 10)
            End If
            name = DeleteChar(name, " ", True)
            edmVoorvoegsel = name

            ' When Emp(39) is not blank, values under 26 characters go through AddCharToString
            ' with a space and 26 first. The first 25 characters then become the surname and the
            ' last 25 the prefix, both without spaces; for a 30-character value that is characters
            ' 0 to 24 and 5 to 29.
            name = Emp(39).Trim
            If name.Length <> 0 Then
                If name.Length < 26 Then
                    name = AddCharToString(name, " ", 26, GeneralFunctions.StartPosition.Links, 0)
                End If
                edmAchterNaam = DeleteChar(name.Substring(0, 25), " ", True)
                edmVoorvoegsel = DeleteChar(name.Substring(name.Length - 25), " ", True)
            End If

            ' The surname is capped at 200 characters.
            If edmAchterNaam.Length > 200 Then
                edmAchterNaam = edmAchterNaam.Substring(0, 200)
            End If

        Catch ex As Exception
            ' After an exception the ByRef parts keep whatever was assigned before it.
            ErModule = "Emp-frm_WerkNemer-BewerkNaamGegevens"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the document as plain text, one element per line, indented with tabs and joined with
    ''' vbNewLine, so values are inserted exactly as they come. Each Fase number marks the step in
    ''' progress if an exception occurs, and on failure the function returns "".
    ''' </summary>
    Private Function CreateXml(edmBsn As String, edmVoorletters As String, edmVoorvoegsel As String, edmGeboorteNaam As String, edmAchterNaam As String) As String
        Try
            Fase = 0
            ErBnaam = ""

            Fase = 8
            ' The declared ISO-8859-1 encoding matches the encoding SchrijfEdmBestand writes with.
            Dim regel As String = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "ISO-8859-1" & Chr(34) & "?>"
            CheckIso8859(regel)
            Dim tekst As String = regel & vbNewLine

            Fase = 10
            regel = "<Eerstedagsmelding xmlns=" & Chr(34) & "http://xml.belastingdienst.nl/schemas/Eerstedagsmelding/2008/01" & Chr(34) & " version=" & Chr(34) & "1.1" & Chr(34) & ">"
            CheckIso8859(regel)
            tekst &= regel & vbNewLine
            regel = vbTab & "<Bericht>"
            CheckIso8859(regel)
            tekst &= regel & vbNewLine
            Dim datEdm As String = Date.Today.Day.ToString
            If datEdm.Length = 1 Then datEdm = "0" & datEdm
            Dim maand As String = Date.Today.Month.ToString
            If maand.Length = 1 Then maand = "0" & maand
            ' TimeOfDay gives the current time; hour and minute are padded to two digits like the
            ' day and month above.
            Dim hour As String = TimeOfDay.Hour.ToString
            If hour.Length = 1 Then hour = "0" & hour
            Dim minute As String = TimeOfDay.Minute.ToString
            If minute.Length = 1 Then minute = "0" & minute
            ' IdBer is "W", WgNr, "E", EmpNr, "S", the BSN without dots, "D", then ddmmyy, "T" and
            ' hhmm; employer 5, employee 12 at 09:05 on day 7 of month 3 gives W5E12S followed by
            ' the BSN digits, then D0703 followed by the year digits, then T0905.
            regel = vbTab & vbTab & "<IdBer>" & "W" & WgNr & "E" & EmpNr & "S" & DeleteChar(Emp(9), ".", True) & "D" & datEdm & maand & Date.Today.Year.ToString.Substring(2, 2) & "T" & hour & minute & "</IdBer>"
            CheckIso8859(regel)
            tekst &= regel & vbNewLine

            Fase = 30
            regel = vbTab & "</Bericht>"
            CheckIso8859(regel)
            tekst &= regel & vbNewLine

            Fase = 32
            regel = vbTab & "<AdministratieveEenheid>"
            CheckIso8859(regel)
            tekst &= regel & vbNewLine

            Fase = 34
            regel = vbTab & vbTab & "<LhNr>" & DeleteChar(WG(12), ".", True) & "</LhNr>"
            CheckIso8859(regel)
            tekst &= regel & vbNewLine

            Fase = 36
            regel = vbTab & vbTab & "<Dienstbetrekking>"
            CheckIso8859(regel)
            tekst &= regel & vbNewLine

            Fase = 40
            ' The start date is cut up by position: the last four characters are the year,
            ' characters 3 and 4 the month and characters 0 and 1 the day, so dd-mm-yyyy becomes
            ' yyyy-mm-dd. A string shorter than five characters throws.
            regel = vbTab & vbTab & vbTab & "<DatAanvWz>" & Emp(14).Substring(Emp(14).Length - 4) & "-" & Emp(14).Substring(3, 2) & "-" & Emp(14).Substring(0, 2) & "</DatAanvWz>"
            CheckIso8859(regel)
            tekst &= regel & vbNewLine

            Fase = 44
            regel = vbTab & vbTab & vbTab & "<NatuurlijkPersoon>"
            CheckIso8859(regel)
            tekst &= regel & vbNewLine

            Fase = 45
            ' edmBsn already holds a complete SofiNr or PersNr element from GegevensCheck.
            regel = vbTab & vbTab & vbTab & vbTab & edmBsn
            CheckIso8859(regel)
            tekst &= regel & vbNewLine

            Fase = 52
            ' Initials, prefix and surname are uppercased only here; BewerkNaamGegevens keeps
            ' their case.
            regel = vbTab & vbTab & vbTab & vbTab & "<Voorl>" & edmVoorletters.ToUpper & "</Voorl>"
            CheckIso8859(regel)
            tekst &= regel & vbNewLine

            Fase = 54
            regel = vbTab & vbTab & vbTab & vbTab & "<Voorv>" & edmVoorvoegsel.ToUpper & "</Voorv>"
            CheckIso8859(regel)
            tekst &= regel & vbNewLine

            Fase = 56
            regel = vbTab & vbTab & vbTab & vbTab & "<SignNm>" & edmAchterNaam.ToUpper & "</SignNm>"
            CheckIso8859(regel)
            tekst &= regel & vbNewLine

            Fase = 58
            ' The birth date goes through the same positional dd-mm-yyyy to yyyy-mm-dd conversion
            ' as the start date.
            regel = vbTab & vbTab & vbTab & vbTab & "<Gebdat>" & Emp(10).Substring(Emp(10).Length - 4) & "-" & Emp(10).Substring(3, 2) & "-" & Emp(10).Substring(0, 2) & "</Gebdat>"
            CheckIso8859(regel)
            tekst &= regel & vbNewLine
            Fase = 76
            regel = vbTab & vbTab & vbTab & "</NatuurlijkPersoon>"
            CheckIso8859(regel)
            tekst &= regel & vbNewLine
            Fase = 77
            regel = vbTab & vbTab & "</Dienstbetrekking>"
            CheckIso8859(regel)
            tekst &= regel & vbNewLine
            Fase = 78
            regel = vbTab & "</AdministratieveEenheid>"
            CheckIso8859(regel)
            tekst &= regel & vbNewLine
            Fase = 79
            ' The closing root tag is added without a trailing newline.
            regel = "</Eerstedagsmelding>"
            CheckIso8859(regel)
            tekst &= regel

            Return tekst
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-CreateXml"
            ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Warns about the first character in the line whose code lies outside the allowed set: 9
    ''' (tab), 32–126, 128–157, 160–167, 192–214, 216–221, 224–246 and 248–253. In VB And binds
    ''' tighter than Or, so each &gt;= / &lt;= pair forms one range. A character with code 8364
    ''' fails, for example. The message is only a warning, and the caller appends the line anyway.
    ''' </summary>
    Private Sub CheckIso8859(text As String)
        Try
            Fase = 0
            ErBnaam = ""
            ' An empty line is skipped. The newline that CreateXml appends after each checked line
            ' is never passed to this check.
            If text.Length = 0 Then Exit Sub
            Dim ch As Char
            For i As Integer = 0 To text.Length - 1
                ch = Convert.ToChar(text.Substring(i, 1))
                If Not (Convert.ToInt32(ch) >= 32 And
                        Convert.ToInt32(ch) <= 126 Or
                        Convert.ToInt32(ch) >= 128 And
                        Convert.ToInt32(ch) <= 157 Or
                        Convert.ToInt32(ch) >= 160 And
                        Convert.ToInt32(ch) <= 167 Or
                        Convert.ToInt32(ch) >= 192 And
                        Convert.ToInt32(ch) <= 214 Or
                        Convert.ToInt32(ch) >= 216 And
                        Convert.ToInt32(ch) <= 221 Or
                        Convert.ToInt32(ch) >= 224 And
                        Convert.ToInt32(ch) <= 246 Or
                        Convert.ToInt32(ch) >= 248 And
                        Convert.ToInt32(ch) <= 253 Or
                        Convert.ToInt32(ch) = 9) Then
                    MessageBox.Show("Teken nr. " & i & " :" & ch & " - Ascii " & ConvertToInt32(ch) & " in XML bestand in fout: " & text, "Waarschuw Renvofen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit For
                End If
            Next
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-CheckIso8859"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The old file is deleted first because AppendAllText would otherwise add the new text after
    ''' the existing contents. Characters that ISO-8859-1 cannot hold are replaced by the encoding's
    ''' fallback character.
    ''' </summary>
    Private Sub SchrijfEdmBestand(xmlFileName As String, text As String)
        Try
            Fase = 0
            ErBnaam = ""
            If IO.File.Exists(xmlFileName) Then IO.File.Delete(xmlFileName)
            IO.File.AppendAllText(xmlFileName, text, System.Text.Encoding.GetEncoding("ISO-8859-1"))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-SchrijfEdmBestand"
            ErPres()
        End Try
    End Sub

    Private Function CheckImportbestand() As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            Dim text As String = Nothing
            Dim tagFound As Boolean = False
            Dim stopMessage As Boolean = False
            'Is dit wel een LogiSal-Web-bestand?
            For i As Integer = 1 To 3
                If Ber(i).IndexOf("LogiSalImportEmp") <> -1 Then
                    tagFound = True
                    Exit For
                End If
            Next

            If Not tagFound Then
                stopMessage = True
                text = "Geen LogiSal import tag gevonden. Bestand ongeldig"
            End If

            If Not stopMessage Then
                ' Commas become dots before counting, so "1.234,56" becomes "1.234.56" with two
                ' dots and is rejected. An empty or missing value has no dots and passes.
                Dim salaris As String = GetValueFromArray("Salaris", 10, BerLaatste).Replace(",", ".")
                ' Count here is the LINQ extension over the characters of the string.
                If salaris.Count(Function(x) x = ".") > 1 Then
                    text = "Bij 'Salaris' foutieve waarde. De gegevens worden niet geïmporteerd."
                    stopMessage = True
                End If

                If Not stopMessage Then
                    Dim reiskosten As String = GetValueFromArray("Reisk", 10, BerLaatste).Replace(",", ".")
                    If reiskosten.Count(Function(x) x = ".") > 1 Then
                        text = "Bij 'Reiskosten' foutieve waarde. De gegevens worden niet geïmporteerd."
                        stopMessage = True
                    End If
                End If

                If Not stopMessage Then
                    Dim onkostenvergoeding As String = GetValueFromArray("Onk", 10, BerLaatste).Replace(",", ".")
                    If onkostenvergoeding.Count(Function(x) x = ".") > 1 Then
                        text = "Bij 'Onkostenvergoeding' foutieve waarde. De gegevens worden niet geïmporteerd."
                        stopMessage = True
                    End If
                End If
            End If
            If stopMessage Then
                MessageBox.Show(text, "Web-import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Return True
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-CheckImportbestand"
            ErPres()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the text after searchString in the first line from lineStart to lineEnd that
    ''' contains it. The value starts one character past the match and ends at the next "&lt;/": in
    ''' "&lt;Salaris&gt;1500&lt;/Salaris&gt;" the match is at 1, the start is 1 + 7 + 1 = 9, "&lt;/"
    ''' is at 13, and the result is "1500". A line with an empty value is skipped and the search
    ''' goes on; with no match the result is "".
    ''' </summary>
    Private Function GetValueFromArray(searchString As String, lineStart As Integer, lineEnd As Integer) As String
        Try
            Fase = 0
            ErBnaam = ""
            For i As Integer = lineStart To lineEnd
                If Not IsNothing(Ber(i)) Then
                    Dim zoek As Integer = Ber(i).IndexOf(searchString)
                    If zoek <> -1 Then
                        Dim text As String = Ber(i)
                        zoek += searchString.Length + 1
                        Dim vanaf As Integer = text.IndexOf("</", zoek)
                        If vanaf <> -1 And vanaf > zoek Then
                            Return text.Substring(zoek, vanaf - zoek)
                        End If
                    End If
                End If
            Next
            Return ""
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-GetValueFromArray"
            ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The context-menu items pass their sender and arguments on to the matching pay-code button
    ''' handlers.
    ''' </summary>
    Private Sub WijzigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WijzigenToolStripMenuItem.Click
        Try
            Fase = 0
            ErBnaam = ""
            cmd_LoonCodeWijzigen_Click(sender, e)
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-WijzigenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    Private Sub VerwijderenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerwijderenToolStripMenuItem.Click
        Try
            Fase = 0
            ErBnaam = ""
            cmd_LoonCodeVerwijderen_Click(sender, e)
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-VerwijderenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub
    Private Sub ToevoegenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToevoegenToolStripMenuItem.Click
        Try
            Fase = 0
            ErBnaam = ""
            cmd_LoonCodeToevoegen_Click(sender, e)
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-ToevoegenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Emp(51) holds the last chosen path; the dialog opens in its folder with its file name filled
    ''' in, or in the startup folder when it is blank. A path without a backslash makes Substring
    ''' get -1, which throws and goes to ErPres.
    ''' </summary>
    Private Sub cmd_Bestand_Click(sender As Object, e As EventArgs) Handles cmd_Bestand.Click
        Try
            Fase = 0
            ErBnaam = ""
            ofd_Import.Title = "Selecteer bestand"
            ofd_Import.Filter = "Alle bestanden (*.*)|*.*"
            ofd_Import.FilterIndex = 1
            Dim filename As String = Emp(51).Trim
            If filename.Length = 0 Then
                ofd_Import.InitialDirectory = Application.StartupPath
                ofd_Import.FileName = ""
            Else
                ofd_Import.InitialDirectory = filename.Substring(0, filename.LastIndexOf("\"))
                ofd_Import.FileName = filename.Substring(filename.LastIndexOf("\") + 1)
            End If
            If ofd_Import.ShowDialog() = DialogResult.OK Then
                ' The chosen path is stored back in Emp(51) before Process.Start opens it.
                Emp(51) = ofd_Import.FileName
                System.Diagnostics.Process.Start(Emp(51))
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cmd_Bestand_Click"
            ErPres()
        End Try
    End Sub

End Class
