' Holds module-wide shared state for the grondslagen work (period and tijdvak choices, result
' arrays, flags) and two routines that set Fase to 0 and clear ErBnaam. SluitModuleGrondslagen
' also passes "Grondslagen" to ModuleUitLijst, copies four instellingen values into gebruiker only
' when multiUser matches a fixed code, then calls instellingen.WriteFile with gebruiker. On error,
' either routine sets ErModule to its own path and calls ErPres.
Imports SelnoDor

Module GrondSlagenGeneral
    Public periodeKeuze As Boolean
    Public keuzePeriode As Boolean
    Public keuzeTijdvak As Boolean
    Public periodeVan As Integer
    Public periodeTM As Integer
    Public tijdvakVan As Date
    Public tijdvakTM As Date
    Public quitingApplication As Boolean = False
    Public vorigePeriode As Integer
    Public laagstePeriode As Double
    Public hoogstePeriode As Double
    Public hoogstePeriodeDatum As Date
    ''' <summary>
    ''' Declared without bounds, so it must be sized with ReDim before any element is read or
    ''' written.
    ''' </summary>
    Public grondslagen(,,,) As Double
    Public TelGrGedaan(,,) As Boolean
    Public Vols(,) As Integer
    Public vakantieGeldGedaan As Boolean
    ''' <summary>
    ''' LK1 to LK8 each hold 100 strings, indexed 0 to 99.
    ''' </summary>
    Public LK1(99) As String, LK2(99) As String, LK3(99) As String, LK4(99) As String
    Public LK5(99) As String, LK6(99) As String, LK7(99) As String, LK8(99) As String
    Public afronden As Double
    Public periodeTeller As Integer = 0
    Public zvwvIndex As Integer
    Public SpawwIndex As Integer
    Public blokCumulatievenWg As Boolean = True
    Public blokCumulatievenWn As Boolean = True
    Public blokBoekingPerInhouding As Boolean = False
    Public SectorZorg As Boolean
    Public sectorBouw As Boolean
    Public tantieme As Double

    Public Sub Starter()
        Try
            Fase = 0
            ErBnaam = ""
        Catch ex As Exception
            ErModule = "GrondSlagen - GrondSlagenGeneral - Starter"
            ErPres()
        End Try
    End Sub


    Public Sub SluitModuleGrondslagen()
        Try
            Fase = 0
            ErBnaam = ""
            ModuleUitLijst("Grondslagen")
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.knoppenHoofdmenu = instellingen.KnoppenHoofdmenu
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            ' Runs whether or not the copy above happened, so gebruiker is written with its
            ' current values either way.
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "Grondslagen - GrondslagenGeneral - SluitmoduleGrondslagen"
            ErPres()
        End Try
    End Sub

End Module
