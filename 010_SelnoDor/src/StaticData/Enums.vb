Namespace StaticData
Public Class Enums
    Public Enum WgProductKenmerk
        WaoBasis = 1
    End Enum

    ''' <summary>
    ''' Offsets within one deduction record, counted from the index GetActiveProdKenmIdx returns.
    ''' </summary>
    Public Enum WgInhoudingen
        ''' <summary>
        ''' Each value is added to the record's start index: with a start of 20, DebetBedrag is read
        ''' at 28 and CreditBedrag at 30.
        ''' </summary>
        Name = 0
        IsActive = 1
        ProductKenmerk = 2
        TariefNaam = 5
        DebetBedrag = 8
        CreditBedrag = 10
    End Enum

    Public Enum FixTypes
        AlgPercFix = 1
        FondsenFix = 2
        WgVastPercentage = 3
        KopTekstRegelNummer = 4
    End Enum

    Public Enum FixValueTypes
        ''' <summary>
        ''' WkoPercentage and AofPercAlgeheel share the value 43, so a comparison or Select Case on
        ''' the number cannot tell them apart.
        ''' </summary>
        WkoPercentage = 43
        AofPercAlgeheel = 43
        SlipX = 1
    End Enum

    Public Enum SlipValueTypes
        Wko = 1
    End Enum
End Class

End Namespace
