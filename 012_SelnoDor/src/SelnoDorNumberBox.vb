Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Windows.Forms


Public Class SelnoDorNumberBox
    Private cancelInvoer As Boolean = False
    Private minTekenActies As Boolean = False
    Private plusTekenActies As Boolean = False
    Private _NumberOfDecimals As Integer
    Private _maxLength As Integer
    Private _allowMinSign As Boolean
    Private _autoFill As Boolean
    Private _getal As Decimal
    Private _getalAsInteger As Integer
    Private _getalAsDouble As Double
    Private _getalAsFormatted As String
    Private _verplichtNegatief As Boolean
    Private _selectAllOnFocus As Boolean
    Private _currency As Boolean
    Private _percentage As Boolean
    Private _isEmpty As Boolean

    Private maximaleLengte As Integer
    ''' <summary>
    ''' This is read once when the control is created, and again in InitializeComponent; a later
    ''' culture change is not picked up.
    ''' </summary>
    Private decimalSeperator As String = System.Windows.Forms.Application.CurrentCulture.NumberFormat.NumberDecimalSeparator


    ''' <summary>
    ''' True after Reset, after an empty Leave or after a rejected positive value; False after a
    ''' successful Leave.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            Return _isEmpty
        End Get
    End Property

    Public Property Percentage() As Boolean
        Get
            Return _percentage
        End Get
        Set(ByVal Value As Boolean)
            _percentage = Value
        End Set
    End Property

    Public Property Currency() As Boolean
        Get
            Return _currency
        End Get
        Set(ByVal Value As Boolean)
            _currency = Value
        End Set
    End Property

    Public Property SelectAllOnFocus() As Boolean
        Get
            SelectAllOnFocus = _selectAllOnFocus
        End Get
        Set(ByVal Value As Boolean)
            _selectAllOnFocus = Value
        End Set
    End Property


    Public Property VerplichtNegatief() As Boolean
        Get
            Return _verplichtNegatief
        End Get
        Set(ByVal Value As Boolean)
            _verplichtNegatief = Value
        End Set
    End Property

    Public ReadOnly Property GetalAsInteger() As Integer
        Get
            Return _getalAsInteger
        End Get
    End Property

    Public ReadOnly Property GetalAsDecimal() As Decimal
        Get
            Return _getal
        End Get
    End Property

    Public ReadOnly Property GetalAsDouble() As Double
        Get
            Return _getalAsDouble
        End Get
    End Property

    ''' <summary>
    ''' "-12,50" gives "-1250". Read while the text carries a currency or percent prefix, the prefix
    ''' stays in the result.
    ''' </summary>
    Public ReadOnly Property GetalAsNoDecimalSign() As String
        Get
            GetalAsNoDecimalSign = Me.Text
            GetalAsNoDecimalSign = GetalAsNoDecimalSign.Replace(",", "")
            GetalAsNoDecimalSign = GetalAsNoDecimalSign.Replace(".", "")
        End Get
    End Property

    Public ReadOnly Property GetalAsFormatted() As String
        Get
            Return _getalAsFormatted
        End Get
    End Property

    'enum locals
    Private Enum StartPosition
        ToStart = 0
        ToEnd = 1
        ToUserposition = 2
    End Enum

    Public ReadOnly Property GetalAsFilledNoDecimalSign(Optional ByVal lengte As Integer = 0) As String
        Get
            'Returns the text without decimal sign, filled with leading zero's
            Dim getalTekst As String = Me.Text
            getalTekst = getalTekst.Replace(",", "")
            getalTekst = getalTekst.Replace(".", "")

            ' Leave has already zero-filled the text to MaxLength, so removing the separator
            ' leaves it one shorter: "0000002,58" gives "000000258".
            If Me.AutoFill Then
                Return getalTekst
            End If

            If lengte = 0 Then
                ' Without AutoFill, "12.50" becomes "1250", and with MaxLength 10 that becomes
                ' "0000001250".
                Return AddCharToString(getalTekst, "0", Me.MaxLength, StartPosition.ToStart)
            Else
                Return AddCharToString(getalTekst, "0", lengte, StartPosition.ToStart)
            End If

        End Get
    End Property

    Public ReadOnly Property GetalAsFilled(Optional ByVal lengte As Integer = 0) As String
        Get
            'Returns a decimal/integer as string filled with leading zero's
            'Looks like "0000035" for \GetAsFilled(7)
            'Watch out for trouble because of numeric overflow if you take
            'the returnvalue to something like an Integer
            If Me._autoFill Then
                ' Under AutoFill, Leave has already padded the text, so it is returned as it is,
                ' separator included.
                Return Me.Text
            End If

            If lengte = 0 Then
                Return AddCharToString(Me.Text, "0", Me.MaxLength, StartPosition.ToStart)
            Else
                Return AddCharToString(Me.Text, "0", lengte, StartPosition.ToStart)
            End If

        End Get
    End Property
    <Category("Misc")> Public Property AutoFill() As Boolean
        Get
            Return Me._autoFill
        End Get
        Set(ByVal Value As Boolean)
            Me._autoFill = Value
        End Set
    End Property
    <Category("Misc")> Public Property AllowMinSign() As Boolean
        Get
            Return Me._allowMinSign
        End Get
        Set(ByVal Value As Boolean)
            Me._allowMinSign = Value
        End Set
    End Property
    ''' <summary>
    ''' The value is kept only in _maxLength and is not passed to the base TextBox, so input length
    ''' is limited by CheckLength and LastChecks, not by the TextBox itself.
    ''' </summary>
    <Category("Misc")> Public Overrides Property MaxLength() As Integer
        'Set the maximum length for the numberbox
        'Total length the number can be
        Get
            Return Me._maxLength
        End Get
        Set(ByVal Value As Integer)
            Me._maxLength = Value
        End Set
    End Property
    <Category("Misc")> Public Property AantalDecimalen() As Integer
        'Set the maximum number of decimals
        Get
            Return Me._NumberOfDecimals
        End Get
        Set(ByVal Value As Integer)
            Me._NumberOfDecimals = Value
        End Set
    End Property
    Private Sub SelnoDorNumberBox_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
        'Goal: Select the whole text in the numberbox at entering the numberbox
        '
        'we place the selectall ON the last line of the message queue
        'because otherwise we get an 'deselect' result, bug MS.
        'Now, we force it on the last line of the message queue again (thus, after MS deselected we select again.
        Try
            Me.BeginInvoke(New Action(Sub() Me.SelectAll()))
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SelnoDor Numberbox Enter", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub SelnoDorNumberBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        'Goal: Set the maximum length depending on the number of decimals and the maximum length
        '
        'Als de veldwaarde begint met € of % dan 2 eerste karakters verwijderen.
        Try
            ' Leave puts "€ " (two characters) in front when Currency is set, so two characters
            ' come off here to give back the bare number for editing. With both Currency and
            ' Percentage set the text reads "% € 12.00", and the two lines together remove four
            ' characters.
            If Me._percentage And Me.Text.StartsWith("% ", System.StringComparison.Ordinal) Then Me.Text = Me.Text.Substring(2)
            If Me._currency And Me.Text.StartsWith("€ ", System.StringComparison.Ordinal) Then Me.Text = Me.Text.Substring(2)

            ' Each edit starts from the full MaxLength. CheckLength narrows maximaleLengte on
            ' every accepted key, and LastChecks reads it on Leave.
            maximaleLengte = Me.MaxLength
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SelnoDor Numberbox Gotfocus", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub SelnoDorNumberBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Goal: first level checks on input data
        ' remarks: 
        ' - change CheckLenght function when editing this SelnoDor_Numberbox_KeyDown Function
        Try
            ' cancelInvoer carries this key's verdict to KeyPress, which sets e.Handled from it.
            ' It has to be cleared on every KeyDown, or a rejected key would also block the next
            ' one.
            cancelInvoer = False

            ' alles [key 46 = delete, 8 = backspace
            ' toegestaan we laten het toe ook met een selectie in het tekst gebied
            ' controleren doet Numberbox SelnoDor_Numberbox_KeyPress with the calling of CheckLength Function

            'length checks
            If Me.CheckLength(CInt(e.KeyCode)) = False Then
                cancelInvoer = True
                Exit Sub
            End If

            If (e.KeyCode = Keys.Subtract Or e.KeyCode = Keys.OemMinus Or e.KeyCode = Keys.Add) And Not Me.AllowMinSign Then
                'Separate enter for Subtract  (e.KeyCode = Keys.Subtract Or e.KeyCode = Keys.NumLock) 
                'and Add (key (+)), no action if AllowMinSign is false
                cancelInvoer = True
                Exit Sub
            Else
                'Onderstaande if-constructie toegevoegd
                'Reden: Wanneer bijvoorbeeld de maximale lengte ingesteld wordt op twee en de input waad binnen deze lengte tekst bevat als bijvoorbeeld 12. Dan
                'is het niet mogelijk deze waarde aan te passen (6 > 3, muisklik, 7 (ipv pijltje links ingetikt) > 6 > 3 laat bij de invoer het veld leeg. Dit is onwenselijk
                'de waarde van het veld moet dan 8 zijn).

                If (e.KeyCode = Keys.Subtract Or e.KeyCode = Keys.OemMinus) Then
                    'Ook rekening houden met de minus op het gewone toetsenbord.
                    minTekenActies = True
                    ' The minus character itself is never inserted; KeyPress toggles the sign on
                    ' the whole text instead.
                    cancelInvoer = True
                    Exit Sub
                ElseIf (e.KeyCode = Keys.Add) Then
                    'Verwijder eventueel een min-teken
                    plusTekenActies = True
                    ' There is no Exit Sub here, so Add falls through. Its key code lies outside
                    ' the digit ranges below, so the key stays cancelled and KeyPress only removes
                    ' a leading "-".
                    cancelInvoer = True
                Else
                    '
                    'number of decimals. (e.KeyCode=Keys.Oemcomma kan weg: is integer fout)
                    ' If point (Keys.Decimal) and number of decimals allowed is 0 then exit
                    'comma can be Keys.OemComma for key = ; , or Keys.Oemcomma for %'=,?~>"< keys

                    If (e.KeyCode = Keys.Decimal Or e.KeyCode = Keys.OemPeriod Or e.KeyCode = Keys.Oemcomma) And _
                    AantalDecimalen = 0 Then
                        ' If point (Keys.Decimal) and number of decimals allowed is 0 then exit
                        'comma can be Keys.OemComma for key = ; , or Keys.Oemcomma for %'=,?~>"< keys
                        cancelInvoer = True
                        Exit Sub
                    ElseIf (e.KeyCode = Keys.Decimal Or e.KeyCode = Keys.OemPeriod Or e.KeyCode = Keys.Oemcomma) And _
                    (Text.IndexOf(".") <> -1 Or Text.IndexOf(",") <> -1) And _
                    Me.SelectionLength <> Text.Length Then
                        'decimal only allowed once, thus: check there is already one.
                        cancelInvoer = True
                        Exit Sub
                    End If
                End If

                '
                If e.KeyCode = Keys.Back Or e.KeyCode = Keys.Delete Then
                    'checking on no cursor or nonnumber keys needed for del or back: always ok. Thus exit.
                    Exit Sub
                End If

                ' Only Decimal and OemPeriod pass as separator keys, so Oemcomma is cancelled here
                ' even when decimals are allowed.
                If (e.KeyCode < Keys.D0 Or e.KeyCode > Keys.D9) AndAlso (e.KeyCode < Keys.NumPad0 Or e.KeyCode > Keys.NumPad9) _
                    AndAlso ((e.KeyCode <> Keys.Decimal) And (e.KeyCode <> Keys.OemPeriod)) Then
                    'alleen invoeren van alfa toetsen o0..9, 96..105 numeriek, . seperator.
                    cancelInvoer = True
                End If
            End If

            'Bij het wissen van een tekst met Ctrl+X moet de cancelInvoer op false worden gezet. 
            'Anders wordt de invoer na deze actie (Ctrl+X) geblokt.
            If (Me.SelectedText.Length = Me.Text.Length) Then
                Exit Sub
            End If

            'only when text is selected we should limit the number of decimals
            'this IF checks when the cursor is left of the decimal position
            Dim intPositionDecimalSign As Integer = Text.IndexOf(".")
            'no need to check further if the cursor is left of the decimal sign
            If Me.SelectionStart <= intPositionDecimalSign Then
                Exit Sub
            Else
                'if there is a decimal sign check if there are already filled ctrs behind the comma/period
                If (intPositionDecimalSign >= 0) AndAlso _
                        (Text.Substring(intPositionDecimalSign).Length >= AantalDecimalen + 1) Then
                    cancelInvoer = True
                    Exit Sub
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "SelnoDor Numberbox Keydown", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


    Private Function CheckLength(ByVal keyCode As Int32) As Boolean
        '
        'Checks if the length of the value is lower that the maximum allowed length
        'Goal: 'Deletes and backspace with selection text is always allowed
        '
        Dim intTotalMaxLength As Integer = 0

        'geheel geselecteerd, selection length equal to complete text? Then always out of length limitations.
        Try
            ' When everything is selected, or the box is empty, the next key replaces the text, so
            ' no length limit applies. Otherwise 107 (Keys.Add), 109 (Keys.Subtract) and 189
            ' (Keys.OemMinus) on a text already starting with "-" only remove or keep the sign,
            ' and always pass.
            If Me.SelectedText.Length = Me.Text.Length Then
                'IF SELECTED: GEHEEL GESELECTEERD OF ENKEL EEN PICKDEEL WAT DAN OOK GEÏNTERPRETEERD WORDT ALS INGEVULDE LENGTE + WAT VANONDER MOGELIJK IS
                Return True
            Else
                'samenvoeging van twee niet-relevante If-constructies
                If ((Me.Text.IndexOf("-") = 0) And (keyCode = 107 Or keyCode = 109 Or keyCode = 189)) Then
                    'De max. lengte mag wel overschreden worden door bijvoorbeeld het intypen van een x-aantal "0" (wanneer Leading zero's verwijderen staat aangevinkt)
                    Return True
                End If
                'minteken details toegevoegd
                'Reden, wanneer de waarde 5 minteken bevat en je wilt de waarde opschonen zodat deze "-5" is, dan mag er eigenlijk geen melding worden gegeven dat de waarde te groot is.
                'Dit wel bij toegelaten van 1 minteken en er wordt meer dan een minteken ingevuld.
                If (keyCode = 109 Or keyCode = 189 Or Me.Text.IndexOf("-") <> -1) Then
                    'minteken check toegevoegd
                    intTotalMaxLength = 1 'minteken meenemen in de totale te ondersteunen lengte
                End If
                'Als de waarde veander is in positieve zin en er een komma aanwezig is dan moet er worden gecontroleerd op de (positieve) maximale waarde.
                'Er is geen rekening gehouden met het negatieve grensgeval: waarde veranderd in negatieve richting, komma of ontbreekt, het aantal te ondersteunen decimalen moet worden opgehoogd met 1.
                If (Me.Text.IndexOf(".") = -1) And (Me.AantalDecimalen <> 0) Then
                    ' er wordt alleen rekening gehouden met een positieve waarde (voor de komma)
                    If keyCode = 110 Then
                        ' There is no separator yet while decimals are allowed, so room is
                        ' reserved for the separator and the decimals. With MaxLength 10 and
                        ' AantalDecimalen 2 the integer part may grow to 7 characters. Key 110
                        ' (Keys.Decimal) is still accepted at length 7 because its own limit is 8.
                        ' A minus key or an existing "-" adds one to either limit.
                        intTotalMaxLength += Me.MaxLength - Me.AantalDecimalen
                    Else
                        intTotalMaxLength += Me.MaxLength - Me.AantalDecimalen - 1
                    End If
                Else
                    intTotalMaxLength += Me.MaxLength
                End If

                ' 13 is Enter, 8 is Back and 46 is Delete; these always pass.
                If Text.Length >= intTotalMaxLength And (keyCode <> 13 And keyCode <> 8 And keyCode <> 46) Then
                    'verwijdering op basis van cursor, backspace of delete is altijd toegestaan
                    Return False
                Else
                    ' This is remembered for LastChecks, which shortens against this value on
                    ' Leave.
                    maximaleLengte = intTotalMaxLength
                    Return True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SelnoDor Numberbox CheckLength", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Any exception cancels the key.
            Return False
        End Try

    End Function
    Private Sub SelnoDorNumberBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            If cancelInvoer Then
                e.Handled = True
            End If

            If minTekenActies Then
                'Ook rekening houden met het gebruik van de "minteken-toets" op het gewone toetsenbord (naast de numerieke).
                If Text.IndexOf("-") = -1 Then
                    If Text.Length = 0 Then
                        Text = "-"
                    Else
                        ' Double.Parse uses the current culture. A text that reads as zero ("0",
                        ' "0,00") is replaced by a lone "-", so the number can be typed after it.
                        ' Text that does not parse, such as ",", throws and is reported by the
                        ' catch below.
                        If Double.Parse(Text) = 0 Then
                            'Tweede iteratie ervan maken. Wanneer het getal 0 ingevuld blijft het positief, zonder min-teken.
                            Text = "-"
                        Else
                            Text = "-" + Text
                        End If
                    End If
                Else
                    ' A second minus press removes the first character, which undoes the sign.
                    Text = Text.Substring(1)
                End If
                minTekenActies = False
                ' Assigning Text moves the caret to the start, so it is put back at the end.
                SelectionStart = Text.Length
            End If
            'Verwijder eventueel een min-teken
            If plusTekenActies Then
                If Text.IndexOf("-") = 0 Then
                    Text = Text.Substring(1)
                    SelectionStart = Text.Length
                End If
                plusTekenActies = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SelnoDor Numberbox KeyPress ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub SelnoDorNumberBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Dim last As Int32
        Dim wijsterhand As String = ""
        Dim intNumberDecimals As Integer = 0


        Dim strGetal As String
        Dim DE As Integer


        Try
            DE = 0
            '
            '
            'ON ENTRY GOTFOCUS SETS maximaleLengte variabele TO MaxLength property value
            'ON LEAVE: USES maximaleLengte variabele (INSTEAD OF MaxLength property value) ON OTHER FUNCTIONS
            'THIS IS NECESSARY IF ONLY AN AUTOSELECTION WAS MADE
            'THEN MaxLength should be adapted because otherwise the first keyboard action triggers a toolong warning.
            'since in AutoSelect function only the maximaleLengte property is set and not the original MaxLength (actuele lengte)
            '
            'if there is no value: set properties value to zero and exit.
            strGetal = Me.Text
            ' Empty text is a valid state: all values become zero and IsEmpty becomes True, with
            ' no prefix or zero padding.
            If strGetal.Length = 0 Then
                'reset values when empty
                _getal = 0
                _getalAsInteger = 0
                _getalAsDouble = 0.0
                _getalAsFormatted = CStr(0)
                Me._isEmpty = True
                Exit Sub
            End If

            DE = 2
            If decimalSeperator = "," Then
                strGetal = strGetal.Replace(".", ",")
            End If
            If decimalSeperator = "." Then
                strGetal = strGetal.Replace(",", ".")
            End If

            DE = 4
            ' LastChecks clears the text on invalid input and returns True. Leave then stops, and
            ' IsEmpty and the GetalAs values are reset as for an empty box.
            If LastChecks(strGetal) Then
                If Me.Text.Length = 0 Then Me.Reset()
                Exit Sub
            End If

            '
            '
            'check for decimals as given, add only "0" when needed.
            DE = 62
            last = strGetal.IndexOf(decimalSeperator)
            If last = -1 Then
                intNumberDecimals = 0
            Else
                ' The substring from the separator counts the separator too, hence the -1: "3,456"
                ' gives 3.
                intNumberDecimals = strGetal.Substring(last).Length - 1
            End If

            DE = 8
            If Me.AantalDecimalen > 0 Then
                'Get integer value 
                last = strGetal.IndexOf(decimalSeperator)

                DE = 10
                If last = -1 Then
                    'no decimals at all is given, add enough zero's
                    For index As Integer = 1 To Me.AantalDecimalen
                        wijsterhand = wijsterhand & "0"
                    Next index
                    ' There is no separator in the text here, so Me.Text equals strGetal. "12"
                    ' with two decimals becomes "12,00", using the culture separator.
                    strGetal = Me.Text & decimalSeperator & wijsterhand
                Else
                    'integer value  
                    DE = 12
                    intNumberDecimals = strGetal.Substring(last).Length - 1

                    If intNumberDecimals > Me.AantalDecimalen Then
                        'en er zijn teveel decimalen, decimalen afronden tot toegestaan aantal
                        DE = 14

                        ' Rounding is away from zero: "2,345" to two decimals gives "2,35".
                        strGetal = Me.Afronden(strGetal, Me.AantalDecimalen)

                    ElseIf intNumberDecimals < Me.AantalDecimalen Then
                        'en er zijn te weinig decimalen, Add naar rechts minimaal benodigde aantal Nullen
                        DE = 16

                        ' This adds AantalDecimalen - intNumberDecimals zeros: "1,5" with 2
                        ' decimals becomes "1,50".
                        For index As Integer = intNumberDecimals To Me.AantalDecimalen - 1
                            'Net als bij de pc-btw-lijnen: als komma of decimale scheiding, dan ook een 0 er vóór: ",5"=>"0,50" 
                            wijsterhand &= "0"
                        Next index

                        strGetal = strGetal & wijsterhand
                    End If
                    'altijd een nul voor het eerste getal indien komma aanwezig.
                    'true zero
                    DE = 18
                    ' last was taken before rounding or padding, so it still marks a separator
                    ' typed first: ",5" becomes "0,50" and "-,5" becomes "-0,50".
                    If last = 0 Then
                        strGetal = "0" & strGetal
                    ElseIf last = 1 And strGetal.Substring(0, 1) = "-" Then
                        'in geval van min-teken is er een andere handling: -0,00 gaat niet goed.
                        DE = 20
                        strGetal = ("-0" & strGetal.Substring(1))
                    End If

                End If
            ElseIf Me.AantalDecimalen = 0 And intNumberDecimals <> 0 Then
                'enkel getallen toegestaan, geen decimale waarden maar wel    td subwaarden.
                'Afrondingen gaan naar Heel getal geheel getal
                DE = 22
                ' With no decimals allowed, the value is rounded to a whole number away from zero:
                ' "2,5" becomes "3".
                strGetal = Me.Afronden(strGetal, Me.AantalDecimalen)
            End If

            'only a negative return value allowed. Only val numbers for a leave in Negative mode 
            'Only if MaxNumberOfDecimals is not zero we should add/delete that many numbers
            If Me.VerplichtNegatief And CType(strGetal, Double) > 0 Then
                DE = 24
                System.Windows.Forms.MessageBox.Show("U dient een negatieve waarde in te voeren.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Text = ""
                Me.Select()
                '
                ' OK is oké, betere optie: de Boolean IsEmpty
                ' \text.lenght is ontoereikend een 'o' is geldig, is een value.
                Me._isEmpty = True
                Exit Sub
            End If

            If Not Me.AutoFill Then
                DE = 26
                strGetal = Me.CheckOpVoorloopNullen(strGetal)
            Else
                DE = 28
                ' The padding counts the separator and any sign: "2,58" with MaxLength 10 becomes
                ' "0000002,58".
                If strGetal.Length < Me.MaxLength Then
                    'als de waarde in het veld niet de maximale lengte is dan aanvullen indien autofill
                    'looks like "0000002,58" for \GetAsFilled(10)
                    If strGetal.StartsWith("-", System.StringComparison.Ordinal) Then
                        strGetal = "-" & AddCharToString(strGetal.Substring(1), "0", Me.MaxLength - 1, SelnoDorNumberBox.StartPosition.ToStart)
                    Else
                        strGetal = AddCharToString(strGetal, "0", Me.MaxLength, SelnoDorNumberBox.StartPosition.ToStart)
                    End If
                End If
            End If

            'dan geven we de GetalAsX properties om het even welke waarde gekozen
            DE = 30
            ' This is parsed while strGetal still carries the culture separator; only afterwards
            ' is "," changed to ".".
            Me._getal = Convert.ToDecimal(strGetal)
            Me._getalAsInteger = GeneralFunctions.ConvertToInt32(strGetal)
            Me._getalAsDouble = Convert.ToDouble(strGetal)
            'getalAsFormatted: Benodigd in het kader van het lookupform voor het berekenen van artikelen in offertes. Dit heeft te maken met de voorwaarden op basis van kwantiteit (diversen).
            strGetal = strGetal.Replace(",", ".")
            ' GetalAsFormatted and the shown text always use "." whatever the culture. The next
            ' Leave or AddValue maps it back to the culture separator.
            Me._getalAsFormatted = strGetal
            ' The prefix plus its space is two characters, which GotFocus removes again.
            If Me._currency Then strGetal = "€ " & strGetal
            If Me._percentage Then strGetal = "% " & strGetal
            Me._isEmpty = False

            'en we geven de tekst van de actuele box terug
            DE = 39
            Me.Text = strGetal

        Catch ex As Exception
            ' DE names the last step reached, so the caption shows where the exception came from.
            MessageBox.Show(ex.Message, "SelnoDor Numberbox Leave" & DE.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Function CheckOpVoorloopNullen(ByVal getal As String) As String
        'Checket op het voorkomen van voorloopnullen in getallen
        Try
            Dim heeftMinTeken As Boolean = False

            ' The sign is looked up in Me.Text, which Leave has not yet overwritten, and is taken
            ' to be the first character of getal.
            If Me.Text.IndexOf("-") <> -1 Then
                heeftMinTeken = True
                getal = getal.Substring(1, getal.Length - 1)
            End If

            ' Each pass strips at most one leading "0". The loop stops at a digit 1–9, at a "0"
            ' directly before the separator, or at a single "0": "000" becomes "0" and "00,5"
            ' becomes "0,5".
            For index As Integer = 0 To getal.Length
                If (CType(getal.Substring(0, 1), Double) >= 1 And CType(getal.Substring(0, 1), Double) <= 9) _
                    OrElse (getal.IndexOf("0") = 0 And getal.IndexOf(decimalSeperator) = 1) OrElse (getal.IndexOf("0") = 0 And getal.Length = 1) Then
                    Exit For
                Else
                    If getal.IndexOf("0") = 0 And getal.IndexOf(decimalSeperator) <> 1 Then
                        getal = getal.Substring(1, getal.Length - 1)
                    End If
                End If
            Next index

            If heeftMinTeken Then getal = "-" & getal

            Return getal

        Catch ex As Exception
            MessageBox.Show(ex.Message, "SelnoDor Numberbox CheckOpVoorloopNullen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' After the message, the caller gets Nothing instead of a number string.
            Return Nothing

        End Try
    End Function
    Private Function LastChecks(ByVal value As String) As Boolean
        Dim teken As String
        Dim DE As Integer

        Try
            Dim leaveError As Boolean = False

            DE = 3
            'als waarde in het veld lengte maximale lengte overschrijdt dan automatisch afkappen
            If value.Length = 1 And value = "-" Then
                Me.Text = ""
                Me.Select()
                leaveError = True
            End If

            'Wanneer in de huidige waarde het minteken is opgenomen en deze wordt verwijderd, dan moet de maximale lengte worden opgehoogd.
            DE = 5

            'alle karakters overlopen controleren op toegelaten karakters
            DE = 7
            For index As Integer = 0 To value.Length - 1
                'karakter vooraan, enkel cijfers, ",", "." of "-" toegelaten
                teken = value.Substring(index, 1)

                DE = 9
                ' "-" is accepted only as the first character; any other character anywhere clears
                ' the box. The number of separators is not checked here.
                If index = 0 Then
                    If teken <> "0" And teken <> "1" And teken <> "2" And teken <> "3" And teken <> "4" And _
                    teken <> "5" And teken <> "6" And teken <> "7" And teken <> "8" And teken <> "9" And _
                    teken <> "." And teken <> "," And teken <> "-" Then
                        DE = 11
                        Me.Text = ""
                        Me.Select()
                        leaveError = True
                    End If
                Else
                    'andere karakters, enkel cijfers, ",", "." of "-" toegelaten
                    If teken <> "0" And teken <> "1" And teken <> "2" And teken <> "3" And teken <> "4" And _
                    teken <> "5" And teken <> "6" And teken <> "7" And teken <> "8" And teken <> "9" And _
                    teken <> "." And teken <> "," Then
                        DE = 15
                        Me.Text = ""
                        Me.Select()
                        leaveError = True
                    End If
                End If
            Next index

            DE = 29
            Return leaveError

        Catch ex As Exception
            MessageBox.Show(ex.Message, "SelnoDor Numberbox Lastchecks" & DE.ToString & " " & GeneralFunctions.ErBnaam, _
                   MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return CBool(GeneralFunctions.Fout)
        End Try
    End Function


    Private Function AddCharToString(ByVal WithString As String, ByVal Character As String, ByVal MaxLength As Integer, _
    ByVal startPositie As SelnoDorNumberBox.StartPosition, Optional ByVal Position As Integer = 0) As String


        ' Return the string WithString.
        ' Add the Character to the left or the right until MaxLength is reached

        'at startposition we can add the character at three positions in the WithString
        'at StartPosition : start(0), end(1) or userposition(2)

        Select Case startPositie

            Case SelnoDorNumberBox.StartPosition.ToStart
                ' This pads on the left up to MaxLength; text already that long or longer comes
                ' back unchanged.
                Do While WithString.Length < MaxLength
                    WithString = Character & WithString
                Loop

            Case SelnoDorNumberBox.StartPosition.ToEnd
                Do While WithString.Length < MaxLength
                    WithString &= Character '(+ = &)
                Loop

            ' ToUserposition returns WithString as given.
            Case SelnoDorNumberBox.StartPosition.ToUserposition

        End Select

        Return WithString

    End Function


    Public Sub AddValue(ByVal value As String)
        'Set the value and make this descent 
        'the decimalseperator will be adapted following to the setting in de current country (regional settings)
        '
        Dim evnt As New System.EventArgs
        ' Leave runs here without GotFocus, so maximaleLengte is set directly, one higher when a
        ' sign is allowed.
        Me.DetermineMaxLength()
        'Voeg een waarde toe aan de textbox. Deze controleert ook op comma's en 'variaties'.
        If decimalSeperator = "," Then
            value = value.Replace(".", ",")
        End If
        If decimalSeperator = "." Then
            value = value.Replace(",", ".")
        End If
        ' The text then goes through the same Leave processing as typed input: rounding, padding,
        ' prefix, and the negative-only check with its message.
        Me.Text = value.Trim
        SelnoDorNumberBox_Leave(Me, evnt)
    End Sub
    Public Sub AddValue(ByVal value As Integer)
        'Set the value and make this descent 
        'the decimalseperator will be adapted following to the setting in de current country (regional settings)
        '
        Dim evnt As New System.EventArgs
        Me.DetermineMaxLength()
        Me.Text = CStr(value)
        SelnoDorNumberBox_Leave(Me, evnt)
    End Sub
    Public Sub AddValue(ByVal value As Double)
        'Set the value and make descent 
        'the decimalseperator will be adapted following to the setting in de current country (regional settings)
        '
        Dim evnt As New System.EventArgs
        Me.DetermineMaxLength()
        ' CStr uses the current culture, so the separator already matches. A value written in
        ' exponent form, such as 1E+20, contains characters LastChecks rejects, and the box is
        ' cleared.
        Me.Text = CStr(value)
        SelnoDorNumberBox_Leave(Me, evnt)
    End Sub
    Private Sub DetermineMaxLength()
        If Me.AllowMinSign Then
            maximaleLengte = Me.MaxLength + 1
        Else
            maximaleLengte = Me.MaxLength
        End If

    End Sub

    ''' <summary>
    ''' This clears the box without running Leave, so no prefix is added and no message is shown.
    ''' </summary>
    Public Sub Reset()
        'Reset the numberbox to its original state (ie make it empty)
        Me.Text = ""
        Me._getal = 0
        Me._getalAsDouble = 0.0
        Me._getalAsInteger = 0
        Me._getalAsFormatted = CStr(0)
        Me._isEmpty = True
    End Sub

    Private Function ConvertToDecimal(ByVal value As String) As Decimal
        'Convert the string given as input parameter (String) to a decimal
        'the returnvalue depends on the regional setting of the thread
        '(regional setting of the operating system)

        'cfr the Public readonly property GetalAsDecimal

        If decimalSeperator = "," Then
            value = value.Replace(".", ",")
        End If

        ' Only "." is rewritten, and only under a "," culture; Convert.ToDecimal then parses with
        ' the current culture.
        Return Convert.ToDecimal(value)

    End Function

    Private Function Afronden(ByVal value As String, ByVal aantalDecimalen As Int32) As String
        If decimalSeperator = "," Then
            value = value.Replace(".", ",")
        Else
            value = value.Replace(",", ".")
        End If

        ' CStr writes the result with the culture separator, matching the rest of Leave.
        Return CStr(Math.Round(Convert.ToDecimal(value), aantalDecimalen, MidpointRounding.AwayFromZero))
    End Function
End Class
