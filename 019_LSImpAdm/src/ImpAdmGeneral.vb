' Supports the year-end import of payroll administrations: it sets the import options for the new
' book year, reads an administration's files from its source directory and writes them into the
' target folder under Pad. Module-level arrays (grootBoek, importGegevens and wkr here, plus LK,
' Wlk, ResStam and lsf declared elsewhere) carry data from a Lees… read to the matching Schrijf…
' write, so the read must fill the array before the write runs. Each write picks its target folder
' the same way: a new administration, or one with no nieuwNummer, keeps nummer, and otherwise
' nieuwNummer is used. The dotNetVersie flag, set here only by LeesWgStamForImport, decides the
' encoding or copy mode in GetWerkgeverNaam, SchrijfGrootboekForImport and
' LeesReserveringenForImport, so it must run before them. Most methods record Fase and ErBnaam
' before risky steps and, on an exception, set ErModule and call ErPres, while IrPris builds the
' Dutch error message and ends the application.
Imports System.IO
Imports SelnoDor

Module ImpAdmGeneral
#Region "  - Publics -"
    ''' <summary>
    ''' Phase number that IrPris prints in its "Fase" line of the error message; the methods in this
    ''' module set Fase, not this field.
    ''' </summary>
    Public Fise As Integer
    ''' <summary>
    ''' Work-cost scheme rows, three text columns each, filled from row 1 by
    ''' LeesSchrijfWerkkostenRegelingForImport; row 2 columns 1 and 2 are overwritten there with
    ''' wkrWit and wkrGroen.
    ''' </summary>
    Public wkr(10000, 3) As String
    ''' <summary>
    ''' Ledger lines, used at indices 1 to 100 by LeesGrootBoek and SchrijfGrootBoek; index 0 is
    ''' never read or written here.
    ''' </summary>
    Public grootBoek(100) As String
    Public MasWns(300) As String
    Public importGegevensLaatste As Integer
    ''' <summary>
    ''' Employer data lines; SchrijfWerkGeverForImport writes indices 1 to 950 only, so index 0 and
    ''' indices above 950 never reach the file.
    ''' </summary>
    Public importGegevens(1000) As String
    ''' <summary>
    ''' Set by Starter when the year is divisible by 4; Starter only ever sets these to True, so a
    ''' later call keeps an earlier True value.
    ''' </summary>
    Public VorigJaarSchrikkeljaar As Boolean = False
    Public DitJaarSchrikkeljaar As Boolean = False
    Public localHelp As String = "jaarovergang-logisal"
    Public ReserveringenCum(9) As Double
    Public volOpslag As Double
    Public WgUrenWk As Double
    Public SubsidieLwMx As Integer
    Public SubsidieOnMx As Integer
    Public wkrWit As Double
    Public wkrGroen As Double
    Public wAOkorting55 As Boolean
    ''' <summary>
    ''' Import options shared by the whole import; Starter fills them, and LeesSlipFileIA reads its
    ''' source root from the bron member.
    ''' </summary>
    Public importSettings As objImportSettings = New objImportSettings
    Public werkNemerNieuwNummer As String
    Public werknemerNieuw As Boolean
    ''' <summary>
    ''' Running count of slips; LeesSlipFileForImport only adds to it, so the caller must reset it
    ''' between administrations or employees if a per-item count is wanted.
    ''' </summary>
    Public aantalBoekingen As Integer
    Public ConvVbNaarDn As Boolean
    Public GrafischEerste As Integer
    Public GrafischTweede As Integer
    Public NrAwf As Integer
    Public NrSectorpremie As Integer
    Public NrWao As Integer
    Public NrWhk As Integer
    Public NrZvwWg As Integer
    Public NrZvwB As Integer
    Public NrPaww As Integer
    Public IsActiefAwf As Boolean
    Public IsActiefSectorpremie As Boolean
    Public IsActiefWao As Boolean
    Public IsActiefWhk As Boolean
    Public IsActiefZvwWg As Boolean
    Public IsActiefZvwB As Boolean
    Public IsActiefPaww As Boolean
    Public VJKleinelic As Boolean
    Public VJ1Admi As String
#End Region

    ''' <summary>
    ''' Prepares the import for the current book year: computes the leap-year flags, sets every
    ''' import option to its default, lets conversieID switch some of them off, and then loads the
    ''' day and CAO fixed tables. Must run before the options in importSettings are used.
    ''' </summary>
    Public Sub Starter()
        Try
            Fase = 751
            ErBnaam = ""

            ' bepalen schrikkeljaar
            Dim it As Integer

            ' A year counts as a leap year when dividing it by 4 leaves no fraction, e.g. ditJaar
            ' 2024 sets DitJaarSchrikkeljaar, and 2023 (the previous year) leaves
            ' VorigJaarSchrikkeljaar False.
            it = ditJaar - 1
            If Int(it / 4) = it / 4 Then VorigJaarSchrikkeljaar = True
            If Int(ditJaar / 4) = ditJaar / 4 Then DitJaarSchrikkeljaar = True


            Fase = 10
            ' The import always covers the year before the book year, e.g. boekJaar "2025" gives
            ' importJaar 2024 and huidigJaar 2025; a boekJaar that is not a number throws here and
            ' skips the rest of Starter.
            importSettings.importJaar = Integer.Parse(instellingen.boekJaar) - 1
            importSettings.huidigJaar = Integer.Parse(instellingen.boekJaar)
            importSettings.importOntslag = True            ' ontslag altijd overnemen
            importSettings.importJaarloon = True           ' wg-gegevens van lh jaar overnemen
            importSettings.importCumulatieven = True
            importSettings.importVakantieGeld = True       ' vakantieopbouw overnemen
            importSettings.importWerkgeverVerwijderd = True ' beëindigde wg-en ook overhevelen
            importSettings.importVpDoen = True             ' vp-en overnemen
            importSettings.importMasterBestanden = True    ' masterbestanden overnemen
            importSettings.importLayOut = True             ' layout overnemen
            importSettings.importCorrectie = True
            importSettings.importWachtwoord = True
            importSettings.importThuisWerk = False
            importSettings.importLicentieGegevens = True   ' nieuwe licentiegegevens overnemen
            importSettings.importAutoZaak = True           ' taal in autozaak overnemen
            importSettings.importEenWerknemerBij = False


            Fase = 30
            ' conversieID only counts when its first four characters are the current book year;
            ' letters after that position then switch off options, e.g. "2025ML" disables master
            ' files and layout but keeps licence data and password. If the first four characters
            ' are not numeric, Convert.ToInt16 throws, and the fixed tables below are not read.
            If instellingen.conversieID <> "0" And instellingen.conversieID <> "" And instellingen.conversieID <> Nothing AndAlso instellingen.conversieID.Length >= 4 AndAlso Convert.ToInt16(instellingen.conversieID.Substring(0, 4)) = importSettings.huidigJaar Then
                If instellingen.conversieID.IndexOf("M", 4) <> -1 Then importSettings.importMasterBestanden = False
                If instellingen.conversieID.IndexOf("L", 4) <> -1 Then importSettings.importLayOut = False
                If instellingen.conversieID.IndexOf("G", 4) <> -1 Then importSettings.importLicentieGegevens = False
                If instellingen.conversieID.IndexOf("W", 4) <> -1 Then importSettings.importWachtwoord = False
            End If

            ' Both fixed tables are loaded only after the options are settled; an exception
            ' earlier in Starter skips both loads.
            Fase = 60
            LeesDagenFix()

            Fase = 70
            LeesCaoFix()

        Catch ex As Exception
            ' Reports any failure of Starter through the shared error routine; Fase shows which
            ' step was reached.
            ErModule = "LS_ImpAdm - ImpAdmGeneral - Starter"
            ErPres()
        End Try
    End Sub

    Public Function GetJaarFromAlgPerc(ByVal bestand As String) As Integer
        Dim strLine As String = ""

        Try
            Fase = 753
            ErBnaam = bestand

            If Not File.Exists(ErBnaam) Then Return 0

            Using reader As StreamReader = New StreamReader(ErBnaam)
                For i = 1 To 33
                    strLine = reader.ReadLine()
                Next
            End Using
            Return Convert.ToInt16(strLine)

        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - GetJaarFromAlgPerc"
            ErPres()
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Returns the directories directly under root, starting at index 1 so that index 0 stays
    ''' Nothing; with no subfolders the result has length 1. On an exception the folders gathered so
    ''' far are returned.
    ''' </summary>
    Public Function GetSubFolders(ByVal root As String, ByVal includeRoot As Boolean, ByVal backSlashAtEnd As Boolean) As String()
        Dim folders(0) As String
        ' First element will be empty
        Dim i As Integer = 1

        Try
            Fase = 755
            ErBnaam = ""
            Dim enumFolders = From folder In Directory.EnumerateDirectories(root)

            ' With includeRoot the full paths are kept; without it only the folder name is kept,
            ' plus a trailing backslash when backSlashAtEnd is set, e.g. "C:\Data\123" becomes
            ' "123\".
            If (includeRoot) Then
                For Each folder In enumFolders
                    ' The array grows by one slot per folder, so i is always the next free index
                    ' and the final length is the folder count plus one.
                    ReDim Preserve folders(i)
                    folders(i) = folder
                    ' Add all folders directly in the root
                    i = i + 1
                Next folder
            Else
                For Each folder In enumFolders
                    ReDim Preserve folders(i)
                    folders(i) = Path.GetFileName(folder) + If(backSlashAtEnd, "\", "")
                    i = i + 1
                Next folder
            End If

            Return folders

        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - GetSubFolders"
            ErPres()
            Return folders
        End Try

    End Function

    ''' <summary>
    ''' Returns the employer name from the first line of the administration's wg.dat, with quotes
    ''' removed and trimmed, or "" when no such file is found or reading fails.
    ''' </summary>
    Public Function GetWerkgeverNaam(ByVal administratie As objAdministratie) As String
        Try
            Fase = 757
            ' GetFiles may find nothing; FirstOrDefault then gives Nothing, which is turned into
            ' "" so that File.Exists returns False and the method returns "".
            ErBnaam = If(GeneralFunctions.GetFiles(administratie.directory, administratie.nummer & "wg.dat").FirstOrDefault, "")

            If Not File.Exists(ErBnaam) Then Return ""

            Dim strWgNaam As String

            ' Files from the older program are read in the system default code page, with
            ' byte-order-mark detection; dotnet files use the StreamReader default encoding.
            If administratie.dotNetVersie = False Then
                Using reader As StreamReader = New StreamReader(ErBnaam, System.Text.Encoding.Default, True)
                    strWgNaam = reader.ReadLine.Replace("""", "").Trim
                End Using
            Else
                Using reader As StreamReader = New StreamReader(ErBnaam)
                    strWgNaam = reader.ReadLine.Replace("""", "").Trim
                End Using
            End If

            Return strWgNaam

        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - GetWerkgeverNaam"
            ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Marks every employee in the administration as selected by the user; an empty list leaves
    ''' nothing to do.
    ''' </summary>
    Public Sub SelecteerGebruikersAdministratie(ByRef administratie As objAdministratie)
        Try
            Fase = 747
            ErBnaam = ""
            For Each val As objWerknemer In administratie.listWerknemers
                val.userSelected = True
            Next

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_04ControleWerkGevers - SelecteerGebruikersAdministratie"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Builds a Dutch error message from the legacy Err object, chosen by Err.Number, adds the
    ''' module, phase, file and version details, shows it and ends the application. Only an
    ''' exception inside this routine is caught, and it shows just that exception's message.
    ''' </summary>
    Public Sub IrPris()
        Try
            Dim bliep As String
            ' Each known error number gets its own explanation; any other number falls through to
            ' the general text that points to file reorganisation.
            If Err.Number = 7 Or Err.Number = 372 Then
                bliep = "Err. " & Str(Err.Number) & " .Er zijn onvoldoende systeembronnen beschikbaar om dit programma te starten."
                bliep = bliep & Chr(13)
                bliep = bliep & "Sluit de pc en start haar opnieuw op."
            ElseIf Err.Number = 57 Then
                bliep = "Er is een onverwachte fout opgetreden."
                bliep = bliep & Chr(13)
                bliep = bliep & "Deze fout geeft aan dat niet gecommuniceerd kan worden met bijvoorbeeld een diskettepoort of cd-rom."
                bliep = bliep & Chr(13)
                bliep = bliep & "Probeer een andere diskette of andere cd of maak de cd schoon of vraag een nieuwe aan."
                bliep = bliep & Chr(13)
                bliep = bliep & "Dit programma-onderdeel wordt afgesloten. De module is NIET uitgevoerd."
            ElseIf Err.Number = 61 Then
                bliep = "Er is een onverwachte fout opgetreden."
                bliep = bliep & Chr(13)
                bliep = bliep & "Deze fout geeft aan dat de disk of diskette vol is."
                bliep = bliep & Chr(13)
                bliep = bliep & "Probeer een andere diskette."
                bliep = bliep & Chr(13)
                bliep = bliep & "Dit programma-onderdeel wordt afgesloten. De module is NIET uitgevoerd."
            ElseIf Err.Number = 68 Then
                bliep = "Er is een onverwachte fout opgetreden."
                bliep = bliep & Chr(13)
                bliep = bliep & "Deze fout geeft aan dat de logische eenheid (=A of C enz.) niet beschikbaar is."
                bliep = bliep & Chr(13)
                bliep = bliep & "Probeer een andere logische eenheid."
                bliep = bliep & Chr(13)
                bliep = bliep & "Dit programma-onderdeel wordt afgesloten. De module is NIET uitgevoerd."
            ElseIf Err.Number = 70 Then
                bliep = "Er is een onverwachte fout opgetreden."
                bliep = bliep & Chr(13)
                bliep = bliep & "Deze fout geeft aan dat geen toegang verkregen wordt. Dit kan veroorzaakt worden door bijvoorbeeld:"
                bliep = bliep & Chr(13)
                bliep = bliep & "Het linker-onder-hokje van een diskette open is."
                bliep = bliep & Chr(13)
                bliep = bliep & "Een bestand door een ander reeds in gebruik is."
                bliep = bliep & Chr(13)
                bliep = bliep & "U geen rechten heeft op dit gebied/bestand."
                bliep = bliep & Chr(13)
                bliep = bliep & "Dit programma-onderdeel wordt afgesloten. De module is NIET uitgevoerd."
            ElseIf Err.Number = 71 Then
                bliep = "Er is een onverwachte fout opgetreden."
                bliep = bliep & Chr(13)
                bliep = bliep & "Deze fout geeft aan dat de disk niet klaar is."
                bliep = bliep & Chr(13)
                bliep = bliep & "Controleer of de diskette of cd er in zit en het station naar behoren functioneert."
                bliep = bliep & Chr(13)
                bliep = bliep & "Dit programma-onderdeel wordt afgesloten. De module is NIET uitgevoerd."
            ElseIf Err.Number = 75 Then
                bliep = "Er is een onverwachte fout opgetreden."
                bliep = bliep & Chr(13)
                bliep = bliep & "Deze fout geeft aan dat geen toegang verkregen wordt tot een pad of bestand."
                bliep = bliep & Chr(13)
                bliep = bliep & "Sluit uw PC af en start haar opnieuw op. Doe deze module daarna nog eens."
            ElseIf Err.Number = 380 Then
                bliep = "Er is een onverwachte fout opgetreden. Dit onderdeel wordt afgesloten."
                bliep = bliep & Chr(13)
                bliep = bliep & "Dit kan liggen aan een printerinstelling. Ga eerst naar menu Instellingen > Printer (standaard) en stel de printer in. "
                bliep = bliep & Chr(13)
                bliep = bliep & "Probeer daarna Beheer > Reorganiseren Bestanden."
            Else
                bliep = "Er is een onverwachte fout opgetreden."
                bliep = bliep & Chr(13)
                bliep = bliep & "Dit programma-onderdeel wordt afgesloten. Probeer eerst via BEHEER - REORGANISEREN BESTANDEN of daarmee het probleem wordt opgelost."
            End If
            ' Lines are separated by a carriage return only; the details below let the helpdesk
            ' trace the failure to ErModule, the phase in Fise and the file in ErBnaam.
            bliep = bliep & Chr(13)
            bliep = bliep & Chr(13)
            bliep = bliep & "Als deze foutmelding blijft komen neem dan kontakt op met de helpdesk en zorg dat u onderstaande gegevens beschikbaar hebt."
            bliep = bliep & Chr(13)
            bliep = bliep & "Fout       : " & Str(Err.Number) & " : " & Err.Description
            bliep = bliep & Chr(13)
            bliep = bliep & "Module  : " & ErModule
            bliep = bliep & Chr(13)
            bliep = bliep & "Fase      : " & Str(Fise)
            bliep = bliep & Chr(13)
            bliep = bliep & "Bestand : " & ErBnaam
            bliep = bliep & Chr(13)
            bliep = bliep & "Versie  : " & instellingen.versieNummer
            bliep = bliep & Chr(13)

            ' Application.Exit runs right after the message box closes, so the caller of IrPris
            ' cannot go on with the import.
            MessageBox.Show(bliep, "LogiSal DN Foutmelding")
            Application.Exit()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#Region "Archivering routines"

    ''' <summary>
    ''' Writes the reservation table ResStam to RESER.dat in the target folder as 270 quoted lines,
    ''' all 30 entries of row 1, then row 2 and so on, the same order LeesReserveringenForImport
    ''' reads.
    ''' </summary>
    Public Sub SchrijfReserveringenForImport(administratie As objAdministratie)
        Try
            Fase = 765
            ErBnaam = ""
            ' nieuwNummer compared with Nothing is also True for an empty string in Visual Basic,
            ' so an empty new number keeps the old folder too.
            If administratie.nieuw = True Then
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "RESER.dat"
            Else
                If administratie.nieuwNummer = Nothing Then
                    ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "RESER.dat"
                Else
                    ErBnaam = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & "RESER.dat"
                End If
            End If
            ' StreamWriter creates or overwrites the file; the target folder must already exist,
            ' otherwise the constructor throws and ErPres reports it.
            Using writer As StreamWriter = New StreamWriter(ErBnaam)
                For t = 1 To 9
                    For p = 1 To 30
                        writer.WriteLine("""" & ResStam(t, p) & """")
                    Next
                Next
            End Using
        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - SchrijfReserveringenForImport"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies every .jpg file found through GetFiles in the source administration directory into
    ''' the target folder, overwriting files of the same name.
    ''' </summary>
    Public Sub SchrijfLogosForImport(administratie As objAdministratie)
        Try
            Fase = 765
            ErBnaam = ""
            ' This local Pad hides the module-level Pad, which is why the base folder is reached
            ' through SelnoDor.GeneralFunctions.Pad.
            Dim Pad As String
            If administratie.nieuw = True Then
                Pad = SelnoDor.GeneralFunctions.Pad & administratie.nummer & "\"
            Else
                If administratie.nieuwNummer = Nothing Then
                    Pad = SelnoDor.GeneralFunctions.Pad & administratie.nummer & "\"
                Else
                    Pad = SelnoDor.GeneralFunctions.Pad & administratie.nieuwNummer & "\"
                End If
            End If
            Dim dir As New IO.DirectoryInfo(administratie.directory)
            Dim files() As IO.FileInfo = GeneralFunctions.GetFiles(dir, "*.jpg")
            For Each logo As FileInfo In files
                File.Copy(logo.FullName, Pad & logo.Name, True)
            Next
        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - SchrijfLogosForImport"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes importGegevens to wg.dat in the target folder, one quoted value per line;
    ''' importGegevens must have been filled before this call.
    ''' </summary>
    Public Sub SchrijfWerkGeverForImport(administratie As objAdministratie)
        Try
            Fase = 622
            If administratie.nieuw = True Then
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "wg.dat"
            Else
                If administratie.nieuwNummer = Nothing Then
                    ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "wg.dat"
                Else
                    ErBnaam = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & "wg.dat"
                End If
            End If
            Using writer As StreamWriter = New StreamWriter(ErBnaam)
                ' Exactly 950 lines are written, whether or not every entry holds data, so the
                ' file keeps a fixed line layout.
                For t = 1 To 950 ' alle mogelijke gegevens overhevelen
                    writer.WriteLine("""" & importGegevens(t) & """")
                Next
            End Using
        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - SchrijfWerkGeverForImport"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the ledger file grt.dat from the source directory to the target folder; if no such
    ''' file is found in the source, nothing is written.
    ''' </summary>
    Public Sub SchrijfGrootboekForImport(administratie As objAdministratie)
        Try
            Fase = 767
            ErBnaam = ""
            ErBnaam = If(GeneralFunctions.GetFiles(administratie.directory, administratie.nummer & "grt.dat").FirstOrDefault, "")
            If Not File.Exists(ErBnaam) Then Exit Sub
            ' An older-program ledger is read in the default code page, its quotes are stripped
            ' and it is rewritten with fresh quotes, so only the first 100 lines carry over, in
            ' the StreamWriter default encoding.
            If administratie.dotNetVersie = False Then
                Dim lines(100) As String
                Using reader As StreamReader = New StreamReader(ErBnaam, System.Text.Encoding.Default, True)
                    ' Fase holds the line index, so an error report shows which line failed; a
                    ' file shorter than 100 lines makes Replace throw on Nothing and no target
                    ' file is written.
                    For i = 0 To 99
                        Fase = i
                        lines(i) = reader.ReadLine.Replace("""", "")
                    Next
                    reader.Close()
                End Using

                ' ErBnaam is reused: after reading it switches from the source file to the target
                ' file.
                If administratie.nieuw = True Then
                    ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "grt.dat"
                ElseIf administratie.nieuwNummer = Nothing Then
                    ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "grt.dat"
                Else
                    ErBnaam = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & "grt.dat"
                End If

                Using writer As StreamWriter = New StreamWriter(ErBnaam)
                    For i = 0 To 99
                        writer.WriteLine("""" & lines(i) & """")
                    Next
                End Using
            Else
                ' bij nieuwe dotnet grootboek niet om bouwen
                Dim toFile As String
                If administratie.nieuw = True Then
                    toFile = Pad & administratie.nummer & "\" & administratie.nummer & "grt.dat"
                ElseIf administratie.nieuwNummer = Nothing Then
                    toFile = Pad & administratie.nummer & "\" & administratie.nummer & "grt.dat"
                Else
                    toFile = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & "grt.dat"
                End If
                ' A dotnet ledger is copied unchanged, overwriting any target file.
                File.Copy(ErBnaam, toFile, True)
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - SchrijfGrootboekForImport"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills grootBoek(1 to 100) from the administration ledger, or from masgrt.fix in the base
    ''' folder when masterGrootboek is set.
    ''' </summary>
    Sub LeesGrootBoek(Optional ffWgNr As String = "", Optional masterGrootboek As Boolean = False)
        Try
            Fase = 0
            ErBnaam = ""

            Fase = 10
            If masterGrootboek = True Then
                ErBnaam = Pad & "masgrt.fix"
            Else
                ' With no employer number a message is shown, but ErBnaam stays empty, so opening
                ' the reader throws and ErPres also reports it.
                If ffWgNr.Trim = "" Then
                    MessageBox.Show("Wgnr ontbreekt")
                Else
                    ErBnaam = Pad & ffWgNr & "\" & ffWgNr & "grt.dat"
                End If
            End If

            ' The file must have at least 100 lines; a shorter file makes Replace throw on Nothing
            ' and leaves grootBoek partly refilled.
            Using reader As StreamReader = New StreamReader(ErBnaam)
                For t = 1 To 100
                    Fase = t
                    grootBoek(t) = reader.ReadLine.Replace("""", "")
                Next
            End Using

        Catch ex As Exception
            ErModule = "ImnportAdmVJ - General - LeesGrootBoek"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes grootBoek(1 to 100) back as 100 quoted lines, the mirror of LeesGrootBoek, to the
    ''' master file or to the administration ledger.
    ''' </summary>
    Public Sub SchrijfGrootBoek(Optional ffwgnr As String = "", Optional masterGrootboek As Boolean = False)
        Try
            Fase = 0
            ErBnaam = ""

            If masterGrootboek = True Then
                ErBnaam = Pad & "masgrt.fix"

            Else
                If ffwgnr.Trim = "" Then
                    MessageBox.Show("Wgnr ontbreekt")
                Else
                    ErBnaam = Pad & ffwgnr & "\" & ffwgnr & "grt.dat"
                End If

            End If

            Using writer As StreamWriter = New StreamWriter(ErBnaam)

                For T = 1 To 100
                    writer.WriteLine("""" & grootBoek(T) & """")
                Next
            End Using

        Catch ex As Exception
            ErModule = "GrootBoek - GrootBoekGeneral - SchrijfGrootBoek"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Writes the wage-code table LK to LK.dat in the target folder as 100 lines of eight quoted
    ''' fields joined by semicolons, whatever separator the source file used.
    ''' </summary>
    Public Sub SchrijfLoonCodesForImport(administratie As objAdministratie)
        Try
            Fase = 773
            If administratie.nieuw = True Then
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "LK.dat"
            Else
                If administratie.nieuwNummer = Nothing Then
                    ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "LK.dat"
                Else
                    ErBnaam = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & "LK.dat"
                End If
            End If
            Using writer As StreamWriter = New StreamWriter(ErBnaam)
                ' Rows 0 to 99 are written, the same rows LeesLoonCodeForImport fills, so that
                ' read must run first.
                For t = 0 To 99
                    writer.WriteLine("""" & LK(1, t) & """;""" & LK(2, t) & """;""" & _
                                     LK(3, t) & """;""" & LK(4, t) & """;""" & LK(5, t) & """;""" & _
                                     LK(6, t) & """;""" & LK(7, t) & """;""" & LK(8, t) & """")
                Next
            End Using
        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - SchrijfLoonCodesForImport"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Loads one employee's slip file into lsf and adds the number of rows whose first field is
    ''' STARTSLIP to aantalBoekingen.
    ''' </summary>
    Public Sub LeesSlipFileForImport(administratie As objAdministratie, werknemer As objWerknemer)
        Try
            Fase = 5
            LeesSlipFileIA(administratie.nummer, werknemer.nummer)
            ' Row 0 is cleared by LeesSlipFileIA and never holds data; a missing file leaves row 1
            ' as "LEEG", which adds nothing.
            For i = 0 To lsfLaatste
                If lsf(i, 1) = "STARTSLIP" Then
                    aantalBoekingen += 1
                End If
            Next

        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - LeesSlipFileForImport"
            ' An exception while Fase is still 5 is taken as a missing slip file: it is cleared
            ' without a report and lsf is marked empty with lsfLaatste 0.
            If Fase = 5 Then   'Slipfile bestaat niet
                Err.Clear()
                lsf(1, 1) = "LEEG"
                lsfLaatste = 0
            Else
                ErPres()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads one employee's slip file from the source folder into lsf, one file row per lsf row
    ''' starting at 1, and sets lsfLaatste to the last row filled. Returns False when the file is
    ''' missing or reading fails.
    ''' </summary>
    Public Function LeesSlipFileIA(strLocWgNr As String, strLocEmpnr As String) As Boolean
        ' kolommen uitgebreid
        Try
            Fase = 0
            ErBnaam = strLocWgNr
            Dim t As Integer = 0
            Dim tx As Integer
            Dim tt As Integer
            Dim lsfRad As Integer
            BoeknEind = False

            Fase = 3
            ' All rows 0 to 10000 and columns 0 to 15 are blanked first, so nothing from the
            ' previous employee remains.
            For rij As Integer = 0 To 10000
                For tx = 0 To 15
                    lsf(rij, tx) = ""
                Next
            Next

            Fase = 5
            ' Slip files are read from importSettings.bron, not from the administration directory,
            ' e.g. employer "123" and employee "45" give bron & "123\123SL45.dat".
            ErBnaam = importSettings.bron & strLocWgNr & "\" & strLocWgNr & "SL" & strLocEmpnr & ".dat"

            If Not File.Exists(ErBnaam) Then
                lsf(1, 1) = "LEEG"
                lsfLaatste = 1
                Return False
            End If

            Using MyReader As New FileIO.TextFieldParser(ErBnaam)
                Fase = 6
                With MyReader
                    .TextFieldType = FileIO.FieldType.Delimited
                    ' Files for year 2016 use commas between fields; all other years use
                    ' semicolons.
                    If ditJaar = 2016 Then
                        .Delimiters = New String() {","}
                    Else
                        .Delimiters = New String() {";"}
                    End If
                    Try
                        Do While Not .EndOfData
                            Dim currentRow As String() = .ReadFields()
                            ' Rows and columns both start at 1: t is raised before storing, so the
                            ' file's first field lands in column 1, which LeesSlipFileForImport
                            ' checks for STARTSLIP.
                            lsfRad += 1

                            ' ErBnaam holds "column= row" during each store, so an error report
                            ' points to the field that failed.
                            For tt = 0 To currentRow.Length - 1
                                t += 1
                                ErBnaam = t.ToString() & "= " & lsfRad.ToString
                                lsf(lsfRad, t) = currentRow(tt).Replace("""", "")
                            Next

                            t = 0
                        Loop

                        ' lsfLaatste is set only after the whole file has been read; an empty file
                        ' gives 0 and still returns True.
                        lsfLaatste = lsfRad

                    Catch ex As FileIO.MalformedLineException
                        ' A line the parser cannot split is reported with " malformed" appended to
                        ' the position, and the read stops with False.
                        ErBnaam = ErBnaam & " malformed"
                        ErModule = "ImpAdm - LeesSlipFile"
                        ErPres()
                        Return False
                    Catch ex As Exception
                        ErModule = "ImpAdm - LeesSlipFile"
                        ErPres()
                        Return False
                    End Try
                End With
            End Using

            Return True

        Catch ex As Exception
            ErModule = "ImpAdmGeneral - LeesSlipFileIA"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads up to 30 code/value pairs for one employee from the source lk file into Wlk(1, t) and
    ''' Wlk(2, t) and sets WlkLaatste to the number of filled slots; a missing file gives 0.
    ''' </summary>
    Public Sub LeesLoonCodeWnForImport(administratie As objAdministratie, werkNemer As objWerknemer)
        Try
            Fase = 731
            Dim l As String
            Dim tot As Integer = 0
            ErBnaam = administratie.directory & "\" & administratie.nummer & "lk" & _
                        werkNemer.nummer & ".dat"
            ' The first 120 elements of Wlk are cleared first, so slots not found in the file stay
            ' empty.
            System.Array.Clear(Wlk, 0, 120)

            If (File.Exists(ErBnaam)) Then
                Using reader As StreamReader = New StreamReader(ErBnaam)
                    For t = 1 To 30           'dertig koppelingen
                        l = reader.ReadLine
                        ' A missing code line skips the slot; a blank code line skips the slot and
                        ' its value line. This keeps the pair at slot t, so WlkLaatste counts filled slots,
                        ' not the highest slot used. A code line without a following value line
                        ' makes Replace throw.
                        If Not l Is Nothing Then
                            l = l.Replace("""", "")
                            If l.Length <> 0 Then
                                Wlk(1, t) = l
                                Wlk(2, t) = reader.ReadLine.Replace("""", "")
                                tot += 1
                            Else
                                reader.ReadLine()
                            End If
                        End If
                    Next
                End Using
                WlkLaatste = tot
            Else
                WlkLaatste = 0
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - LeesLoonCodeWnForImport"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the 30 Wlk slots to the employee LK file in the target folder as 60 quoted lines,
    ''' code then value for each slot, empty slots included so that slot positions survive a later
    ''' read.
    ''' </summary>
    Public Sub SchrijfLoonCodesWnForImport(administratie As objAdministratie, werkNemer As objWerknemer)
        Try
            Fase = 733
            ' Numbering rule: a new administration uses both old numbers; a renumbered
            ' administration uses its new number with the employee's old number; otherwise a new
            ' employee keeps its number and an existing one uses its nieuwNummer.
            If administratie.nieuw = True Then
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "LK" & werkNemer.nummer & ".dat"
            Else
                If administratie.nieuwNummer = Nothing Then
                    If werkNemer.nieuw = True Then
                        ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "LK" & werkNemer.nummer & ".dat"
                    Else
                        ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "LK" & werkNemer.nieuwNummer & ".dat"
                    End If
                Else
                    ErBnaam = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & "LK" & werkNemer.nummer & ".dat"
                End If
            End If
            Using writer As StreamWriter = New StreamWriter(ErBnaam)
                For t = 1 To 30
                    writer.WriteLine("""" & Wlk(1, t) & """")
                    writer.WriteLine("""" & Wlk(2, t) & """")
                Next
            End Using
        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - SchrijfLoonCodesWnForImport"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Picks the target EM file with the same numbering rule as SchrijfLoonCodesWnForImport, sets
    ''' WgNr and EmpNr to the numbers used in that path, then calls SchrijfEmpStam.
    ''' </summary>
    Public Sub SchrijfWerkNemerForImport(administratie As objAdministratie, werkNemer As objWerknemer)
        Try
            Fase = 716
            If administratie.nieuw = True Then
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "EM" & werkNemer.nummer & ".dat"
                WgNr = administratie.nummer
                EmpNr = werkNemer.nummer
            Else
                If administratie.nieuwNummer = Nothing Then

                    If werkNemer.nieuw = True Then
                        ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "EM" & werkNemer.nummer & ".dat"
                        WgNr = administratie.nummer
                        EmpNr = werkNemer.nummer
                    Else
                        ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "EM" & werkNemer.nieuwNummer & ".dat"
                        WgNr = administratie.nummer
                        EmpNr = werkNemer.nieuwNummer
                    End If
                Else
                    ErBnaam = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & "EM" & werkNemer.nummer & ".dat"
                    WgNr = administratie.nieuwNummer
                    EmpNr = werkNemer.nummer
                End If
            End If
            ' WgNr, EmpNr and ErBnaam are all set before this call, so they match the chosen
            ' target path.
            SchrijfEmpStam()
        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - SchrijfWerkNemerForImport"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the work-cost scheme file WKR.dat in the target folder: existing rows are read in,
    ''' the file is deleted, row 2 gets the current wkrWit and wkrGroen values and the rows are
    ''' written out again.
    ''' </summary>
    Public Sub LeesSchrijfWerkkostenRegelingForImport(administratie As objAdministratie)
        Try
            Fase = 7435
            ErBnaam = ""
            If administratie.nieuw = True Then
                ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "WKR.dat"
            Else
                If administratie.nieuwNummer = Nothing Then
                    ErBnaam = Pad & administratie.nummer & "\" & administratie.nummer & "WKR.dat"
                Else
                    ErBnaam = Pad & administratie.nieuwNummer & "\" & administratie.nieuwNummer & "WKR.dat"
                End If
            End If

            Dim ttt As Integer
            ' An existing file is read three lines per row into wkr from row 1, so ttt ends as the
            ' number of rows read; missing lines past the end read as Nothing.
            If File.Exists(ErBnaam) Then
                Using reader As StreamReader = New StreamReader(ErBnaam)
                    While Not reader.EndOfStream
                        ttt = ttt + 1
                        wkr(ttt, 1) = reader.ReadLine
                        wkr(ttt, 2) = reader.ReadLine
                        wkr(ttt, 3) = reader.ReadLine
                    End While
                End Using
                File.Delete(ErBnaam)
            Else
                ' Without a file the table is cleared and ten empty rows are written, which leaves
                ' room for row 2.
                System.Array.Clear(wkr, 0, wkr.Length)
                ttt = 10
            End If

            ' Row 2 holds the two scheme amounts; they are carried over only when annual wages are
            ' imported, otherwise blanked. Row 2 reaches the file only when ttt is at least 2.
            If importSettings.importJaarloon Then
                wkr(2, 1) = wkrWit.ToString
                wkr(2, 2) = wkrGroen.ToString
            Else
                wkr(2, 1) = ""
                wkr(2, 2) = ""
            End If

            ' Each row is written as one line of three quoted fields joined by commas.
            Using writer As StreamWriter = New StreamWriter(ErBnaam)
                For ct = 1 To ttt
                    writer.WriteLine("""" & wkr(ct, 1) & """,""" & wkr(ct, 2) & """,""" & wkr(ct, 3) & """")
                Next
            End Using
        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - LeesSchrijfWerkkostenRegelingForImport"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills DagenFix from index 1 with every line of DAGEN.FIX in the base folder, quotes removed;
    ''' the line count of the file sets how many entries are filled.
    ''' </summary>
    Public Sub LeesDagenFixForImport()
        Try
            Dim l As Integer
            Fase = 738
            ErBnaam = ""
            ErBnaam = Pad & "DAGEN.FIX"
            Fase = 21
            ' Fase 21 marks the read, so a missing DAGEN.FIX is reported with this phase and this
            ' file name.
            Using reader As StreamReader = New StreamReader(ErBnaam)    'lees DAGEN.FIX
                While Not reader.EndOfStream
                    l += 1
                    DagenFix(l) = reader.ReadLine.Replace("""", "")
                End While
            End Using

        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - LeesDagenFixForImport"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when ConvertToDate accepts the birth date in Emp(10); a refusal or an
    ''' exception gives False.
    ''' </summary>
    Public Function CheckGeboorteDatum() As Boolean
        Try
            Fase = 743
            ErBnaam = ""
            Dim oDate As Date
            If ConvertToDate(Emp(10), oDate, "00/00/0000", False, "") Then
                Return True
            End If
            Return False
        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - CheckGeboorteDatum"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True for an employee whose Emp(18) is "1" and whose Emp(19) ends in a year before
    ''' the book year; all other employees give False.
    ''' </summary>
    Public Function CheckIfWerknemerUitDienst() As Boolean
        Try
            Fase = 745
            ErBnaam = ""
            If Emp(18) = "1" Then
                ' The last four characters are compared as text with boekJaar, e.g. a value ending
                ' in "2023" against "2024" is True; for four-digit years text order matches number
                ' order. An Emp(19) shorter than four characters throws and gives False.
                If Emp(19).Substring(Emp(19).Length - 4, 4) < instellingen.boekJaar Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - CloseForm"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills LK rows 0 to 99 with eight fields each from the source lk.dat, detecting whether the
    ''' file uses commas or semicolons, and applies a year-specific change to one wage code.
    ''' </summary>
    Public Sub LeesLoonCodeForImport(administratie As objAdministratie)
        Try
            Dim lk1 As String
            Dim ts() As String
            Dim zchr As String
            Fase = 761
            ErBnaam = administratie.directory & "\" & administratie.nummer & "lk.dat"
            Using reader As StreamReader = New StreamReader(ErBnaam)

                lk1 = reader.ReadLine.Replace("""", "")
                ' A comma at position 1 or 2 after a one- or two-character code means commas, e.g.
                ' "12,..." gives ","; both sides are always tested, so a first line shorter than
                ' three characters throws.
                If lk1.Substring(2, 1) = "," Or lk1.Substring(1, 1) = "," Then
                    zchr = ","
                Else
                    zchr = ";"
                End If
            End Using

            Fase = 765

            Using reader As StreamReader = New StreamReader(ErBnaam)
                For t = 0 To 99
                    lk1 = reader.ReadLine.Replace("""", "")
                    ' Each of the 100 lines must split into at least eight fields, otherwise
                    ' reading ts throws and LK is left partly filled.
                    ts = lk1.Split(Chr(Asc(zchr)))
                    LK(1, t) = ts(0)
                    LK(2, t) = ts(1)
                    LK(3, t) = ts(2)
                    LK(4, t) = ts(3)
                    LK(5, t) = ts(4)
                    LK(6, t) = ts(5)
                    LK(7, t) = ts(6)
                    LK(8, t) = ts(7)
                Next
            End Using

            ' For year 2019 with sector "009", only the first row whose description contains
            ' PLOEGENTOESLAG, in any case, has column 4 changed by VervangDeelString at position
            ' 23; ErBnaam keeps the old value for an error report.
            Fase = 778
            'speciaal voor 2020
            If ditJaar = 2019 And SectorID = "009" Then
                For t As Integer = 0 To 99
                    If InStr(LK(2, t).ToUpper, "PLOEGENTOESLAG") > 0 Then
                        ErBnaam = LK(4, t)
                        LK(4, t) = VervangDeelString(LK(4, t), 23, "T")
                        Exit For
                    End If
                Next
            End If

            Fase = 790

        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - LeesLoonCodeForImport"
            ErPres()
        End Try
    End Sub

    Public Sub LeesWgStamForImport(ByRef administratie As objAdministratie)
        Dim ll As String = ""
        Try
            Fase = 763
            ErBnaam = ""


            ErBnaam = administratie.directory & "\" & administratie.nummer & "wg.dat"
            Using reader As StreamReader = New StreamReader(ErBnaam)
                For j = 1 To 46
                    ll = reader.ReadLine
                Next
            End Using
            If ll.IndexOf("dotnet") <> -1 Then
                administratie.dotNetVersie = True
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - LeesWgEmdexForImport"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills ResStam rows 1 to 9, entries 1 to 30, from the source reser.dat in the order
    ''' SchrijfReserveringenForImport writes them; the file needs all 270 lines or Replace throws on
    ''' Nothing.
    ''' </summary>
    Public Sub LeesReserveringenForImport(administratie As objAdministratie)
        Try
            Fase = 759
            ErBnaam = ""
            Fase = 300
            ErBnaam = administratie.directory & "\" & administratie.nummer & "reser.dat"

            Fase = 6

            ' The encoding follows dotNetVersie, so LeesWgStamForImport must have run for this
            ' administration first.
            If administratie.dotNetVersie = True Then
                Using reader As StreamReader = New StreamReader(ErBnaam)
                    For t = 1 To 9
                        For p = 1 To 30
                            ResStam(t, p) = reader.ReadLine.Replace("""", "")
                        Next
                    Next
                End Using
            Else
                Using reader As StreamReader = New StreamReader(ErBnaam, System.Text.Encoding.Default, True)
                    For t = 1 To 9
                        For p = 1 To 30
                            ResStam(t, p) = reader.ReadLine.Replace("""", "")
                        Next
                    Next
                End Using
            End If

        Catch ex As Exception
            ErModule = "LS_ImpAdm - ImpAdmGeneral - LeesReserveringenForImport"
            ErPres()
        End Try
    End Sub

#End Region

End Module
