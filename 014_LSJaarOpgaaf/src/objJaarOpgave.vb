' Holds one employee's annual statement as public fields and properties, filled from outside
' except for the formatted name, salutation and exit-date fields. GetAanhef turns a gender code
' into a salutation, GetNaam splits a combined initials/prefix string and builds the full name in
' one of four layouts, and GetUitDienst blanks placeholder exit dates. GetAanhef must run before
' GetNaam for layouts 3 and 4, because those prepend werkNemerAanhef. Each method catches its own
' exceptions, so a null argument leaves the fields as they were.
Imports SelnoDor.GeneralFunctions

''' <summary>
''' Holds one employee's statement data. The properties repeat those of Norratec, but the BSN here is
''' unhashed.
''' </summary>
Public Class objJaarOpgave

    ''' <summary>
    ''' The three methods below write only the werkNemer salutation, name-part and exit-date fields.
    ''' </summary>
    Public werkGeverNummer As String
    Public werkGeverNaam As String
    Public werkGeverAdres As String
    Public werkGeverPostcodePlaats As String
    Public werkGeverLBNummer As String
    Public werkNemerNummer As String
    Public werkNemerAanhef As String
    Public werkNemerAchterNaam As String
    Public werkNemerTussenVoegsel As String
    Public werkNemerVoorLetters As String
    Public werkNemerVolledigeNaam As String
    Public werkNemerAdres As String
    Public werkNemerPostcodePlaats As String
    Public werkNemerGeboorteDatum As String
    Public werkNemerBsn As String
    Public werkNemerIndienst As String
    Public werkNemerUitdienst As String
    Public werkNemerLoonNummer As String
    Public werkNemerEmail As String
    Public werkNemerTabelKleur As String
    Public werkNemerInDienstHistorisch As String
    Public werkNemerWachtwoord As String
    Public loonVoorloonHeffing As Double
    Public ingehoudenLoonHeffing As Double
    Public arbeidsKorting As Double
    Public levensLoopVerlofKorting As Double
    Public loonVoorZvw As Double
    Public premieZvw As Double
    Public socialeLastenWgDeel As Double
    Public algemeneOnkostenvergoeding As Double
    Public reisKostenVergoeding As Double
    Public kinderOpvangVergoeding As Double
    Public autoZaak As Double
    Public autoEigenBijdrage As Double
    Public loonHeffingskorting1JaNee As String
    Public loonHeffingskorting1Vanaf As String
    Public loonHeffingskorting2JaNee As String
    Public loonHeffingskorting2Vanaf As String
    Public loonHeffingskorting3JaNee As String
    Public loonHeffingskorting3Vanaf As String
    Public Property EmpEmail As String
    Public Property EmpFirstName As String
    Public Property EmpLastName As String
    Public Property EmpBirthDate As String
    Public Property BsnNr As String
    Public Property EmployerName As String
    Public Property EmployerLoonhefNr As String
    Public Property LogisalKlantNr As String
    Public Property DocPeriod As String
    Public Property EmpEmployedSince As String
    Public Property DocDate As String
    Public Property IsJaaropgave As Boolean
    Public Property SlipSerial As String
    ''' <summary>
    ''' SendSlipMethod has no counterpart in Norratec.
    ''' </summary>
    Public Property SendSlipMethod As String
    Public BSN As String

    Public Sub GetAanhef(geslacht As String)
        Try
            Fase = 0
            ErBnaam = ""
            ' The comparison ignores case; any other code, including empty, gives no salutation.
            ' The trailing space lets GetNaam prepend the salutation directly.
            If geslacht.ToUpper = "M" Then
                werkNemerAanhef = "Dhr. "
            ElseIf geslacht.ToUpper = "V" Then
                werkNemerAanhef = "Mevr. "
            Else
                werkNemerAanhef = ""
            End If
        Catch myEx As Exception
            ErModule = "DataClasses - objJaarOpgave - GetAanhef"
            ErPres()
        End Try
    End Sub

    Public Sub GetNaam(achterNaam As String, voorNaam As String, layOutCode As String)
        Try
            Fase = 0
            ErBnaam = ""
            Dim vleten As String
            Dim stippen As String
            'toevoegen spaties aan einde voor en tussenvoegsel letters
            'verwijderen bij afdrukken
            If voorNaam.Length < 11 Then voorNaam = AddCharToString(voorNaam, " ", 11, StartPosition.rechts, 0)
            ' The first 10 characters of voorNaam are the initials and the rest the tussenvoegsel,
            ' e.g. "J.P." plus six spaces plus "van" gives "J.P." and "van".
            vleten = voorNaam.Substring(0, 10).Trim + " "
            stippen = voorNaam.Substring(10).Trim + " "

            werkNemerAchterNaam = achterNaam.Trim
            ' The stored parts are trimmed, while vleten and stippen keep one trailing space each
            ' for joining.
            werkNemerTussenVoegsel = stippen.Trim
            werkNemerVoorLetters = vleten.Trim

            ' Layouts 1 and 3 put the surname first and 2 and 4 last, and 3 and 4 also prefix the
            ' salutation; unknown codes use layout 1. For surname "Surname", layout 2 gives "J.P.
            ' van Surname" and layout 1 gives "Surname J.P. van ".
            Select Case layOutCode
                Case "1"
                    werkNemerVolledigeNaam = achterNaam.Trim + " " + vleten + stippen
                Case "2"
                    werkNemerVolledigeNaam = vleten + stippen + achterNaam.Trim
                Case "3"
                    werkNemerVolledigeNaam = werkNemerAanhef + achterNaam.Trim + " " + vleten + stippen
                Case "4"
                    werkNemerVolledigeNaam = werkNemerAanhef + vleten + stippen + achterNaam.Trim
                Case Else
                    werkNemerVolledigeNaam = achterNaam.Trim + " " + vleten + stippen
            End Select
        Catch myEx As Exception
            ErModule = "DataClasses - objJaarOpgave - GetNaam"
            ErPres()
        End Try
    End Sub

    Public Sub GetUitDienst(uitDienst As String)
        Try
            Fase = 0
            ErBnaam = ""
            ' Both the all-zero date and a blank date mask ("/  /" after trimming) count as no
            ' exit date; any other value is stored untrimmed.
            If uitDienst = "00/00/0000" Then
                werkNemerUitdienst = ""
            ElseIf uitDienst.Trim = "/  /" Then
                werkNemerUitdienst = ""
            Else
                werkNemerUitdienst = uitDienst
            End If

        Catch myEx As Exception
            ErModule = "DataClasses - objJaarOpgave - GetUitDienst"
            ErPres()
        End Try
    End Sub

End Class
