' Shows one step of a wizard for importing administrations, where the user picks which kinds of
' data to import. The list of administrations arrives through SetData, and this form hands the
' same list on to the previous or next form. On Load, the check boxes are filled from the shared
' importSettings. "Next" writes them back before opening frm_06Confirm. The shared VJKleinelic
' flag is read and cleared on Load and set again from chkKleineLic on "Next". Each handler records
' a phase number in GeneralFunctions.Fase and, on an exception, sets ErModule before calling
' ErPres.
Imports SelnoDor
Public Class frm_05ImportOptions
    ''' <summary>
    ''' Holds the list the caller passed in, so that whichever form opens next receives it.
    ''' </summary>
    Private listAdministraties As List(Of objAdministratie)
    Public WriteOnly Property SetData As List(Of objAdministratie)
        Set(value As List(Of objAdministratie))
            ' Stores the caller's list reference, not a new list.
            listAdministraties = value
        End Set
    End Property
    Private Sub frm_05ImportOptions_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown


        Try

            GeneralFunctions.Fase = 911
            GeneralFunctions.ErBnaam = ""

            If e.KeyCode = Keys.Enter Then

                ' Enter moves focus to the next control, as Tab does, instead of acting on a
                ' button.
                SendKeys.Send("{TAB}")

            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' F1 and F2 both open the page for localHelp with the system's default handler.
                System.Diagnostics.Process.Start("https://support.example/kennisbank/" + localHelp)
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "LS_ImpAdm - frm_05ImportOptions - frm_05ImportOptions_KeyDown"
            GeneralFunctions.ErPres()
        End Try


    End Sub

    Private Sub frm_05ImportOptions_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            GeneralFunctions.Fase = 912
            GeneralFunctions.ErBnaam = ""

            ' The caption names the year being imported from, taken from importSettings.
            Me.Text = "Importeren administraties uit " & importSettings.importJaar & "."

            lbl_FormTitle.Text = "Hieronder ziet u een aantal mogelijkheden met betrekking tot" _
                & Environment.NewLine & "het importeren." & Environment.NewLine _
                & "U kunt deze naar wens aan of uit zetten."

            ' The small-licence option is shown, and preset to on, only when the shared flag was
            ' set before this form loaded.
            If VJKleinelic Then
                chkKleineLic.Visible = True
                chkKleineLic.Checked = True
            Else
                chkKleineLic.Visible = False
            End If
            ' The flag is cleared once it has been read, and is only set again from the check box
            ' when the user clicks "Next".
            VJKleinelic = False
            ' The password option is hidden once a password of more than two characters is set.
            If GeneralFunctions.instellingen.wachtWoord.Length > 2 Then
                chk_ImportWachtwoord.Visible = False

            Else
                chk_ImportWachtwoord.Visible = True
            End If

            chk_ImportOntslag.Checked = importSettings.importOntslag
            chk_ImportJaarloon.Checked = importSettings.importJaarloon
            ' Cumulatives are always ticked here and always saved as True, whatever the check box
            ' shows.
            chk_ImportCumulatieven.Checked = True
            chk_ImportVakantieGeld.Checked = importSettings.importVakantieGeld
            chk_ImportVpDoen.Checked = importSettings.importVpDoen
            chk_ImportFixKop.Checked = importSettings.importMasterBestanden
            chk_ImportLayout.Checked = importSettings.importLayOut

        Catch ex As Exception
            GeneralFunctions.ErModule = "LS_ImpAdm - frm_05ImportOptions - frm_05ImportOptions_Load"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            GeneralFunctions.Fase = 913
            GeneralFunctions.ErBnaam = ""

            Me.Close()

        Catch ex As Exception
            GeneralFunctions.ErModule = "LS_ImpAdm - frm_05ImportOptions - cmd_Einde_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Vorige_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Vorige.Click
        Try
            GeneralFunctions.Fase = 914
            GeneralFunctions.ErBnaam = ""

            ' Going back opens the single-employer form or the employer-selection form, depending
            ' on which route the wizard took, and passes the same list back.
            If importSettings.importEenWerkgever Then
                frm_041EenWerkGever.SetData = listAdministraties
                frm_041EenWerkGever.Show()
                Me.Close()
            Else
                frm_03KiesWerkGever.SetData = listAdministraties
                frm_03KiesWerkGever.Show()
                Me.Close()
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "LS_ImpAdm - frm_05ImportOptions - cmd_Vorige_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Toggle_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Toggle.Click
        Try
            GeneralFunctions.Fase = 915
            GeneralFunctions.ErBnaam = ""
            Dim trpok As Boolean

            ' The button's caption records the current direction: "Alle&s Aan" switches everything
            ' on and relabels itself "Alle&s Uit", and the reverse also holds.
            If cmd_Toggle.Text = "Alle&s Aan" Then
                cmd_Toggle.Text = "Alle&s Uit"
                trpok = True
            Else
                cmd_Toggle.Text = "Alle&s Aan"
                trpok = False
            End If

            ' The toggle leaves chkKleineLic and chk_ImportCumulatieven unchanged.
            chk_ImportOntslag.Checked = trpok
            chk_ImportJaarloon.Checked = trpok
            chk_ImportVakantieGeld.Checked = trpok
            chk_ImportVpDoen.Checked = trpok
            chk_ImportFixKop.Checked = trpok
            chk_ImportLayout.Checked = trpok
            chk_ImportWachtwoord.Checked = trpok

        Catch ex As Exception
            GeneralFunctions.ErModule = "LS_ImpAdm - frm_05ImportOptions - cmd_Toggle_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Volgende.Click
        Try
            GeneralFunctions.Fase = 916
            GeneralFunctions.ErBnaam = ""
            ' The licence flag is stored before the warning, so it is kept even if the user then
            ' stays on this form.
            VJKleinelic = chkKleineLic.Checked
            If chk_ImportVpDoen.Checked = False Then
                Dim titel As String = "Importeren"
                ' Answering Yes returns to this form with nothing saved. Answering No carries on
                ' with this option switched off.
                If MessageBox.Show("Het bijwerken van de inhoudingen is absoluut noodzakelijk als u importeert uit vorig jaar. Wilt u de instelling aanpassen?", titel, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            ' The settings are saved only after the warning has passed, so staying on the form
            ' leaves importSettings as it was.
            importSettings.importOntslag = chk_ImportOntslag.Checked
            importSettings.importJaarloon = chk_ImportJaarloon.Checked
            importSettings.importCumulatieven = True
            importSettings.importVakantieGeld = chk_ImportVakantieGeld.Checked
            importSettings.importVpDoen = chk_ImportVpDoen.Checked
            importSettings.importMasterBestanden = chk_ImportFixKop.Checked
            importSettings.importLayOut = chk_ImportLayout.Checked
            importSettings.importWachtwoord = chk_ImportWachtwoord.Checked

            ' The list is assigned before Show, and this form closes after the next one has
            ' opened.
            frm_06Confirm.SetData = listAdministraties
            frm_06Confirm.Show()
            Me.Close()

        Catch ex As Exception
            GeneralFunctions.ErModule = "LS_ImpAdm - frm_05ImportOptions - cmd_Volgende_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Help.Click
        Try
            GeneralFunctions.Fase = 917
            GeneralFunctions.ErBnaam = ""
            ' Opens the same help page as F1 and F2, through the Help class with this form as
            ' parent.
            Help.ShowHelp(Me, "https://support.example/kennisbank/" + localHelp)

        Catch ex As Exception
            GeneralFunctions.ErModule = "LS_ImpAdm - frm_05ImportOptions - cmd_Help_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub


End Class
