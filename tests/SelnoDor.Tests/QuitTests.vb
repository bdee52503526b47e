''' <summary>
''' QuitApplication as the programs meet it: asked again from the closing event of the form the user
''' closes, while the other forms still have their clean-up in FormClosed. Ending the process after
''' the quit (a message loop left with no form under Mono) would end the test runner, so it is not
''' tested here.
''' </summary>
Public Class QuitTests
    <Fact>
    Public Sub QuitApplication_UitFormClosing_SluitDeAndereVenstersMetHunFormClosed()
        quitingApplication = False
        Dim hoofd As New Form, scherm As New Form
        Dim gesloten As Boolean, gevraagd As Integer
        AddHandler hoofd.FormClosed, Sub() gesloten = True
        AddHandler scherm.FormClosing, Sub()
                                           gevraagd += 1
                                           QuitApplication()
                                       End Sub
        hoofd.Show() : scherm.Show()
        scherm.Close()
        Application.DoEvents()
        quitingApplication = False
        Assert.True(gesloten)
        Assert.True(hoofd.IsDisposed AndAlso scherm.IsDisposed)
        Assert.InRange(gevraagd, 1, 2)
    End Sub
End Class
