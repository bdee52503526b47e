''' <summary>
''' Holds import options as public fields only, with no methods or checks: a source string, two
''' Int32 year values and a set of Boolean switches. No field has an initializer, so every switch a
''' caller leaves unset reads False and both years read 0.
''' </summary>
Public Class objImportSettings
    Public bron As String
    Public importJaar As Int32
    Public huidigJaar As Int32

    Public importOntslag As Boolean
    Public importJaarloon As Boolean
    Public importCumulatieven As Boolean
    Public importVakantieGeld As Boolean
    Public importSnipperDagen As Boolean
    Public importWerkgeverVerwijderd As Boolean
    Public importVpDoen As Boolean
    Public importMasterBestanden As Boolean
    Public importLayOut As Boolean
    Public importCorrectie As Boolean
    Public importWachtwoord As Boolean
    Public importThuisWerk As Boolean
    Public importLicentieGegevens As Boolean
    Public importAutoZaak As Boolean

    Public importEenWerkgever As Boolean
    Public importEenWerknemerBij As Boolean
End Class
