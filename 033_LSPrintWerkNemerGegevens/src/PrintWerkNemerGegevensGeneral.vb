' Collects one employee's personnel and payroll fields for printing and fills a named table in a
' C1PrintDocument with one row per employee, followed by a count line. Starter should run first:
' when the multi-user setting matches a fixed value it copies the current user's employer,
' employee, menu and start-screen preferences into instellingen, and it points the shared help
' provider at the help file under Pad. Callers build objWerkNemerForPrint objects, using the Add
' methods to split raw name and date strings, and hand the list to
' FillTableRangeWerknemerGegevens. Pay-code rows hang off each employee in its loonCodesList.
Imports System.Windows.Forms
Imports SelnoDor
Imports System.Collections.Generic
Imports System
Imports C1.C1Preview


Module PrintWerkNemerGegevensGeneral

    ''' <summary>
    ''' Module fields are shared for the whole process, so any value set here stays in effect for
    ''' later prints until it is changed.
    ''' </summary>
    Public myHelpProvider As HelpProvider = New HelpProvider()
    ''' <summary>
    ''' Used by FillTableRangeWerknemerGegevens to find the target table by name.
    ''' </summary>
    Private reportFunctions As SelnoDor.ReportFunctions = New ReportFunctions
    ''' <summary>
    ''' The two include flags start as True and False.
    ''' </summary>
    Public ontslagenWerkNemersMeenemen As Boolean = True
    Public HistorischInDienstMeenemen As Boolean = False
    Public Veldscheider As String
    Public Decimaalscheider As String
    Public gesorteerdOp As String
    Public MessKop As String
    Public MessBody As String
    Public Antw As DialogResult
    Public InpBoxDefault As String
    Public InpBoxAntw As String
    ''' <summary>
    ''' Fixed display texts. Code that selects an entry by position picks a different text if the
    ''' order changes, so add new entries at the end.
    ''' </summary>
    Public lstBijtelling() As String = {"Nvt", "Afspraak via wg met Beldienst", "Beschikking Beldienst", "Ander bewijs (bijv. km adm)", "Doorl afw gebruik bestelauto", "Auto zonder co2 uitstoot (kenteken voor 1 januari 2014)", "Uitsluitend zakelijk gebruik bestelauto"}
    Public lstDienstVerband() As String = {"00=Geen", "01 Arbeidsovereenkomst", "04=Deelvisser", "06=Musicus/artiest", "07=Stagiair", "10=WSW-er", "11=Uitzendkracht",
                                                         "18=Publiekrechtelijke aanstelling", "79=Opting-in regeling", "81=Overige fictieve dienstbetrekkingen", "82=Payrolling", "83=BBL"}

    Public lstInvloed() As String = {"Nvt", "Echtgenoot of familie van de eigenaar of van de DGA (behandeling als DGA)", "Vorige eigenaar (behandeling als DGA)", "DGA", "Oproep/inval zonder verplichting om te komen", "Oproep/inval met verplichting om te komen"}
    Public lstLagerLoon() As String = {"Nvt", "Onbetaald verlof", "Staking", "Ziekte", "Kindverlof"}
    Public lstEindeFlex() As String = {"0 Nvt", "1 Einde werk/einde contract, geen werk aangeboden", "2 Einde werk/einde contract, werk aangeboden", "3 Geen einde werk/einde contract, lopend arbeidscontract",
                                                "4 inlener heeft opdracht ingetrokken", "5 Uitzendkracht heeft ontslag genomen", "6 Einde werk/einde contract wegens ziekte"}
    Public lstFaseFZ() As String = {"Onbekend of NVT", "Fase 1 (met uitzendbeding)", "Fase 3", "Fase 4", "Wettelijk regime", "Ketensysteem", "Fase A met uitzendbeding", "Fase B", "Fase C",
                                             "Fase A zonder uitzendbeding met loonaansluiting", "Fase A zonder uitzendbeding", "41 Fase 1 zonder uitzendbeding", "43 Fase 1 zonder beding met loondoorbetalingsverplichting"}
    Public lstByzCat() As String = {"-", "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L"}


    Public Sub Starter()
        Try
            Fase = 0 : ErBnaam = ""
            ' Only for this multi-user setting are the last-opened and ordering preferences taken
            ' from gebruiker, replacing whatever instellingen held.
            If instellingen.multiUser = "199959" Then 'Zit er een multiUser achter werkgeverInstellingen opvragen
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde

                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde

                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If

            Fase = 848

            ' The file name is appended directly, so Pad must already end with a path separator.
            myHelpProvider.HelpNamespace = Pad & "lshelp13.chm"

        Catch ex As Exception
            ' The catch block records which routine failed in ErModule before calling ErPres.
            ErModule = "PrintWerkNemerGegevens - Starter"
            ErPres()
        End Try
    End Sub
    Public Sub FillTableRangeWerknemerGegevens(report As C1PrintDocument, tableName As String, list As List(Of objWerkNemerForPrint))
        ' Row 0 is left untouched and data starts at row 1. After the loop rowNr is one past the
        ' last employee row.
        Dim rowNr As Integer = 1
        Try
            Fase = 0 : ErBnaam = ""

            Dim tbl As C1.C1Preview.RenderTable = reportFunctions.FindTable(report, tableName)
            ' If the table is missing, the method returns without writing anything and raises no
            ' error.
            If tbl Is Nothing Then Return

            ' Columns 0 to 8 are filled in fixed order, so the report table needs at least nine
            ' columns in that order. The values are the display strings, and dates are printed as
            ' stored.
            For Each item In list
                With tbl
                    .Cells(rowNr, 0).Text = item.nummer
                    .Cells(rowNr, 1).Text = item.volledigeNaam
                    .Cells(rowNr, 2).Text = item.manVrouw
                    .Cells(rowNr, 3).Text = item.afdeling
                    .Cells(rowNr, 4).Text = item.bsn
                    .Cells(rowNr, 5).Text = item.geboorteDatum
                    .Cells(rowNr, 6).Text = item.inDienst
                    .Cells(rowNr, 7).Text = item.uitDienst
                    .Cells(rowNr, 8).Text = item.eindeContract
                End With
                rowNr += 1
            Next

            ' Leaves a spacer row under the last employee. The count goes on the row below it.
            tbl.Cells(rowNr, 1).Text = " "
            tbl.Cells(rowNr + 1, 1).Text = "Aantal werknemers"
            ' rowNr - 1 is the number of rows written. With 3 employees, rows 1 to 3 are filled,
            ' rowNr ends at 4, the spacer is row 4, and row 5 shows 3. An empty list gives a
            ' spacer at row 1 and a count of 0 at row 2.
            tbl.Cells(rowNr + 1, 2).Text = (rowNr - 1).ToString()

        Catch ex As Exception
            ErModule = "PrintWerkNemerGegevens - FillTableRangeWerknemerGegevens"
            ErPres()
        End Try
    End Sub


