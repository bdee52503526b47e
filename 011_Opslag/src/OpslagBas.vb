Module OpslagBas
    Public WgNaam As String
    Public VorigeEmp As String
    Public VolgEmp As String
    Public SchaalSalVerh As Boolean  'schaal of salarisverhoging
    Public Perc As Double
    Public LoonK As Integer '0=loonschaal, 1=Salvb
    Public SchermOorspr As String
    ''' <summary>
    ''' Upper bound 100 gives 101 slots, 0 to 100.
    ''' </summary>
    Public ELk(100) As String
    ''' <summary>
    ''' VB bounds are inclusive: 501 rows (0 to 500) by 4 columns (0 to 3).
    ''' </summary>
    Public Toev(500, 3) As String
    Public ToevNr As Integer  ' nummer van Toev in selecteerschaal
    Public Antw As DialogResult 'gekozen antwoord bij messagebox
    Public MessKop As String 'header van message
    Public MessBody As String
    Public afrondenHeleEuros, afrondenStandaard, afrondenBeneden, afrondenBoven As Boolean
    Public Keuze As Integer 'geeft aan in welk subscherm je bent; moet gelijk aan 0 zijn als je een sub kiest
    '                          =51: inklapbare kalender
    '                           =410: loonstaten ivm maandafsluiting
    '                           =411: her- en afsluitingsmaatregelen
    '                           =450: magazijn
    Public Sub SluitOpslag()
        ' Any exception from copying or writing is caught and dropped, so the caller never learns
        ' that saving failed.
        Try
            ' The profile copy runs only when multiUser holds exactly this string; otherwise only
            ' the settings are written.
            If SelnoDor.GeneralFunctions.instellingen.multiUser = "199959" Then
                SelnoDor.GeneralFunctions.gebruiker.werkGeverLaatstGeopend = SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend
                SelnoDor.GeneralFunctions.gebruiker.werkNemerLaatstGeopend = SelnoDor.GeneralFunctions.instellingen.werkNemerLaatstGeopend
                SelnoDor.GeneralFunctions.gebruiker.werkGeverVolgorde = SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde
                SelnoDor.GeneralFunctions.gebruiker.werkNemerVolgorde = SelnoDor.GeneralFunctions.instellingen.werkNemerVolgorde
                SelnoDor.GeneralFunctions.gebruiker.startschermInstelling = SelnoDor.GeneralFunctions.instellingen.StartSchermInstelling
            End If
            ' Called after the copy so gebruiker already carries the copied values; runs in either
            ' mode.
            SelnoDor.GeneralFunctions.instellingen.WriteFile(SelnoDor.GeneralFunctions.gebruiker)
        Catch ex As Exception
        End Try
    End Sub
End Module
