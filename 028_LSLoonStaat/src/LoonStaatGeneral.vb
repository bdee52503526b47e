' Shared state and helpers for the LoonStaat reports. Module-level arrays hold per-employee and
' per-employer totals, reservations and grondslag data, and Boolean fields record which report
' blocks and which period or date range were chosen. LoonStaatStart copies per-user settings from
' gebruiker into instellingen and points help at the LoonStaat help file, and LoonStaatSluit
' copies them back, saves them and clears the alleen selection flags. SetLoonCodesSelected fills
' listLoonCodesSelected from LK, and LeesGrondslagen fills Grondslagen from a header file. Each
' method reports exceptions by setting ErModule and calling ErPres instead of rethrowing.
Imports System.IO
Imports SelnoDor.GeneralFunctions

Module LoonStaatGeneral

    Public myHelpProvider As New HelpProvider          'Help
    ''' <summary>
    ''' Cleared by LoonStaatStart and set to True by objGrondSlagHeaders.ReadFile just before it
    ''' calls QuitApplication when no grondslag file is found.
    ''' </summary>
    Public quitingApplication As Boolean = False


    Public listLoonCodesSelected As New List(Of String)
    ''' <summary>
    ''' VB array bounds are inclusive upper bounds, so Cum(100, 70) has 101 by 71 elements; the same
    ''' holds for every array in this module.
    ''' </summary>
    Public Cum(100, 70) As Double
    Public Kum(100, 70) As Double
    Public SR(100) As String
    Public XX(100, 10) As Double

    Public reserveringInTotaal(9) As Double
    Public reserveringUitTotaal(9) As Double
    Public werknemerTotalen(70) As Double
    Public inhoudingTotalen(70) As Double
	''' <summary>
	''' With bounds 10 and 100000, each of these two arrays holds 11 × 100001 elements, allocated
	''' when the module is first used.
	''' </summary>
	Public grondslagTeksten(10, 100000) As String
	Public grondslagValues(10, 100000) As Double

    Public Kolom(20, 100) As Double
    Public zvwTg(100) As Double

    Public Datum(100) As String
    Public NumIV(100) As String
    Public RechtTHK(100) As String
    Public jongGehandicaptenKorting(100) As String
    Public TK(100) As String

    Public reserveringenIn(100, 9) As Double
    Public reserveringenUit(100, 9) As Double
    Public reserveringenWgTotaal(10000, 9) As Double
    Public Grondslagen(10) As String
    Public werknemersTotalen(10000, 70) As Double
    Public InhoudingenTotalen(10000, 70) As Double

    Public werkgeverEindTotalen(10) As Double           'Totalen werkgever (loonheffing, premies werknemers, etc.)
    Public werkgeverTotalen(70) As Double               'Totalen werkgever werknemers
    Public inhoudingWgTotalen(70) As Double                'Inhoudingen werkgever
    Public looncodesWerkNemerTotalen(10) As Double      '10 standaard looncodes
    Public looncodesWerkNemersTotalen(10000, 10) As Double      '10 standaard looncodes van alle werknemers (als 10000 werkNemers)
    Public kolomTotalenGeteld As Boolean = False        'Om te bepalen of de kolomWaarden reeds geteld zijn. Zodat deze niet meerdere maal opgeteld worden,daardoor zouden ze te hoog uitkomen.
    Public kolomTotalen(20, 10000) As Double
	Public reserveringenTotalenWg(9) As Double                                 'Totalen reserveringen voor de werkgever (alle werknemers)

#Region "Selectie van rubrieken"

    Public alleenMutaties As Boolean
    Public alleenBoekingenPerLoonCode As Boolean
    Public alleenDiverseGegevens As Boolean
    Public alleenReserveringen As Boolean
    Public alleenTotalenWerkgever As Boolean
    Public alleenTotalenAlleLooncodes As Boolean
    Public blokMutaties As Boolean
    Public blokLoonStaatWettelijk As Boolean
    Public blokLoonStaatSelnoDor As Boolean
    Public blokInhoudingenWn As Boolean
    Public blokInhoudingenWg As Boolean
    Public blokLoonCodes As Boolean
    Public blokDiversen As Boolean
    Public blokReserveringen As Boolean
    Public blokGrondSlagen As Boolean


#End Region

#Region "Printen"

    Public keuzePeriode As Boolean
    Public keuzeTijdvak As Boolean
    Public periodeVan As Int32
    Public periodeTM As Int32
    Public tijdvakVan As Date
    Public tijdvakTM As Date

    Public formCaption As String
    Public labelTekst As String

    Public alleWerkNemers As Boolean

    Public reserveringenInAantal As Int32
    Public reserveringenUitAantal As Int32

    Public reserveringenWgTeller As Int32            'hoeveel reserveringen worden getotaliseerd
    Public reserveringenWgPfdTeller As Int32

    Public geenSlips As Boolean
    Public MMteller As Double      'Om te testen op een MachtigingPagina

    Public LSperiodeKeuze As Boolean    ' Aparte Keuze periode voor gebruik bij Loonstaat Rapportages

    Public OnthoudArgument As String  'Om te onthouden in welk veld men staat

