Imports System.IO

''' <summary>
''' The settings of the installation. Each field is one quoted line of the file instel.kop in Pad,
''' in declaration order, and ReadFile and WriteFile keep that same order. Line 7 (the version, set
''' by SilentUpdate), 9 (the key), 11 (the SMTP server), 16 (the small-licence administration), 20
''' (the password) and 23 (the printer) are where the updater and the year-change import read them. The file is read when
''' the object is made, so the settings hold before any explicit ReadFile.
''' </summary>
Public Class objInstellingen
    Public naamKantoor As String = ""
    Public versieNummerInternet As String = ""
    Public multiUser As String = ""
    Public opties As String = ""
    Public boekJaar As String = ""
    Public laatsteUpdateCheck As String = ""
    Public versieNummer As String = ""
    Public werkGeverLaatstGeopend As String = ""
    Public sleutel As String = ""
    Public keuzeMenu As String = ""
    Public smtpMail As String = ""
    Public layOutCode As Integer
    Public KnoppenHoofdmenu As String = ""
    Public StartSchermInstelling As String = ""
    Public schermInstelling As String = ""
    Public kleineLicentie As String = ""
    Public werkGeverVolgorde As String = ""
    Public werkNemerLaatstGeopend As String = ""
    Public werkNemerVolgorde As String = ""
    Public wachtWoord As String = ""
    Public SlipIDPrinten As String = ""
    Public conversieID As String = ""
    Public printerNaam As String = ""
    Public leeg4 As String = ""
    Public leeg13 As String = ""
    Public uviNummer As String = ""
    Public loonBelastingNummer As String = ""
    Public guoNummer As String = ""
    Public copieerAdres As String = ""
    Public currentUser As String = ""
    ''' <summary>The modules opened in this run; not kept in the file.</summary>
    Public listOpenModules As New List(Of String)

    Public Sub New()
        ReadFile()
    End Sub

    ''' <summary>
    ''' Before StartAltijd has set Pad, instel.kop is looked for beside the program.
    ''' </summary>
    Private Shared Function InstelKop() As String
        Return If(Pad, Application.StartupPath & "\") & "instel.kop"
    End Function

    Public Sub ReadFile()
        Try
            Fase = 0
            If Not File.Exists(InstelKop()) Then Exit Sub
            Dim regels As New List(Of String)
            For Each regel As String In File.ReadAllLines(InstelKop())
                regels.Add(regel.Replace(ControlChars.Quote, "").Trim)
            Next
            Do While regels.Count < 30
                regels.Add("")
            Loop

            naamKantoor = regels(0)
            versieNummerInternet = regels(1)
            multiUser = regels(2)
            opties = regels(3)
            boekJaar = regels(4)
            laatsteUpdateCheck = regels(5)
            versieNummer = regels(6)
            werkGeverLaatstGeopend = regels(7)
            sleutel = regels(8)
            keuzeMenu = regels(9)
            smtpMail = regels(10)
            layOutCode = Val(regels(11))
            KnoppenHoofdmenu = regels(12)
            StartSchermInstelling = regels(13)
            schermInstelling = regels(14)
            kleineLicentie = regels(15)
            werkGeverVolgorde = regels(16)
            werkNemerLaatstGeopend = regels(17)
            werkNemerVolgorde = regels(18)
            wachtWoord = regels(19)
            SlipIDPrinten = regels(20)
            conversieID = regels(21)
            printerNaam = regels(22)
            leeg4 = regels(23)
            leeg13 = regels(24)
            uviNummer = regels(25)
            loonBelastingNummer = regels(26)
            guoNummer = regels(27)
            copieerAdres = regels(28)
            currentUser = regels(29)
            InstelKopGelezen = True
        Catch ex As Exception
            ErModule = "DataClasses - Instellingen - ReadFile"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes every field back; the given user becomes the current user that a module started
    ''' without a login name reads.
    ''' </summary>
    Public Sub WriteFile(ByVal gebruiker As objUser)
        Try
            Fase = 0
            ErBnaam = InstelKop()
            If gebruiker IsNot Nothing AndAlso Not String.IsNullOrEmpty(gebruiker.loginNaam) Then currentUser = gebruiker.loginNaam

            Dim velden() As String = {naamKantoor, versieNummerInternet, multiUser, opties, boekJaar, laatsteUpdateCheck,
                versieNummer, werkGeverLaatstGeopend, sleutel, keuzeMenu, smtpMail, layOutCode.ToString,
                KnoppenHoofdmenu, StartSchermInstelling, schermInstelling, kleineLicentie, werkGeverVolgorde,
                werkNemerLaatstGeopend, werkNemerVolgorde, wachtWoord, SlipIDPrinten, conversieID, printerNaam,
                leeg4, leeg13, uviNummer, loonBelastingNummer, guoNummer, copieerAdres, currentUser}
            Using fileWriter As New StreamWriter(ErBnaam)
                For Each veld As String In velden
                    fileWriter.WriteLine(ControlChars.Quote & veld & ControlChars.Quote)
                Next
            End Using
        Catch ex As Exception
            ErModule = "DataClasses - Instellingen - WriteFile"
            ErPres()
        End Try
    End Sub
End Class
