' Holds a BSN typed by the user, checks it when focus leaves, and keeps both the shown text and a
' plain nine-digit copy. The Leave handler normalises the text and runs CheckBSNNummer. It then
' either stores the digits or clears the field and pulls focus back. AddValue passes a value in
' from code through the same handler. IsEmpty and BsnNummerAsBsnZonderPunten change only in that
' handler, so they describe the text as it was at the last validation.
Imports System.ComponentModel

Public Class SelnoDorBsnBox
    Private _selectAllOnFocus As Boolean = True
    Private _allowZeros As Boolean
    Private _bsnNummerAsBsnZonderPunten As String
    Private _isEmpty As Boolean

    Public ReadOnly Property IsEmpty As Boolean
        Get
            Return _isEmpty
        End Get
    End Property
    Public ReadOnly Property BsnNummerAsForFile As String
        Get
            ' Works on the current text and only swaps commas for dots. BsnNummerAsBsnZonderPunten
            ' is instead the bare digits saved by the last validation.
            Return Text.Replace(",", ".")
        End Get
    End Property
    Public ReadOnly Property BsnNummerAsFormatted As String
        Get
            Return Text
        End Get
    End Property
    Public ReadOnly Property BsnNummerAsBsnZonderPunten As String
        Get
            Return _bsnNummerAsBsnZonderPunten
        End Get

    End Property

    Public Property AllowZeros As Boolean
        Get
            Return _allowZeros
        End Get
        Set(ByVal value As Boolean)
            _allowZeros = value
        End Set
    End Property
    Public Property SelectAllOnFocus As Boolean
        Get
            Return _selectAllOnFocus
        End Get
        Set(ByVal value As Boolean)
            _selectAllOnFocus = value
        End Set
    End Property

    ''' <summary>
    ''' Applies the eleven check: the first eight digits are weighted 9 down to 2, and the sum
    ''' modulo 11 must equal the ninth digit. Example: 111222333 gives 9+8+7+12+10+8+9+6 = 69, and
    ''' 69 mod 11 = 3, which matches the last digit, so it passes.
    ''' </summary>
    Private Function CheckBSNNummer(ByVal BsnNummer As String, ByVal acceptDummy As Boolean) As Boolean

        ' Alle getallen, geen puntering of komma's
        ' Dummy-nummer 000.00.000 / 000000000 ingetoetst ?
        If acceptDummy And BsnNummer = "000000000" Then
            Return True
        Else
            ' All zeros would otherwise pass the weighted check (sum 0, last digit 0), so they are
            ' rejected explicitly when dummies are not accepted.
            If Not acceptDummy And BsnNummer = "000000000" Then
                Return False
            End If
        End If

        ' Is het waarde 9 posities ?
        If BsnNummer.Length <> 9 Then
            Return False
        End If
        ' Check op BSN-nummercontrole
        Dim summ As Integer
        Dim waarde As Integer
        Dim factor = 9
        ' A non-digit character makes Convert.ToInt32 throw. The Catch in the Leave handler then
        ' ends validation without changing the stored state.
        waarde = Convert.ToInt32(BsnNummer.Substring(BsnNummer.Length - 1, 1))
        For i = 0 To BsnNummer.Length - 2
            summ = summ + (Convert.ToInt32(BsnNummer.Substring(i, 1))) * factor
            factor = factor - 1
        Next
        Return (summ Mod 11) = waarde

    End Function

    Private Sub SelnoDorBsnBox_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        Try
            ' SelectAll is queued with BeginInvoke so it runs after the focus change has finished,
            ' not inside the Enter event itself.
            If _selectAllOnFocus Then BeginInvoke(New Action(AddressOf SelectAll))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SelnoDorBsnBox_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        Try
            ' Dots and commas are removed so formatted input such as 1234.56.789 reduces to bare
            ' digits before the length and checksum tests.
            Dim BsnAsNumber As String = Text.Replace(".", "")
            BsnAsNumber = BsnAsNumber.Replace(",", "")
            BsnAsNumber = BsnAsNumber.Trim()
            If BsnAsNumber.Length = 0 Then
                _isEmpty = True
                _bsnNummerAsBsnZonderPunten = ""
                Exit Sub
            Else
                ' Eight digits are taken as a BSN without its leading zero. The box then shows the
                ' padded digits without separators.
                If BsnAsNumber.Length = 8 Then
                    BsnAsNumber = "0" & BsnAsNumber
                    Text = BsnAsNumber
                End If
            End If
            If Not CheckBSNNummer(BsnAsNumber, AllowZeros) Then
                ' With AllowZeros the user may swap an invalid entry for the all-zero dummy, which
                ' CheckBSNNummer accepts in this mode. Declining clears the field.
                If AllowZeros Then
                    If MessageBox.Show("Geen geldig BSN. Wat wel mag is alleen maar nullen hoewel dat in de loonaangifte afgekeurd wordt." & vbCrLf & "'0000.00.000' invoeren?", _
                                   "SelnoDor", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                        Text = "0000.00.000"
                        BsnAsNumber = "000000000"
                        _bsnNummerAsBsnZonderPunten = BsnAsNumber
                        _isEmpty = False
                    Else
                        _isEmpty = True
                        Text = ""
                        _bsnNummerAsBsnZonderPunten = ""
                        ' Puts focus back on the box so a new value has to be entered.
                        MyBase.Select()
                    End If
                Else
                    MessageBox.Show("Geen geldig BSN.", "SelnoDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    _isEmpty = True
                    Text = ""
                    _bsnNummerAsBsnZonderPunten = ""
                    MyBase.Select()
                End If
            Else
                ' Invoerwaarde op zijn plaats zetten
                _isEmpty = False
                _bsnNummerAsBsnZonderPunten = BsnAsNumber
            End If
        Catch ex As Exception
            ' Fout in BSN nummer
        End Try

    End Sub

    Public Sub AddValue(ByVal invoer As String)
        Dim e As New System.EventArgs
        Try
            ' Eight characters without a dot are padded as in the Leave handler. That handler is
            ' then called directly, so a value set from code gets the same check, messages and
            ' stored state.
            If invoer.IndexOf(".") = -1 And invoer.Length = 8 Then invoer = "0" & invoer
            Me.Text = invoer
            SelnoDorBsnBox_Leave(Me, e)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SelnoDor Addvalue ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
