' Scans the import source folder for administration subfolders, builds one objAdministratie per
' folder that holds a file ending in "wg.dat", and shows accepted and refused administrations in
' two list boxes. Pressing Start runs LoadActions on the UI thread. For each folder it reads the
' master data, the employer name and the "emdex.dat" employee index, then checks each employee's
' slip file year; any of these steps can mark the administration geweigerd with a coded
' foutMelding. The collected list is the form's shared state and is handed to frm_03KiesWerkGever
' by the Next button, which only appears after the scan.
Imports System.IO
Imports SelnoDor.GeneralFunctions

Public Class frm_02WerkGevers
    ''' <summary>
    ''' Filled only by LoadActions and passed whole to the next form, so refused administrations
    ''' travel along with their geweigerd flag set.
    ''' </summary>
    Private listAdministraties As New List(Of objAdministratie)

    Private Sub frm_02WerkGevers_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 845
            ErBnaam = ""

            ' Enter moves focus on like Tab; F1 and F2 both open the same online help page, built
            ' from localHelp.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                System.Diagnostics.Process.Start("https://support.renvofen.nl/kennisbank/" + ImpAdmGeneral.localHelp)
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_02WerkGevers - frm_02WerkGevers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_02WerkGevers_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 846
            ErBnaam = ""

            Me.Cursor = Cursors.WaitCursor
            Fase = 10
            Me.Text = "Importeren administraties uit " & importSettings.importJaar & "."
            lbl_FormTitle.Text = "Klik op START om te beginnen met het indexeren."
            Me.Refresh()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_02WerkGevers - frm_02WerkGevers_Load"
            ErPres()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fills the list boxes, so when called from another thread it re-invokes itself on the UI
    ''' thread and returns.
    ''' </summary>
    Private Sub LoadActions()
        Try
            If InvokeRequired Then
                Me.Invoke(New MethodInvoker(AddressOf LoadActions))
                Exit Sub
            End If
            Fase = 20
            ErBnaam = importSettings.bron

            Dim subfolders = GetSubFolders(ErBnaam, True, False)
            ' The loop starts at index 1, so entry 0 of the array returned by GetSubFolders is
            ' never examined.
            For i = 1 To subfolders.Length - 1
                ' A folder without a matching "wg.dat" file is refused at once with code 1 and
                ' never enters listAdministraties.
                If GeneralFunctions.GetFiles(subfolders(i), "*wg.dat").Length > 0 Then
                    Dim administratie As New objAdministratie
                    administratie.nummer = Path.GetFileName(subfolders(i))
                    administratie.directory = subfolders(i)

                    WgNr = administratie.nummer

                    ' The order matters: LeesWgDexForImport fills listWerknemers, which
                    ' CheckSlipFiles then walks, so the slip check must come after the index read.
                    LeesWgStamForImport(administratie)

                    administratie.naam = GetWerkgeverNaam(administratie)
                    LeesWgDexForImport(administratie)
                    CheckSlipFiles(administratie)

                    listAdministraties.Add(administratie)
                Else
                    lst_Geweigerd.Items.Add("1 - " & subfolders(i))
                End If
            Next

            ' Refusals from the later checks are listed by their foutMelding, e.g. "1 - 100" for a
            ' missing index or "2 - " followed by a slip path.
            For Each administratie In listAdministraties
                If administratie.geweigerd Then
                    lst_Geweigerd.Items.Add(administratie.foutMelding)
                Else
                    lst_Werkgevers.Items.Add(administratie.nummer & " " & administratie.directory)
                End If
            Next

            ' Adds a placeholder line so the refused list is never left blank.
            If lst_Geweigerd.Items.Count = 0 Then lst_Geweigerd.Items.Add("Geen geweigerde administraties")

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_02WerkGevers - LoadActions"
            ErPres()
        End Try
    End Sub

    Private Sub frm_02WerkGevers_MaximumSizeChanged(sender As System.Object, e As System.EventArgs) Handles Me.MaximumSizeChanged

    End Sub


    Private Sub frm_02WerkGevers_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            Fase = 847
            ErBnaam = ""
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_02WerkGevers - frm_02WerkGevers_Paint"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 848
            ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_02WerkGevers - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Vorige_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Vorige.Click
        Try
            Fase = 859
            ErBnaam = ""
            ' The start form is shown before this one closes.
            frm_01Start.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_02WerkGevers - cmd_Vorige_Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Returns True (accept) when the slip file is missing or empty, or when no year can be read
    ''' from it. Only the first line is read: quotes are removed, commas become semicolons, and the
    ''' year is taken from the last four characters of the third field. For example,
    ''' "a;b;01-01-2023" gives 2023, which is accepted only if it equals importJaar or
    ''' instellingen.boekJaar. Any other exception returns False, which refuses the administration.
    ''' </summary>
    Private Function CheckJaarInSlipFile(slipBestand As String) As Boolean
        Try
            Fase = 860
            ErBnaam = slipBestand

            If Not File.Exists(ErBnaam) Then Return True

            Dim bestandsinfo = New FileInfo(ErBnaam)
            If bestandsinfo.Length = 0 Then Return True

            Dim boekjaar As Int32

            Using bestand As New StreamReader(ErBnaam)
                Dim bestandsRegel = bestand.ReadLine.Replace("""", "").Replace(",", ";").Split(";"c)

                Try
                    ' A third field that is missing or shorter than four characters throws here
                    ' and is treated as acceptable.
                    boekjaar = ConvertToInt32(bestandsRegel(2).Substring(bestandsRegel(2).Length - 4))
                Catch
                    Return True
                End Try
            End Using

            If Not (boekjaar = ImpAdmGeneral.importSettings.importJaar Or boekjaar = ConvertToInt32(instellingen.boekJaar)) Then Return False

            Return True
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_02WerkGevers - CheckJaarInSlipFile"
            ErPres()
            Return False
        End Try
    End Function

    Private Sub cmd_Volgende_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 861
            ErBnaam = ""
            ' The list is handed over as a whole, refused entries included.
            frm_03KiesWerkGever.SetData = listAdministraties
            frm_03KiesWerkGever.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_02WerkGevers - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Help.Click
        Try
            Fase = 862
            ErBnaam = ""
            Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/" + ImpAdmGeneral.localHelp)
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_02WerkGevers - cmd_Help_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads directory\nummer + "emdex.dat"; if that file is missing, the administration is refused
    ''' with code 1. On each line the first four characters are the employee number, and the name is
    ''' the trimmed text after the first space. For example, "0012 Jansen" gives nummer "0012" and
    ''' naam "Jansen". A line that throws ends the reading through the Catch, and the employees read
    ''' so far stay in the list.
    ''' </summary>
    Private Sub LeesWgDexForImport(ByRef administratie As objAdministratie)
        Try
            Fase = 863
            ErBnaam = ""

            ErBnaam = administratie.directory + "\" + administratie.nummer + "emdex.dat"

            If Not File.Exists(ErBnaam) Then
                administratie.geweigerd = True
                administratie.foutMelding = "1 - " & administratie.nummer
                Exit Sub
            End If

            Fase = 1004

            Dim regel As String

            Using Bestand As New StreamReader(ErBnaam)
                Do While Not Bestand.EndOfStream
                    regel = Bestand.ReadLine.Replace("""", "")
                    ' ErBnaam holds the current line, so an error is reported with the line being
                    ' parsed.
                    ErBnaam = regel

                    Dim werknemer As New objWerknemer
                    werknemer.nummer = regel.Substring(0, 4)
                    If Len(regel) > 4 Then werknemer.naam = regel.Substring(regel.IndexOf(" ")).Trim
                    administratie.listWerknemers.Add(werknemer)
                Loop
            End Using
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_02WerkGevers - LeesWgDexForImport"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' For each employee, checks the slip file named nummer + "sl" + employee number + ".dat". For
    ''' administration 100 and employee 0012 that is "100sl0012.dat". A file found by GetFiles is
    ''' preferred, otherwise the built path is used. The first employee whose year fails refuses the
    ''' whole administration with code 2 and ends the loop.
    ''' </summary>
    Private Sub CheckSlipFiles(ByRef administratie As objAdministratie)
        Try
            Fase = 864
            ErBnaam = ""

            For Each werknemer In administratie.listWerknemers
                Dim slipBestand = administratie.directory + "\" + administratie.nummer + "sl" + werknemer.nummer + ".dat"
                If Not CheckJaarInSlipFile(If(GetFiles(administratie.directory, administratie.nummer + "sl" + werknemer.nummer + ".dat").FirstOrDefault, slipBestand)) Then
                    administratie.geweigerd = True
                    administratie.foutMelding = "2 - " & slipBestand
                    Exit For
                End If
            Next
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_02WerkGevers - CheckSlipFiles"
            ErPres()
        End Try
    End Sub


    Private Sub lst_Werkgevers_Click(sender As System.Object, e As System.EventArgs) Handles lst_Werkgevers.Click
        Try
            MessageBox.Show("U kunt in het volgende scherm werkgevers selecteren.", "Selecteren werkgevers", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_02WerkGevers - lst_Werkgevers_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The labels are changed, the button is disabled and the form is refreshed before the scan,
    ''' because LoadActions runs synchronously and would otherwise leave the old text showing.
    ''' Hiding Start afterwards prevents a second scan from adding duplicates to listAdministraties.
    ''' </summary>
    Private Sub btnStart_Click(sender As System.Object, e As System.EventArgs) Handles btnStart.Click
        Try
            Me.Text = "Importeren administraties uit " & importSettings.importJaar & "."
            lbl_FormTitle.Text = "Aangetroffen mappen in " & importSettings.bron & "." & Environment.NewLine & "In het volgende scherm kunt u selecteren."
            btnStart.Text = "Moment aub"
            btnStart.Enabled = False
            Me.Refresh()
            LoadActions()
            cmd_Volgende.Visible = True
            btnStart.Visible = False

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_02WerkGevers - btnStart_Click"
            ErPres()
        End Try
    End Sub
End Class
