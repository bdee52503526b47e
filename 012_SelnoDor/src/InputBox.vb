''' <summary>
''' Wraps frm_InputBox so a caller can set its options once through properties and then open it with
''' one call. ShowDialog copies the stored settings onto a new dialog and runs it modally. The typed
''' text comes back through the ByRef returnValue, and the DialogResult is the function's return
''' value. Each call creates and disposes its own dialog, so the properties stay on this object
''' between calls.
''' </summary>
Public Class InputBox
    Private _passWordChar As Boolean = False
    Private _onlyNumbers As Boolean = False
    Private _maxLength As Integer
    Private _spatiesToegestaan As Boolean = True

    Public Property SpatiesToegestaan As Boolean
        Get
            Return _spatiesToegestaan
        End Get
        Set(ByVal value As Boolean)
            _spatiesToegestaan = value
        End Set
    End Property
    Public Property MaxLength As Integer
        Get
            Return _maxLength
        End Get
        Set(ByVal value As Integer)
            _maxLength = value
        End Set
    End Property

    Public Property OnlyNumbers As Boolean
        Get
            Return _onlyNumbers
        End Get
        Set(ByVal value As Boolean)
            _onlyNumbers = value
        End Set
    End Property

    WriteOnly Property SetPasswordChar As Boolean
        Set(value As Boolean)
            _passWordChar = value
        End Set
    End Property

    Public Function ShowDialog(ByVal title As String, ByVal promptText As String, ByVal defaultInput As String, ByRef returnValue As String, Optional ByVal allowBlank As Boolean = False, _
                               Optional ByVal positionLeft As Integer = 0, Optional ByVal positionTop As Integer = 0) As System.Windows.Forms.DialogResult

        Dim dialog As New frm_InputBox
        Dim inputValue As String = ""

        ' Maxlength en passwordchar instellen
        If _maxLength <> Nothing Then
            ' Only reached when MaxLength is non-zero, because Nothing compared with an Integer
            ' means 0. A MaxLength of 0 therefore leaves the text box's own limit in place.
            dialog.txt_Input.MaxLength = _maxLength
        End If
        If _passWordChar Then
            dialog.txt_Input.PasswordChar = "*"c
        End If

        ' Property geldig maken voor de dialog
        dialog.SetOnlyNumbers = _onlyNumbers
        dialog.SetSpatiesToegestaan = _spatiesToegestaan

        ' Dialogresult verkrijgen uit dialog
        dialog.ShowDialog(title, promptText, defaultInput, inputValue, allowBlank, positionLeft, positionTop)

        ' Invoerwaarde weergeven
        returnValue = inputValue

        ' DialogResult teruggeven
        Dim result As System.Windows.Forms.DialogResult = dialog.DialogResult
        ' The result is read before Dispose. A form shown with ShowDialog is not disposed when it
        ' closes, so it is released here.
        dialog.Dispose()
        Return result

    End Function

End Class
