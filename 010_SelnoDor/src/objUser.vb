' Holds one user's settings and moves them to and from a per-user text file named from Pad,
' "user", the login name and ".kop". The file has one double-quoted value per line, in the order
' of the fields. ReadFile works out which user to load and fills the fields, and WriteFile writes
' them back in the same order or creates a default file for a new user. Both store the file path
' in ErBnaam, and on any exception they set ErModule and call ErPres. loginNaam must be set,
' normally by ReadFile, before WriteFile, because it decides which file is written.
Imports System.IO
Imports System.Windows.Forms

Public Class objUser
    Public ingelogdJaNee As String
    Public ingelogdLaatst As String
    Public volledigeNaam As String
    Public wachtWoord As String
    Public rechten As String
    Public administratieBlocked1 As String
    Public administratieBlocked2 As String
    Public administratieBlocked3 As String
    Public administratieBlocked4 As String
    Public werkGeverVolgorde As String
    Public werkGeverLaatstGeopend As String
    Public werkNemerVolgorde As String
    Public werkNemerLaatstGeopend As String
    Public directoryForZip As String
    Public alleenToegangTot As String
    Public knoppenHoofdmenu As String
    Public startschermInstelling As String
    Public schermInstelling As String
    Public naamInLoonAangifte As String
    Public telInLoonAangifte As String
    Public EmailGebruiker As String
    Public loginNaam As String
    Public UserAfzender As String
    Public slipIdPrinten As String
    Public layOutCode As Integer

    Public Sub ReadFile(ByRef instellingen As objInstellingen, Optional userName As String = "")
        Try
            Fase = 0
            ErBnaam = ""

            ' Nothing is read unless multiUser holds exactly this value; otherwise every field
            ' keeps its current content.
            If instellingen.multiUser = "199959" Then
                ' if current user is exportsz, then jump to sup
                If Oude = "exportsz" Then
                    userName = "sup"
                End If

                ' Because of AndAlso, the command line is consulted only when no name was passed
                ' in or set just above. GetUsernameThroughCommandLine fills userName by reference
                ' when it finds one. The "sup" override for exportsz therefore wins over both the
                ' command line and the stored current user.
                If userName.Length = 0 AndAlso Not GetUsernameThroughCommandLine(userName) Then
                    ' no username overgedragen, hetzij op dit moment, hetzij in startup;
                    ' uitlezen huidige gebruiker uit Instellingen.DB
                    userName = instellingen.currentUser

                    ' VB string equality treats Nothing and "" alike, so an empty stored current
                    ' user also ends the program here.
                    If userName = Nothing Then
                        ' er kon geen huidige gebruiker gevonden worden
                        MessageBox.Show("U kunt logiSal alleen starten via het hoofdmenu. Het programma wordt afgesloten.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Environment.Exit(0)
                    End If
                End If

                ' inlezen van kop-bestand
                loginNaam = userName
                ' WriteFile builds this same path from loginNaam, so the name assigned just above
                ' decides which file a later WriteFile overwrites.
                ErBnaam = Pad & "user" & userName & ".kop"

                ' The first twenty lines are required, in this order. If the file is shorter,
                ' ReadLine returns Nothing and the Replace call throws, so the outer handler runs
                ' and the remaining fields keep their previous values. Every double quote in a
                ' line is stripped, not just the enclosing pair.
                Using fileUserReader As New StreamReader(ErBnaam)
                    ingelogdJaNee = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    ingelogdLaatst = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    volledigeNaam = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    wachtWoord = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    rechten = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    administratieBlocked1 = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    administratieBlocked2 = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    administratieBlocked3 = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    administratieBlocked4 = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    werkGeverVolgorde = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    werkGeverLaatstGeopend = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    werkNemerVolgorde = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    werkNemerLaatstGeopend = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    directoryForZip = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    alleenToegangTot = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    knoppenHoofdmenu = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    startschermInstelling = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    schermInstelling = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    naamInLoonAangifte = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim
                    telInLoonAangifte = fileUserReader.ReadLine().Replace(ControlChars.Quote, "").Trim

                    ' The e-mail and sender lines are optional. When a line is missing, its field
                    ' keeps its previous value; it is set to "" only if reading throws.
                    Dim readEmailUser As String
                    Try
                        readEmailUser = fileUserReader.ReadLine()
                        If readEmailUser IsNot Nothing Then EmailGebruiker = readEmailUser.Replace(ControlChars.Quote, "").Trim()
                    Catch ex As Exception
                        EmailGebruiker = ""
                    End Try

                    Dim readUserAfzender As String
                    Try
                        readUserAfzender = fileUserReader.ReadLine()
                        If readUserAfzender IsNot Nothing Then UserAfzender = readUserAfzender.Replace(ControlChars.Quote, "").Trim()
                    Catch ex As Exception
                        UserAfzender = ""
                    End Try
                End Using
            End If
        Catch ex As Exception
            ErModule = "DataClasses - User - ReadFile"
            ErPres()
        End Try
    End Sub

    Public Sub WriteFile(Optional nieuweGebruiker As Boolean = False)
        ' wegschrijven huidige waarden naar user-bestand
        Try
            Fase = 0
            ErBnaam = Pad & "user" & loginNaam & ".kop"

            ' A new user gets a fixed 22-line template that follows the field order. No field
            ' value is used except loginNaam in the file name, and WriteLine adds a line break
            ' after the last template line.
            If nieuweGebruiker Then
                ' A StreamWriter opened with only a path overwrites any existing file, so an
                ' existing user's settings under this login name are replaced by the template.
                Using fileWriter As New StreamWriter(ErBnaam)
                    fileWriter.WriteLine("""0""" & Environment.NewLine &
                                         """00/00/0000""" & Environment.NewLine &
                                         """""" & Environment.NewLine &
                                         """""" & Environment.NewLine &
                                         """00000000000000000000000000000000000000000000000000""" & Environment.NewLine &
                                         """""" & Environment.NewLine &
                                         """""" & Environment.NewLine &
                                         """""" & Environment.NewLine &
                                         """""" & Environment.NewLine &
                                         """""" & Environment.NewLine &
                                         """""" & Environment.NewLine &
                                         """""" & Environment.NewLine &
                                         """""" & Environment.NewLine &
                                         """""" & Environment.NewLine &
                                         """""" & Environment.NewLine &
                                         """H100/B100/BER255/PRI42495/EUR8894686/WKR3329434/LOA15453831/JOU11829830/WGE13382297/EMP2330219/LCO2237106/DEL9470064/HLP9157775/END17919/KNO4194304/""" & Environment.NewLine &
                                         """SM=0/SH=179/SB=1232/ST=81/SL=137/""" & Environment.NewLine &
                                         """""" & Environment.NewLine &
                                         """""" & Environment.NewLine &
                                         """""" & Environment.NewLine &
                                         """""" & Environment.NewLine &
                                         """""")
                End Using
            Else
                ' wordt in kop-bestand opgeslagen
                If wachtWoord = Nothing Or loginNaam = Nothing Or rechten = Nothing Then Exit Sub

                ' The check above skips saving without notice when the password, login name or
                ' rights is Nothing or "", which VB equality treats alike. Values are written
                ' unescaped, so they must contain no double quotes or line breaks to read back
                ' intact through ReadFile.
                Using fileWriter As New StreamWriter(ErBnaam)
                    fileWriter.Write(
                        """" & ingelogdJaNee & """" & Environment.NewLine &
                        """" & ingelogdLaatst & """" & Environment.NewLine &
                        """" & volledigeNaam & """" & Environment.NewLine &
                        """" & wachtWoord & """" & Environment.NewLine &
                        """" & rechten & """" & Environment.NewLine &
                        """" & administratieBlocked1 & """" & Environment.NewLine &
                        """" & administratieBlocked2 & """" & Environment.NewLine &
                        """" & administratieBlocked3 & """" & Environment.NewLine &
                        """" & administratieBlocked4 & """" & Environment.NewLine &
                        """" & werkGeverVolgorde & """" & Environment.NewLine &
                        """" & werkGeverLaatstGeopend & """" & Environment.NewLine &
                        """" & werkNemerVolgorde & """" & Environment.NewLine &
                        """" & werkNemerLaatstGeopend & """" & Environment.NewLine &
                        """" & directoryForZip & """" & Environment.NewLine &
                        """" & alleenToegangTot & """" & Environment.NewLine &
                        """" & knoppenHoofdmenu & """" & Environment.NewLine &
                        """" & startschermInstelling & """" & Environment.NewLine &
                        """" & schermInstelling & """" & Environment.NewLine &
                        """" & naamInLoonAangifte & """" & Environment.NewLine &
                        """" & telInLoonAangifte & """" & Environment.NewLine &
                        """" & EmailGebruiker & """" & Environment.NewLine &
                        """" & UserAfzender & """" & Environment.NewLine
                    )
                End Using
            End If

        Catch ex As Exception
            ErModule = "DataClasses - User - WriteFile"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Command() returns the arguments without the program path, so a non-empty value means
    ''' GetCommandLineArgs has an element 1. That first argument becomes the user name, and any
    ''' further arguments are ignored. With no arguments it returns False and leaves userName
    ''' untouched.
    ''' </summary>
    Private Function GetUsernameThroughCommandLine(ByRef userName As String) As Boolean
        Try
            Fase = 0
            ErBnaam = ""

            ' evt. gebruiker meegeven bij het instarten
            Dim argumenten As String() = Environment.GetCommandLineArgs()

            If Command().Length > 0 Then
                userName = argumenten(1)
                Return True
            End If

            Return False
        Catch ex As Exception
            ErModule = "DataClasses - User - WriteFile"
            ErPres()
            Return False
        End Try
    End Function

End Class