#End Region

    Public InclAant As Boolean

    ''' <summary>
    ''' Fills listLoonCodesSelected with the first ten non-blank entries of LK(2, i) for i from 0 to
    ''' 99, each written as i + 100, a space and the text; for example a non-blank LK(2, 5) of "X"
    ''' becomes "105 X". x counts only non-blank entries and the loop exits when it reaches 10, so
    ''' with fewer than ten, all of them are added.
    ''' </summary>
    Public Sub SetLoonCodesSelected()
        Dim x As Integer
        Try
            Fase = 0
            ErBnaam = ""

            ' Cleared first so that repeated calls rebuild the list instead of appending
            ' duplicates.
            listLoonCodesSelected.Clear()

            For i As Integer = 0 To 99
                ' Trim makes whitespace-only entries count as blank; a Nothing entry throws here
                ' and ends the loop through the Catch, keeping the entries already added.
                If LK(2, i).Trim.Length <> 0 Then
                    x += 1
                    listLoonCodesSelected.Add(i + 100 & " " & LK(2, i))
                    If x = 10 Then
                        Exit For
                    End If
                End If
            Next

        Catch ex As Exception
            ErModule = "LoonStaat - LoonStaatGeneral - SetLoonCodesSelected"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Reads ten header lines into Grondslagen(1) to Grondslagen(10); index 0 is never set. The
    ''' employer's own file under Pad and WgNr is preferred, and grondslagen.fix in Pad is used when
    ''' that file is absent. Pad is concatenated directly, so it must end in a path separator. The
    ''' fallback is opened without an existence check, so if it is missing, the StreamReader throws
    ''' and the error goes to ErPres.
    ''' </summary>
    Public Sub LeesGrondslagen()
        Try
            'Leest de grondslagheaders in het archief
            Fase = 0
            ErBnaam = ""

            ErBnaam = Pad & WgNr & "\" & WgNr & "grsl.dat"
            If Not File.Exists(ErBnaam) Then
                ErBnaam = Pad & "grondslagen.fix"
            End If

            Using angelSR As New StreamReader(ErBnaam)
                For i As Integer = 1 To 10
                    ' Double quotes are stripped, so a line holding "ABC" in quotes becomes ABC.
                    ' If the file has fewer than ten lines, ReadLine returns Nothing and Replace
                    ' throws, leaving the headers read so far in place.
                    Grondslagen(i) = angelSR.ReadLine.Replace("""", "")
                Next i
            End Using
        Catch ex As Exception
            ErModule = "LoonStaat - LoonStaatGeneral - LeesGrondslagen"
            ErPres()
        End Try
    End Sub
	''' <summary>
	''' Copies four per-user settings from instellingen back to gebruiker when multiUser holds the
	''' fixed value, then saves them with instellingen.WriteFile before clearing the alleen
	''' selection flags. LoonStaatStart copies six fields the other way; KnoppenHoofdmenu and
	''' StartSchermInstelling are not copied back here.
	''' </summary>
	Public Sub LoonStaatSluit()
		Try
            ModuleUitLijst("LoonStaat")
            instellingen.keuzeMenu = ""
            ' Same fixed multiUser value as in LoonStaatStart; for any other value, instellingen
            ' is written without the copy to gebruiker.
            If instellingen.multiUser = "199959" Then
				gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
				gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
				gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
				gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
			End If
            instellingen.WriteFile(gebruiker)
            alleenMutaties = False
            alleenBoekingenPerLoonCode = False
			alleenDiverseGegevens = False
            alleenReserveringen = False
            alleenTotalenAlleLooncodes = False
        Catch ex As Exception
			ErModule = "LoonStaat - LoonStaatGeneral - SluitLoonStaat"
			ErPres()
		End Try
	End Sub
	''' <summary>
	''' Copies six per-user settings from gebruiker into instellingen under the same multiUser test
	''' as LoonStaatSluit. It then sets the myHelpProvider help file to lshelp13.chm in Pad and
	''' resets quitingApplication so that an earlier quit request does not carry over.
	''' </summary>
	Public Sub LoonStaatStart()
		Try
			'Aanroep van de start van de loonStaat
			Fase = 0
			ErBnaam = ""

			If instellingen.multiUser = "199959" Then
				instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
				instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
				instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If

            Fase = 848
            myHelpProvider.HelpNamespace = (Pad & "lshelp13.chm")

            quitingApplication = False

        Catch ex As Exception
			ErModule = "LoonStaat - LoonStaatGeneral - LoonStaatStart"
			ErPres()
		End Try
	End Sub

End Module
