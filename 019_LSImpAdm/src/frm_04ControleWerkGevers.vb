' Checks which of the administrations chosen for import already exist in the target year, lists
' them as refused or accepted, and sends the user back, on to the import options, or straight to
' confirmation. The caller hands in the shared administration list through SetData before the form
' loads. Load compares each selected administration's number with the subfolder names under Pad,
' flags matches as geweigerd and selects employees for the others. The same list object is then
' passed to whichever form comes next. Every handler sets GeneralFunctions.Fase and clears ErBnaam
' on entry, and on an exception names itself in ErModule and calls ErPres.
Imports SelnoDor
Imports LogiSalClasses
Imports LogiSalDataClasses

Public Class frm_04ControleWerkGevers

    ''' <summary>
    ''' Holds the list received from the previous step; Load changes its objects in place, and it is
    ''' passed on unchanged by Vorige and Volgende.
    ''' </summary>
    Private listAdministraties As List(Of objAdministratie)

    ''' <summary>
    ''' Must be set before the form is shown, because Load reads the list straight away.
    ''' </summary>
    Public WriteOnly Property SetData() As List(Of objAdministratie)
        Set(ByVal value As List(Of objAdministratie))
            listAdministraties = value
        End Set
    End Property

#Region "Events"

    Private Sub frm_04ControleWerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            GeneralFunctions.Fase = 902
            ErBnaam = ""
            ' Enter moves focus to the next control as Tab would, and F1 or F2 opens the help page
            ' for localHelp in the default browser.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                System.Diagnostics.Process.Start("https://support.example/kennisbank/" & localHelp)
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleWerkGevers - frm_04ControleWerkGevers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_04ControleWerkGevers_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim singelAdministrationExists As Boolean = False

        Try
            GeneralFunctions.Fase = 903
            ErBnaam = ""
            Me.Text = "Importeren administraties uit " & importSettings.importJaar & "."
            GeneralFunctions.Fase = 6
            ' The path is kept in ErBnaam, and that same value is the folder handed to
            ' GetSubFolders, so a failure there is reported with it.
            ErBnaam = Pad
            Dim administraties() As String = GetSubFolders(ErBnaam, False, False)
            ' With no subfolder under Pad (index 0 stays empty), no numbers are compared: every employee of
            ' every administration is marked selected, whether or not the administration was
            ' chosen, and neither list is filled.
            If administraties.Length = 1 Then
                SelecteerAlleGebruikers(listAdministraties)
            Else
                ' Only administrations the user selected are checked; unselected ones appear in
                ' neither list.
                For Each adm As objAdministratie In listAdministraties
                    If adm.userSelected Then
                        For i = 0 To administraties.Count - 1
                            ' A match means a subfolder with this number already exists. For
                            ' example, with subfolders 0001 and 0002, a selected administration
                            ' 0002 is marked geweigerd and listed as refused, while 0003 is listed
                            ' as accepted and its employees are selected.
                            If adm.nummer = administraties(i) Then
                                adm.geweigerd = True
                                lst_AdministratiesGeweigerd.Items.Add(adm.nummer & " " & adm.naam)
                                singelAdministrationExists = True
                                Exit For
                            End If
                        Next
                        If Not singelAdministrationExists Then
                            lst_AdministratiesGeaccepteerd.Items.Add(adm.nummer & " " & adm.naam)
                            SelecteerGebruikersAdministratie(adm)
                        End If
                        ' The flag is reset for each administration; without this, every
                        ' administration after the first refused one would also be skipped.
                        singelAdministrationExists = False
                    End If
                Next
            End If
            ' The title text depends on whether anything was refused, and points the user to
            ' Vorige for renumbering a single administration.
            If lst_AdministratiesGeweigerd.Items.Count > 0 Then
                lbl_FormTitle.Text = "De direct hieronder vermelde administraties worden geweigerd. Deze administratienummers" & Environment.NewLine &
                                    "bestaan al in het nieuwe jaar. U kunt administraties tijdens het importeren omnummeren." & Environment.NewLine &
                                    "Maar dat kan alleen met 1 administratie tegelijk. Kies dan voor Vorige en selecteer de" & Environment.NewLine &
                                    "desbetreffende administratie." & Environment.NewLine &
                                    "Kies voor Volgende als u de geaccepteerde administraties wilt importeren."
            Else
                lbl_FormTitle.Text = "Alle administraties kunnen geimporteerd worden." & Environment.NewLine &
                                    "Kies voor Volgende als u de geaccepteerde administraties wilt importeren."
            End If
            ' Volgende is usable only when at least one administration was accepted, or when this
            ' year has no administrations yet and every one is taken.
            If lst_AdministratiesGeaccepteerd.Items.Count = 0 AndAlso administraties.Length > 1 Then
                cmd_Volgende.Enabled = False
            Else
                cmd_Volgende.Enabled = True
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleWerkGevers - frm_04ControleWerkGevers_Load"
            ErPres()
        End Try
    End Sub

    Private Sub frm_04ControleWerkGevers_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Try
            GeneralFunctions.Fase = 904
            ErBnaam = ""
            e.Graphics.DrawLine(Pens.Black, 10, Me.Height - 85, Me.Width - 20, Me.Height - 85)
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleWerkGevers - frm_04ControleWerkGevers_Paint"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            GeneralFunctions.Fase = 905
            ErBnaam = ""
            Close()
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleWerkGevers - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Vorige_Click(sender As Object, e As EventArgs) Handles cmd_Vorige.Click
        Try
            GeneralFunctions.Fase = 906
            ErBnaam = ""
            ' The previous form gets the same list back, including the geweigerd flags set during
            ' Load.
            frm_03KiesWerkGever.SetData = listAdministraties
            frm_03KiesWerkGever.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleWerkGevers - cmd_Vorige_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            GeneralFunctions.Fase = 907
            ErBnaam = ""
            ' Only the first administration's dotNetVersie is checked. An import into the current
            ' year from a non-.NET administration skips the options form: six import options are
            ' switched off, and only the master-files choice is asked here.
            If importSettings.importJaar = importSettings.huidigJaar And listAdministraties(0).dotNetVersie = False Then
                importSettings.importOntslag = False
                importSettings.importJaarloon = False
                importSettings.importCumulatieven = False
                importSettings.importVakantieGeld = False
                importSettings.importVpDoen = False
                importSettings.importLayOut = False
                If MessageBox.Show("Wilt u de masterbestanden en userbestanden meekopieren?", "Importeren VB6", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    importSettings.importMasterBestanden = True
                Else
                    importSettings.importMasterBestanden = False
                End If
                frm_06Confirm.SetData = listAdministraties
                frm_06Confirm.Show()
                Me.Close()
            Else
                ' In every other case the user picks the import options on the next form.
                frm_05ImportOptions.SetData = listAdministraties
                frm_05ImportOptions.Show()
                Me.Close()
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleWerkGevers - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
        Try
            GeneralFunctions.Fase = 908
            ErBnaam = ""
            Help.ShowHelp(Me, "https://support.example/kennisbank/" & localHelp)
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleWerkGevers - cmd_Help_Click"
            ErPres()
        End Try
    End Sub

#End Region

#Region "Procedures / functions"

    ''' <summary>
    ''' Marks every employee of every administration in the list as selected, regardless of the
    ''' administration's own userSelected or geweigerd state.
    ''' </summary>
    Private Sub SelecteerAlleGebruikers(ByRef listAdministraties As List(Of objAdministratie))
        Try
            GeneralFunctions.Fase = 909
            ErBnaam = ""
            For Each adm As objAdministratie In listAdministraties
                For Each wn As objWerknemer In adm.listWerknemers
                    wn.userSelected = True
                Next
            Next
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleWerkGevers - SelecteerAlleGebruikers"
            ErPres()
        End Try
    End Sub

#End Region

End Class
