' Keeps a list of extra WKR bookings (date, amount, description) in the shared Boekingen array, in
' rows 11 to BoeT, and shows them in LL so that list index i is row i+11. New and change both open
' the same entry fields and end in CmdGo_Click, which uses BezigMetWijzig and Z to decide whether
' to overwrite a row or append one. Delete shifts the later rows up one place. Every stored change
' sets ErIsGewijzigd and clears ErIsGeteld. On exit the rows are sorted by month and day before
' FrmWkrHfd is shown again, and reset empties the table, writes it with SchrijfWkr and quits.
#Region "Imports"

Option Explicit On
Option Strict On

Imports SelnoDor
Imports SelnoDor.GeneralFunctions

#End Region

Public Class FrmBoek

#Region "Form Wide DECLARATIONS"

    'SYSTEM-DEFINED DECLARATIONS_______________________________________________
    Dim BezigMetWijzig As Boolean
    ''' <summary>
    ''' Besides being a loop counter, Z carries the selected list index from DoeWijzig to
    ''' CmdGo_Click. Vullist and DoeDelete reuse it, and Vullist leaves it past the last row, so
    ''' CmdGo_Click must read it before calling Vullist.
    ''' </summary>
    Dim Z As Integer        ' frequently used counter

#End Region

#Region "Key handling"

    ''' <summary>
    ''' Enter is turned into a Tab so the user can walk through the fields with Enter. Suppressing
    ''' the key stops the Enter itself from reaching the control. F1 and F2 both open the help page.
    ''' </summary>
    Private Sub FrmBoek_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                System.Windows.Forms.Help.ShowHelp(Me, "https://support.example/kennisbank/werkkostenregeling")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ' Each handler puts its own name in ErModule before calling ErPres, so the shared
            ' error routine can report where the exception came from.
            ErModule = "WKR - FrmBoek - FrmBoek_KeyDown"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Form stuff"

    Private Sub FrmBoek_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Oude is a shared scratch string. It is built up into the header text here and
            ' emptied again once lblKop has it.
            Oude = "Hier kunt u bedragen boeken die onder de wkr vallen maar die u niet via de salarisadministratie "
            Oude &= "(loonkodes) zijn geboekt. Deze bedragen volgen meestal uit de boekhouding."
            Oude &= vbCr
            Oude &= "Houdt u er rekening mee dat u die kosten hier INCLUSIEF BTW boekt."
            Oude &= vbCr
            Oude &= "LogiSal onthoudt deze boekingen en print ze mee op de print die met deze module kunt maken."
            Oude &= vbCr
            Oude &= "."
            lblKop.Text = Oude
            Oude = ""
            Vullist()
        Catch ex As Exception
            ErModule = "WKR - FrmBoek - FrmBoek_Load"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Boeken Subs"

    ''' <summary>
    ''' Rebuilds the list from rows 11 to BoeT as "date - amount - description", so list position i
    ''' always matches row i+11. When BoeT is 10 or less the loop does not run and the list stays
    ''' empty.
    ''' </summary>
    Private Sub Vullist()
        Try
            LL.Items.Clear()
            ' regel 10 is nog niet voor gebruik bestemd
            For Z = 11 To BoeT
                LL.Items.Add(Boekingen(Z, 1) & " - " & Boekingen(Z, 2) & " - " & Boekingen(Z, 3))
            Next
        Catch ex As Exception
            ErModule = "WKR - FrmBoek - Vullist"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Button stuff  + mebs enter situations"

    Private Sub MebPerDatum_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles MebPerDatum.Enter
        ' BeginInvoke runs SelectAll after the Enter event has finished. Otherwise the focus
        ' handling that follows, such as a mouse click placing the caret, would undo the
        ' selection.
        Me.BeginInvoke(Sub() MebPerDatum.SelectAll())
    End Sub

    Private Sub MebPerDatum_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MebPerDatum.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "WKR - FrmBoek - MebPerDatum_KeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Hides the entry fields and enables the buttons again without writing to Boekingen, so
    ''' whatever was typed is dropped.
    ''' </summary>
    Private Sub CmdAnnuleer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAnnuleer.Click
        Try
            MebPerDatum.Text = "__/__"
            GBedrag.Text = ""
            TxtTekst.Text = ""
            GBedrag.Visible = False
            MebPerDatum.Visible = False
            TxtTekst.Visible = False
            CmdGo.Visible = False
            CmdAnnuleer.Visible = False
            LblDD.Visible = False
            LblBedrag.Visible = False
            LblOmschr.Visible = False
            CmdNw.Enabled = True
            CmdChange.Enabled = True
            CmdDel.Enabled = True
            CmdExit.Enabled = True
            cmdReset.Enabled = True
        Catch ex As Exception
            ErModule = "WKR - FrmBoek - CmdAnnuleer-Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdChange_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdChange.Click
        Try
            DoeWijzig()
        Catch ex As Exception
            ErModule = "WKR - FrmBoek - CmdChange_click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies row SelectedIndex+11 into the entry fields. For example, selecting the third list
    ''' line (index 2) loads row 13. It then locks New and Delete so the only way out is a save.
    ''' </summary>
    Private Sub DoeWijzig()
        Try
            If LL.SelectedIndex < 0 Then
                ' item niet gekozen?
                MsgBox("Selecteer svp een regel", vbOKOnly, "LogiSal WKR")
                Exit Sub
            End If
            ' iets gekozen dan mag je hier komen.
            Z = LL.SelectedIndex
            ' zet de boeking in het form voor  wijziging
            MebPerDatum.Text = Boekingen(Z + 11, 1)
            GBedrag.Text = Boekingen(Z + 11, 2)
            TxtTekst.Text = Boekingen(Z + 11, 3)
            MebPerDatum.Visible = True
            GBedrag.Visible = True
            TxtTekst.Visible = True
            CmdGo.Visible = True
            CmdNw.Enabled = False
            CmdDel.Enabled = False
            ' zet de vlag
            BezigMetWijzig = True
            ' wijzig is ook new maar dan de bestaande, dus
            Fase = 856   ' tbv nieuwe
            MebPerDatum.Focus()
        Catch ex As Exception
            ErModule = "WKR - FrmBoek - DoeWijzig"
            ErPres()
        End Try
    End Sub

    Private Sub CmdDel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdDel.Click
        Try
            DoeDelete()
        Catch ex As Exception
            ErModule = "WKR - FrmBoek - CmdDel_click"
            ErPres()
        End Try
    End Sub


