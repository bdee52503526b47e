' A TextBox for IBAN entry that trims its text on leave and, if it is not empty, passes it to
' GeneralFunctions.CheckIban, which sets the public ibanFout flag and IsEmpty. An empty field is
' accepted silently when AllowEmptyField is set; otherwise the user is asked whether to continue.
' AddValue either stores the text unchecked or runs the same Leave handler, so values from code
' are validated the same way as typed ones.
Imports System.ComponentModel

''' <summary>
''' IsEmpty is True for an empty field and also for an entry that failed the check, so callers need
''' ibanFout to tell the two apart.
''' </summary>
Public Class SelnoDorIbanBox
    Inherits TextBox

    Private _selectAllOnFocus As Boolean
    Private _maxLength As Integer
    Private _isEmpty As Boolean
    Private _noErrorMessage As Boolean
    Public ibanFout As Boolean = False 'via deze public variable kan niet-geldige iban worden getoond
    Private _allowEmptyField As Boolean

#Region "Properties"

    Public ReadOnly Property IsEmpty As Boolean
        Get
            Return _isEmpty
        End Get
    End Property

    <Category("Misc")>
    Public Property AllowEmptyField As Boolean
        Get
            Return _allowEmptyField
        End Get
        Set(value As Boolean)
            _allowEmptyField = value
        End Set
    End Property

    <Category("Misc")>
    Public Property NoErrorMessage As Boolean
        Get
            Return _noErrorMessage
        End Get
        Set(value As Boolean)
            _noErrorMessage = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps its own copy and also passes the value to the base TextBox, which then limits typing
    ''' to that length.
    ''' </summary>
    <Category("Misc")>
    Public Overrides Property MaxLength As Integer
        Get
            Return _maxLength
        End Get
        Set(value As Integer)
            _maxLength = value
            MyBase.MaxLength = value
        End Set
    End Property

    Public Property SelectAllOnFocus As Boolean
        Get
            Return _selectAllOnFocus
        End Get
        Set(value As Boolean)
            _selectAllOnFocus = value
        End Set
    End Property
#End Region


    Private Sub SelnoDorIbanBox_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        Try
            If _selectAllOnFocus Then
                ' Posted with BeginInvoke so the selection is made after the Enter handler and the
                ' pending focus processing have finished.
                BeginInvoke(Sub() Me.SelectAll())
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SelnoDor Iban control")
        End Try
    End Sub

    Public Sub AddValue(value As String, Optional noChecks As Boolean = False)
        Dim x As New EventArgs
        Try
            ' Skips validation completely and marks the box non-empty and error-free, even when
            ' value is empty.
            If noChecks Then
                Me.Text = value
                _isEmpty = False
                ibanFout = False
                Exit Sub
            End If
            Me.Text = value
            ' Calls the Leave handler directly, so the check and any message happen at once
            ' without a focus change.
            SelnoDorIbanBox_Leave(Me, x)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SelnoDor Iban control")
        End Try
    End Sub

    Private Sub SelnoDorIbanBox_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        Dim tmp As String

        Try
            ' Trims before any check, so text made only of spaces counts as empty.
            Text = Text.Trim
            'als allowEmptyField is op True en geen iban dan niet controleren
            If _allowEmptyField = True And Me.Text.Length = 0 Then
                _isEmpty = True
                ibanFout = False
                Exit Sub
            End If
            ' Answering No only puts the focus back; both answers leave the field empty and
            ' ibanFout False.
            If Me.Text.Length = 0 Then
                Dim result As DialogResult = MessageBox.Show("Het veld mag niet leeg zijn. Toch doorgaan?", "SelnoDor", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If result = DialogResult.No Then
                    Me.Focus()
                End If
                _isEmpty = True
                ibanFout = False
                Exit Sub
            End If
            tmp = Me.Text
            Dim ibanOK As Boolean

            ' _noErrorMessage is passed on to CheckIban, and Text is set from tmp again after the
            ' call.
            ibanOK = GeneralFunctions.CheckIban(tmp, _noErrorMessage)
            Me.Text = tmp
            If ibanOK = False Then
                ' A failed check returns focus to the box and sets IsEmpty as well as ibanFout.
                Me.Focus()
                ibanFout = True
                _isEmpty = True
            Else
                ibanFout = False
                _isEmpty = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SelnoDor Iban control")
        End Try

    End Sub



End Class
