' Keeps the shared state of the collective payroll statement and runs its start and close steps.
' VerzamelLoonstaatStart copies per-user settings into instellingen in multi-user mode, points the
' help provider at the help file under Pad, and loads dagenInJaar through GetDagenInJaar.
' VerzamelLoonStaatSluit copies the settings back to gebruiker and writes them. Each routine
' resets Fase and ErBnaam, moves them forward as it works, and on an exception sets ErModule and
' calls ErPres.
Imports SelnoDor.GeneralFunctions

Module VerzamelLoonstaatGeneral

    Public myHelpProvider As New HelpProvider
    
    Public asciiExcel As Boolean
    Public asciiExcelBestand As String
    ''' <summary>
    ''' Starts at 0 until other code sets it.
    ''' </summary>
    Public afdeling As Integer = 0

    Public VLperiodeKeuze As Boolean
    ''' <summary>
    ''' Filled by GetDagenInJaar from the seventh line of algperc.fix, so it holds its default of 0
    ''' until VerzamelLoonstaatStart has run.
    ''' </summary>
    Public dagenInJaar As Integer 'In welke algemene module staat dit?
    Public periodeVan As Integer
    Public periodeTM As Integer
    Public keuzePeriode As Boolean 'Van LH8
    Public keuzeTijdvak As Boolean
    Public tijdvakVan As Date
    Public tijdvakTM As Date
    Public periodeRegel As String

    Sub VerzamelLoonstaatStart()
        Try
            Fase = 0
            ErBnaam = ""

            ' Only when multiUser equals this value are the user's own settings copied over the
            ' values in instellingen.
            If instellingen.multiUser = "199959" Then
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If
            Fase = 848

            ' The help file is expected in the same folder (Pad) as the data files.
            myHelpProvider.HelpNamespace = Pad & "lshelp13.chm"


            'Algemeen.
            GetDagenInJaar()

            quitingApplication = False        'Toon afsluit message niet meer.

        Catch ex As Exception
            ErModule = "VerzamelLoonstaat-VerzamelLoonstaatGeneral-VerzamelLoonstaatStart"
            ErPres()
        End Try
    End Sub

    Sub VerzamelLoonStaatSluit()
        Try
            Fase = 0
            ErBnaam = ""

            ModuleUitLijst("VerzamelLoonstaat")

            ' Copies back five of the six settings taken at start; KnoppenHoofdmenu is not copied
            ' back.
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            ' Runs in both modes, so the settings are written even when the multi-user branch is
            ' skipped.
            instellingen.WriteFile(gebruiker)

        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - VerzamelLoonstaatGeneral - VerzamelLoonStaatSluit"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True once the value is read and False on an exception. A missing file shows a
    ''' message and leaves by Exit Function, so the result is the default False and dagenInJaar
    ''' keeps its old value.
    ''' </summary>
    Private Function GetDagenInJaar() As Boolean
        Try
            Fase = 0
            ErBnaam = ""

            Dim fileRegel As String = ""

            Fase = 1
            ErBnaam = Pad & "algperc.fix"
            If Not IO.File.Exists(ErBnaam) Then
                MessageBox.Show("Bestand 'Algperc.fix' kon niet gevonden worden. Neem contact op met de helpdesk van SelnoDor.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If

            Fase = 2
            Using Readseqfile As New System.IO.StreamReader(ErBnaam)   '...Open het bestand......
                'De zevende regel geeft het aantal dagen in het jaar.
                For teller As Integer = 1 To 7
                    ' A file with fewer than seven lines makes the later ReadLine calls return
                    ' Nothing, and that Nothing is what is passed to ConvertToInt32.
                    fileRegel = Readseqfile.ReadLine()
                Next
                dagenInJaar = ConvertToInt32(fileRegel)
            End Using

            Return True

        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - VerzamelLoonstaatGeneral - GetDagenInJaar"
            ErPres()
            Return False
        End Try
    End Function
End Module
