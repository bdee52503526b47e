' Shows the confirmation step of the import wizard: a summary of the administrations and, when
' only one is chosen, of its selected employees. The list of objAdministratie objects arrives
' through SetData from the previous form. The Next and Back buttons hand the same list to
' frm_07StartImport or frm_05ImportOptions, so selections travel in both directions. Each handler
' first sets Fase and clears ErBnaam; if it throws, it sets ErModule and calls ErPres.
Imports SelnoDor.GeneralFunctions

Public Class frm_06Confirm

    ''' <summary>
    ''' After Load, this holds the position of the last selected administration. Its employees are
    ''' the ones listed when exactly one administration is selected.
    ''' </summary>
    Private indexAdministrie As Integer
    Private listAdministraties As List(Of objAdministratie)

    ''' <summary>
    ''' Must be assigned before the form loads. Otherwise the loops in Load hit a Nothing list and
    ''' the error goes to ErPres.
    ''' </summary>
    WriteOnly Property SetData As List(Of objAdministratie)
        Set(value As List(Of objAdministratie))
            listAdministraties = value
        End Set
    End Property

    Private Sub frm_06Confirm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try
            Fase = 919
            ErBnaam = ""

            If e.KeyCode = Keys.Enter Then
                ' Turns Enter into a Tab key press, so the user moves focus to the next control
                ' instead of triggering a default button.
                SendKeys.Send("{TAB}")

            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Process.Start("https://support.example/kennisbank/" & ImpAdmGeneral.localHelp)

            End If


        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_06Confirm - frm_06Confirm_KeyDown"
            ErPres()

        End Try
    End Sub

    Private Sub frm_06Confirm_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try
            Fase = 920
            ErBnaam = ""

            Me.Text = "Importeren administraties uit " & ImpAdmGeneral.importSettings.importJaar & "."
            lbl_FormTitle.Text = "Hieronder staat een samenvatting van uw selectie." & Environment.NewLine & "Klik op volgende om de import daadwerkelijk te laten beginnen."

            ' Stores the index of the last selected administration; the loop below assigns the
            ' same value again whatever this setting is.
            If ImpAdmGeneral.importSettings.importEenWerkgever = True Then
                For y As Integer = 0 To listAdministraties.Count - 1
                    If listAdministraties(y).userSelected = True Then
                        indexAdministrie = y
                    End If
                Next
            End If

            For Each adm As objAdministratie In listAdministraties
                If adm.userSelected Then
                    ' For example, with three administrations where only index 2 is selected, one
                    ' entry is listed and the index becomes 2.
                    indexAdministrie = listAdministraties.IndexOf(adm)
                    lst_WerkgeversSelected.Items.Add(adm.nummer & " " & adm.naam)
                End If
            Next

            ' If no administration or two or more are selected, the count is 0 or above 1 and the
            ' employee list stays hidden.
            If lst_WerkgeversSelected.Items.Count = 1 Then

                lbl_WerknemersSelected.Visible = True
                lst_WerknemersSelected.Visible = True

                ' Lists only the employees flagged userSelected within the one chosen
                ' administration.
                For Each wknmr As objWerknemer In listAdministraties(indexAdministrie).listWerknemers
                    If wknmr.userSelected Then
                        lst_WerknemersSelected.Items.Add(wknmr.nummer & " " & wknmr.naam)
                    End If
                Next
            Else
                lbl_WerknemersSelected.Visible = False
                lst_WerknemersSelected.Visible = False
            End If


        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_06Confirm - frm_06Confirm_Load"
            ErPres()

        End Try

    End Sub

    Private Sub frm_06Confirm_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        Try
            Fase = 921
            ErBnaam = ""

            ' Draws a separator 85 pixels above the form's bottom edge. With a height of 500, it
            ' runs at y 415 from x 10 to the width minus 20.
            e.Graphics.DrawLine(Pens.Black, 10, Me.Height - 85, Me.Width - 20, Me.Height - 85)

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_06Confirm - frm_06Confirm_Paint"
            ErPres()

        End Try

    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click

        Try
            Fase = 922
            ErBnaam = ""

            Me.Close()

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_06Confirm - cmd_Einde_Click"
            ErPres()

        End Try

    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click

        Try
            Fase = 923
            ErBnaam = ""

            ' Passes the same list instance forward, so the start form sees the selections
            ' confirmed here.
            frm_07StartImport.SetData = listAdministraties
            frm_07StartImport.Show()

            Me.Close()

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_06Confirm - cmd_Volgende_Click"
            ErPres()

        End Try

    End Sub

    Private Sub cmd_Vorige_Click(sender As Object, e As EventArgs) Handles cmd_Vorige.Click

        Try
            Fase = 924
            ErBnaam = ""

            ' Hands the list back to the options form, so going back keeps the user's current
            ' choices.
            frm_05ImportOptions.SetData = listAdministraties
            frm_05ImportOptions.Show()

            Me.Close()


        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_06Confirm - cmd_Vorige_Click"
            ErPres()

        End Try

    End Sub

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click

        Try
            Fase = 925
            ErBnaam = ""

            Help.ShowHelp(Me, "https://support.example/kennisbank/" & ImpAdmGeneral.localHelp)

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_06Confirm - cmd_Help_Click"
            ErPres()

        End Try

    End Sub

End Class
