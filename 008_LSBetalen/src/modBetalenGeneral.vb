' Shared state and helper routines for the payment module. BetalenStart prepares a session: in one
' multi-user mode it copies per-user values from gebruiker into instellingen, then sets the help
' file and loads slip layouts. BetalenSluit removes the module from the list and writes user and
' settings data. The two readers fill the shared arrays Grt and Grt2 from per-employer files.
' ClieOfSepa splits a bank line into IBAN and BIC and adds each net amount to either the bank or
' the cash total, flagging entries left out of a SEPA file. Every routine reports errors through
' ErModule and ErPres.
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Module modBetalenGeneral
    Public sectorBouw As Boolean
    Public AoPerc(8, 1) As Double
    Public myHelpProvider As System.Windows.Forms.HelpProvider = New System.Windows.Forms.HelpProvider()
    Public SpawwPremie, SpawwLoon, SpawwAantal As Double
    ''' <summary>
    ''' Only indexes 1 to 16 are filled by LeesGrootBoekNamen2, so index 0 and 17 to 25 keep their
    ''' default of 0.
    ''' </summary>
    Public Grt2(25) As Integer
    ''' <summary>
    ''' Filled from index 1 to 100 by LeesGrootBoekNamen1; index 0 is never read from the file.
    ''' </summary>
    Public Grt(100) As String
    Public SepaBetaalInfo, SepaWisselNaam As String

    Sub BetalenStart()
        Try
            Fase = 0
            ErBnaam = ""
            ' In any other mode instellingen keeps its own values.
            If instellingen.multiUser = "199959" Then 'In Multi mode komen deze gegevens uit het lsMulti.ini bestand in de werkgever-map
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If
            Fase = 848
            myHelpProvider.HelpNamespace = Pad & "lshelp13.chm"
            LeesLayoutSlips()
            quitingApplication = False

        Catch ex As Exception
            ErModule = "Betalen - BetalenGeneral - BetalenStart"
            ErPres()
        End Try
    End Sub

    Sub BetalenSluit()
        Try
            Fase = 0
            ErBnaam = ""
            ModuleUitLijst("Betalen")
            ' Settings are written only after the module has been removed from the list.
            lcSchrijfGebruikerEnInstellingen()
        Catch ex As Exception
            ErModule = "Betalen - BetalenGeneral - BetalenSluit"
            ErPres()
        End Try
    End Sub

    Sub LeesGrootBoekNamen1()
        Try
            ' The path is stored in ErBnaam before opening so the catch block can report it, e.g.
            ' WgNr "12" gives Pad & "12\12grt.dat".
            ErBnaam = Pad & WgNr & "\" & WgNr & "grt.dat"
            Using myStream As New System.IO.StreamReader(ErBnaam)
                For counter As Integer = 1 To 100
                    ' ReadLine returns Nothing past the end of the file, so a short file leaves
                    ' the remaining entries Nothing without raising an error.
                    Grt(counter) = myStream.ReadLine
                Next counter
            End Using

        Catch ex As Exception
            ErModule = "Kasstaat-KasStaatGeneral-LeesGrootBoekNamen1"
            ErPres()
        End Try
    End Sub

    Sub LeesGrootBoekNamen2()
        Try
            ErBnaam = Pad & WgNr & "\" & WgNr & "grt2.dat"
            Using myStream As New System.IO.StreamReader(ErBnaam)
                For counter As Integer = 1 To 16
                    Grt2(counter) = ConvertToInt32(myStream.ReadLine)
                Next counter
            End Using

        Catch ex As Exception
            ErModule = "Betalen - BetalenGeneral - LeesGrootBoekNamen2"
            ErPres()
        End Try
    End Sub

    Function VerwijderVoorloopNullen(value As String) As String
        Try
            Fase = 0
            ErBnaam = ""
            ' Strips every leading zero, so "00420" becomes "420" and "000" becomes an empty
            ' string; a Nothing value throws and the catch returns "".
            Do
                If value.StartsWith("0", StringComparison.Ordinal) Then
                    value = value.Substring(1)
                Else
                    Exit Do
                End If
            Loop
            Return value
        Catch ex As Exception
            ErModule = "Betalen - BetalenGeneral - VerwijderVoorloopNullen"
            ErPres()
            Return ""
        End Try
    End Function

    Sub ClieOfSepa(ByRef kasStaatGegevens As objBetalenPrintGegevens, ByRef werkNemerGegevens As objWerknemerGegevens, bankRegel As String, maakSepaBestand As Boolean)
        ' Het bankrekeningnummer bestaat uit 2 delen: IBAN en BIC De IBAN begint altijd met 2 letters gevolgd door 2 cijfers.
        ' Samen heten zij de SEPA-code.
        Try
            Fase = 0
            ErBnaam = ""
            ' The first 34 characters are the IBAN field and the rest is the BIC. A line shorter
            ' than 34 characters throws, so no total is changed.
            werkNemerGegevens.iban = bankRegel.Substring(0, 34).Trim
            werkNemerGegevens.bic = bankRegel.Substring(34).Trim
            ' The BIC is capped at 11 characters.
            If werkNemerGegevens.bic.Length > 11 Then werkNemerGegevens.bic = werkNemerGegevens.bic.Substring(0, 11).Trim
            If werkNemerGegevens.bic.Length = 0 Then 'Als wel een IBAN maar geen BIC is ingevuld moet de BIC worden gevuld
                Dim mybicnummer As New objBicNummer
                werkNemerGegevens.bic = mybicnummer.GetBicNummer(werkNemerGegevens.iban)
            End If
            If CheckIban(bankRegel.Substring(0, 34), True) Then
                ' An entry already flagged to be skipped is counted as cash, and its IBAN gets the
                ' "***" marker.
                If werkNemerGegevens.sepaOverslaan Then
                    kasStaatGegevens.totaalPerKas += ConvertToDouble(werkNemerGegevens.bedrag)
                    werkNemerGegevens.iban = bankRegel.Substring(0, 34).Trim & "***"
                ElseIf ConvertToDouble(werkNemerGegevens.bedrag) <= 0 And maakSepaBestand = True Then
                    ' SEPA-codes worden genegeerd als het netto bedrag nul of kleiner dan 0 is
                    werkNemerGegevens.iban = "Nul/negatief ***"
                    werkNemerGegevens.sepaOverslaan = True
                    kasStaatGegevens.totaalPerKas += ConvertToDouble(werkNemerGegevens.bedrag)
                Else
                    ' Only a valid, unskipped IBAN reaches the bank total. A zero amount also
                    ' lands here when maakSepaBestand is False.
                    kasStaatGegevens.totaalPerBank += ConvertToDouble(werkNemerGegevens.bedrag)
                End If
            Else
                ' With an invalid IBAN the amount counts as cash, and the entry is flagged as
                ' skipped only when a SEPA file is being built.
                kasStaatGegevens.totaalPerKas += ConvertToDouble(werkNemerGegevens.bedrag)
                werkNemerGegevens.iban = bankRegel.Substring(0, 34).Trim & "***"
                If maakSepaBestand = True Then werkNemerGegevens.sepaOverslaan = True
            End If
        Catch ex As Exception
            ErModule = "Kasstaat - KasStaatGeneral - ClieOfSepa"
            ErPres()
        End Try
    End Sub

End Module
