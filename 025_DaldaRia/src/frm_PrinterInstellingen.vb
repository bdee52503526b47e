' Lets the user choose the default printer and keeps its name in instellingen.printerNaam. The
' label shows the stored name on load and after each choice. The closing handler writes
' instellingen for gebruiker, so a choice is saved however the form is closed. Each handler first
' resets Fase and ErBnaam. On an exception it sets ErModule to name the failing method and calls
' ErPres.
Imports SelnoDor
Public Class frm_PrinterInstellingen
    Dim mailSettings As New objMailInstellingen
    Dim formLoad As Boolean = False
    Private Sub frm_PrinterInstellingen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""

            ' FormClosing also fires when cmd_Einde calls Close, so this one write covers both the
            ' button and the window close box.
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_PrinterInstellingen - frm_PrinterInstellingen_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_PrinterInstellingen_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' The Enter key moves focus to the next control, like Tab, and handling then stops.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
                Exit Sub
            End If
            ' F1 and F2 both open the same help page.
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.helpdesk.example/kennisbank/overzichten-en-specificaties-exporteren")
                e.Handled = True
                Exit Sub
            End If
        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_PrinterInstellingen - frm_PrinterInstellingen_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_PrinterInstellingen_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Fase = 0
            ErBnaam = ""

            ' The title carries the value of ditJaar.
            Text = "Instellen printer " & ditJaar.ToString
            SetToolTips()

            Application.EnableVisualStyles()
            formLoad = True

            lbl_Printer.Text = "Standaard printer = " & instellingen.printerNaam
            Fase = 10

            Fase = 20
            formLoad = False
        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_PrinterInstellingen - frm_PrinterInstellingen_Load"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Opens a print dialog and, only when the user confirms with OK, stores the chosen printer
    ''' name and refreshes the label. If the dialog is cancelled, the stored name stays as it was.
    ''' </summary>
    Private Sub cmd_PrinterSelect_Click(sender As Object, e As EventArgs) Handles cmd_PrinterSelect.Click
        Dim prd As New PrintDialog
        Try
            Fase = 0
            ErBnaam = ""

            ' Page-range, selection and print-to-file options are turned off, because only the
            ' printer name from the dialog is used.
            prd.AllowSelection = False
            prd.AllowSomePages = False
            prd.AllowCurrentPage = False
            prd.AllowPrintToFile = False
            If prd.ShowDialog() = DialogResult.OK Then
                instellingen.printerNaam = prd.PrinterSettings.PrinterName
                lbl_Printer.Text = "Standaard printer = " & instellingen.printerNaam
            End If
        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_PrinterInstellingen - cmd_PrinterSelect_Click"
            ErPres()
        Finally
            ' The dialog is disposed whether the user confirmed, cancelled or an error occurred.
            prd.Dispose()
        End Try
    End Sub
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""

            Close()
        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_PrinterInstellingen - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Attaches a hover hint to the printer select button and is called once, from Load.
    ''' </summary>
    Private Sub SetToolTips()
        Dim Tool As New System.Windows.Forms.ToolTip()
        Try
            Fase = 0
            ErBnaam = ""

            Tool.SetToolTip(cmd_PrinterSelect, "Klik hier om de standaard printer in te stellen")
        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_PrinterInstellingen - SetToolTips"
            ErPres()
        End Try

    End Sub

End Class
