' Holds the data for one salary slip, with no behaviour of its own, so other code fills it and
' reads it. Employer and employee details, the slip header labels with their values, and the
' cumulative totals are public string fields. The repeated sections are lists of separate line
' objects: the slip lines, reservations, snipper hours, cost price and subsidy lines.
' Auto-properties at the end carry the document and recipient details.
Imports SelnoDor.GeneralFunctions

Public Class objSalarisSpecificatie

    ' werkgever
    Public werkGeverNummer As String
    Public werkGeversNaam As String
    Public werkGeverAdres As String
    Public werkGeverPlaats As String
    Public boodschapWerkgever As String

    ' werknemer
    Public werkNemerNummer As String
    Public werkNemerAanhef As String
    Public werkNemerAchterNaam As String
    Public werkNemerTussenVoegsel As String
    Public werkNemerVoorNaam As String
    Public werkNemerNaam As String
    Public werkNemerAdres As String
    Public werkNemerPlaats As String
    Public werkNemerEmail As String
    Public boodschapWerknemer As String
    Public PdfWw As String

    ' slip header (selnoDor)
    Public loonNummerHeader As String
    ''' <summary>
    ''' Each field ending in Header is a label that pairs with the field of the same name without
    ''' the suffix in the next group.
    ''' </summary>
    Public periodeDatumHeader As String
    Public periodeHeader As String
    Public aantalLoonDagenHeader As String
    Public arbeidsduurHeader As String
    Public ContractAwfHeader As String
    Public aantalZiekteDagenHeader As String
    Public aantalUrenHeader As String
    Public tabelLhKortingHeader As String
    Public geboorteDatumHeader As String
    Public BSNHeader As String
    Public beroepHeader As String
    Public afdelingHeader As String
    Public datumInDienstHeader As String
    Public datumUitDienstHeader As String
    Public basisSalarisHeader As String
    Public basisUurLoonHeader As String
    Public minimumLoonHeader As String
    Public vrijVeldHeader As String
    Public partTimeFactorHeader As String

    ' slip waardes (selnoDor)
    Public loonNummer As String
    Public periodeDatum As String
    Public periodeNummer As String
    Public VolgnrEss As String ' werknemersnummer. Deze wordt gevuld in functie PrintLoonRecord
    Public periodeNummerDatum As String
    Public aantalLoonDagen As String
    Public arbeidsduur As String
    Public ContractAwf As String
    Public aantalZiekteDagen As String
    Public aantalUren As String
    Public tabelLhKorting As String
    Public geboorteDatum As String
    Public BSN As String
    Public BSNess As String
    Public beroep As String
    Public afdeling As String
    Public datumInDienst As String
    Public datumUitDienst As String
    Public basisSalaris As String
    Public basisUurLoon As String
    Public minimumLoon As String
    Public vrijVeld As String
    Public partTimeFactor As String

    ' cumulatieven
    Public basisGegevensAantalRegels As Integer
    Public heffingsLoonCumHeader As String
    Public loonHeffingCumHeader As String
    Public arbeidsKortingCumHeader As String
    Public loonDagenCumHeader As String
    Public ziekteDagenCumHeader As String
    Public zvwCumHeader As String

    Public heffingsLoonCum As String
    Public loonHeffingCum As String
    Public arbeidsKortingCum As String
    Public loonDagenCum As String
    Public ziekteDagenCum As String
    Public zvwCum As String

    ''' <summary>
    ''' Every list is created together with the object, so callers can add lines at once and never
    ''' find a list that is Nothing.
    ''' </summary>
    Public cumulatievenOverig As New List(Of objCumulatievenOverig)
    Public CumulatievenAantalRegels As Integer

    ' slip gegevens
    Public slipGegevens As New List(Of objSlipGegevens)

    ' leventverloopKorting
    Public levensVerloopKorting As String

    ' reserveringengegevens
    Public reserveringenGegevens As New List(Of objReserveringenGegevens)

    ' snipperuren
    Public snipperUrenGegevens As New List(Of objSnipperUrenGegevens)

    ' kostprijsgegevens
    Public kostPrijsGegevens As New List(Of objKostPrijsGegevens)
    ''' <summary>
    ''' Starts as False and stays so unless set by the code that fills the object.
    ''' </summary>
    Public printClaimRegel As Boolean = False

    ' subsidiegegevens
    Public subsidieGegevens As New List(Of objSubsidieGegevens)
    Public erIsZvwLaag As Boolean

    Public EssEmpstatus As Integer
    ''' <summary>
    ''' Unlike the fields above, these members are auto-properties, so code that inspects properties
    ''' through reflection or binding sees them but not the public fields.
    ''' </summary>
    Public Property EmpEmail As String
    Public Property EmpFirstName As String
    Public Property EmpLastName As String
    Public Property EmpBirthDate As String
    Public Property BsnNr As String
    Public Property EmployerName As String
    Public Property EmployerLoonhefNr As String
    Public Property SelnodorKlantNr As String
    Public Property DocPeriod As String
    Public Property EmpEmployedSince As String
    Public Property DocDate As String
    ''' <summary>
    ''' Defaults to False like any Boolean until it is assigned.
    ''' </summary>
    Public Property IsJaaropgave As Boolean
    Public Property SlipSerial As String

    Public Property SendSlipMethod As String

End Class