#End Region

#Region "Exit stuff"


    'Exit & sorteer de boekingen op datum
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExit.Click
        Try
            Dim A, B, R, C As String
            Dim I, Ii As Integer
            ' maak eerst een sorteersleutel
            For I = 11 To BoeT
                ' Builds the sort key as month followed by day. For example, "05/03" gives Right
                ' "03" plus Left "05", which is "0305". Plain string comparison then orders the
                ' bookings by month and then by day, provided both parts have two digits.
                Boekingen(I, 0) = Microsoft.VisualBasic.Right(Boekingen(I, 1), 2) & Microsoft.VisualBasic.Left(Boekingen(I, 1), 2)
            Next I
            For I = 11 To BoeT
                ' Sort de datums
                For Ii = (I + 1) To BoeT
                    If Boekingen(Ii, 0) < Boekingen(I, 0) Then
                        ' bewaar [i]
                        A = Boekingen(I, 0)
                        B = Boekingen(I, 1)
                        R = Boekingen(I, 2)
                        C = Boekingen(I, 3)
                        Boekingen(I, 0) = Boekingen(Ii, 0) 'A sort key
                        Boekingen(I, 1) = Boekingen(Ii, 1) ' B datum
                        Boekingen(I, 2) = Boekingen(Ii, 2) 'R bedrag
                        Boekingen(I, 3) = Boekingen(Ii, 3) 'C omschrijving

                        Boekingen(Ii, 0) = A 'A sort key
                        Boekingen(Ii, 1) = B 'B datum
                        Boekingen(Ii, 2) = R 'R bedrag
                        Boekingen(Ii, 3) = C 'C omschrijving
                    End If
                Next Ii
            Next I
            ' The main WKR form is shown before this form closes, so the user goes straight back
            ' to it.
            FrmWkrHfd.Show()
            ' vql form sluiten
            Me.Close()
        Catch ex As Exception
            ErModule = "WKR - FrmBoek - CmdExit_click"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Go handling"

    Private Sub CmdGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdGo.Click
        Try
            ' The typed "DD/MM" is joined with "/" and the value of AP(33) from DoubleToString so
            ' that IsDatum gets a full date. Mid(Oude, 4, 2) reads the month characters, so for
            ' example "15/13" is refused because 13 is not below 13. Both tests are evaluated
            ' because the code uses And, not AndAlso.
            Oude = MebPerDatum.Text & "/" & DoubleToString(AP(33))
            If Not (IsDatum(Oude) And Val(Mid(Oude, 4, 2)) < 13) Then
                MsgBox("Datum niet geldig. Invoerformaat is DD/MM", vbOKOnly, )
                ' On a refused date nothing is stored, the fields stay open and focus goes back to
                ' the date so the user can correct it.
                Fase = 865
                MebPerDatum.Focus()
                Exit Sub
            End If
            Fase = 11

            ' bepaal de positie in de array
            Dim N As Integer = 0
            ' For an edit, list index 2 writes row 13. For a new booking with BoeT at 14, BoeT
            ' becomes 15 and the booking goes into row 15. Clearing the flag means the next save
            ' appends again.
            If BezigMetWijzig Then
                N = Z + 11
                BezigMetWijzig = False
            Else
                BoeT = BoeT + 1
                N = BoeT
            End If
            ' InvoerData
            Boekingen(N, 1) = MebPerDatum.Text
            Boekingen(N, 2) = GBedrag.Text
            Boekingen(N, 3) = TxtTekst.Text

            ' tonen zonder invoerinfo
            MebPerDatum.Text = "__/__"
            GBedrag.Text = ""
            TxtTekst.Text = ""
            ' As in DoeDelete, the data is marked as changed and ErIsGeteld is cleared.
            ErIsGewijzigd = True
            ErIsGeteld = False
            GBedrag.Visible = False
            MebPerDatum.Visible = False
            TxtTekst.Visible = False
            CmdGo.Visible = False
            'onzichtbaar
            CmdAnnuleer.Visible = False
            LblDD.Visible = False
            LblBedrag.Visible = False
            LblOmschr.Visible = False
            CmdNw.Enabled = True
            CmdChange.Enabled = True
            CmdDel.Enabled = True
            CmdExit.Enabled = True
            cmdReset.Enabled = True
            ' The refreshed list shows a new booking at the end. The bookings are only put in date
            ' order by the sort in CmdExit_Click.
            Vullist()
        Catch ex As Exception
            ErModule = "WKR - FrmBoek - CmdGo_click"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Na handelingen in z'n algemeenheid"

    Private Sub LL_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LL.SelectedIndexChanged
        Try
            Fase = 0
            ErBnaam = ""
            ' Keeps Z in step with the selection, except while an edit is open, so a click in
            ' the list then does not move the target of the save.
            If Not BezigMetWijzig Then Z = LL.SelectedIndex
        Catch ex As Exception
            ErModule = "WKR - FrmBoek - LL_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub ToevoegenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToevoegenToolStripMenuItem.Click
        Try
            DoeNieuwe()
        Catch ex As Exception
            ErModule = "WKR - FrmBoek - ToevoegenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdNw_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdNw.Click
        Try
            Fase = 0
            ErBnaam = ""
            DoeNieuwe()
        Catch ex As Exception
            ErModule = "WKR - FrmBoek - CmdNw_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the entry fields and disables every other button, so the entry can only end through Go
    ''' or Cancel. Clearing BezigMetWijzig makes CmdGo_Click append instead of overwrite.
    ''' </summary>
    Sub DoeNieuwe()
        Try
            GBedrag.Visible = True
            MebPerDatum.Visible = True
            TxtTekst.Visible = True
            CmdGo.Visible = True
            'zichtbaar
            CmdAnnuleer.Visible = True
            LblDD.Visible = True
            LblBedrag.Visible = True
            LblOmschr.Visible = True
            CmdNw.Enabled = False
            CmdChange.Enabled = False
            CmdDel.Enabled = False
            CmdExit.Enabled = False
            cmdReset.Enabled = False
            Fase = 856    ' voor nieuwe semt rekening
            BezigMetWijzig = False
            MebPerDatum.Focus()
        Catch ex As Exception
            ErModule = "WKR - FrmWkrBoek - Sub DoeNieuwe"
            ErPres()
        End Try
    End Sub

    Private Sub WijzigenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WijzigenToolStripMenuItem.Click
        Try
            DoeWijzig()
        Catch ex As Exception
            ErModule = "WKR - FrmWkrBoek - WijzigenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    'Delete  
    Sub DoeDelete()
        Try
            If LL.SelectedIndex < 0 Then
                ' item niet gekozen?
                MsgBox("Selecteer svp een regel", vbOKOnly, "LogiSal WKR")
                Exit Sub
            End If
            ' No delete while an edit is pending, because the pending save targets row Z+11 and
            ' shifting the rows would move that booking.
            If BezigMetWijzig Then Exit Sub
            Z = LL.SelectedIndex
            'Boekingen verschuiven 
            For I As Integer = (Z + 11) To BoeT
                Boekingen(I, 1) = Boekingen(I + 1, 1)
                Boekingen(I, 2) = Boekingen(I + 1, 2)
                Boekingen(I, 3) = Boekingen(I + 1, 3)
            Next I
            BoeT = BoeT - 1
            ErIsGewijzigd = True
            ErIsGeteld = False
            Vullist()
        Catch ex As Exception
            ErModule = "WKR - FrmWkrBoek - Sub DoeDelete"
            ErPres()
        End Try
    End Sub

    Private Sub VerwijderenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles VerwijderenToolStripMenuItem.Click
        Try
            DoeDelete()
        Catch ex As Exception
            ErModule = "WKR - FrmWkrBoek - VerwijderenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Txeten"

    Private Sub TxtTekst_Enter(sender As Object, e As EventArgs) Handles TxtTekst.Enter
        Try
            ' Same deferred SelectAll as for the date field, so the existing text is selected when
            ' the box is entered.
            Me.BeginInvoke(Sub() TxtTekst.SelectAll())
        Catch ex As Exception
            ErModule = "WKR - FrmWkrBoek - TxtTekst_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub TxtTekst_TextChanged(sender As Object, e As EventArgs) Handles TxtTekst.TextChanged

    End Sub

    Private Sub MebPerDatum_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles MebPerDatum.MaskInputRejected

    End Sub

