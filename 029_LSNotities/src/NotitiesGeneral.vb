' Starter sets Fase to 0 and clears ErBnaam, copies per-user settings from gebruiker into
' instellingen in one multiUser case, then points the shared myHelpProvider at lshelp13.chm under
' Pad; any exception sets ErModule and calls ErPres.
Imports SelnoDor

Module NotitiesGeneral

#Region "Declarations"
    Public wgNaam     As String

    Public myHelpProvider As New System.Windows.Forms.HelpProvider
    Public OntslagenWgMeenemen As Boolean = True
#End Region

#Region "Procedures"

    Sub Starter()
        Try
            Fase = 0
            ErBnaam = ""

            ' Only this exact multiUser string makes the six gebruiker values overwrite
            ' instellingen; any other value leaves instellingen unchanged.
            If instellingen.multiUser = "199959" Then

                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling

            End If

            ' Fase is 848 only once the settings step has finished.
            Fase = 848
            myHelpProvider.HelpNamespace = Pad + "lshelp13.chm"

        Catch ex As Exception
            ErModule = "Notities - NotitiesGeneral - Starter"
            ErPres()
        End Try
    End Sub

#End Region

End Module
