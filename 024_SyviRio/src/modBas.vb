''' <summary>
''' Keeps state shared by the forms, saves the last path, folder and extension, and reports errors.
''' SchrijfLL creates HKCU\SyviRio\Settings if it is absent and writes CrPad, CrMap and CrExt there,
''' and LeesLL reads them back; both swallow exceptions, so Fase stays below 99 on failure.
''' GekozenWw and Keuze carry the password and the choice between forms. Callers set ErModule and
''' Fase, then call ErPres from a Catch, where Err.Number is filled. ErPres adds a specific text for
''' errors 7, 372, 68, 70 or 75, appends those fields with ErBnaam and Versie, shows the report and
''' ends the program.
''' </summary>
Module modBas

    'versie 1008.0.0.1
    Public CrPad As String
    Public CrMap As String
    Public CrExt As String
    Public MessKop As String
    Public MessBody As String
    Public Antw As DialogResult
    Public BestLijst(9999) As String
    Public BestLaatste As Integer
    Public ErModule As String
    Public ErBnaam As String ' Als de programmatekst zelf ErBnaam vult dan toont ErPres deze waarde
    Public Fase As Integer
    Public Versie As String ' Initialiseer in  Form_Load als volgt  Versie = Me.GetType.Assembly.GetName.Version.ToString

    Public ExtensieXML As Boolean
    Public GekozenWw As String
    Public Keuze As Integer

    ''' <summary>
    ''' Reads the last path, folder and extension from HKCU\SyviRio\Settings. CrPad and CrMap are
    ''' cleared first, so a missing value leaves them empty, or keeps those read before it. CrExt is
    ''' not cleared.
    ''' </summary>
    Sub LeesLL()
        Try
            Fase = 1
            CrPad = ""
            CrMap = ""
            Dim regkey As Microsoft.Win32.RegistryKey
            Dim regkey2 As Microsoft.Win32.RegistryKey
            'open existing subkey
            regkey = My.Computer.Registry.CurrentUser
            regkey2 = regkey
            Using sleutel As Microsoft.Win32.RegistryKey = regkey2.OpenSubKey("SyviRio", True)
                Using instel As Microsoft.Win32.RegistryKey = sleutel.OpenSubKey("Settings", True)
                    CrPad = instel.GetValue("LaatstePad").ToString
                    CrMap = instel.GetValue("LaatsteMap").ToString
                    CrExt = instel.GetValue("Extensie").ToString
                End Using
            End Using
            Fase = 99
        Catch ex As Exception

        End Try
    End Sub

    Sub SchrijfLL()
        Try
            Fase = 1

            Dim regkey As Microsoft.Win32.RegistryKey
            Dim regkey2 As Microsoft.Win32.RegistryKey
            regkey = My.Computer.Registry.CurrentUser
            Fase = 3
            regkey2 = regkey
            regkey2.CreateSubKey("SyviRio", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree, Microsoft.Win32.RegistryOptions.None).Close()
            Using sleutel As Microsoft.Win32.RegistryKey = regkey2.OpenSubKey("SyviRio", True)
                sleutel.CreateSubKey("Settings", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree, Microsoft.Win32.RegistryOptions.None).Close()
                Using instel As Microsoft.Win32.RegistryKey = sleutel.OpenSubKey("Settings", True)
                    instel.SetValue("LaatstePad", CrPad)
                    instel.SetValue("LaatsteMap", CrMap)
                    instel.SetValue("Extensie", CrExt)
                End Using
            End Using
            Fase = 99
        Catch ex As Exception

        End Try
    End Sub

    Public Sub ErPres()
        Try

            Dim sb As String

            If Err.Number = 7 Or Err.Number = 372 Then
                sb = "Err. " & Str(Err.Number) & " .Er zijn onvoldoende systeembronnen beschikbaar om dit programma te starten."
                sb &= ControlChars.Cr
                sb &= "Sluit de pc en start haar opnieuw op."
            ElseIf Err.Number = 68 Then
                sb = "Er is een onverwachte fout opgetreden."
                sb &= ControlChars.Cr
                sb &= "Deze fout geeft aan dat de logische eenheid niet beschikbaar is."
                sb &= ControlChars.Cr
                sb &= "Probeer een andere logische eenheid."
                sb &= ControlChars.Cr
                sb &= "Dit programma-onderdeel wordt afgesloten. "
            ElseIf Err.Number = 70 Then
                sb = "Er is een onverwachte fout opgetreden."
                sb &= ControlChars.Cr
                sb &= "Deze fout geeft aan dat geen toegang verkregen wordt."
                sb &= ControlChars.Cr
                sb &= "Een bestand kan reeds in gebruik zijn of u heeft geen rechten."
                sb &= ControlChars.Cr
                sb &= "Dit programma-onderdeel wordt afgesloten."
            ElseIf Err.Number = 75 Then
                sb = "Er is een onverwachte fout opgetreden."
                sb &= ControlChars.Cr
                sb &= "Deze fout geeft aan dat geen toegang verkregen wordt tot een pad of bestand."
                sb &= ControlChars.Cr
                sb &= "Sluit uw PC af en start haar opnieuw op. Doe deze module daarna nog eens."
            Else
                sb = "Er is een onverwachte fout opgetreden."
            End If
            sb &= ControlChars.Cr
            ' Sb = Verplicht = Code zonder extra , = Altijd met Foutnummer en wat ze betekent
            sb = sb & "Fout       : " & Str(Err.Number) & " : " & Err.Description
            sb &= ControlChars.Cr
            sb = sb & "Module  : " & ErModule
            sb &= ControlChars.Cr
            sb = sb & "Fase      : " & Str(Fase)
            sb &= ControlChars.Cr
            ' Sb = optioneel zo nodig 

            sb = sb & "Bestand : " & ErBnaam
            sb &= ControlChars.Cr
            sb = sb & "Versie  : " & Versie
            sb &= ControlChars.Cr
            sb &= ControlChars.Cr
            sb &= "Maak een printScreen van uw scherm hierachter en/of bel indien nodig Renvofen 012-3456789"
            sb &= ControlChars.Cr
            System.Windows.Forms.MessageBox.Show(sb, "SyviRio Foutmelding")
            End
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("GeneralFunctions - Erpres " & Environment.NewLine & ex.Message)
        End Try
    End Sub
End Module
