' Lets the user pick one sort order and two inclusion options, then builds a list of employee
' records and hands it to a print form or an export form. Print and export follow the same path:
' CheckIfOneChecked guards the click, then GetGegevens reads every indexed employee through the
' shared Emp array. It skips dismissed employees unless that option is on, fills one
' objWerkNemerForPrint per employee with its wage codes, and calls SorteerGegevens last. The
' caption of the selected sort option is kept in the module-level gesorteerdOp, and the checkbox
' states are kept in module-level flags, so other code can still read them after this form is
' hidden. Each handler resets Fase and ErBnaam and reports failures through ErModule and ErPres
' instead of rethrowing.
Imports SelnoDor.GeneralFunctions

Public Class frm_SorteringOpties

    ''' <summary>
    ''' Closing returns the user to frm_KiesWerkGever by making it visible again, except when
    ''' quitingApplication is set, in which case no form is shown again.
    ''' </summary>
    Private Sub frm_SorteringOpties_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Fase and ErBnaam are shared error-context values read by ErPres; handlers clear them
            ' on entry so a report never carries a file name left behind by an earlier call.
            Fase = 0 : ErBnaam = ""


            If Not quitingApplication Then Application.OpenForms("frm_KiesWerkGever").Visible = True

        Catch ex As Exception

            ' ErModule names the failing handler before ErPres reports it; the exception is not
            ' rethrown, so the form stays open.
            ErModule = "PrintWerkNemerGegevens - frm_Sorteringsopties- frm_SorteringOpties_FormClosing" : ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Enter is turned into Tab so the user can step through the options with Enter; F1 and F2 both
    ''' open the help page for this list. Setting Handled stops the original key from being
    ''' processed further.
    ''' </summary>
    Private Sub frm_SorteringOpties_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""

            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True

            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/lijst-werknemers-diverse-sorteringen")
                e.Handled = True
            End If
        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_Sorteringsopties- FrmKeyDown" : ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Load only sets the window title and the heading text; no sort option is selected beforehand,
    ''' which is why CheckIfOneChecked must run before printing or exporting.
    ''' </summary>
    Private Sub frm_SorteringOpties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            Fase = 0 : ErBnaam = ""
            Me.Text = applicationTitle & " Sorteer opties."
            Me.lblKop.Text = "U kunt hier de gewenste soorteringswijze aangeven"

        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - frm_SorteringOpties_Load" : ErPres()

        End Try
    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click

        Try

            Fase = 0 : ErBnaam = ""

            ' QuitApplication ends the whole program, unlike cmd_Terug, which only closes this
            ' form and goes back through FormClosing.
            QuitApplication()

        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - cmd_Einde_Click" : ErPres()

        End Try

    End Sub

    Private Sub cmd_Terug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Terug.Click

        Try

            Fase = 0 : ErBnaam = ""

            ' Close raises FormClosing, which makes frm_KiesWerkGever visible again.
            Close()

        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - cmd_Terug_Click" : ErPres()

        End Try
    End Sub
    ''' <summary>
    ''' Returns True when at least one of the thirteen sort radio buttons is checked. This list must
    ''' match the branches in SorteerGegevens, or a checked option would pass this check and still
    ''' leave the data unsorted. On an exception it returns False, which blocks print and export.
    ''' </summary>
    Private Function CheckIfOneChecked() As Boolean
        Try

            Fase = 0 : ErBnaam = ""

            If rdb_Nummer.Checked = False And rdb_Naam.Checked = False And rdb_GeboorteMaand.Checked = False _
                And rdb_GeboorteJaar.Checked = False And rdb_InDienstMaand.Checked = False And rdb_InDienstJaar.Checked = False _
                And rdb_AfdelingNummer.Checked = False And rdb_AfdelingNaam.Checked = False And rdb_AfdelingGeboorteJaar.Checked = False _
                And rdb_AfdelingDatumInDienst.Checked = False And rdb_Bsn.Checked = False And rdb_DatumOntslag.Checked = False _
                And rdb_DatumEindContract.Checked = False Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - CheckIfOneChecked" : ErPres()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' A fresh list is built on each click, so repeated prints never carry over employees from an
    ''' earlier run.
    ''' </summary>
    Private Sub cmd_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Print.Click

        Dim objWerkNemerForPrintList As New List(Of objWerkNemerForPrint)
        Try

            Fase = 0 : ErBnaam = ""

            ' The wait cursor is reset on every exit path: after the no-choice message, on
            ' success, and in the catch block.
            Cursor = Cursors.WaitCursor

            If Not CheckIfOneChecked() Then
                MessageBox.Show("Selecteer de wijze waarop gesorteerd moet worden.",
                                applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Cursor = Cursors.Default
                ' Exit Try leaves before any data is read when no sort option is chosen, so the
                ' user stays on this form.
                Exit Try
            End If

            'Haalt de gegevens op die afgedrukt moeten worden.
            GetGegevens(objWerkNemerForPrintList)

            'de sub SorteerGegevens komt van uit GetGegevens.

            Dim frm As New frm_Print
            ' GetGegevens passes its list ByRef into SorteerGegevens, which replaces it with a new
            ' sorted List. That replacement travels back through both ByRef parameters, so this
            ' assignment hands the sorted list to frm_Print, not the unsorted one.
            frm.PrintGegevens = objWerkNemerForPrintList
            ' This form is hidden rather than closed, so its option states and the module-level
            ' flags stay as chosen while frm_Print is open.
            Me.Visible = False
            frm.Show()
            Cursor = Cursors.Default

        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - cmd_Print_Click" : ErPres()
            Cursor = Cursors.Default

        End Try
    End Sub
    ''' <summary>
    ''' Only the first checked radio button in this If chain decides the order. Order By builds a
    ''' new List, and because the parameter is ByRef the caller's variable is replaced. LINQ
    ''' ordering is stable, so employees with equal keys keep the order in which GetGegevens read
    ''' them from the index. If no button is checked, the list stays as it was read.
    ''' </summary>
    Private Sub SorteerGegevens(ByRef werknemerList As List(Of objWerkNemerForPrint))
        Try

            Fase = 0 : ErBnaam = ""
            'SortingOptions
            If rdb_Nummer.Checked Then
                werknemerList = (From GetItem In werknemerList Order By GetItem.nummer Ascending).ToList()
            ElseIf rdb_Naam.Checked Then
                werknemerList = (From GetItem In werknemerList Order By GetItem.volledigeNaam Ascending).ToList()
            ElseIf rdb_GeboorteMaand.Checked Then
                ' Sorting by month and then day orders by birthday within the year: two people
                ' born in the same month are ordered by day, whatever their birth year.
                werknemerList = (From GetItem In werknemerList Order By GetItem.geboorteMaand Ascending, GetItem.geboorteDag Ascending).ToList()
            ElseIf rdb_GeboorteJaar.Checked Then
                ' Sorting by year and then month groups people born in the same year by month; the
                ' day is not used, so people born in the same month keep their index order.
                werknemerList = (From GetItem In werknemerList Order By GetItem.geboorteJaar Ascending, GetItem.geboorteMaand Ascending).ToList()
            ElseIf rdb_InDienstMaand.Checked Then
                werknemerList = (From GetItem In werknemerList Order By GetItem.inDienstMaand Ascending).ToList()
            ElseIf rdb_InDienstJaar.Checked Then
                werknemerList = (From GetItem In werknemerList Order By GetItem.inDienstJaar Ascending).ToList()
            ElseIf rdb_AfdelingNummer.Checked Then
                ' The department-grouped sorts all use afdeling as the first key and the named
                ' field as the tie-breaker. For example, A/0005, B/0002, A/0001 comes out as
                ' A/0001, A/0005, B/0002.
                werknemerList = (From GetItem In werknemerList Order By GetItem.afdeling Ascending, GetItem.nummer Ascending).ToList()
            ElseIf rdb_AfdelingNaam.Checked Then
                werknemerList = (From GetItem In werknemerList Order By GetItem.afdeling Ascending, GetItem.volledigeNaam Ascending).ToList()
            ElseIf rdb_AfdelingGeboorteJaar.Checked Then
                werknemerList = (From GetItem In werknemerList Order By GetItem.afdeling Ascending, GetItem.geboorteJaar Ascending).ToList()
            ElseIf rdb_AfdelingDatumInDienst.Checked Then
                werknemerList = (From GetItem In werknemerList Order By GetItem.afdeling Ascending, GetItem.inDienstAsDate Ascending).ToList()
            ElseIf rdb_Bsn.Checked Then
                werknemerList = (From GetItem In werknemerList Order By GetItem.bsn Ascending).ToList()
            ElseIf rdb_DatumOntslag.Checked Then
                ' uitDienstAsDate is only assigned in GetGegevens when ConvertToDate succeeds, so
                ' employees without a readable exit date sort by whatever value their object
                ' already held.
                werknemerList = (From GetItem In werknemerList Order By GetItem.uitDienstAsDate Ascending).ToList()
            ElseIf rdb_DatumEindContract.Checked Then
                'Werknemers zonder datum eind contract niet opnemen
                werknemerList.RemoveAll(Function(GetItem) GetItem.eindeContractAsDate = Date.MinValue)
                ' This is the only option that also shrinks the list: the removal works in place
                ' on the list GetGegevens filled, before the sorted copy replaces it.
                werknemerList = (From GetItem In werknemerList Order By GetItem.eindeContractAsDate Ascending).ToList()
            End If

        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - SorteerGegevens" : ErPres()

        End Try
    End Sub
    ''' <summary>
    ''' Clicking the label flips the radio button. Setting Checked to True also unchecks the others
    ''' in its group, while setting it to False can leave none checked, a state CheckIfOneChecked
    ''' then catches.
    ''' </summary>
    Private Sub lbl_IndienstJaar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Fase = 0 : ErBnaam = ""

            rdb_InDienstJaar.Checked = Not rdb_InDienstJaar.Checked

        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_IndienstJaar_Click" : ErPres()

        End Try
    End Sub

    Private Sub lbl_IndienstMaand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Fase = 0 : ErBnaam = ""

            rdb_InDienstMaand.Checked = Not rdb_InDienstMaand.Checked

        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_IndienstMaand_Click" : ErPres()

        End Try
    End Sub

    Private Sub lbl_AfdelingNummer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Fase = 0 : ErBnaam = ""

            rdb_AfdelingNummer.Checked = Not rdb_AfdelingNummer.Checked

        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_AfdelingNummer_Click" : ErPres()

        End Try
    End Sub

    Private Sub lbl_AfdelingNaam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Fase = 0 : ErBnaam = ""

            rdb_AfdelingNaam.Checked = Not rdb_AfdelingNaam.Checked

        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_AfdelingNaam_Click" : ErPres()

        End Try
    End Sub

    Private Sub lbl_AfdelingGeboortejaar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Fase = 0 : ErBnaam = ""

            rdb_AfdelingGeboorteJaar.Checked = Not rdb_AfdelingGeboorteJaar.Checked

        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_AfdelingGeboortejaar_Click" : ErPres()

        End Try
    End Sub

    Private Sub lbl_AfdelingDatumInDienst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Fase = 0 : ErBnaam = ""

            rdb_AfdelingDatumInDienst.Checked = Not rdb_AfdelingDatumInDienst.Checked

        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_AfdelingDatumInDienst_Click" : ErPres()

        End Try
    End Sub

    Private Sub lbl_Bsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Fase = 0 : ErBnaam = ""

            rdb_Bsn.Checked = Not rdb_Bsn.Checked

        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_Bsn_Click" : ErPres()

        End Try
    End Sub

    Private Sub lbl_DatumOntslag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Fase = 0 : ErBnaam = ""

            rdb_DatumOntslag.Checked = Not rdb_DatumOntslag.Checked

        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_DatumOntslag_Click" : ErPres()

        End Try
    End Sub

    Private Sub lbl_DatumEindeContract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Fase = 0 : ErBnaam = ""

            rdb_DatumEindContract.Checked = Not rdb_DatumEindContract.Checked

        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_DatumEindeContract_Click" : ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Flipping Checked raises CheckedChanged, which updates the shared flag, so the label click
    ''' and a direct click on the checkbox end in the same state.
    ''' </summary>
    Private Sub lbl_OntslagenWerknemers_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Fase = 0 : ErBnaam = ""

            chk_OntslagenWerknemers.Checked = Not chk_OntslagenWerknemers.Checked

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_OntslagenWerknemers_Click" : ErPres()
        End Try
    End Sub

    Private Sub lbl_Historisch_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Fase = 0 : ErBnaam = ""

            chk_Historisch.Checked = Not chk_Historisch.Checked

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - lbl_Historisch_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the checkbox into ontslagenWerkNemersMeenemen, which GetGegevens reads to decide
    ''' whether employees with a past exit date are skipped.
    ''' </summary>
    Private Sub chk_OntslagenWerknemers_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_OntslagenWerknemers.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""

            'Declared in PrintWerkNemerGegevensGeneral
            ontslagenWerkNemersMeenemen = chk_OntslagenWerknemers.Checked

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - chk_OntslagenWerknemers_CheckedChanged" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' HistorischInDienstMeenemen is not read in this form; it is only kept in step with the
    ''' checkbox for other code.
    ''' </summary>
    Private Sub chk_Historisch_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Historisch.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""

            'Declared in PrintWerkNemerGegevensGeneral
            HistorischInDienstMeenemen = chk_Historisch.Checked

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - chk_Historisch_CheckedChanged" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the button being checked and for the one being unchecked in
    ''' the same group. The Checked test lets only the newly selected button write its caption into
    ''' gesorteerdOp, so the stored text matches the active sort.
    ''' </summary>
    Private Sub rdb_Nummer_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_Nummer.CheckedChanged
        Try
            If rdb_Nummer.Checked Then
                'Defined in PrintWerkNemerGegevensGeneral
                gesorteerdOp = rdb_Nummer.Text()
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_Nummer_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub rdb_Naam_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_Naam.CheckedChanged
        Try
            If rdb_Naam.Checked Then
                'Defined in PrintWerkNemerGegevensGeneral
                gesorteerdOp = rdb_Naam.Text()
            End If

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_Naam_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub rdb_GeboorteMaand_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_GeboorteMaand.CheckedChanged
        Try
            If rdb_GeboorteMaand.Checked Then
                'Defined in PrintWerkNemerGegevensGeneral
                gesorteerdOp = rdb_GeboorteMaand.Text()
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_GeboorteMaand_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub rdb_GeboorteJaar_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_GeboorteJaar.CheckedChanged
        Try
            If rdb_GeboorteJaar.Checked Then
                'Defined in PrintWerkNemerGegevensGeneral
                gesorteerdOp = rdb_GeboorteJaar.Text()
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_GeboorteJaar_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub rdb_InDienstMaand_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_InDienstMaand.CheckedChanged
        Try
            If rdb_InDienstMaand.Checked Then
                'Defined in PrintWerkNemerGegevensGeneral
                gesorteerdOp = rdb_InDienstMaand.Text()

            End If

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_InDienstMaand_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub rdb_InDienstJaar_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_InDienstJaar.CheckedChanged
        Try
            If rdb_InDienstJaar.Checked Then
                'Defined in PrintWerkNemerGegevensGeneral
                gesorteerdOp = rdb_InDienstJaar.Text()
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_InDienstJaar_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub rdb_AfdelingNummer_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_AfdelingNummer.CheckedChanged
        Try
            If rdb_AfdelingNummer.Checked Then
                'Defined in PrintWerkNemerGegevensGeneral
                gesorteerdOp = rdb_AfdelingNummer.Text()
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_AfdelingNummer_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub rdb_AfdelingNaam_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_AfdelingNaam.CheckedChanged
        Try
            If rdb_AfdelingNaam.Checked Then
                'Defined in PrintWerkNemerGegevensGeneral
                gesorteerdOp = rdb_AfdelingNaam.Text()
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_AfdelingNaam_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub rdb_AfdelingGeboorteJaar_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_AfdelingGeboorteJaar.CheckedChanged
        Try
            If rdb_AfdelingGeboorteJaar.Checked Then
                'Defined in PrintWerkNemerGegevensGeneral
                gesorteerdOp = rdb_AfdelingGeboorteJaar.Text()
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_AfdelingGeboorteJaar_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub rdb_AfdelingDatumInDienst_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_AfdelingDatumInDienst.CheckedChanged
        Try
            If rdb_AfdelingDatumInDienst.Checked Then
                'Defined in PrintWerkNemerGegevensGeneral
                gesorteerdOp = rdb_AfdelingDatumInDienst.Text()
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_AfdelingDatumInDienst_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub rdb_Bsn_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_Bsn.CheckedChanged
        Try
            If rdb_Bsn.Checked Then
                'Defined in PrintWerkNemerGegevensGeneral
                gesorteerdOp = rdb_Bsn.Text()
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_Bsn_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub rdb_DatumOntslag_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_DatumOntslag.CheckedChanged
        Try
            If rdb_DatumOntslag.Checked Then
                'Defined in PrintWerkNemerGegevensGeneral
                gesorteerdOp = rdb_DatumOntslag.Text()
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_DatumOntslag_CheckedChanged" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the other radio handlers: gesorteerdOp holds the visible caption, so
    ''' changing a button's Text changes what is stored.
    ''' </summary>
    Private Sub rdb_DatumeEindContract_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdb_DatumEindContract.CheckedChanged
        Try
            If rdb_DatumEindContract.Checked Then
                'Defined in PrintWerkNemerGegevensGeneral
                gesorteerdOp = rdb_DatumEindContract.Text()
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - rdb_DatumeEindContract_CheckedChanged" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Maps the code in Emp(90) of the currently loaded record to a period name: "0" gives Maand,
    ''' "1" Week, "2" 4weken, "3" Kwartaal and "4" Dag. Any other value, including an empty field,
    ''' and any exception give "Fout". It reads the shared Emp array, so it must be called while the
    ''' employee in question is the loaded one.
    ''' </summary>
    Private Function GetTijdVak() As String
        Try
            Fase = 0 : ErBnaam = ""

            If Emp(90) = "0" Then
                Return "Maand"
            ElseIf Emp(90) = "1" Then
                Return "Week"
            ElseIf Emp(90) = "2" Then
                Return "4weken"
            ElseIf Emp(90) = "3" Then
                Return "Kwartaal"
            ElseIf Emp(90) = "4" Then
                Return "Dag"
            Else
                Return "Fout"
            End If
        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - GetTijdVak" : ErPres()
            Return "Fout"
        End Try
    End Function
    ''' <summary>
    ''' Reads the optional wage-code file for one employee, whose path is built from Pad, WgNr and
    ''' the employee number. For example, WgNr "12" and nummer "0001" give Pad &amp;
    ''' "12\12lk0001.dat". If the file is missing, the employee simply has no codes and
    ''' loonCodesList is left unchanged.
    ''' </summary>
    Private Sub AddLoonCodes(ByRef werkNemer As objWerkNemerForPrint)
        Try

            ' The path is stored in ErBnaam so that ErPres can name the file if reading fails.
            Fase = 0 : ErBnaam = Pad & WgNr & "\" & WgNr & "lk" & werkNemer.nummer & ".dat"

            If IO.File.Exists(ErBnaam) = False Then
                Exit Sub
            End If

            Dim code As String, bedrag As String

            ' Using closes the reader even when a read throws into the catch block.
            Using dataFile As New IO.StreamReader(ErBnaam)

                ' The file holds code and amount on alternating lines. Both lines of a pair are
                ' read before the code is checked, so a pair with an empty code is skipped without
                ' shifting later pairs out of step.
                Do Until dataFile.EndOfStream
                    ' Double quotes (Chr(34)) are stripped, so a line holding "100" in quotes
                    ' yields 100 as text; the amount stays a string and is not converted.
                    code = dataFile.ReadLine().Replace(Chr(34), "")
                    bedrag = dataFile.ReadLine().Replace(Chr(34), "")
                    If code.Length > 0 Then
                        Dim objWerkNemerLoonCode As New objWerkNemerForPrintLoonCode
                        objWerkNemerLoonCode.code = code
                        objWerkNemerLoonCode.bedrag = bedrag
                        werkNemer.loonCodesList.Add(objWerkNemerLoonCode)
                    End If
                Loop
            End Using

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - AddLoonCodes" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Public so other code can build the same list. It fills the passed list in place and, at the
    ''' end, replaces it with the sorted result from SorteerGegevens. It relies on module-level
    ''' state: EmpDex and EmpLaatste after LeesEmpDex, EmpNr and Emp after LeesEmpStam, and
    ''' ontslagenWerkNemersMeenemen from the checkbox. If an exception occurs part way, the loop
    ''' stops and the caller receives the employees added so far, unsorted.
    ''' </summary>
    Public Sub GetGegevens(ByRef werknemerList As List(Of objWerkNemerForPrint))
        Try

            Fase = 0 : ErBnaam = ""

            Dim VastOverEengekomenLoon As String = ""
            Dim logicalOp As Boolean
            Dim datumEindContract As Date
            Dim datumUitDienst As Date

            ' LeesEmpDex must run first, because the loop bound and the EmpDex entries come from
            ' it.
            LeesEmpDex()

            ' Index entries are used from 1 up to EmpLaatste; entry 0 is not visited.
            For empDexNummer As Integer = 1 To EmpLaatste

                ' The first four characters of an index entry become EmpNr, and LeesEmpStam is
                ' called right after; every Emp field read below is treated as this employee's
                ' record.
                EmpNr = EmpDex(empDexNummer).Substring(0, 4) : LeesEmpStam()

                ' logicalOp starts True for each employee and only turns False when dismissed
                ' employees are excluded, the exit date in Emp(19) lies before today, and Emp(18)
                ' is "1". For example, with the checkbox off, a past exit date and Emp(18) "0",
                ' the employee is still listed; with Emp(18) "1" they are skipped. With the
                ' checkbox on, the employee is always kept.
                logicalOp = True

                If ontslagenWerkNemersMeenemen = False And DatumUitDienstAlGeweest(Emp(19)) = True Then
                    If Emp(18) = "1" Then
                        logicalOp = False
                    Else
                        logicalOp = True
                    End If
                End If

                If logicalOp Then

                    Dim objWerkNemerForPrint As New objWerkNemerForPrint

                    'Adds empDexNummer and VolledigeNaam
                    objWerkNemerForPrint.nummer = EmpNr
                    objWerkNemerForPrint.AddVolledigeNaam(Emp(1), Emp(2), Emp(30))
                    If Emp(39).Trim().Length >= 35 Then
                        ' Emp(39) is split as a fixed-width field: characters 0–24 and 25–34 are
                        ' trimmed separately and joined by one space. A trimmed value shorter than
                        ' 35 characters gives an empty geboorteNaam rather than a partial one.
                        objWerkNemerForPrint.geboorteNaam = Emp(39).Substring(0, 25).Trim() & " " & Emp(39).Substring(25, 10).Trim()
                    Else
                        objWerkNemerForPrint.geboorteNaam = ""
                    End If

                    ' The second character of Emp(11) is used here, while the first character sets
                    ' the civil status below; a value shorter than two characters gives an empty
                    ' manVrouw.
                    objWerkNemerForPrint.manVrouw = If(Emp(11).Length >= 2, Emp(11).Substring(1, 1), "")
                    objWerkNemerForPrint.AddGeboorteDatum(Emp(10))
                    objWerkNemerForPrint.AddDatumInDienst(Emp(14))
                    ' Both zero-date spellings are shown as blank; any other text is copied
                    ' unchanged.
                    objWerkNemerForPrint.uitDienst = If(Emp(19) = "00-00-0000" Or Emp(19) = "00/00/0000", "", Emp(19))

                    objWerkNemerForPrint.bsn = Emp(9)
                    objWerkNemerForPrint.eindeContract = If(Emp(15) = "00-00-0000" Or Emp(15) = "00/00/0000", "", Emp(15))

                    objWerkNemerForPrint.afdeling = Emp(17).Trim
                    objWerkNemerForPrint.straat = Emp(3).Trim
                    objWerkNemerForPrint.huisNummer = Emp(4).Trim
                    objWerkNemerForPrint.postCode = Emp(5).Trim
                    objWerkNemerForPrint.plaats = Emp(6).Trim
                    objWerkNemerForPrint.nationaliteit = Emp(7).Trim
                    objWerkNemerForPrint.telefoonNummer = Emp(8).Trim

                    ' The first character of Emp(11) selects the status text: "1" gives Ongehuwd,
                    ' "2" Gehuwd, and anything else Onbekend. VastOverEengekomenLoon only holds
                    ' this text and is overwritten for every employee.
                    If Emp(11).Substring(0, 1) = "1" Then
                        VastOverEengekomenLoon = "Ongehuwd"
                    ElseIf Emp(11).Substring(0, 1) = "2" Then
                        VastOverEengekomenLoon = "Gehuwd"
                    Else
                        VastOverEengekomenLoon = "Onbekend"
                    End If
                    objWerkNemerForPrint.burgerlijkeStaat = VastOverEengekomenLoon
                    objWerkNemerForPrint.beroep = Emp(13).Trim
                    objWerkNemerForPrint.inDienst = Emp(14)
                    objWerkNemerForPrint.inDienstHistorisch = Emp(44)

                    ' eindeContractAsDate is only assigned when ConvertToDate succeeds, so a blank
                    ' or zero date leaves the object's existing value. For the end-of-contract
                    ' sort, SorteerGegevens drops entries whose value is Date.MinValue.
                    If ConvertToDate(Emp(15), datumEindContract, "00/00/0000", False, "") Then
                        objWerkNemerForPrint.eindeContractAsDate = datumEindContract
                    End If

                    objWerkNemerForPrint.bankRekeningNr = Emp(16).Trim
                    objWerkNemerForPrint.ontslagJaNee = ConvertToJaNee(Emp(18))

                    ' Same pattern for the exit date: uitDienstAsDate is left untouched when
                    ' Emp(19) cannot be converted.
                    If ConvertToDate(Emp(19), datumUitDienst, "00/00/0000", False, "") Then
                        objWerkNemerForPrint.uitDienstAsDate = datumUitDienst
                    End If

                    objWerkNemerForPrint.email = Emp(26)
                    objWerkNemerForPrint.identiteitsBewijs = Emp(28)
                    objWerkNemerForPrint.dienstVerband = Emp(40)
                    ' Both values come from sociaalInformatie, not from Emp: a value of 1 gives J
                    ' and Bepaald, and any other value gives N and Onbepaald.
                    objWerkNemerForPrint.dgaJaNee = If(sociaalInformatie.invloedVerzekeringsPlicht = 1, "J", "N")

                    objWerkNemerForPrint.arbeidsContractDuur = If(sociaalInformatie.contractDuur = 1, "Bepaald", "Onbepaald")

                    objWerkNemerForPrint.loonHeffingsCode1 = Emp(60)
                    objWerkNemerForPrint.LoonHeffingsCode1Datum = Emp(61)

                    objWerkNemerForPrint.loonHeffingsCode2 = Emp(62)
                    objWerkNemerForPrint.LoonHeffingsCode2Datum = Emp(63)

                    objWerkNemerForPrint.loonHeffingsCode3 = Emp(64)
                    objWerkNemerForPrint.LoonHeffingsCode3Datum = Emp(65)

                    ' Only "0" gives Wit; every other value, empty included, gives Groen.
                    objWerkNemerForPrint.loonTabel = If(Emp(68) = "0", "Wit", "Groen")
                    ' GetTijdVak reads Emp(90) of the employee just loaded, so this call has to
                    ' stay inside the loop after LeesEmpStam.
                    objWerkNemerForPrint.loonTijdvak = GetTijdVak()

                    objWerkNemerForPrint.inkomensCode = Emp(70)
                    objWerkNemerForPrint.bijzondereCategorie = Emp(71)
                    objWerkNemerForPrint.artiestBinnenlandJaNee = Emp(72)
                    objWerkNemerForPrint.artiestKostenAftrek = Emp(73)
                    objWerkNemerForPrint.aannemerJaNee = Emp(75)
                    objWerkNemerForPrint.artiestBuitenlandJaNee = Emp(76)
                    objWerkNemerForPrint.beroepsSporterBinnenlandJaNee = Emp(78)
                    objWerkNemerForPrint.beroepsSporterBuitenlandJaNee = Emp(79)
                    objWerkNemerForPrint.beroepsSporterKostenAftrek = Emp(88)
                    objWerkNemerForPrint.verminderingOnderwijs = Emp(82)
                    objWerkNemerForPrint.schaalSalaris = FormatNumber(Emp(91), 2, False, False, False, 0)
                    objWerkNemerForPrint.vastOvereengekomenLoon = Emp(57)
                    ' Decimal commas become points, so "4,5" is stored as "4.5".
                    objWerkNemerForPrint.dagenPerWeek = Emp(92).Replace(",", ".")
                    objWerkNemerForPrint.urenPerWeek = Emp(93).Replace(",", ".")
                    ' Padding Emp(58) with spaces to six characters before Substring(4, 1) gives a
                    ' fifth character to read even when the stored value is shorter.
                    objWerkNemerForPrint.verzekerdVoorZW = AddCharToString(Emp(58), " ", 6, SelnoDor.GeneralFunctions.StartPosition.Achteraan, 0).Substring(4, 1)
                    objWerkNemerForPrint.brutoUurloonAfwijkend = Emp(97)
                    objWerkNemerForPrint.nettoUurloonAfwijkend = Emp(98)

                    objWerkNemerForPrint.vrijVeldSalarisSpecOmschrijving = Emp(22)
                    objWerkNemerForPrint.vrijVeldSalarisSpecWaarde = Emp(23)

                    objWerkNemerForPrint.loonLHVorigJaar = FormatNumber(Emp(108), 2, False, False, False, 0)

                    objWerkNemerForPrint.codeBeroepZorg = Emp(48)

                    ' Wage codes are attached before the object is added, so each list entry is
                    ' complete when SorteerGegevens reorders it.
                    AddLoonCodes(objWerkNemerForPrint)
                    werknemerList.Add(objWerkNemerForPrint)

                End If
            Next

            ' Sorting happens once, after all employees are read; the new List it produces
            ' replaces werknemerList through the ByRef parameter.
            SorteerGegevens(werknemerList)

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - GetGegevens" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same path as cmd_Print_Click, but the sorted list goes to frm_Export.
    ''' </summary>
    Private Sub cmd_Export_Click(sender As Object, e As EventArgs) Handles cmd_Export.Click
        Dim objWerkNemerForPrintList As New List(Of objWerkNemerForPrint)

        Try

            Fase = 0 : ErBnaam = ""

            Cursor = Cursors.WaitCursor

            If Not CheckIfOneChecked() Then
                MessageBox.Show("Selecteer de wijze waarop gesorteerd moet worden.",
                                applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Cursor = Cursors.Default
                Exit Try
            End If

            'Haalt de gegevens op die geëxporteerd moeten worden.
            GetGegevens(objWerkNemerForPrintList)

            'de sub SorteerGegevens komt van uit GetGegevens.

            Dim frm As New frm_Export
            frm.ExportGegevens = objWerkNemerForPrintList
            ' The form is hidden, not closed, so FormClosing does not run yet and the chosen
            ' options stay in place.
            Me.Visible = False
            frm.Show()
            Cursor = Cursors.Default


        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - cmd_Export_Click" : ErPres()
            Cursor = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the exit date converts and lies strictly before today. An empty
    ''' string, either zero-date spelling, a date of today or later, a failed conversion, and an
    ''' exception all give False. The empty and zero checks use the argument while the conversion
    ''' reads Emp(19); GetGegevens passes Emp(19), so both refer to the same value.
    ''' </summary>
    Private Function DatumUitDienstAlGeweest(ByVal datumUitDienst As String) As Boolean

        Dim datumUitDienstAsDate As Date

        Try
            If datumUitDienst.Length = 0 Then
                Return False
            End If

            If datumUitDienst = "00-00-0000" Or datumUitDienst = "00/00/0000" Then
                Return False
            End If

            If ConvertToDate(Emp(19), datumUitDienstAsDate, "00/00/0000", False, "") Then
                ' Comparing with Date.Today counts an exit date equal to today as not yet passed,
                ' so someone leaving today stays listed even when dismissed employees are
                ' excluded.
                If datumUitDienstAsDate < Date.Today Then
                    Return True

                Else
                    Return False
                End If

            End If
            Return False

        Catch ex As Exception

            ErModule = "PrintWerkNemerGegevens - frm_SorteringOpties - DatumUitDienstAlGeweest" : ErPres()
            Return False

        End Try
    End Function

End Class
