' Holds module-wide state shared across the export, and a Starter routine that resets the phase
' and error name, copies user preferences into the settings in one multi-user case, then advances
' Fase.
Imports SelnoDor.GeneralFunctions

Module ModExportNmbrs
    Public myHelpProvider As New HelpProvider
    Public Veldscheider As String
    Public Decimaalscheider As String
    ''' <summary>
    ''' VB bounds run 0 to 1000, so this holds 1001 entries.
    ''' </summary>
    Public Selx(1000) As String
    Public MessKop As String
    Public MessBody As String
    Public NmDemo As Boolean = False
    Public Antw As DialogResult
    Public InpBoxDefault As String
    Public InpBoxAntw As String
    Public SelLaatste As Integer
    Private reportFunctions As New SelnoDor.ReportFunctions

    Public Sub Starter()
        Try
            Fase = 0
            ErBnaam = ""

            ' Only this exact multiUser value replaces the settings with the user's own choices;
            ' otherwise settings stay untouched.
            If (instellingen.multiUser = "199959") Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If

            ' Reached only if copying succeeds; an exception leaves Fase at 0 and reports through
            ' ErPres.
            Fase = 848

        Catch ex As Exception
            ErModule = "ExportSZ - Starter"
            ErPres()
        End Try
    End Sub
End Module
