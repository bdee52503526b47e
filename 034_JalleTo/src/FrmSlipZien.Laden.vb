' Code-behind for a form with two four-column grids and a time-registration note. On load it
' formats the grids, sets the proforma button and the note, and calls ReserveringenTijdBijImport
' and then LatenZien. When closing, it shows frmEmolu again unless the application is quitting or
' the code closed the form. Fase and ErModule record the current step before ErPres handles any
' error.
Imports System.Data.OleDb
Imports SelnoDor.GeneralFunctions
Imports LogiSalClasses
Imports LogiSalDataClasses

Partial Public Class FrmSlipZien
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' If no open form is named frmEmolu, OpenForms returns Nothing. The resulting exception is
    ''' swallowed, so the close still goes ahead.
    ''' </summary>
    Private Sub FrmSlipZien_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If quitingApplication = False And throughCode = False Then
                System.Windows.Forms.Application.OpenForms("frmEmolu").Visible = True
            End If
        Catch ex As Exception
            'do nothing 
        End Try

    End Sub
    Private Sub FrmSlipZien_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Fase marks which step is running, the same way the load handler steps it through 0,
            ' 300 and 899.
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter acts as Tab, moving focus to the next control. SuppressKeyPress keeps the
                ' Enter key from also reaching the focused control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/berekenen-algemeen-logisal")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "PelsalixW dn Keydown"
            ErPres()
        End Try
    End Sub


    Private Sub FrmSlipZien_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            UBLgezien = False
            SetToolTips()

            Fase = 300
            ' Each added row gets four empty cells, matching columns 0 to 3 set below, and the
            ' grid starts with 30 rows.
            Dim r() As String = {"", "", "", ""}
            For j As Integer = 1 To 30
                FgNB.Rows.Add(r)
            Next
            With FgNB
                .EditMode = DataGridViewEditMode.EditOnEnter
                .Name = "dataGridView1"
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = False
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            ' FGWG gets the same 30 blank rows. Unlike FgNB, only its column 0 header is
            ' left-aligned, while its column 0 cells keep the default alignment.
            Dim r2() As String = {"", "", "", ""}
            For j As Integer = 1 To 30
                FGWG.Rows.Add(r2)
            Next
            With FGWG
                .EditMode = DataGridViewEditMode.EditOnEnter
                .Name = "dataGridView1"
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = False
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With


            ' The proforma button is visible only when BoekWyzSlipfile is False.
            If BoekWyzSlipfile = True Then
                CmdProforma.Visible = False
            Else
                CmdProforma.Visible = True
            End If

            Dim meld As String = "U kunt hieronder de tijdregistratie doen. U kunt aantallen bij/af boeken. "
            meld = meld & Environment.NewLine
            meld = meld & "Dit kunt u inrichten bij Werkgever > Reserveringen en bij Werknemer > Reserveringen. "
            meld = meld & Environment.NewLine
            meld = meld & "Deze registratie komt onderaan op de salarisspecificatie."
            lblTijdkop.Text = meld

            ' Both calls run after the grids are filled and formatted. Fase reaches 899 only when
            ' both return without throwing.
            ReserveringenTijdBijImport()
            LatenZien()
            Fase = 899


            ' Oude is cleared so the "FOUTEBOEL" marker takes effect once. The four booking and
            ' next buttons stay disabled, so nothing can be booked from this opening of the form.
            If SectorUitzend And Oude = "FOUTEBOEL" Then
                Oude = ""
                CmdBenA.Enabled = False
                CmdVolg.Enabled = False
                CmdBoekEinde.Enabled = False
                cmdBoekEnPrint.Enabled = False
            End If
            ' Setting focus has its own Try, so a failure here is ignored instead of reaching
            ' ErPres.
            Try
                CmdVolg.Focus()
            Catch ex As Exception

            End Try
        Catch ex As Exception
            ' ErModule names this handler so that ErPres can report where the failure happened.
            ErModule = "PelsalixW - frmSlipZien - FrmSlipZien_Load"
            ErPres()
        End Try
    End Sub
End Class
