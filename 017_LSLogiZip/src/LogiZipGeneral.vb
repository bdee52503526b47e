Imports SelnoDor.GeneralFunctions

Module LogiZipGeneral
    
    '// 12-01-2022 variabelen eruit gehaald; is veel te onoverzichtelijk !
    ' Wel dit:
    Public files(1000) As String
    ''' <summary>
    ''' files(1000) holds indexes 0 to 1000, so this may not exceed 1000.
    ''' </summary>
    Public filesLaatste As Integer ' laatste nummer van de filetabel "files"
    Public Log(99999) As String ' Logregels verzamelen
    Public LogT As Integer

    ' Voor de messageBox:
    Public MessKop As String
    Public MessBody As String
    Public Antw As DialogResult
    '// variabelen dialoogvenster inputbox
    Public InpBoxDefault As String ' teruggegeven waarde default
    Public InpBoxAntw As String  ' teruggegeven waarde text
    Public Bestemming As String ' Doelmap
    Public TijdelijkeMap As String
    Public ErIsTerugGezet As Boolean

    Sub CheckReorg()
        Try
            If ErIsTerugGezet Then
                ' instellingen teruggezet: opnieuw opstarten
                ' In de instellingen Van Jaar X weer zetten 
                ' Omdat anders de eerste keer weer Logi van vorig jaar wordt geopend.
                instellingen.keuzeMenu = "VanJaarX"
                ' Saved before instell.exe starts, so the new process reads keuzeMenu as VanJaarX.
                instellingen.WriteFile(gebruiker)

                '// Logi opstarten
                Application.DoEvents()
                ErBnaam = Pad & "instell.exe"
                ' If starting fails, the catch runs before the flag is reset, so ErIsTerugGezet
                ' stays True and the next call tries again.
                Process.Start(ErBnaam, gebruiker.loginNaam)
                '// Variabele ErIsTerugGezet weer op false
                ErIsTerugGezet = False
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_Unzip - frm_Unzip_FormClosed"
            ErPres()
        End Try
    End Sub

End Module
