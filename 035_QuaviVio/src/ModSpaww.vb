' Holds shared module-level state for the program, plus the start and close routines that bracket
' a session. SpawwStart assigns the creditor IBAN and BIC that MaakSepa writes into each payment
' file. It also copies the current user's preferences into the settings object when the multi-user
' check matches, and points the help provider at the help file. BetalenSluit copies those
' preferences back and saves the settings, so the two must be called as a pair, start first.
Imports System.Windows.Forms.HelpProvider
Imports SelnoDor

Module ModSpaww


    Public SpawwPremie As Double
    Public SpawwLoon As Double

    Public SpawwAantal As Double
    Public myHelpProvider As New HelpProvider

    Public Pvan As Integer
    Public Ptm As Integer
    Public DDvan As Date
    Public DDtm As Date


    Public Keuze As Integer
    Public Klok As String
    Public TVperiode As Integer
    Public PerNrAanvTijdvak As Boolean
    Public TijdVakPerNr As Integer
    Public SamVoeg As Boolean
    Public MessKop As String
    Public MessBody As String

    Public Antw As DialogResult

    Public InpBoxDefault As String
    Public InpBoxAntw As String
    ''' <summary>
    ''' Assigned only in SpawwStart and read by MaakSepa for the creditor account and agent; both
    ''' remain Nothing until SpawwStart runs.
    ''' </summary>
    Public IbanSpaww As String
    Public BicSpaww As String
    Public Sub SpawwStart()
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            IbanSpaww = "NL73RABO0313740488"
            BicSpaww = "RABONL2U"

            'multi-user installation?
            If (GeneralFunctions.instellingen.multiUser = "199959") Then
                ' In multi-user mode, the last-opened employer and employee, their sort orders,
                ' the main-menu buttons and the start-screen setting are copied from the user
                ' record into the shared settings, so the session starts from that user's choices.
                GeneralFunctions.instellingen.werkGeverLaatstGeopend = GeneralFunctions.gebruiker.werkGeverLaatstGeopend
                GeneralFunctions.instellingen.werkGeverVolgorde = GeneralFunctions.gebruiker.werkGeverVolgorde

                GeneralFunctions.instellingen.werkNemerLaatstGeopend = GeneralFunctions.gebruiker.werkNemerLaatstGeopend
                GeneralFunctions.instellingen.werkNemerVolgorde = GeneralFunctions.gebruiker.werkNemerVolgorde

                GeneralFunctions.instellingen.KnoppenHoofdmenu = GeneralFunctions.gebruiker.knoppenHoofdmenu
                GeneralFunctions.instellingen.StartSchermInstelling = GeneralFunctions.gebruiker.startschermInstelling
            End If

            GeneralFunctions.Fase = 848
            ' The help file name is appended directly to Pad, so Pad needs to end with a path
            ' separator.
            myHelpProvider.HelpNamespace = GeneralFunctions.Pad & "lshelp13.chm"
            GeneralFunctions.quitingApplication = False

        Catch ex As Exception
            GeneralFunctions.ErModule = "Spaww - ModSpaww - SpawwStart"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Public Sub BetalenSluit()
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            GeneralFunctions.ModuleUitLijst("Spaww")


            'Voor multiuser hier de data van het laatst geopende bedrijf overzetten naar Gebruiker

            If GeneralFunctions.instellingen.multiUser = "199959" Then
                ' Mirror of the copy in SpawwStart.
                GeneralFunctions.gebruiker.werkGeverLaatstGeopend = GeneralFunctions.instellingen.werkGeverLaatstGeopend
                GeneralFunctions.gebruiker.werkGeverVolgorde = GeneralFunctions.instellingen.werkGeverVolgorde
                GeneralFunctions.gebruiker.werkNemerLaatstGeopend = GeneralFunctions.instellingen.werkNemerLaatstGeopend
                GeneralFunctions.gebruiker.werkNemerVolgorde = GeneralFunctions.instellingen.werkNemerVolgorde
                GeneralFunctions.gebruiker.knoppenHoofdmenu = GeneralFunctions.instellingen.KnoppenHoofdmenu
                GeneralFunctions.gebruiker.startschermInstelling = GeneralFunctions.instellingen.StartSchermInstelling
            End If

            ' The settings are written in both modes, after any per-user values have been copied
            ' back.
            GeneralFunctions.instellingen.WriteFile(GeneralFunctions.gebruiker)

        Catch ex As Exception
            GeneralFunctions.ErModule = "Spaww - ModSpaww - BetalenSluit"
            GeneralFunctions.ErPres()
        End Try
    End Sub

End Module
