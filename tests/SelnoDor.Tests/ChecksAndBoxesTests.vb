
''' <summary>
''' Checks the shared validators for BSN, IBAN, e-mail and age on 1 January, then the SelnoDor input
''' boxes. The boxes must round, format, convert and flag their input without raising a message. The
''' box checks run inside MetMeldingenDicht, and Gezien must stay empty afterwards.
''' </summary>
Public Class ChecksAndBoxesTests
    <Fact>
    Public Sub CheckBSNNummer_ElevenTestDummyAndEightDigits()
        ' Eleven test: 9·1+8·1+7·1+6·2+5·2+4·2+3·3+2·3−1·3 = 66, a multiple of 11, while ending in
        ' 4 gives 65. Dots are ignored, and True lets 000000000 pass.
        Assert.True(CheckBSNNummer("111222333", False))
        Assert.False(CheckBSNNummer("111222334", False))
        Assert.True(CheckBSNNummer("1234.56.72", False))
        Assert.True(CheckBSNNummer("000000000", True))
        Assert.False(CheckBSNNummer("000000000", False))
    End Sub

    <Fact>
    Public Sub CheckIban_Mod97RewritesAValidInputOnly()
        ' The value is passed by reference. A valid IBAN is rewritten in upper case without spaces
        ' or dots, an invalid one stays as entered, and a hyphen fails.
        Dim goed As String = "nl91 abna 0417 1643 00"
        Assert.True(CheckIban(goed, True))
        Assert.Equal("NL91ABNA0417164300", goed)
        Dim fout As String = "NL92ABNA0417164300"
        Assert.False(CheckIban(fout, True))
        Assert.Equal("NL92ABNA0417164300", fout)
        Assert.False(CheckIban("NL91-ABNA", True))
        Dim punten As String = "NL91.ABNA.0417.1643.00"
        Assert.True(CheckIban(punten, True))
        Assert.Equal("NL91ABNA0417164300", punten)
    End Sub

    <Fact>
    Public Sub Leeftijd0101_CountsABirthdayOnNewYearsDay()
        ' AP(33) supplies the year: 2024−2003 gives 21, or one less when the birthday falls after
        ' 1 January.
        AP(33) = 2024
        Assert.Equal(21, Leeftijd0101("01/01/2003"))
        Assert.Equal(20, Leeftijd0101("02/01/2003"))
    End Sub

    <Fact>
    Public Sub CheckEmail_AcceptsAListAndRejectsEachFault()
        ' Addresses separated by semicolons pass, and each single fault fails.
        Assert.True(CheckEmail("a@example.org; b@example.nl", False))
        Assert.False(CheckEmail("a.example.org", False))
        Assert.False(CheckEmail("a@example", False))
        Assert.False(CheckEmail("a@b@example.org", False))
    End Sub

    <Fact>
    Public Sub Boxes_KeepTheirRules()
        Gezien.Clear()
        MetMeldingenDicht(AddressOf BoxesBody)
        Assert.Equal(New String() {}, Gezien.ToArray)
    End Sub

    Private Sub BoxesBody()
        Dim getal As New SelnoDorNumberBox With {.AantalDecimalen = 2}
        ' Rounds to two decimals, so 1234.567 gives 1234.57.
        getal.AddValue(1234.567)
        Assert.Equal(1234.57, getal.GetalAsDouble)
        Dim uren As New SelnoDorNumberBox With {.AantalDecimalen = 2, .MaxLength = 6}
        uren.AddValue("8")
        ' Reaches the protected key handlers by reflection; the minus key must leave the text at
        ' 8.00.
        Dim toets = Sub(naam As String, a As EventArgs) GetType(Control).GetMethod(naam, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(uren, {a})
        toets("OnKeyDown", New KeyEventArgs(Keys.OemMinus))
        toets("OnKeyPress", New KeyPressEventArgs("-"c))
        Assert.Equal("8.00", uren.Text)

        Dim datum As New SelnoDorDateBox With {.Mask = "00/00/0000"}
        ' Dashes are accepted into the slash mask.
        datum.AddValue("25-03-2024")
        Assert.Equal(New Date(2024, 3, 25), datum.DatumAsDate)
        Assert.True(datum.ControleOpJaar(2024, SelnoDorDateBox.CheckOpties.GelijkAanBoekJaar))
        Assert.True(datum.ControleOpDatum(New Date(2024, 4, 1), SelnoDorDateBox.CheckOpties.groterAls))

        Dim iban As New SelnoDorIbanBox With {.NoErrorMessage = True}
        ' NoErrorMessage lets the flag be set without a message box.
        iban.AddValue("NL92ABNA0417164300")
        Assert.True(iban.ibanFout)
        iban.AddValue("NL91ABNA0417164300")
        Assert.False(iban.ibanFout)

        Dim bsn As New SelnoDorBsnBox
        ' An eight-digit number gets a leading zero.
        bsn.AddValue("12345672")
        Assert.Equal("012345672", bsn.BsnNummerAsBsnZonderPunten)
    End Sub
End Class
