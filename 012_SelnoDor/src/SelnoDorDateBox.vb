''' <summary>
''' A MaskedTextBox for dates in one of three masks, "00/00/0000", "00/00/00" or "00/00", that turns
''' the typed text into a day, a month, a year and a DateTime when focus leaves. The Leave handler
''' validates the text and fills or resets the fields. AddValue writes text into the box and then
''' calls that same handler, with its message boxes suppressed through noMessages. String parsing
''' goes through ConvertToRegionalSetting with the nl-NL culture, which returns the default DateTime
''' on failure. The ControleOp methods compare the stored year or DateTime against an argument, and
''' IsEmpty marks a blank, all-zero or rejected entry.
''' </summary>
Public Class SelnoDorDateBox
    Inherits MaskedTextBox


    ''' <summary>
    ''' Used only by ConvertToRegionalSetting, which appends it to a five-character DD-MM entry so
    ''' the "00/00" mask still parses to a full date.
    ''' </summary>
    Private Const licentieJaar As Integer = 2024
    ''' <summary>
    ''' Two-digit month text cut from positions 3-4 of the entry; ResetProperties sets it to "0" and
    ''' Reset(False) to "".
    ''' </summary>
    Private _maand As String
    Private _dag As String
    ''' <summary>
    ''' Holds four digits under the "00/00/0000" mask and only two under "00/00/00", so year
    ''' comparisons must use the same scale; the "00/00" mask never sets it.
    ''' </summary>
    Private _jaar As Integer
    Private _isEmpty As Boolean
    Private _selectAllOnFocus As Boolean = True
    Private _AllowZeros As Boolean
    ''' <summary>
    ''' Stays the default DateTime (what Nothing gives a DateTime) whenever the entry is empty or
    ''' invalid.
    ''' </summary>
    Private invoerToDate As DateTime
    ''' <summary>
    ''' True only while AddValue runs the Leave handler, so values set from code fail silently
    ''' instead of opening message boxes.
    ''' </summary>
    Private noMessages As Boolean = False

    ''' <summary>
    ''' The first five members drive the comparisons, with the field's year or date on the left and
    ''' the argument on the right; aliases share those values, so they fall into the same cases.
    ''' </summary>
    Public Enum CheckOpties
        groterDan
        kleinerDan
        gelijkAan
        groterOfGelijkAan
        kleinerOfGelijkAan
        ' The names the modules use: the argument before the option, the field's value after it,
        ' so groterAls is true when the argument is later than the field's date; the bounds and
        ' the on-or-after checks are true when the field's value fails them.
        GelijkAanBoekJaar = gelijkAan
        groterAls = kleinerDan
        NaDatum = kleinerDan
        DatumGelijkOfNadatum = kleinerDan
        OpOfNaDatum = kleinerDan
        Ondergrens = kleinerDan
        kleinerAls = groterDan
        Bovengrens = groterDan
        kleinerEnGelijkAan = groterOfGelijkAan
    End Enum

#Region "Properties"

    Public Property AllowZeros() As Boolean
        Get
            Return _AllowZeros
        End Get
        Set(value As Boolean)
            _AllowZeros = value
        End Set
    End Property


    Public Property SelectAllOnFocus() As Boolean
        Get
            Return _selectAllOnFocus
        End Get
        Set(value As Boolean)
            _selectAllOnFocus = value
        End Set
    End Property


    Public ReadOnly Property IsEmpty() As Boolean
        Get
            Return _isEmpty
        End Get
    End Property

    Public ReadOnly Property DatumAsDate() As DateTime
        Get
            Return invoerToDate
        End Get
    End Property

    Public ReadOnly Property DatumAsInteger As Integer
        Get
            ' Concatenates year, month and day text and converts the result; after ResetProperties
            ' this is "0"&"0"&"0", which gives 0, and under the two-digit-year mask it gives a
            ' six-digit number.
            Return Convert.ToInt32(DatumAsJaar & DatumAsMaand & DatumAsDag)
        End Get
    End Property

    Public ReadOnly Property DatumAsLongDateString As String
        Get
            Return invoerToDate.ToLongDateString
        End Get
    End Property

    Public ReadOnly Property DatumAsShortDateString As String
        Get
            Return invoerToDate.ToShortDateString
        End Get
    End Property

    Public ReadOnly Property DatumAsForFile As String
        Get
            ' Turns every dash in the displayed text into a slash; whether dashes appear depends
            ' on the separator the mask shows.
            Return Me.Text.Replace("-", "/")
        End Get
    End Property

    Public ReadOnly Property DatumAsFormatted As String
        Get
            Return Me.Text
        End Get
    End Property

    Public ReadOnly Property DatumAsMaand As String
        Get
            Return _maand
        End Get
    End Property

    Public ReadOnly Property DatumAsDag As String
        Get
            Return _dag
        End Get
    End Property

    Public ReadOnly Property DatumAsJaar As Integer
        Get
            Return _jaar
        End Get

    End Property

    Public ReadOnly Property DatumAsDagMaand As String
        Get
            ' Built from the stored parts, not from Text, so it reads "0/0" after ResetProperties
            ' and "/" after Reset(False).
            Return _dag & "/" & _maand
        End Get
    End Property

#End Region

#Region "Public methods"

    ''' <summary>
    ''' Controle op een bepaald jaar. Geef als argumenten jaar en voorwaarde.
    ''' </summary>
    ''' <param name="controleJaar"></param>
    ''' <param name="checkOpties"></param>
    ''' <returns></returns>
    Public Function ControleOpJaar(ByVal controleJaar As Integer, ByVal checkOpties As CheckOpties) As Boolean
        ' With the two-digit-year mask, DatumAsJaar is two digits, so a four-digit controleJaar
        ' never compares equal to it.
        Select Case checkOpties
            Case CheckOpties.gelijkAan
                If DatumAsJaar = controleJaar Then Return True
            Case CheckOpties.groterDan
                If DatumAsJaar > controleJaar Then Return True
            Case CheckOpties.kleinerDan
                If DatumAsJaar < controleJaar Then Return True
            Case CheckOpties.groterOfGelijkAan
                If DatumAsJaar >= controleJaar Then Return True
            Case CheckOpties.kleinerOfGelijkAan
                If DatumAsJaar <= controleJaar Then Return True
        End Select
        Return False
    End Function


    ''' <summary>
    ''' Controle op een bepaalde datum. Geef als argumenten de datum en de voorwaarde. Voor de datum als integer bijvoorbeeld 20180325.
    ''' </summary>
    ''' <param name="controleDatum"></param>
    ''' <param name="checkOpties"></param>
    ''' <returns></returns>
    Public Function ControleOpDatum(ByVal controleDatum As Int64, ByVal checkOpties As CheckOpties) As Boolean
        Dim tmpString As String
        Dim tmpDate As DateTime
        ' Reads the number as yyyyMMdd and rebuilds it as DD-MM-YYYY, e.g. 12345678 becomes
        ' "78-56-1234"; a number with fewer than eight digits makes Substring throw.
        tmpString = controleDatum.ToString.Substring(6, 2) & "-" & controleDatum.ToString.Substring(4, 2) & "-" & controleDatum.ToString.Substring(0, 4)
        ' An unparsable result is the default DateTime, and the comparison still runs against that
        ' value.
        tmpDate = ConvertToRegionalSetting(tmpString)
        Return CheckOpDatum(tmpDate, checkOpties)
    End Function
    ''' <summary>
    ''' Controle op een bepaalde datum. Geef als argumenten de datum en de voorwaarde. Voor de datum als type DateTime.
    ''' </summary>
    ''' <param name="controleDatum"></param>
    ''' <param name="checkOpties"></param>
    ''' <returns></returns>
    Public Function ControleOpDatum(ByVal controleDatum As DateTime, ByVal checkOpties As CheckOpties) As Boolean
        Return CheckOpDatum(controleDatum, checkOpties)
    End Function

    ''' <summary>
    ''' Controle op een bepaalde datum. Geef als argumenten de datum en de voorwaarde. Voor de datum als String bijvoorbeeld "25-03/2018"
    ''' </summary>
    ''' <param name="controleDatum"></param>
    ''' <param name="checkOpties"></param>
    ''' <returns></returns>
    Public Function ControleOpDatum(ByVal controleDatum As String, ByVal checkOpties As CheckOpties) As Boolean
        ' The string is parsed with the nl-NL culture, so day comes before month; a five-character
        ' string gets licentieJaar appended first.
        Dim tmpDate As DateTime = ConvertToRegionalSetting(controleDatum)
        Return CheckOpDatum(tmpDate, checkOpties)
    End Function

#End Region

#Region "Private methods"

    Private Sub SelnoDorDateBox_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        Try
            ' BeginInvoke posts SelectAll to run after this Enter handler and the rest of the
            ' pending focus processing have finished.
            If _selectAllOnFocus Then BeginInvoke(Sub() Me.SelectAll())
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub SelnoDorDateBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        Try
            Dim tmpDateMessage As String
            Dim tmpMonthMessage As String
            Dim tmpDateYearTwoDigitMessage As String

            If AllowZeros Then
                tmpDateMessage = "Geef geldige datum in formaat DD/MM/JJJJ (of allemaal nullen)."
                tmpMonthMessage = "Geef geldige datum in formaat DD/MM (of allemaal nullen)."
                tmpDateYearTwoDigitMessage = "Geef geldige datum in formaat DD/MM/JJ (of allemaal nullen)."
            Else
                tmpDateMessage = "Geef geldige datum in formaat DD/MM/JJJJ."
                tmpMonthMessage = "Geef geldige datum in formaat DD/MM."
                tmpDateYearTwoDigitMessage = "Geef geldige datum in formaat DD/MM/JJ."
            End If

            ' The "/" in the mask stands for the culture's date separator, so the text can hold
            ' "-" or "/"; removing spaces drops unfilled positions, so a blank full mask leaves
            ' only its two separators.
            Dim InvoerAsString As String = Me.Text.Replace(" ", "").Trim

            'als allemaal -- of 00-- of --00 (of als / ipv -) dan gegevens reset
            If Mask = "00/00/0000" _
                And (InvoerAsString = "--" Or InvoerAsString = "//") Then
                ResetProperties()
                _isEmpty = True
                Exit Sub
            End If

            'als allemaal -- of 00-- of --00 (of als / ipv -) dan gegevens reset
            If Mask = "00/00/00" _
                And (InvoerAsString = "--" Or InvoerAsString = "//") Then
                ResetProperties()
                _isEmpty = True
                Exit Sub
            End If

            'als alleen - of / en mask is 00/00
            If Mask = "00/00" _
                And (InvoerAsString = "-" Or InvoerAsString = "/") Then
                ResetProperties()
                _isEmpty = True
                Exit Sub
            End If

            'als alles leeg is
            If InvoerAsString.Length = 0 Then
                ResetProperties()
                _isEmpty = True
                Exit Sub
            End If

            'als alles nul is toegestaan
            If (InvoerAsString = "00-00-0000" And AllowZeros = True) _
                Or (InvoerAsString = "00-00" And AllowZeros = True) _
                Or (InvoerAsString = "00-00-00" And AllowZeros = True) _
                Or (InvoerAsString = "00/00/0000" And AllowZeros = True) _
                Or (InvoerAsString = "00/00" And AllowZeros = True) _
                Or (InvoerAsString = "00/00/00" And AllowZeros = True) _
                Then
                If Mask = "00/00/0000" Then
                    _jaar = Convert.ToInt32(InvoerAsString.Substring(6, 4))
                ElseIf Mask = "00/00/00" Then
                    _jaar = Convert.ToInt32(InvoerAsString.Substring(6, 2))
                End If
                ResetProperties()
                _isEmpty = True
                Exit Sub
            End If


            ' Set before validation; every rejecting branch below sets it back to True.
            _isEmpty = False
            'te klein = error
            If InvoerAsString.Length < 10 And Mask = "00/00/0000" Then
                ' A full DD/MM/JJJJ entry is ten characters, so any missing digit leaves fewer,
                ' for example nine when one day digit is left out.
                If Not noMessages Then MessageBox.Show(tmpDateMessage, "Selnodor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ResetProperties()
                _isEmpty = True
                ' Clearing the text and selecting the box sends the user back to re-enter the
                ' date.
                Me.Text = ""
                Me.Select()
            ElseIf InvoerAsString.Length < 8 And Mask = "00/00/00" Then
                If Not noMessages Then MessageBox.Show(tmpDateYearTwoDigitMessage, "Selnodor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ResetProperties()
                _isEmpty = True
                Me.Text = ""
                Me.Select()
            ElseIf InvoerAsString.Length < 5 And Mask = "00/00" Then
                If Not noMessages Then MessageBox.Show(tmpMonthMessage, "Selnodor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ResetProperties()
                _isEmpty = True
                Me.Text = ""
                Me.Select()
            Else 'controle necessaar of invoer geldige datum is
                ' A five-character "00/00" entry becomes DD-MM plus licentieJaar inside
                ' ConvertToRegionalSetting before it is parsed.
                Dim InvoerAsDate As DateTime = ConvertToRegionalSetting(InvoerAsString)

                ' Comparing with Nothing tests for the default DateTime that
                ' ConvertToRegionalSetting returns when parsing fails.
                If InvoerAsDate <> Nothing Then
                    If Mask = "00/00/0000" Then
                        ' Positions 6 onward hold the year in DD-MM-YYYY or DD-MM-YY form; under
                        ' the "00/00" mask _jaar keeps whatever value it had before.
                        _jaar = Convert.ToInt32(InvoerAsString.Substring(6, 4))
                    ElseIf Mask = "00/00/00" Then
                        _jaar = Convert.ToInt32(InvoerAsString.Substring(6, 2))
                    End If
                    ' Day and month sit at the same positions whichever separator the text uses.
                    _dag = InvoerAsString.Substring(0, 2)
                    _maand = InvoerAsString.Substring(3, 2)
                Else
                    ' The message matches the active mask, and ResetProperties below also marks
                    ' the box empty.
                    If Mask = "00/00/0000" Then
                        If Not noMessages Then MessageBox.Show(tmpDateMessage, "Selnodor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf Mask = "00/00" Then
                        If Not noMessages Then MessageBox.Show(tmpMonthMessage, "Selnodor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf Mask = "00/00/00" Then
                        If Not noMessages Then MessageBox.Show(tmpDateYearTwoDigitMessage, "Selnodor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    Me.Text = ""
                    Me.Select()
                    ResetProperties()
                    Exit Sub
                End If
                ' Stores the parsed date for DatumAsDate, CheckOpDatum and the date-string
                ' properties.
                invoerToDate = Convert.ToDateTime(InvoerAsDate)
            End If
        Catch ex As Exception
            ' An exception raised here leaves the fields as they were before this call.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Public Sub AddValue(datum As DateTime, Optional addZerosIfEmpty As Boolean = False)
        Dim args As New EventArgs
        Try
            Dim tmp As String
            ' DatumToString always returns at least day, month and year digits, so the text is
            ' never blank in this overload.
            tmp = DatumToString(datum)
            If addZerosIfEmpty Then
                If tmp.Trim.Length = 0 Then
                    If Mask = "00/00/0000" Then
                        Me.Text = "00-00-0000"
                    ElseIf Mask = "00/00" Then
                        Me.Text = "00-00"
                    ElseIf Mask = "00/00/00" Then
                        Me.Text = "00-00-00"
                    End If
                Else
                    ' Shortens "ab-cd-efgh" to "ab-cd-gh" by keeping the first six characters and
                    ' the last two year digits, so the text fits the two-digit-year mask.
                    If Mask = "00/00/00" And tmp.Length = 10 Then
                        tmp = tmp.Substring(0, 6) & tmp.Substring(8, 2)
                    End If
                    Me.Text = tmp
                End If
            Else
                If Mask = "00/00/00" And tmp.Length = 10 Then
                    tmp = tmp.Substring(0, 6) & tmp.Substring(8, 2)
                End If
                Me.Text = tmp
            End If
            ' The handler is called directly, not through a focus change, so the fields are filled
            ' from the new text at once; noMessages keeps any rejection silent and is cleared
            ' again afterwards.
            noMessages = True
            SelnoDorDateBox_Leave(Me, args)
            noMessages = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub AddValue(invoer As String, Optional addZerosIfEmpty As Boolean = False)
        Dim args As New EventArgs
        Try
            If addZerosIfEmpty Then
                ' A Nothing argument makes Trim throw; the Catch below then shows the message
                ' instead.
                If invoer.Trim.Length = 0 Then
                    ' The zero texts count as empty in the Leave handler only when AllowZeros is
                    ' True; otherwise they fail to parse and are cleared silently.
                    If Mask = "00/00/0000" Then
                        Me.Text = "00-00-0000"
                    ElseIf Mask = "00/00" Then
                        Me.Text = "00-00"
                    ElseIf Mask = "00/00/00" Then
                        Me.Text = "00-00-00"
                    End If
                Else
                    ' Same shortening as in the DateTime overload, applied only when the string is
                    ' exactly ten characters long.
                    If Mask = "00/00/00" And invoer.Length = 10 Then
                        invoer = invoer.Substring(0, 6) & invoer.Substring(8, 2)
                    End If
                    Me.Text = invoer
                End If
            Else
                If Mask = "00/00/00" And invoer.Length = 10 Then
                    invoer = invoer.Substring(0, 6) & invoer.Substring(8, 2)
                End If
                Me.Text = invoer
            End If
            noMessages = True
            SelnoDorDateBox_Leave(Me, args)
            noMessages = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Function ConvertToRegionalSetting(ByVal datum As String) As DateTime
        Dim tmpCultureInfo As System.Globalization.CultureInfo
        Dim tmpInvoerToDate As DateTime

        Dim d As Date

        ' The nl-NL culture sets the day-month-year order used by every caller.
        tmpCultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("nl-NL")

        'Voeg jaartal toe als invoer 5 posities is
        If datum.Length = 5 Then datum = datum & "-" & licentieJaar

        'Is datum is geldig dan invoer omzetten

        If DateTime.TryParse(datum, tmpCultureInfo, System.Globalization.DateTimeStyles.None, d) Then
            ' Callers treat any value other than the default DateTime as a valid date.
            tmpInvoerToDate = d
        Else
            tmpInvoerToDate = Nothing
        End If

        Return tmpInvoerToDate
    End Function

    ''' <summary>
    ''' Sets the parts to "0" rather than "", so DatumAsInteger still converts to 0; the Leave
    ''' handler and its rejecting branches rely on this reset.
    ''' </summary>
    Private Sub ResetProperties()
        invoerToDate = Nothing
        _jaar = 0
        _maand = "0"
        _dag = "0"
        _isEmpty = True
    End Sub

    Private Function CheckOpDatum(controleDatum As DateTime, opties As CheckOpties) As Boolean
        ' DatumAsDate is the left operand, so with an empty field its default DateTime is earlier
        ' than any real argument: groterDan is False and kleinerDan is True.
        Select Case opties
            Case CheckOpties.gelijkAan
                If DatumAsDate = controleDatum Then Return True
            Case CheckOpties.groterDan
                If DatumAsDate > controleDatum Then Return True
            Case CheckOpties.kleinerDan
                If DatumAsDate < controleDatum Then Return True
            Case CheckOpties.groterOfGelijkAan
                If DatumAsDate >= controleDatum Then Return True
            Case CheckOpties.kleinerOfGelijkAan
                If DatumAsDate <= controleDatum Then Return True
        End Select

        Return False
    End Function

    Public Sub Reset(Optional addZeros As Boolean = False)
        ' AddValue("", True) fills the mask with zeros and runs the Leave handler; with AllowZeros
        ' the box becomes empty, and without it the zeros fail to parse and are cleared silently.
        If addZeros Then
            AddValue("", True)
        Else
            Me.Text = ""
            invoerToDate = Nothing
            _maand = ""
            _dag = ""
            ' Nothing assigned to an Integer gives 0.
            _jaar = Nothing
            _isEmpty = True
        End If
    End Sub

    Private Function DatumToString(datum As DateTime) As String
        Dim tmpString As String
        Dim tmp As String
        ' Day and month are zero-padded to two digits, e.g. day 5 becomes "05", but the year is
        ' appended as it is, so years below 1000 give fewer than four digits.
        tmpString = datum.Day.ToString
        If tmpString.Length = 1 Then tmpString = "0" & tmpString
        tmp = datum.Month.ToString
        If tmp.Length = 1 Then tmp = "0" & tmp
        tmpString += "-" & tmp & "-" & datum.Year

        Return tmpString
    End Function

    Private Sub FixDatum(ByRef datum As String)
        ' Normalizes to DD-MM-YYYY: a single-digit day or month gets a leading zero, and a year
        ' part shorter than four characters gets "20" before its last two characters.
        datum = datum.Replace("/", "-")

        Dim first As String
        ' A dash before position 2 means a one-digit day, e.g. "1-2-99" starts as "01-".
        If datum.IndexOf("-") < 2 Then
            first = "0" & datum.Substring(0, 1) & "-"
        Else
            first = datum.Substring(0, 3)
        End If
        Dim second As String
        ' Finds a dash within the two characters after the first separator, which means a
        ' one-digit month; "1-2-99" then gives "01-02-".
        If datum.Substring(datum.IndexOf("-") + 1, 2).IndexOf("-") <> -1 Then
            second = first & "0" & datum.Substring(datum.IndexOf("-") + 1, 1) & "-"
        Else
            ' Copies characters 3 to 5, which is where the month and its dash sit when the day
            ' already has two digits.
            second = first & datum.Substring(3, 3)
        End If
        Dim third As String
        ' The part from the last dash, dash included, is shorter than four characters for a
        ' two-digit year, so "1-2-99" ends as "01-02-2099".
        If datum.Substring(datum.LastIndexOf("-")).Length < 4 Then
            third = second & "20" & datum.Substring(datum.Length - 2)
        Else
            third = second & datum.Substring(datum.Length - 4)
        End If

        datum = third
    End Sub

#End Region

End Class