#End Region

#Region "Reset (net als in hfd)"

    Friend Sub cmdReset_Click(sender As Object, e As EventArgs) Handles cmdReset.Click
        Try
            Dim NwBoekingen(10, 3) As String
            Dim R As Integer
            Oude = "Reset verwijdert alle boekingen en maakt een leeg WKR-bestand"
            Oude &= vbCr
            Oude &= "Als u twijfelt maak dan eerst een kopie"
            Oude &= vbCr
            Oude &= "Wilt u doorgaan?"
            MessKop = "WKR Reset"
            MessBody = Oude
            ' Answering No leaves both the file and the table as they were.
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Antw = DialogResult.No Then
                Exit Sub
            End If
            'ga door met resetten
            BoeT = 10
            For R = 1 To BoeT
                Boekingen(R, 1) = ""
                Boekingen(R, 2) = ""
                Boekingen(R, 3) = ""
            Next
            Boekingen(1, 1) = "1"
            SchrijfWkr(WgNr)
            ' After the message, this form and frmWgKies are closed and the application quits.
            ' Nothing continues with the emptied table in memory.
            Oude = "Klaar. Module moet eerst worden gesloten."
            MessKop = "WKR reset"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            'Forms verwijderen
            Me.Close()
            frmWgKies.Close()
            ' en afsluiten
            QuitApplication()
        Catch ex As Exception
            ErModule = "WKR - FrmWkrHfd - CmdReset_Click"
            ErPres()
        End Try
    End Sub


#End Region

#Region "toolTips"

    ''' <summary>
    ''' A single ToolTip instance serves all five buttons, and each SetToolTip call ties one text to
    ''' one control.
    ''' </summary>
    Private Sub SetToolTips()
        Dim toolTip1 As New ToolTip()
        Try
            Fase = 0
            ErBnaam = ""
            toolTip1.SetToolTip(cmdReset, "Reset verwijdert alle WKR-boekingen en maakt een leeg bestand aan. Uw salarisspecificaties blijven.")
            toolTip1.SetToolTip(CmdNw, "Maak een boekregel aan.")
            toolTip1.SetToolTip(CmdChange, "Wijzig een boekregel (selecteer eerst).")
            toolTip1.SetToolTip(CmdDel, "Verwijder een boekregel (selecteer eerst).")
            toolTip1.SetToolTip(CmdExit, "Terug naar het hoofdscherm van de WKR module.")
        Catch ex As Exception
            ErModule = "WKR - FrmBoek - SetToolTips"
            ErPres()
        End Try
    End Sub

#End Region

End Class
