Imports Wabjaar

''' <summary>
''' The rules the revision test rests on: one result per BSN over several administrations, the
''' hours that are excluded and the 35-hour limit, which stored returns count, and the block on
''' administrations a user may not open.
''' </summary>
Public Class RegelTests
    <Fact>
    Public Sub TweeAdministraties_EenRegelPerBsnEnGedeeldeDagenEenmaal()
        MaakWerkgevers()
        Werknemer("001", "0001", "Jansen", "111222333", "15/03/1980")
        Werknemer("002", "0007", "Jansen", "111222333", "15/03/1980")
        Aangifte("001", 1, Iv("001", "0001", "111222333", 20, 130, 3000))
        Aangifte("001", 2, Iv("001", "0001", "111222333", 20, 130, 3000))
        Aangifte("002", 1, Iv("002", "0007", "111222333", 10, 50, 1000))
        Dim pr = Toets(0, 1)
        Assert.Equal({"001", "002"}, Tabel(pr, 0).Skip(1).Select(Function(r) r(1)))
        ' 216,66 contract hours over 60 days (January once): 25.3 a week rounded up; 310 hours are 43% over
        Assert.Equal({"111222333", "7.000,00", "310,00", "0,00", "216,66", "60", "26", "216,66", "43"}, Tabel(pr, 1)(1))
        Assert.Equal(3, Tabel(pr, 2).Length)
    End Sub

    <Fact>
    Public Sub UrenOnder21JaarUitgezonderdEnVanaf35UurGeenOverschrijding()
        MaakWerkgevers()
        Werknemer("001", "0001", "Jansen", "111222333", "15/03/1980")
        Werknemer("001", "0002", "Jong", "222333444", "01/01/2004")
        Aangifte("001", 1, Iv("001", "0001", "111222333", 40, 200, 3000) & Iv("001", "0002", "222333444", 20, 130, 3000).Replace("1980-03-15", "2004-01-01"))
        Dim t = Tabel(Toets(0), 1)
        ' 173,33 contract hours over 31 days are 39.1 a week: no overrun percentage
        Assert.Equal({"111222333", "3.000,00", "200,00", "0,00", "173,33", "31", "40", "173,33", ""}, t(1))
        Assert.Equal({"130,00", "130,00", "", ""}, {t(2)(2), t(2)(3), t(2)(6), t(2)(8)})
    End Sub

    <Fact>
    Public Sub LaatsteAangifteVanHetTijdvakTeltAnderLoonheffingennummerNiet()
        MaakWerkgevers()
        Werknemer("001", "0001", "Jansen", "111222333", "15/03/1980")
        Aangifte("001", 1, Iv("001", "0001", "111222333", 20, 130, 3000))
        Aangifte("001", 1, Iv("001", "0001", "111222333", 20, 140, 3100))
        Aangifte("001", 2, Iv("001", "0001", "111222333", 20, 130, 3000), "999999999L01")
        Dim pr = Toets(0)
        Assert.Equal({"3.100,00", "140,00", "86,67", "31"}, Tabel(pr, 1)(1).Skip(1).Take(5).Where(Function(v, i) i <> 2))
        Assert.Equal(2, Tabel(pr, 2).Length)                                        ' the last of January and February
    End Sub

    <Fact>
    Public Sub MeerDan100Aangiften_LaatsteVanHetTijdvakTelt()
        MaakWerkgevers()
        Werknemer("001", "0001", "Jansen", "111222333", "15/03/1980")
        For k = 1 To 100 : Aangifte("001", 1, Iv("001", "0001", "111222333", 20, 130, 3000)) : Next
        Aangifte("001", 1, Iv("001", "0001", "111222333", 20, 140, 3100))
        Dim pr = Toets(0)
        Assert.True(Gezien.Count = 0, String.Join("|", Gezien))
        Assert.Equal({"3.100,00", "140,00"}, Tabel(pr, 1)(1).Skip(1).Take(2))
    End Sub

    <Fact>
    Public Sub Werkgevers_AllemaalUitgevinkt_GeenFout()
        MaakWerkgevers()
        MetMeldingenDicht(Sub()
                              Dim hoofd = Global.Wabjaar.My.MyProject.Forms.Frm0WgKies
                              hoofd.Show()
                              Wacht(Function() hoofd.Visible)
                              hoofd.lst_Werkgevers.SetSelected(1, True)
                              For k = 0 To hoofd.lst_Werkgevers.Items.Count - 1
                                  hoofd.lst_Werkgevers.SetSelected(k, False)
                              Next
                              Application.DoEvents()
                          End Sub)
        Assert.Empty(Gezien)
        Assert.False(quitingApplication)
    End Sub

    <Fact>
    Public Sub GeblokkeerdeAdministratie_StartGeweigerd()
        MaakWerkgevers()
        Werknemer("002", "0001", "Jansen", "111222333", "15/03/1980")
        Aangifte("002", 1, Iv("002", "0001", "111222333", 20, 130, 3000))
        MetMeldingenDicht(Sub()
                              Dim hoofd = Global.Wabjaar.My.MyProject.Forms.Frm0WgKies
                              hoofd.Show()
                              instellingen.multiUser = "199959" : gebruiker.administratieBlocked1 = "002"
                              hoofd.lst_Werkgevers.SetSelected(1, True)
                              hoofd.CmdStart.PerformClick()
                              Wacht(Function() Gezien.Count > 0)
                          End Sub)
        instellingen.multiUser = "" : gebruiker.administratieBlocked1 = ""
        Assert.Equal({": U heeft geen toegang tot deze administratie"}, Gezien)
        Assert.Null(Open(Of Frm3Log2)())
    End Sub
End Class
