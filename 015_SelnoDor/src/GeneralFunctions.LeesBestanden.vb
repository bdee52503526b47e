Option Strict On
Option Explicit On

Imports System.IO
Imports LogiSalDataClasses
Imports System.Text
Imports Microsoft.VisualBasic.FileIO
Imports System.Windows.Forms

Partial Public Class GeneralFunctions

    Public Shared Sub LeesEmployeeLoonCodes()
        Const Range As Integer = 30
        Try
            Dim strRecord As String
            Dim strKode1 As String
            Dim teller As Integer = 1
            Dim loonCount As Integer

            Fase = 0
            ErBnaam = ""
            loonCount = 0

            ErBnaam = Pad & WgNr & "\" & WgNr & "LK" & EmpNr & ".DAT"
            ' Array.Clear counts elements across the flattened two-dimensional array, so only the
            ' first 155 are cleared.
            Array.Clear(Wlk, 0, 155)


            Fase = 6
            If System.IO.File.Exists(ErBnaam) Then
                Using objStream As New StreamReader(ErBnaam)
                    ' Each loop step reads one code line and its value line. teller counts loop
                    ' steps, not lines, so at most 30 pairs are read. A blank code line leaves that
                    ' slot empty.
                    Do
                        strRecord = objStream.ReadLine()
                        If Not strRecord Is Nothing Then
                            strKode1 = strRecord.Replace("""", "")
                            If Not strKode1.Length = 0 Then
                                Wlk(1, teller) = strKode1
                                Wlk(2, teller) = objStream.ReadLine().Replace("""", "")
                                loonCount += 1
                            Else
                                objStream.ReadLine()
                            End If
                        End If
                        teller += 1
                    Loop Until teller = Range + 1 ' reads the first x lines
                End Using

                ' WlkLaatste counts the filled pairs, not the highest slot used.
                WlkLaatste = loonCount
            Else
                WlkLaatste = 0
            End If

        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesEmployeeLoonCodes"
            ErPres()
        End Try
    End Sub

    Public Shared Sub LeesEmpStam()
        Try
            Fase = 0
            ErBnaam = ""
            Dim bi As Integer

            Fase = 1
            ' Clearing all 211 fields first means a shorter file cannot leave fields from the
            ' previously loaded employee.
            For bi = 1 To 211 ' leidt de oude file in 
                Emp(bi) = ""
            Next
            bi = 0

            Fase = 3
            ErBnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"
            Using strFileReader As New StreamReader(ErBnaam)
                Do While Not strFileReader.EndOfStream
                    bi += 1
                    Emp(bi) = strFileReader.ReadLine().Replace("""", "")
                Loop
            End Using
            sociaalInformatie = LeesSociaalInfo(Emp(41))
            olpInformatie = LeesOlpInfo(Emp(43))

            ' Field 58 is padded with "0" to at least 30 characters; for example "101" becomes
            ' "101" followed by 27 zeros.
            Do While Emp(58).Length < 30
                Emp(58) &= "0"
            Loop

        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesEmpStam"
            ErPres()
        End Try
    End Sub

    Public Shared Sub LeesFondsen2006(Optional ByVal forImport As Boolean = False,
                                       Optional ByVal fileName As String = "")
        Try
            Dim teller As Integer = 0
            Dim bi As Integer
            Dim strReg As String
            Dim strVelden() As String
            Dim b As Integer

            Fase = 5
            If forImport Then ErBnaam = fileName Else ErBnaam = Pad & "fondsen.fix"

            ' Row 0 is filled with "0", and file lines start at row 1.
            For bi = 0 To 24
                lvp6(0, bi) = "0"
            Next

            Using strFileReader As New StreamReader(ErBnaam)
                Do While Not strFileReader.EndOfStream
                    strReg = strFileReader.ReadLine().Replace("""", "")
                    strVelden = strReg.Split(CChar(";"))
                    teller = teller + 1
                    For b = 0 To 15
                        ' Fields 0..23 of each line go to columns 1..24, so column n holds field
                        ' n-1. A line with fewer than 24 fields throws.
                        lvp6(teller, b + 1) = strVelden(b)
                    Next
                    For b = 16 To 23
                        lvp6(teller, b + 1) = strVelden(b)
                    Next
                Loop
            End Using
            ' LvpLaatste is one less than the number of lines read; with 10 lines it is 9.
            LvpLaatste = teller - 1
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesFondsen2006"
            ErPres()
        End Try
    End Sub

    Public Shared Sub LeesLHpercFix()
        Try
            Fase = 0
            ErBnaam = ""
            Dim teller As Integer

            Fase = 3
            ErBnaam = Pad & "LHPERC.FIX"
            Using strFileReader As New StreamReader(ErBnaam)
                Do While Not strFileReader.EndOfStream
                    Fase = 5
                    teller = teller + 1
                    ' At most 100 values are read. Val reads up to the first character that is not
                    ' part of a number, so "1.5" gives 1.5, "1,5" gives 1 and text gives 0.
                    If teller > 100 Then Exit Do
                    Oude = strFileReader.ReadLine()
                    lpA(teller) = Val(Oude)
                    LP(teller) = lpA(teller)
                    lpB(teller) = lpA(teller)
                    ' lpB and lpC start as copies of the base values. The optional files below
                    ' overwrite only as many entries as they have lines; the rest keep the base
                    ' value.
                    lpC(teller) = lpA(teller)
                Loop
            End Using

            Fase = 75
            ErBnaam = Pad & "lhpercap.fix"
            If File.Exists(ErBnaam) Then
                teller = 0
                Using strFileReader As New StreamReader(ErBnaam)
                    Do While Not strFileReader.EndOfStream
                        teller += 1
                        If teller > 100 Then Exit Do
                        Oude = strFileReader.ReadLine()
                        lpB(teller) = Val(Oude)
                    Loop
                End Using
            End If

            Fase = 123
            ErBnaam = Pad & "lhpercju.fix"
            If File.Exists(ErBnaam) Then
                teller = 0
                Using strFileReader As New StreamReader(ErBnaam)
                    Do While Not strFileReader.EndOfStream
                        teller += 1
                        If teller > 100 Then Exit Do
                        Oude = strFileReader.ReadLine()
                        lpC(teller) = Val(Oude)
                    Loop
                End Using
            End If

        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesLHPercFix"
            ErPres()
        End Try
    End Sub

    Public Shared Sub LeesLicentieGegevens()
        Try
            Dim teller As Integer = 1

            Fase = 0
            ErBnaam = Pad & "licgeg.kop"

            Fase = 17
            Using strFileReader As New StreamReader(ErBnaam)
                Do While Not strFileReader.EndOfStream
                    LicGeg(teller) = strFileReader.ReadLine().Replace("""", "")
                    teller = teller + 1
                Loop
            End Using
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesLicentieGegevens"
            ErPres()
        End Try
    End Sub

    Public Shared Sub LeesLoonKode(ByVal strLocWgNr As String)
        Try
            Dim strRecord As String
            Dim strReg() As String
            Dim teller As Integer
            Dim delimiter As String = ""

            Fase = 0
            ErBnaam = ""

            Fase = 3
            If strLocWgNr = "MAS" Then
                ErBnaam = Pad & "MASLK.FIX" 'masterloonkodes
            Else
                ErBnaam = Pad & strLocWgNr & "\" & strLocWgNr & "LK.dat"
            End If


            Using prueba As New StreamReader(ErBnaam)
                strRecord = prueba.ReadLine().Replace("""", "")

                ' The delimiter is taken from the first line only: a comma at index 1 or 2 means
                ' comma, otherwise semicolon. Because Or evaluates both sides, the first line
                ' needs at least 3 characters or Substring throws.
                If strRecord.Substring(2, 1) = "," Or strRecord.Substring(1, 1) = "," Then
                    delimiter = ","
                Else
                    delimiter = ";"
                End If

            End Using

            Fase = 5
            ' The file is opened again so the first line, already read for the delimiter test, is
            ' also read as record 0.
            Using strFileReader As New StreamReader(ErBnaam)
                'Omschrijving Type Nummer Tarief     Max Naam  Vrije?   Decimalen  Vrijstelling
                'Type= 1 loon/vergoeding
                'Type= 2 Commissie
                'Type= 3 Vrijstelling

                'Tarief = 0 Vrije stelling
                'Tarief > 0 Normale tarief
                'Tarief < 0 lastensheet tarief

                For teller = 0 To 99
                    ' ErBnaam is set before and after each read, so a failure reports the
                    ' record index and, once read, its text. Exactly 100 records of at least 8
                    ' fields are required. A shorter file makes ReadLine return Nothing, and the
                    ' Replace call then throws.
                    ErBnaam = teller.ToString
                    strRecord = strFileReader.ReadLine.Replace("""", "")
                    ErBnaam = teller.ToString() & " " & strRecord
                    strReg = strRecord.Split(CType(delimiter, Char)) ' verdeel de regel in de velden
                    LK(1, teller) = strReg(0)       'naam
                    LK(2, teller) = strReg(1)       'type
                    LK(3, teller) = strReg(2)       'nummer
                    LK(4, teller) = strReg(3)       'Tarief
                    LK(5, teller) = strReg(4)       'Maximum  lastensheet tarief x.xxxx
                    LK(6, teller) = strReg(5)       'Naam
                    LK(7, teller) = strReg(6)       'vrijstelling
                    LK(8, teller) = strReg(7)       'aantal decimalen
                Next
            End Using
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesLoonkode"
            ErPres()
        End Try
    End Sub

    Public Shared Sub LeesMinLoonFix()
        Try
            Dim bi As Integer

            Fase = 0
            ErBnaam = ""

            ErBnaam = Pad & "MINLOON.FIX"
            Fase = 61
            Using strFileReader As New StreamReader(ErBnaam)
                Do While Not strFileReader.EndOfStream
                    bi += 1
                    Oude = strFileReader.ReadLine()
                    MinLoon(bi) = Val(Oude)
                Loop
            End Using

        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesMinLoonFix"
            ErPres()
        End Try
    End Sub

    Public Shared Sub LeesNatioosFix()
        Try
            Dim bi As Integer
            Dim strDeze As String

            Fase = 0
            ErBnaam = Pad & "natioos.fix"

            Fase = 6
            Using strFileReader As New StreamReader(ErBnaam, Encoding.UTF7)
                Do While Not strFileReader.EndOfStream

                    bi += 1
                    strDeze = strFileReader.ReadLine().Replace("""", "")
                    ' The first 4 characters are the code and the 5th is skipped, so "ABCD Name"
                    ' is stored as "Name ABCD". A line under 5 characters throws.
                    Natn(bi) = strDeze.Substring(5, strDeze.Length - 5) + " " + strDeze.Substring(0, 4)

                Loop
            End Using
            NatnLaatste = bi
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesNatioosFix"
            ErPres()
        End Try
    End Sub

    Public Shared Sub LeesReserveringen(ByVal strLocWgNr As String)
        Try
            Fase = 0
            ErBnaam = ""

            Fase = 300
            If strLocWgNr = "MAS" Then
                ErBnaam = Pad & "MASRESER.FIX"
            Else
                ErBnaam = Pad & strLocWgNr & "\" & strLocWgNr & "RESER.DAT"
            End If

            Fase = 6
            Using strFileReader As New StreamReader(ErBnaam)
                ' The file is read as 9 blocks of 30 lines, 270 lines in order, and a shorter file
                ' throws.
                For bi As Integer = 1 To 9
                    For b As Integer = 1 To 30
                        ResStam(bi, b) = strFileReader.ReadLine().Replace("""", "")
                    Next
                Next
            End Using
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesReserveringen"
            ErPres()
        End Try
    End Sub

    Public Shared Sub LeesWebImport(ByVal bestand As String)
        Try
            Dim bi As Integer

            ErBnaam = bestand

            Fase = 0
            bi = 1


            Fase = 5
            Using strFileReader As New StreamReader(bestand)
                Do While Not strFileReader.EndOfStream
                    Ber(bi) = strFileReader.ReadLine().Trim
                    bi = bi + 1
                Loop
                ' bi is one past the last filled index here; 3 lines give BerLaatste 4.
                BerLaatste = bi
            End Using
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesWebImport"
            ErPres()
        End Try
    End Sub

    Public Shared Sub LeesWgAfd()
        Try
            Fase = 0
            ErBnaam = Pad & WgNr & "\" & WgNr & "Afd.dat"

            Using strFileReader As New StreamReader(ErBnaam)
                ' The file must hold 100 department lines followed by 50 BHP lines.
                For bi As Integer = 1 To 100
                    Afd(bi) = strFileReader.ReadLine().Replace("""", "")
                Next
                For bi As Integer = 1 To 50
                    BHP(bi) = strFileReader.ReadLine().Replace("""", "")
                Next
            End Using
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesWgAfd"
            ErPres()
        End Try
    End Sub

    Public Shared Sub LeesWgDex()
        Try
            Dim teller As Integer

            Fase = 0
            ErBnaam = ""

            Fase = 3
            ' This clears indexes 0..1000. The file fills from index 1, so index 0 is not filled
            ' by the file.
            Array.Clear(WGdex, 0, 1001)
            teller = 0
            Fase = 9
            Using strFileReader As New StreamReader(Pad & "DEXWG.KOP")
                Do While Not strFileReader.EndOfStream
                    teller += 1
                    WGdex(teller) = strFileReader.ReadLine().Replace("""", "").Trim()
                Loop
            End Using

            Fase = 13
            WGDexlaatste = teller

            Dim parsedNumber As Integer
            If instellingen.multiUser = "199959" AndAlso (Not gebruiker.alleenToegangTot.Length = 3 _
            And Integer.TryParse(WGdex(0), parsedNumber)) Then
                WGdex(0) = gebruiker.alleenToegangTot
                WGDexlaatste = 1
            End If

        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesWgDex"
            ErPres()
        End Try
    End Sub

    Private Shared Sub SendSlipMethodToDefaultIfNone()
        If Not WG(44).StartsWith("SendSlipMethod=") Then
            WG(44) = "SendSlipMethod=EmailWithPdf"
            SchrijfWgStam()
        End If
    End Sub

    Public Shared Sub LeesWgStam()
        Try
            Dim bi As Integer
            Dim whkcnt As Integer

            Fase = 0
            ErBnaam = ""
            bi = 0

            'leidt de file WG STAM IN
            ErBnaam = Pad & WgNr & "\" & WgNr & "wg.dat"
            Fase = 14

            Using strFileReader As New StreamReader(ErBnaam)
                Do While Not strFileReader.EndOfStream
                    bi = bi + 1
                    WG(bi) = strFileReader.ReadLine().Replace("""", "")
                Loop
            End Using

            ' This must run after the file has been read so a stored method wins. When field 44
            ' has no method, loading also writes the employer file back to disk.
            SendSlipMethodToDefaultIfNone()

            whkcnt = 352
            SectorWhk = ""

            Fase = 16
            ' Controleer of whkcnt > 352 to 622 step 30
            Do Until whkcnt > 622

                ' The ten spaces of padding let Substring(0, 7) run on short or empty fields
                ' without throwing.
                If (WG(whkcnt) & "          ").Substring(0, 7) = "WNSWHK*" And WG(whkcnt - 1) = "J" Then

                    If WG(whkcnt + 21).Trim = "" Then
                        SectorWhk = ""
                    Else
                        Try
                            ' A non-numeric sector makes CInt throw, and the inner Catch then sets
                            ' SectorWhk to "" without reporting an error.
                            Dim SectorI As Integer = CInt(WG(whkcnt + 21))
                            ' The range check depends on LvpLaatste, so LeesFondsen2006 must have
                            ' run before this. Column Slipvelden (15) of lvp6 holds field 14
                            ' of the fondsen line, because that reader shifts fields by one.
                            If SectorI > 0 And SectorI <= LvpLaatste AndAlso lvp6(SectorI, Slipvelden).Length >= 6 _
                            AndAlso lvp6(SectorI, Slipvelden).Substring(0, 3) = "HK=" _
                            Then
                                ' For example "HK=123..." gives "123". If no block matches,
                                ' SectorWhk stays "".
                                SectorWhk = lvp6(SectorI, Slipvelden).Substring(3, 3)
                                Exit Do
                            End If
                        Catch ex As Exception
                            Err.Clear()
                            SectorWhk = ""
                        End Try
                    End If
                End If

                whkcnt = whkcnt + 30
            Loop

            Fase = 18

            ' SectorID is the first 3 characters of field 14, or "000" when the field is shorter.
            If WG(14).Length >= 3 Then SectorID = WG(14).Substring(0, 3) Else SectorID = "000"

            ' Field 40 is padded with "0" to at least 60 characters.
            If WG(40).Length < 60 Then
                Do While WG(40).Length < 60
                    WG(40) &= "0"
                Loop
            End If


        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesWgStam"
            ErPres()
        End Try
    End Sub
    'Sectoren
    Public Shared Sub LeesSectoren()
        Try
            ' This sets the shared Bnaam, so after this call SchrijfOpenBestandenFix
            ' writes or removes "sectoren.fix" unless Bnaam is set again.
            Bnaam = "sectoren.fix"
            ErBnaam = Bnaam

            Using objStream As New StreamReader(Pad & Bnaam)
                Do While Not objStream.EndOfStream
                    ' Sectlaatste is never reset here, so a second call appends after the entries
                    ' of the first.
                    Sectlaatste = Sectlaatste + 1
                    Sectoren(Sectlaatste) = objStream.ReadLine()
                Loop
            End Using
        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesSectoren"
            ErPres()
        End Try
    End Sub

    Public Shared Sub Pause(ByVal dblSecs As Double)
        Try 'dblSecs is in seconden, dus 1.5= 1,5 sec
            Fase = 0
            ErBnaam = ""

            ' CInt rounds, so 1.5 seconds becomes 1500 ms. A negative value other than -1 makes
            ' Sleep throw.
            System.Threading.Thread.Sleep(CInt(dblSecs * 1000)) 'Sleep is in milliseconden
        Catch ex As Exception
            ErModule = "GeneralFunctions - Pause"
            ErPres()
        End Try
    End Sub

    Private Shared afsluitenBezig As Boolean
    Public Shared Sub QuitApplication()
        Try
            ' The flag is set before Exit so it is already true while the open forms receive their
            ' closing events. A form that calls this from its closing event while Exit runs (Mono
            ' raises that event again) does not start Exit a second time. A quit that a form cancels
            ' sets it back, as the program carries on.
            Dim vooraf = quitingApplication
            quitingApplication = True
            If afsluitenBezig Then Exit Sub
            afsluitenBezig = True
            Dim geweigerd As New System.ComponentModel.CancelEventArgs
            ' Mono's Exit closes the forms without the FormClosed that .NET raises on each; a form
            ' already closing (Mono's close_raised) raises its own.
            Dim sluitend = GetType(Form).GetField("close_raised", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim vensters = Application.OpenForms.Cast(Of Form).Where(Function(f) sluitend IsNot Nothing AndAlso Not CBool(sluitend.GetValue(f))).ToList
            Try
                ' Windows asks every form before it closes any; Mono's Exit closes each form after its
                ' own question, and the main form's close ended the question a later form asked. The
                ' forms are asked first here; a form that cancels stops the quit with nothing closed.
                Dim vraag = GetType(Form).GetMethod("FireClosingEvents", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Dim nietVragen = GetType(Form).GetField("suppress_closing_events", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                geweigerd.Cancel = vensters.Any(Function(f) Not f.IsDisposed AndAlso CBool(vraag.Invoke(f, {CloseReason.ApplicationExitCall, False})))
                For Each venster In vensters.Where(Function(f) Not f.IsDisposed AndAlso Not geweigerd.Cancel)
                    nietVragen.SetValue(venster, True)
                    venster.Close() : venster.Dispose()
                Next
                If Not geweigerd.Cancel Then Application.Exit(geweigerd)
                For Each venster In vensters.Where(Function(f) f.IsDisposed AndAlso Not geweigerd.Cancel)
                    GetType(Form).GetMethod("OnFormClosed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(venster, {New FormClosedEventArgs(CloseReason.ApplicationExitCall)})
                Next
            Finally
                afsluitenBezig = False
            End Try
            ' Windows ends every message loop; Mono only the innermost (a dialog's), and drops the
            ' quit once the main form is gone. NaAfsluiten ends what is left.
            RemoveHandler Application.Idle, AddressOf NaAfsluiten
            If geweigerd.Cancel Then quitingApplication = vooraf
            If Not geweigerd.Cancel AndAlso Lus() IsNot Nothing Then AddHandler Application.Idle, AddressOf NaAfsluiten
        Catch ex As Exception
            ErModule = "GeneralFunctions - QuitApplication"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' A message loop that runs on after a quit asked from within one: a dialog's loop ends at once,
    ''' and the program's main loop (whose form is not a dialog) ends the process. Forms closing
    ''' during Exit may still ask.
    ''' </summary>
    Private Shared Sub NaAfsluiten(sender As Object, e As EventArgs)
        If afsluitenBezig Then Exit Sub
        If Not quitingApplication Then RemoveHandler Application.Idle, AddressOf NaAfsluiten : Exit Sub
        Dim context = Lus()
        If context Is Nothing Then Exit Sub
        Dim venster = context.MainForm
        ' A dialog whose Load asked the quit leaves its context current with the form closed. A loop
        ' with no form (Application.Run()) ends the process too, as Exit ends it on Windows.
        If venster IsNot Nothing AndAlso venster.Modal AndAlso venster.Visible Then venster.DialogResult = DialogResult.Cancel Else Environment.Exit(0)
    End Sub

    ''' <summary>The context of the message loop that runs now under Mono (Nothing outside one, and on .NET).</summary>
    Private Shared Function Lus() As ApplicationContext
        Dim alle = Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Instance
        Dim draad = GetType(Application).GetNestedType("MWFThread", alle)
        Return If(draad Is Nothing, Nothing, DirectCast(draad.GetProperty("Context", alle).GetValue(draad.GetProperty("Current", alle).GetValue(Nothing)), ApplicationContext))
    End Function

    Public Shared Sub SchrijfEmpDex()
        Try
            Dim bi As Integer

            Fase = 0
            ErBnaam = Pad & WgNr & "\" & WgNr & "emdex.dat"

            Fase = 4
            Using strFileWriter As New StreamWriter(ErBnaam)
                For bi = 1 To EmpLaatste
                    strFileWriter.Write(""""c & EmpDex(bi) & """" + Environment.NewLine)
                Next
                strFileWriter.Flush()
            End Using

        Catch ex As Exception
            ErModule = "GeneralFunctions - SchrijfEmpDex"
            ErPres()
        End Try
    End Sub

    Public Shared Sub SchrijfEmpStam()
        Try
            Fase = 0
            ErBnaam = ""
            Dim bi As Integer
            'combineer de umc 2003 informatie
            With sociaalInformatie
                ' Field 41 is rebuilt from sociaalInformatie before writing. The order of the
                ' parts is the stored layout of that field, so reordering changes what every
                ' position means.
                Emp(41) = .invloedVerzekeringsPlicht & ";" &
                          .contractDuur & ";" &
                          .codeLagerLoon & ";" &
                          .arbeidsPatroon & ";" &
                          .codeCollandAgrarisch & ";" &
                          .gehandicaptenKorting & ";" &
                          .nietMeenemenInSepa & ";" &
                          .nietMeenemenOlp & ";" &
                          .CodeRedenEindeFlexwerker & ";" &
                          .Less & ";" &
                          .SchriftelijkeAO & ";" &
                          .Jaarurennorm


            End With
            'combineer de olp gegevens
            With olpInformatie
                ' Field 43 is rebuilt from olpInformatie in the same way, and its part order is
                ' its stored layout.
                Emp(43) = .caoCode & ";" &
                          .beroepenCode & ";" &
                          .aanleveringsCode & ";" &
                          .olpCode & ";" &
                          .verbijzonderingIkvCode & ";" &
                          .redenEindeIkvCode & ";" &
                          .aardIkvCode & ";" &
                          .meetellen & ";" &
                          .gemoedsBezwaard & ";" &
                          .individueleVrijstelling & ";" &
                          .soortLoonCode

            End With
            Fase = 3
            ErBnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"
            Using strFileWriter As New StreamWriter(ErBnaam)
                ' Always exactly 211 lines are written, the same range LeesEmpStam clears.
                For bi = 1 To 211
                    strFileWriter.Write(""""c & Emp(bi) & """" + Environment.NewLine)
                Next
                strFileWriter.Flush()

            End Using
        Catch ex As Exception
            ErModule = "GeneralFunctions - SchrijfEmpStam"
            ErPres()
        End Try
    End Sub

    Public Shared Sub SchrijfLicentieGegevens()
        Try
            Dim bi As Integer

            Fase = 0
            ErBnaam = Pad & "licgeg.kop"

            Fase = 9
            Using strFileWriter As New StreamWriter(ErBnaam)
                ' Always 100 lines are written, while LeesLicentieGegevens reads as many lines as
                ' the file has.
                For bi = 1 To 100
                    strFileWriter.Write(""""c & LicGeg(bi) & """" + Environment.NewLine)
                Next
                strFileWriter.Flush()
            End Using
        Catch ex As Exception
            ErModule = "GeneralFunctions - SchrijfLicentieGegevens"
            ErPres()
        End Try
    End Sub

    Public Shared Sub SchrijfOpenBestandenFix(ByVal writeFile As Boolean, Optional ByVal ClearAll As Boolean = False)
        ' geen schrijven indien de Bnaam niet is gevuld.
        Try
            Fase = 0
            ErBnaam = ""
            Dim boekstukFile As List(Of String)
            boekstukFile = New List(Of String)

            Fase = 3
            If Bnaam Is Nothing And Not ClearAll Then Exit Sub
            ErBnaam = Pad & "openbest.fix"

            If writeFile Then
                Fase = 14
                ' schrijf de boekstuknaam om
                Using strFileWriter As New StreamWriter(ErBnaam)
                    ' StreamWriter overwrites, so afterwards the file holds only the current
                    ' booking name.
                    strFileWriter.WriteLine(Bnaam)
                End Using
            Else
                Fase = 18
                ' verwijder de boekstuknaam, ga eerst de fil inlezen begin nieuwe lijst
                If Not ClearAll Then
                    Using strFileReader As New StreamReader(ErBnaam)
                        Do While Not strFileReader.EndOfStream
                            boekstukFile.Add(strFileReader.ReadLine())
                        Loop
                    End Using
                    ' maak de nieuwe lijst met boekstuknummers zonder de laatst afgehandelde
                    Fase = 31
                    For Each wisBestand As String In boekstukFile
                        ' Only the first list entry that contains Bnaam anywhere in it
                        ' is removed. The Exit For is required, because removing from the list and
                        ' then letting For Each move on throws an InvalidOperationException.
                        If wisBestand.Contains(Bnaam) Then
                            boekstukFile.Remove(wisBestand)
                            Exit For
                        End If
                    Next
                    Fase = 37
                    ' overschrijf het openbest.fix file met de nieuwe lijst
                    Using strFileWriter As New StreamWriter(ErBnaam)
                        For Each bestand As String In boekstukFile
                            strFileWriter.WriteLine(bestand)
                        Next
                    End Using
                Else
                    'Alle boekstukken moeten afgesloten worden.
                    System.IO.File.Create(ErBnaam).Dispose()
                    'verzeker je ervan dat het bestand leeg is en bewaar het bestand.

                End If

            End If
        Catch ex As Exception
            If Err.Number = 57 Then
                Err.Clear()
            Else
                ErModule = "GeneralFunctions - SchrijfOpenBestandenFix"
                ErPres()
            End If
        End Try
    End Sub

    Public Shared Function LeesSlipFile(ByVal strLocWgNr As String, ByVal strLocEmpnr As String) As Boolean
        Try
            Dim bi, br As Integer
            Fase = 0
            ErBnaam = strLocWgNr
            BoeknEind = False

            Fase = 3
            'clear the lsf file
            For row As Integer = 0 To 10000
                For col As Integer = 0 To Slipvelden
                    lsf(row, col) = ""
                Next
            Next

            Fase = 5
            ErBnaam = Pad & strLocWgNr & "\" & strLocWgNr & "SL" & strLocEmpnr & ".dat"

            ' A missing file is marked with "LEEG" in row 1, sets lsfLaatste to 1 and returns
            ' False.
            If Not File.Exists(ErBnaam) Then
                lsf(1, 1) = "LEEG"
                lsfLaatste = 1
                Return False
            Else
                Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(ErBnaam)
                    Fase = 6
                    With MyReader
                        .TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                        .Delimiters = New String() {";"}
                        Dim strCurrentField As String()
                        Try
                            Do While Not .EndOfData

                                strCurrentField = .ReadFields()
                                br = br + 1
                                ' Rows and columns are 1-based, so field k of a line goes to
                                ' column k+1. A line with more than Slipvelden fields throws and
                                ' is reported by the inner Catch.
                                For bii As Integer = 0 To strCurrentField.Length - 1
                                    bi = bi + 1
                                    ErBnaam = bi.ToString() & "= " & br.ToString()
                                    'get rid of apostrophes
                                    lsf(br, bi) = strCurrentField(bii).Replace("""", "")
                                Next
                                bi = 0
                            Loop
                            lsfLaatste = br
                        Catch ex As MalformedLineException
                            ErBnaam = ErBnaam & " malformed"
                            ErModule = "GeneralFunctions - LeesSlipFile"
                            ErPres()
                            Return False
                        Catch ex As Exception
                            ErModule = "GeneralFunctions - LeesSlipFile"
                            ErPres()
                            Return False
                        End Try
                    End With
                End Using
            End If
            ' If() turns Nothing into "" before the test. A non-numeric column 9 in row 1 triggers
            ' the serial repair. lsf still holds the values read before that repair.
            If Not IsNumeric(If(lsf(1, 9), "")) Then
                FixSlipsSerials(strLocWgNr, strLocEmpnr)
            End If
            Return True

        Catch ex As Exception
            ErModule = "GeneralFunctions - LeesSlipFile"
            ErPres()
            Return False
        End Try
    End Function

    Private Shared Sub FixSlipsSerials(wgNr As String, wnNr As String)
        SaveSlips(GetFixedSerialSlips(GetSlips(wgNr, wnNr)), wgNr, wnNr)
    End Sub

    Private Shared Function GetFixedSerialSlips(slipsArray As String(,)) As String(,)
        Dim maxrow As Integer = UBound(slipsArray, 1)
        Dim maxcolumn As Integer = UBound(slipsArray, 2)
        ' Column 8 must exist and there must be at least two rows; otherwise the array is returned
        ' unchanged.
        If maxrow < 1 OrElse maxcolumn < 8 Then Return slipsArray

        Dim currentEmployeeId As Integer = 0

        ' The array is changed in place, and the same reference is returned.
        For row2 As Integer = 0 To maxrow
            Dim key As String = slipsArray(row2, 0)
            ' Equals is used so a Nothing key does not throw.
            If Equals(key, "STARTSLIP") Then
                ' The "0" prefix turns an empty id into 0; "12" becomes "012", which is 12. A
                ' non-numeric id throws, and the exception reaches the caller's Catch.
                currentEmployeeId = Convert.ToInt32("0" & slipsArray(row2, 1))
                slipsArray(row2, 8) = GetNextSlipSerial(slipsArray, currentEmployeeId)
            End If
        Next

        Return slipsArray
    End Function

End Class
