''' <summary>
''' A MaskedTextBox that checks the entry when focus leaves and stores it twice, with the mask's
''' literals and prompts and with digits only, in TextAsFormatted and TextNotFormatted. A single "0"
''' is padded to a full mask of zeros when AllowZeros is set; an incomplete mask is rejected with a
''' message, the text is cleared, focus returns to the box and InternalError is set. GotFocus clears
''' InternalError unless the refocus comes from that rejection, which the throughCode flag marks.
''' AddValue trims a value, writes it in and runs the same Leave check.
''' </summary>
Public Class SelnoDorMaskedBox
    Inherits MaskedTextBox

#Region "Variables"

    Private _selectAllOnFocus As Boolean
    Private _AllowZeros As Boolean
    Private _textNotFormatted As String
    Private _textAsFormatted As String
    Private _internalError As Boolean = False
    ''' <summary>
    ''' True only while the Leave handler rejects an entry and calls Focus, so GotFocus keeps
    ''' InternalError set.
    ''' </summary>
    Private throughCode As Boolean = False

#End Region

#Region "Properties"

    Public ReadOnly Property TextNotFormatted As String
        Get
            Return _textNotFormatted
        End Get
    End Property

    Public ReadOnly Property TextAsFormatted As String
        Get
            Return _textAsFormatted
        End Get
    End Property

    Public ReadOnly Property InternalError As Boolean
        Get
            Return _internalError
        End Get
    End Property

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
#End Region


    Private Sub SelnoDorMaskedBox_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        Try
            If Not throughCode Then
                _internalError = False
            End If
            If _selectAllOnFocus Then Me.SelectAll()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


    ''' <summary>
    ''' Bij invoer addvalue mag tekst overeenstemmen met mask of zonder scheidingstekens
    ''' </summary>
    ''' <param name="value"></param>
    Public Sub AddValue(value As String)

        Dim x As New EventArgs
        Try
            ' A Nothing value makes Trim throw, which the Catch turns into a message box.
            Me.Text = value.Trim
            SelnoDorMaskedBox_Leave(Me, x)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Bij addValue gelden controles omtrent allowzeros
    ''' </summary>
    ''' 
    Private Sub SelnoDorMaskedBox_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        Dim foutGevonden As Boolean = False

        Try
            If Me.Text = "" Then
                _textAsFormatted = ""
                _textNotFormatted = ""
                Exit Sub
            End If

            ' Adds zeros one at a time until MaskFull, so a single "0" fills every position of the
            ' mask.
            If Me.Text = "0" And _AllowZeros = True Then
                While Not Me.MaskFull
                    Me.Text = Me.Text & "0"
                End While
            End If

            ' MaskFull is False while any required position is still empty, so partial entries are
            ' rejected here.
            If Not Me.MaskFull Then
                throughCode = True
                foutGevonden = True
                MessageBox.Show("Geen geldige invoer", "Test", MessageBoxButtons.OK, MessageBoxIcon.Information)
                _textAsFormatted = ""
                _textNotFormatted = ""
                Me.Text = ""
                Me.Focus()
                throughCode = False
                _internalError = foutGevonden
                Exit Sub
            End If

            ' Text returns different content depending on TextMaskFormat, so the format is
            ' switched before each read.
            Me.TextMaskFormat = Windows.Forms.MaskFormat.IncludePromptAndLiterals

            _textAsFormatted = Me.Text
            ' This format stays in effect after the handler, so later reads of Text return the
            ' value without literals or prompts.
            Me.TextMaskFormat = Windows.Forms.MaskFormat.ExcludePromptAndLiterals
            _textNotFormatted = Me.Text
            _internalError = foutGevonden

            Exit Sub

        Catch ex As Exception
            MessageBox.Show(ex.Message, "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

End Class
