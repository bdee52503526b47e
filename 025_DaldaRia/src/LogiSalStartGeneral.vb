Imports System.IO
Imports System.Net
Imports SelnoDor.GeneralFunctions
Module LogiSalStartGeneral
    ''' <summary>
    ''' Slots 1 to 10 hold the user names read from or written to userlist.kop; slot 0 is never read
    ''' from the file and is set to "SUP" only after a complete read in LeesUserList.
    ''' </summary>
    Public Users(10) As String
    ''' <summary>
    ''' Set to True by LayOutActions when the program is started with the "Layout" task.
    ''' </summary>
    Public layOutFromWerkgever As Boolean = False
    Public layOutFromLayoutOptions As Boolean = False
    Public LeesLeesmij As Boolean = False
    Public VBLdoen As Boolean = False
    ''' <summary>
    ''' First entry during program start
    ''' </summary>
    Sub Main()
        Try
            Fase = 1234
            ErBnaam = ""
            Fase = 1266
            Fase = 3
            ' Index 0 of GetCommandLineArgs is the program path, so a length above 1 means another
            ' program passed a task; index 1 names the task, and the helpers below read indexes 2
            ' to 6 (7 as well in multi-user mode).
            Dim arguments As String() = System.Environment.GetCommandLineArgs()
            If arguments.Length > 1 Then
                ' Started by another program with a task: the data folder is the program folder.
                GetStartDirectory()
                If arguments(1) = "Layout" Then
                    Fase = 5
                    ' In multi-user mode argument 7 is the login name, so the user's settings are
                    ' loaded before LayOutActions copies the other arguments into gebruiker.
                    If instellingen.multiUser = "199959" Then gebruiker.ReadFile(instellingen, arguments(7))
                    Fase = 6
                    LayOutActions(arguments)
                    Exit Sub
                Else
                    Fase = 7
                    If instellingen.multiUser = "199959" Then gebruiker.ReadFile(instellingen, arguments(7))
                    Fase = 8
                    BoekenEnPrintenActies(arguments)
                    Exit Sub
                End If
            End If
            Fase = 9
            ' The print forms are created while the splash is visible and kept alive until
            ' Application.Run returns, when they are closed at the end of Main.
            Dim frmSplash As New frm_SelnoDorSplash
            frmSplash.Show()
            Fase = 11
            Dim frmPrintSlip As New frm_01PrintSlipFile
            Dim frmPrintKostPrijs As New frm_01PrintKostPrijs
            frmSplash.Close()
            Fase = 12
            ' File names on Windows are case-insensitive, so the uppercase check matches the
            ' lowercase file; an empty file is created only when none exists yet.
            If Not File.Exists(Pad + "OPENMODU.FIX") Then
                ErBnaam = "openmodu.fix"
                Using writetext As New StreamWriter(Pad + "openmodu.fix")
                End Using
            End If
            Fase = 13
            ' Multi-user mode uses the user list and its own login dialog; any result other than
            ' OK ends Main before the main menu is built.
            If instellingen.multiUser = "199959" Then
                Fase = 15
                LeesUserList()
                Dim frmUserLogin As New frm_LoginUser
                Select Case frmUserLogin.ShowDialog()
                    Case Windows.Forms.DialogResult.OK
                    Case Else
                        Exit Sub
                End Select
            Else
                Fase = 17
                ' Choosing No ends the whole process immediately with End, skipping the rest of
                ' Main and its cleanup.
                If CheckModuleOpen("Hoofdmenu") Then
                    If MessageBox.Show("Het programma is reeds geopend. Wilt u toch doorgaan?",
                                       applicationTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then End
                End If
                Fase = 19
                ' A login is asked for only when a password is set and is not "0"; a blank or "0"
                ' password goes straight on.
                If (instellingen.wachtWoord.Trim.Length <> 0) And (instellingen.wachtWoord <> "0") Then
                    Dim frmLogin As New frm_Login
                    Select Case frmLogin.ShowDialog()
                        Case Windows.Forms.DialogResult.OK
                        Case Else
                            Exit Sub
                    End Select
                End If
            End If
            Fase = 21
            ' Registering the main menu here lets ModuleOpen find "Hoofdmenu" in later checks.
            instellingen.listOpenModules.Add("Hoofdmenu")
            Fase = 23
            StartAltijd()
            Fase = 25
            Starter()
            Fase = 27
            SchrijfOpenModuleFix(True, "Hoofdmenu")
            Fase = 29
            Dim frmHoofdMenu As New frm_HoofdMenu
            frmHoofdMenu.Show()
            ' If the main menu's startup already asked to quit, the message loop is never started.
            If quitingApplication Then Exit Sub
            Fase = 444
            ' Application.Run without a form keeps the message loop going after the menu is shown
            ' modelessly, until the application is told to exit; only then do the print forms get
            ' closed.
            Application.Run()
            Fase = 555
            Fase = 31
            frmPrintSlip.Close()
            frmPrintKostPrijs.Close()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - LogiSalStartGeneral - Main"
            ErPres()
        End Try
    End Sub
    Sub Starter()
        ' Settings are written under the current user's hive, so every Windows user gets their own
        ' copy.
        Dim ProductKeys As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser
        Try
            Fase = 844
            ErBnaam = ""
            Application.EnableVisualStyles()
            Dim year As String = GetAssemblyVersionYear() ' Haal het jaartal op uit de assembly-informatie
            Dim productKeyName As String = $"Logisal{year}"
            Fase = 51
            With ProductKeys
                ' CreateSubKey opens the key or creates it if missing; the handle is closed at
                ' once and the key is reopened writable. Example: if GetAssemblyVersionYear
                ' returns "2025", the value lands in HKCU\Logisal2025\Settings.
                .CreateSubKey(productKeyName, Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree, Microsoft.Win32.RegistryOptions.None).Close()
                Using Appkey As Microsoft.Win32.RegistryKey = .OpenSubKey(productKeyName, True)
                    Appkey.CreateSubKey("Settings", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree, Microsoft.Win32.RegistryOptions.None).Close()
                    Using SettingsKey As Microsoft.Win32.RegistryKey = Appkey.OpenSubKey("Settings", True)
                        ' The start folder is stored in UNC form under the value name
                        ' "OpgestartIn".
                        SettingsKey.SetValue("OpgestartIn", ConvertToUncPath(Pad))
                    End Using
                End Using
            End With
            Fase = 52
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - LogiSalStartGeneral - Starter"
            ErPres()
        End Try
    End Sub
    Sub LeesUserList()
        Try
            Fase = 845
            ErBnaam = Pad + "userlist.kop"
            Using ReadText As New StreamReader(ErBnaam)
                ' Exactly ten lines are read; if the file has fewer, ReadLine returns Nothing,
                ' Replace throws, the catch reports it and Users(0) is not set in that run.
                For x As Integer = 1 To 10
                    ' Surrounding double quotes are removed, so a line "Jan" becomes Jan.
                    Users(x) = ReadText.ReadLine.Replace("""", "")
                Next
            End Using
            Users(0) = "SUP"
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - LogiSalStartGeneral - LeesUserList"
            ErPres()
        End Try
    End Sub
    Sub SchrijfUserSupervisor()
        Try
            Fase = 846
            ErBnaam = Pad + "usersup.kop"
            ' StreamWriter replaces any existing usersup.kop with this fixed record of quoted
            ' lines; the only variable line is today's date in the short date format.
            Using objWriter As New System.IO.StreamWriter(ErBnaam)
                objWriter.WriteLine("""0""" + Environment.NewLine +
                                    """" + Date.Today.ToShortDateString + """" + Environment.NewLine +
                                    """SUP""" + Environment.NewLine +
                                    """0756338112704984115118114366115869101517111105034394117114736""" + Environment.NewLine +
                                    """111111111111111111111111111111111111111111111111111111111111""" + Environment.NewLine +
                                    """ """ + Environment.NewLine +
                                    """ """ + Environment.NewLine +
                                    """ """ + Environment.NewLine +
                                    """ """ + Environment.NewLine +
                                    """1""" + Environment.NewLine +
                                    """900""" + Environment.NewLine +
                                    """1""" + Environment.NewLine +
                                    """001""" + Environment.NewLine +
                                    """ """ + Environment.NewLine +
                                    """ """ + Environment.NewLine +
                                    """H100/B100/BER255/PRI42495/EUR8894686/WKR3329434/LOA15453831/JOU11829830/WGE13382297/EMP2330219/LCO2237106/DEL9470064/HLP9157775/END17919/KNO123456/""" + Environment.NewLine +
                                    """SM=0/SH=205/SB=1273/ST=275/SL=247/""" + Environment.NewLine +
                                    """ """ + Environment.NewLine +
                                    """ """ + Environment.NewLine +
                                    """ """)
            End Using
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - LogiSalStartGeneral - SchrijfUserSupervisor"
            ErPres()
        End Try
    End Sub
    Sub SchrijfUserList()
        Try
            Fase = 847
            ErBnaam = Pad + "userlist.kop"
            ' Writes the inverse of LeesUserList: slots 1 to 10 each wrapped in double quotes, one
            ' per line, overwriting the file; slot 0 is not written.
            Using objWriter As New System.IO.StreamWriter(ErBnaam)
                For x As Integer = 1 To 10
                    objWriter.WriteLine("""" + Users(x) + """")
                Next
            End Using
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - LogiSalStartGeneral - SchrijfUserList"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Checks if a new version is available, we do this by looking for a LSU file somewhere on the internet.
    ''' </summary>
    Function IsNewVersionAvailable() As Boolean
        Try
            Fase = 850
            ErBnaam = ""
            ' Downloads lsu followed by the current year and .txt from the configured update
            ' address; a failed download simply means no update is reported.
            If Not GetVersionFile(My.Settings.UpdateAdres + "lsu" + ditJaar.ToString + ".txt") Then Return False
            Dim update As String = LeesUpdateFile()
            ' The first four characters are compared with the book year; only a match stores the
            ' internet version string in the settings.
            If update.Substring(0, 4) = instellingen.boekJaar Then instellingen.versieNummerInternet = update
            ' Characters at positions 9 to 12 of both version strings are compared, and any
            ' difference counts as a new version; a line shorter than 13 characters, or an empty
            ' result from LeesUpdateFile, throws in Substring, and the catch returns False.
            Dim updateYYY As String = update.Substring(9, 4)
            Dim versieYYY As String = instellingen.versieNummer.Substring(9, 4)
            Return updateYYY <> versieYYY
        Catch ex As Exception
            ErModule = "LogiSalClasses - LogiSalStartGeneral - CheckInternetVersion"
            ErPres()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' this functions retrieves (and copies) the version file from a given url
    ''' </summary>
    Private Function GetVersionFile(ByVal url As String) As Boolean
        Dim client As New WebClient()
        ' This sets TLS 1.2 for the whole process, not only for this client, so later HTTPS calls
        ' use it too.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

        Try
            Fase = 851
            ErBnaam = Pad + "checkUpdate.txt"
            ' The download overwrites checkUpdate.txt in the program folder, which LeesUpdateFile
            ' then reads.
            client.DownloadFile(url, ErBnaam)
            Return True
        Catch ex As Exception
            ' A failed download is not shown to the user; its error text is kept in Oude and False
            ' tells the caller to stop.
            Oude = Err.Description
            Err.Clear()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Read the version file in the temp folder
    ''' </summary>
    Private Function LeesUpdateFile() As String
        Try
            Fase = 852
            ErBnaam = Pad + "checkUpdate.txt"
            Using sr As New StreamReader(ErBnaam)
                ' Only the first line of the downloaded file holds the version string; an empty
                ' file gives Nothing.
                Return sr.ReadLine()
            End Using
        Catch ex As Exception
            ErModule = "LogiSalStart - LogiSalStartGeneral - LeesUpdateFile"
            ErPres()
            Return ""
        End Try
    End Function

    Function ModuleOpen(ByVal moduleNaam As String) As Boolean
        Try
            Fase = 853
            ErBnaam = ""
            For Each moduleNaamList As String In instellingen.listOpenModules
                ' The comparison is exact and case-sensitive, so "hoofdmenu" does not match
                ' "Hoofdmenu".
                If moduleNaamList = moduleNaam Then Return True
            Next
            Return False
        Catch ex As Exception
            ErModule = "LogiSalStart - LogiSalStartGeneral - ModuleUitLijst"
            ErPres()
            Return False
        End Try
    End Function
    Private Sub BoekenEnPrintenActies(arguments As String())
        Try
            Fase = 854
            ErBnaam = ""
            ' Argument layout: 2 employer, 3 employee, 4 and 5 joined by one space as the slip ID
            ' (e.g. "A" and "12" give "A 12"), 6 the layout code, 7 the login name in multi-user
            ' mode.
            instellingen.werkGeverLaatstGeopend = arguments(2)
            instellingen.werkNemerLaatstGeopend = arguments(3)
            Fase = 3
            ' WgNr must be set before LeesWgStam, which loads the employer data the employee form
            ' then works on.
            WgNr = instellingen.werkGeverLaatstGeopend
            LeesWgStam()
            Fase = 5
            If instellingen.multiUser = "199959" Then
                gebruiker.slipIdPrinten = arguments(4) + " " + arguments(5)
                ' Integer.Parse throws on a non-numeric argument 6, which the catch reports before
                ' any form is shown.
                gebruiker.layOutCode = Integer.Parse(arguments(6))
                gebruiker.loginNaam = arguments(7)
            Else
                instellingen.SlipIDPrinten = arguments(4) + " " + arguments(5)
                instellingen.layOutCode = Integer.Parse(arguments(6))
            End If
            Dim boekenEnPrinten As New frm_01EmployeeKies
            boekenEnPrinten.ShowDialog()
        Catch ex As Exception
            ErModule = "LogiSalStart - LogiSalStartGeneral - BoekenEnPrintenActies"
            ErPres()
        End Try
    End Sub
    Private Sub LayOutActions(arguments As String())
        Try
            Fase = 855
            ErBnaam = ""
            layOutFromWerkgever = True
            ' Uses the same argument layout as BoekenEnPrintenActies but loads no employer data
            ' and stores no login name.
            instellingen.werkGeverLaatstGeopend = arguments(2)
            instellingen.werkNemerLaatstGeopend = arguments(3)
            If instellingen.multiUser = "199959" Then
                gebruiker.slipIdPrinten = arguments(4) + " " + arguments(5)
                gebruiker.layOutCode = Integer.Parse(arguments(6))
            Else
                instellingen.SlipIDPrinten = arguments(4) + " " + arguments(5)
                instellingen.layOutCode = Integer.Parse(arguments(6))
            End If
            Dim layOut As New frm_LayoutOptions
            layOut.ShowDialog()
        Catch ex As Exception
            ErModule = "LogiSalStart - LogiSalStartGeneral - LayOutActions"
            ErPres()
        End Try
    End Sub
    Sub DeleteFromUserList(ByVal userName As String)
        Dim nieuweUserList(10) As String
        Dim y As Integer = 1
        Try
            Fase = 856
            ErBnaam = ""
            ' Copies every name that does not match case-insensitively into a fresh array, moving
            ' later names up; all matches are dropped. Example: A, B, C with "b" removed gives A,
            ' C and the freed slots end up as "".
            For x As Integer = 1 To 10
                ' An empty slot holding Nothing throws here; since Users is only overwritten in
                ' the second loop, a failure leaves the list unchanged.
                If Users(x).ToUpper <> userName.ToUpper Then
                    nieuweUserList(y) = Users(x)
                    y += 1
                End If
            Next
            For x As Integer = 1 To 10
                ' Slots the first loop never filled are Nothing and are stored as "", so
                ' SchrijfUserList writes them as empty quoted lines.
                Users(x) = If(nieuweUserList(x), "")
            Next
        Catch ex As Exception
            ErModule = "LogiSalStart - LogiSalStartGeneral - DeleteFromUserList"
            ErPres()
        End Try
    End Sub
    Sub GebruikerNaarInstelling()
        Try
            If instellingen.multiUser = "199959" Then
                ' The stored setting is replaced by the user's value only when it is longer than
                ' 50 characters (15 for the start screen setting); shorter settings are kept.
                If instellingen.KnoppenHoofdmenu.Length > 50 Then _
                    instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                If instellingen.StartSchermInstelling.Length > 15 Then _
                    instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If
        Catch ex As Exception
            ErModule = "LogiSalStart - LogiSalStartGeneral - GebruikerNaarInstelling"
            ErPres()
        End Try
    End Sub
    Function CheckModuleAlInGebruik(ByVal Modnaam As String) As Boolean
        Dim ExistCheck As Boolean = False
        Try
            Modnaam = Modnaam.ToUpper
            ' In multi-user mode the function returns False without checking; otherwise any
            ' running process whose name contains the text, ignoring case, counts, so "Hoofd" also
            ' matches a process named XHOOFDMENU.
            If instellingen.multiUser <> "199959" Then ExistCheck = Process.GetProcesses.Any(Function(p) p.ProcessName.ToUpper.Contains(Modnaam))
        Catch ex As Exception
            ErModule = "LogiSalStart - LogiSalStartGeneral - CheckModuleAlInGebruik"
            ' Unlike the other handlers, this one does not call ErPres, so a failure is silent and
            ' reported as not in use.
            ExistCheck = False
        End Try
        Return ExistCheck
    End Function
    Function CheckAlleenCijfers(ByVal Inhoud As String) As Boolean
        Dim bepaal As String
        Dim alleenCijfers, teveel As Boolean
        Dim x As Integer
        CheckAlleenCijfers = False
        Try
            ' Blank or whitespace-only input counts as not numeric; Nothing throws on Trim and the
            ' catch leaves the result False.
            If Inhoud.Trim = "" Then
                alleenCijfers = False
            Else
                teveel = False
                bepaal = "1234567890.-"
                For x = 1 To Inhoud.Length
                    ' InStr is 1-based and returns 0 when a character is missing from the allowed
                    ' set, so the first disallowed character stops the scan.
                    If InStr(bepaal, Inhoud.Substring(x - 1, 1)) < 1 Then
                        teveel = True
                        Exit For
                    End If
                Next x
                If teveel Then
                    alleenCijfers = False
                Else
                    ' Only the characters are checked, not their order or count: "12.5" and
                    ' "1-2.3" both pass, "12a" fails.
                    alleenCijfers = True
                End If
            End If
        Catch ex As Exception
            ErModule = "LogiSalStart - LogiSalStartGeneral - CheckAlleenCijfers"
            ErPres()
        End Try
        Return alleenCijfers
    End Function
End Module