End Module

''' <summary>
''' Plain data holder for one employee's printable values. Dates are kept as display strings, and
''' some also as numeric parts or Date values, so sorting and filtering do not need to re-parse
''' them.
''' </summary>
Public Class objWerkNemerForPrint
    Public nummer As String
    Public volledigeNaam As String
    Public voorNaam As String
    Public tussenVoegsel As String
    Public geboorteNaam As String
    Public achterNaam As String
    Public voorLetters As String
    Public manVrouw As String
    Public afdeling As String
    Public bsn As String
    Public geboorteDatum As String
    Public geboorteDag As Integer
    Public geboorteMaand As Integer
    Public geboorteJaar As Integer
    Public inDienst As String
    Public inDienstMaand As Integer
    Public inDienstJaar As Integer
    Public uitDienst As String
    Public eindeContract As String


    Public inDienstAsDate As Date
    Public uitDienstAsDate As Date
    Public eindeContractAsDate As Date
    Public straat As String
    Public huisNummer As String
    Public postCode As String
    Public plaats As String
    Public nationaliteit As String
    Public telefoonNummer As String
    Public burgerlijkeStaat As String
    Public beroep As String
    Public inDienstHistorisch As String
    Public bankRekeningNr As String

    Public ontslagJaNee As String
    Public email As String

    Public identiteitsBewijs As String
    Public dienstVerband As String
    Public dgaJaNee As String

    Public arbeidsContractDuur As String

    Public loonHeffingsCode1 As String
    Public LoonHeffingsCode1Datum As String
    Public loonHeffingsCode2 As String
    Public LoonHeffingsCode2Datum As String
    Public loonHeffingsCode3 As String
    Public LoonHeffingsCode3Datum As String
    Public loonTabel As String
    Public loonTijdvak As String
    Public inkomensCode As String
    Public bijzondereCategorie As String

    Public artiestBinnenlandJaNee As String
    Public artiestKostenAftrek As String

    Public aannemerJaNee As String

    Public artiestBuitenlandJaNee As String
    Public beroepsSporterBinnenlandJaNee As String
    Public beroepsSporterBuitenlandJaNee As String
    Public beroepsSporterKostenAftrek As String
    Public verminderingOnderwijs As String

    Public schaalSalaris As String
    Public vastOvereengekomenLoon As String
    Public dagenPerWeek As String
    Public urenPerWeek As String

    Public verzekerdVoorZW As String

    Public brutoUurloonAfwijkend As String
    Public nettoUurloonAfwijkend As String

    Public vrijVeldSalarisSpecOmschrijving As String
    Public vrijVeldSalarisSpecWaarde As String

    Public loonLHVorigJaar As String
    Public codeBeroepZorg As String
    ''' <summary>
    ''' New creates this list empty, so callers can Add pay codes without checking for Nothing.
    ''' </summary>
    Public loonCodesList As List(Of objWerkNemerForPrintLoonCode)

    Public Sub New()
        loonCodesList = New List(Of objWerkNemerForPrintLoonCode)()
    End Sub
    Public Sub AddVolledigeNaam(achterNm As String, voorLettersTussenvoegsel As String, voorNm As String)
        Dim str1 As String = ""
        Try
            ' The combined field holds initials in its first 10 characters and the name prefix
            ' after them. Input of 10 characters or fewer is all initials, and the prefix stays
            ' empty.
            If voorLettersTussenvoegsel.Length < 11 Then
                Me.voorLetters = voorLettersTussenvoegsel.Trim
            Else
                Me.voorLetters = voorLettersTussenvoegsel.Substring(0, 10).Trim
                ' Example: "J.P." padded to 10 characters and followed by "van der" gives
                ' voorLetters "J.P." and tussenVoegsel "van der".
                str1 = voorLettersTussenvoegsel.Substring(10).Trim()
            End If
            Me.voorNaam = voorNm.Trim
            Me.tussenVoegsel = str1
            Me.achterNaam = achterNm.Trim
            ' The first name is used when present, otherwise the initials. The outer Trim removes
            ' the trailing space when there is no prefix, so "Jansen, Piet " becomes "Jansen,
            ' Piet".
            If Me.voorNaam.Length = 0 Then
                Me.volledigeNaam = (Me.achterNaam & ", " & Me.voorLetters & " " & str1).Trim
            Else
                Me.volledigeNaam = (Me.achterNaam & ", " & Me.voorNaam & " " & str1).Trim
            End If
        Catch exception1 As Exception
            ' A Nothing argument raises an exception that ends up here. Fields assigned before the
            ' failure keep their new values.
            MessageBox.Show(exception1.Message)
        End Try
    End Sub
    Public Sub AddGeboorteDatum(datum As String)
        Try
            Me.geboorteDatum = datum

            ' Expects day, month and year at positions 0-1, 3-4 and 6 onward, with any single
            ' separator. For example "15-03-1980" gives 15, 3 and 1980. A string shorter than 6
            ' characters throws, and only geboorteDatum has been set by then.
            Me.geboorteDag = ConvertToInt32(datum.Substring(0, 2))
            Me.geboorteMaand = ConvertToInt32(datum.Substring(3, 2))
            Me.geboorteJaar = ConvertToInt32(datum.Substring(6))

            ' The all-zero placeholder is blanked for display only after the numeric parts have
            ' been taken from it.
            If Me.geboorteDatum = "00-00-0000" Or Me.geboorteDatum = "00/00/0000" Then Me.geboorteDatum = ""
        Catch exception As Exception
            MessageBox.Show(exception.Message)
        End Try
    End Sub
    Public Sub AddDatumInDienst(datum As String)
        Try
            Me.inDienst = datum
            ' The zero-date pattern is passed so the placeholder can be recognised during
            ' conversion to inDienstAsDate.
            ConvertToDate(datum, Me.inDienstAsDate, "00/00/0000", False, "")

            ' Only month and year are kept as numbers here, read from the same fixed positions as
            ' the birth date.
            Me.inDienstMaand = ConvertToInt32(datum.Substring(3, 2))
            Me.inDienstJaar = ConvertToInt32(datum.Substring(6))

            If Me.inDienst = "00-00-0000" Or Me.inDienst = "00/00/0000" Then Me.inDienst = ""
        Catch exception As Exception
            MessageBox.Show(exception.Message)
        End Try
    End Sub

End Class

''' <summary>
''' One pay-code line for an employee: code, description and amount, all kept as display text.
''' </summary>
Public Class objWerkNemerForPrintLoonCode
    Public code As String
    Public omschrijving As String
    Public bedrag As String

    Public Sub New()
    End Sub

End Class
