' Shows up to nine reservations in grid FG4 and lets the user mark them for payout, working on
' shared arrays such as ResStam, ResPay and VrijValAlles rather than on its own data. FlexGridVul
' rebuilds the grid from those arrays, and each grid row keeps its array index in the first cell.
' Clicking a row sets RS from that cell and opens the context menu. The menu items then mark the
' reservation in full ("*"), mark all nine, or open the input for a partial amount that cmdUitv
' stores. Every change redraws the grid, and closing the form writes Status for the code that
' follows.
Imports SelnoDor.GeneralFunctions
Imports LogiSal.Contr0

Public Class FrmReservering
    Dim RS As Int32    ' de reserverings-arraystand zoals we die uit het formulier halen. Dat wordt de FG-RIJ +1
    ''' <summary>
    ''' One-based position of the clicked row in the grid. It can differ from RS once rows have been
    ''' filtered out.
    ''' </summary>
    Dim FgResNr As Int32               ' het geroepen nummer van  een reservering
    ''' <summary>
    ''' Used only to shift the context menu down by 20 pixels for each row.
    ''' </summary>
    Dim SelRow As Int32

    ''' <summary>
    ''' Runs however the form closes, including through cmdOK, so all choices are already in the
    ''' shared arrays by now.
    ''' </summary>
    Private Sub FrmReservering_FormClosed(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                      Handles Me.FormClosed
        Dim X As Boolean

        Status = "VanFrmReservering"
        X = VrijValAlles(1)     ' Attentie!!!  Dat is namelijk de FLAG ook.
        Oude = ResPay(1)
    End Sub

    Public Sub FlexGridVul()
        Try
            ' Clears the rows and rebuilds them, so every handler that changes ResPay or
            ' VrijValAlles calls this to show the new values.
            Fase = 0 : ErBnaam = ""
            FG4.Rows.Clear()
            Fase = 4
            For I As Integer = 1 To 9
                If I = 9 Then Oude = ""
                ' A row is shown only if ResStam(I, 1) is not "N", the first character of Emp(110
                ' + I) is "J", and ResStam(I, 15) lies between 100 and 200 inclusive. For example,
                ' "150" is shown and "250" is skipped.
                Oude = "J" : If ResStam(I, 1) = "N" Then Oude = "N"
                If Emp(110 + I).Substring(0, 1) <> "J" Then Oude = "N"
                If Val(ResStam(I, 15)) < 100 Or Val(ResStam(I, 15)) > 200 Then Oude = "N"
                Fase = 6
                If Oude = "J" Then
                    If Val(ResStam(I, 9)) = 16 Or Val(ResStam(I, 9)) = 17 Or Val(ResStam(I, 9)) = 18 Then
                        ' snipperuren
                        FG4.Rows.Add(IntegerToString(I), ResStam(I, 2), "E", DoubleToDecs(CumSn(I), 2), ResStam(I, 15), ResPay(I))
                    Else
                        ' geld
                        FG4.Rows.Add(IntegerToString(I), ResStam(I, 2), "E", DoubleToDecs(ResC(I), 2), ResStam(I, 15), ResPay(I))
                    End If
                End If
            Next
            Fase = 8

            Fase = 11
        Catch ex As Exception
            ErModule = "JalleToN - FrmReservering - FlexGridVul"
            Call ErPres()
        End Try
    End Sub

    Private Sub FG4_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FG4.CellClick

    End Sub

    Private Sub FG4_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles FG4.CellContentClick

    End Sub


    Private Sub VrijvaluitkeringInvoerenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VrijvaluitkeringInvoerenToolStripMenuItem.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' Uses the same column-9 test as FlexGridVul. RS must point at the reservation that
            ' was clicked; Load sets it to 1 before any click happens.
            If Val(ResStam(RS, 9)) = 16 Or Val(ResStam(RS, 9)) = 17 Or Val(ResStam(RS, 9)) = 18 Then
                ' snipperuren
                lblVrijval.Text = "Geef het aantal uren dat afgeboekt moet worden"
            Else
                ' geld
                lblVrijval.Text = "Geef het bedrag dat uitgekeerd moet worden"
            End If

            GVrijval.Visible = True : lblVrijval.Visible = True : cmdUitv.Visible = True : cmdCancel.Visible = True
            ' OK stays disabled while the input is open, so the form cannot close until cmdUitv or
            ' cmdCancel hides the input again.
            cmdOK.Enabled = False : GVrijval.Focus()

        Catch ex As Exception
            ErModule = "JalleToN - FrmReservering - VrijvaluitkeringInvoerenToolStripMenuItem_Click"
            Call ErPres()
        End Try
    End Sub

    Private Sub AlleReserveringenUitkerenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlleReserveringenUitkerenToolStripMenuItem.Click
        Try
            Fase = 0
            ErBnaam = ""


            ' Marks all nine slots, including those not shown in the grid, for full payout and
            ' remembers each choice.
            For I As Integer = 1 To 9
                VrijValAlles(I) = True : ResPay(I) = "*"
            Next I
            ' The checkbox appears only after a full-payout choice, so the choice can be carried
            ' over to the next employees.
            ChkVVAA.Visible = True
            Call FlexGridVul()
            cmdOK.Focus()
        Catch ex As Exception
            ErModule = "JalleToN - FrmReservering - AlleReserveringenUitkerenToolStripMenuItem_Click"
            Call ErPres()
        End Try
    End Sub

    Private Sub DeHeleReserveringUitkereninclusiefDeOpbouwVanDezePeriodeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeHeleReserveringUitkereninclusiefDeOpbouwVanDezePeriodeToolStripMenuItem.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Marks only the reservation that was clicked for full payout; the other slots keep
            ' what they had.
            ResPay(RS) = "*" : VrijValAlles(RS) = True
            ChkVVAA.Visible = True
            Call FlexGridVul()
            cmdOK.Focus()

        Catch ex As Exception
            ErModule = "JalleToN - FrmReservering - DeHeleReserveringUitkereninclusiefDeOpbouwVanDezePeriodeToolStripMenuItem_Click"
            Call ErPres()
        End Try
    End Sub

    Private Sub FG4_CellErrorTextNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellErrorTextNeededEventArgs) Handles FG4.CellErrorTextNeeded

    End Sub

    Private Sub FG4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FG4.Click

        Try
            Fase = 0 : ErBnaam = ""

            ErBnaam = ""
            Dim X As Int32
            Dim Y As Int32
            Fase = 0
            If FG4.CurrentCell IsNot Nothing AndAlso FG4.CurrentCell.RowIndex > -1 Then
                Fase = 0
                lblVrijval.Visible = False : GVrijval.Visible = False : cmdUitv.Visible = False : cmdCancel.Visible = False
                cmdOK.Enabled = True
                Fase = 2
                ' The grid row number is only a first step. RS is replaced below by the index
                ' stored in cell 0, because filtered-out reservations shift the rows. For example,
                ' if slots 1 and 2 are hidden, grid row 0 holds reservation 3: FgResNr becomes 1
                ' and RS becomes 3.
                RS = FG4.CurrentCell.RowIndex + 1   ' schuif wordt opgeheven
                SelRow = RS
                ' The menu position is the column index plus 80, and the row index plus 50 plus 20
                ' per row. For row index 1, SelRow is 2, so Y = 1 + 50 + 40 = 91.
                X = FG4.CurrentCellAddress.X + 80      ' locatie op formulier
                Y = FG4.CurrentCellAddress.Y + 50 + (SelRow * 20)
                FgResNr = RS
                RS = ConvertToInt32(FG4.Rows(RS - 1).Cells(0).Value.ToString)
                ' The menu opens only for reservations whose column 1 is "J". Any other value
                ' shows a message and leaves RS set to that row.
                If ResStam(RS, 1) = "J" Then
                    MnuReserveringen.Show(FG4, X, Y)  ' X=LI-DIF  7, FG-TOP, FG-RIJ, TOP-DIF
                Else
                    Fase = 26 : Oude = "Kies een rij met een actieve reservering."
                    MessageBox.Show(Oude, "")
                End If
            End If
        Catch ex As Exception
            ErModule = "JalleToN - FrmReservering - FG4_Click"
            ErPres()
        End Try
    End Sub

    Private Sub FrmReservering_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            ' Enter moves focus like Tab does, and F1 or F2 opens the help page. SuppressKeyPress
            ' stops the key from also reaching the focused control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/reserveringen-toepassen")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "PelsalixW dn Keydown"
            ErPres()
        End Try
    End Sub

    Private Sub FrmReservering_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            Dim InfoTekst As String

            ErBnaam = ""

            InfoTekst = "Klik op een rij om te selecteren. Daarna krijgt u verschillende mogelijkheden."
            InfoTekst &= System.Environment.NewLine
            InfoTekst &= "Als u hier tijd laat vrijvallen (zoals snipperuren) dan zal LogiSal ze uitkeren in geld"
            InfoTekst &= " en afboeken in aantallen. Dit mits er een looncode voor de uitkering is."
            InfoTekst &= System.Environment.NewLine
            InfoTekst &= "Wilt u alleen aantallen afboeken dan kan dat in het volgende scherm als de berekening klaar is."
            InfoTekst &= System.Environment.NewLine
            LblXP.Text = InfoTekst : Fase = 300

            Dim FieldName() As String = New String() {"", "", "", "", "", ""}
            Fase = 410
            Fase = 420

            ' Full-row selection of a single row means each click picks exactly one reservation.
            ' Columns 2 to 5 hold numbers and are right-aligned.
            With FG4
                .EditMode = DataGridViewEditMode.EditOnEnter
                .Name = "dataGridView1"
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = False
                .ColumnHeadersDefaultCellStyle.Alignment = _
                    DataGridViewContentAlignment.MiddleRight
                .Columns(0).HeaderCell.Style.Alignment = _
                    DataGridViewContentAlignment.MiddleLeft
                .Columns(1).HeaderCell.Style.Alignment = _
                    DataGridViewContentAlignment.MiddleLeft
                For I As Integer = 2 To 5
                    .Columns(I).DefaultCellStyle.Alignment = _
                        DataGridViewContentAlignment.MiddleRight
                Next
            End With
            Call FlexGridVul()
            ' Gives the menu handlers a valid index before the first click.
            RS = 1

        Catch ex As Exception
            ErModule = "JalleToN - FrmReservering - Form_load"
            ErPres()
        End Try
    End Sub

    Private Sub ChkVVAA_Click(sender As Object, e As EventArgs) Handles ChkVVAA.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' ResStam() willen we bij volgende emp gelijk zetten aan die
            Dim X As Boolean
            Dim I As Integer

            ' When checked, the nine VrijValAlles flags are copied into VVAlleEmps; when
            ' unchecked, all nine are cleared. CheckVVAAisAan keeps the checkbox state alongside
            ' them.
            If ChkVVAA.Checked = True Then
                CheckVVAAisAan = True
                For I = 1 To 9
                    If (VrijValAlles(I) = True) Then VVAlleEmps(I) = True
                    If (VrijValAlles(I) = False) Then VVAlleEmps(I) = False
                Next I
            Else
                CheckVVAAisAan = False
                For I = 1 To 9
                    VVAlleEmps(I) = False
                Next
            End If
            X = VVAlleEmps(1)

            Fase = 99

        Catch ex As Exception
            ErModule = "JalleToN - FrmReservering - ChkVVAA_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim a As Boolean = VVAlleEmps(1)
        Close()
    End Sub

    Private Sub cmdUitv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUitv.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' "*" means pay out the whole reservation. Any other input is read as an amount: the
            ' comma is replaced by a dot because Val reads only dots, then the value is negated
            ' and formatted to two decimals, so "12,5" becomes -12.5. The full-payout flag is
            ' cleared so the partial amount takes its place.
            If GVrijval.Text = "*" Then
                ResPay(RS) = "*" : VrijValAlles(RS) = True
            Else
                ResPay(RS) = DoubleToDecs(Val(GVrijval.Text.Replace(",", ".")) * -1, 2)
                VrijValAlles(RS) = False
            End If
            Call FlexGridVul()
            lblVrijval.Visible = False : GVrijval.Visible = False : cmdUitv.Visible = False : cmdCancel.Visible = False
            cmdOK.Enabled = True : cmdOK.Focus()

        Catch ex As Exception
            ErModule = "JalleToN - FrmReservering - CmdUitv_Click"
            Call ErPres()
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Drops the input without changing ResPay or VrijValAlles, then makes OK available
            ' again.
            GVrijval.Text = ""
            lblVrijval.Visible = False : GVrijval.Visible = False : cmdUitv.Visible = False : cmdCancel.Visible = False
            cmdOK.Enabled = True : cmdOK.Focus()

        Catch ex As Exception
            ErModule = "JalleToN - FrmReservering - CmdCancel_Click"
            Call ErPres()
        End Try
    End Sub


End Class
