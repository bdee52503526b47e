Imports System.IO
Imports System.Net
Imports System.Reflection
Imports LogiSalCustomControls

Partial Public Class GeneralFunctions
  Public Shared quitingApplication As Boolean = False
  Public Shared applicationTitle As String = "LogiSal"
  ''' <summary>
  ''' Compared as a whole string with the stored key in ControleerSleutel. An exact match makes the
  ''' run a demo run and accepts the key without further checks.
  ''' </summary>
  Public Shared demoSleutel As String = "2497-2E46-31H7-651G-42G7"
  Public Const onlineHelpPad As String = "https://support.renvofen.example/kennisbank/"

  ''' <summary>
  ''' StartAltijd fills this from AP(33) after ALGPERC.FIX is read, so it is zero until then.
  ''' ControleerSleutel builds its key table from it, and the title gets it appended.
  ''' </summary>
  Public Shared ditJaar As Integer

  Public Shared LftEindMnd As Integer
  Public Shared LftBeginMnd As Integer
  Public Shared SlLaatste As Integer
  Public Shared LvpLaatste As Integer
  Public Shared VPCodeAard As Integer
  Public Shared lvp6(1000, 24) As String
  Public Shared LicGeg(100) As String
  Public Shared instellingen As New objInstellingen
  Public Shared gebruiker As New objUser
  Public Shared InstelKopGelezen As Boolean = False
  Public Shared Sectoren(100) As String
  Public Shared OriEmp(211) As String
  Public Shared Ber(1500000) As String
  Public Shared Cao(2000) As String
  Public Shared Natn(300) As String
  Public Shared MinLoon(200) As Double
  Public Shared BerLaatste As Integer
  Public Shared CaoLaatste As Integer
  Public Shared NatnLaatste As Integer
  Public Shared DagenFix(100) As String
  ''' <summary>
  ''' LeesAlgpercFix fills this from index 1 upward, one value per file line. That method never
  ''' writes index 0, and a file longer than 210 lines raises an error there.
  ''' </summary>
  Public Shared AP(210) As Double
  Public Shared LP(100) As Double
  Public Shared WGdex(1000) As String
  Public Shared WG(950) As String
  Public Shared Afd(100) As String
  Public Shared BHP(50) As String
  Public Shared ResStam(9, 30) As String
  Public Shared LK(8, 100) As String
  Public Shared EmpDex(10000) As String
  ''' <summary>
  ''' AowerBijInDienst parses element 10 as the person's birth date and uses element 14 as its
  ''' default comparison date. Both must therefore hold date text in the current culture's format.
  ''' </summary>
  Public Shared Emp(211) As String
  Public Shared sociaalInformatie As New sSociaalInformatie
  Public Shared olpInformatie As New sOlpInformatie
  Public Shared lsf(10000, 15) As String
  Public Shared SL(150, 15) As String
  Public Shared Wlk(4, 30) As String
  Public Shared OrigEDex(10000) As String
  Public Shared BpBp(1400, 7) As Double
  Public Shared TabelBB(20, 7) As Double
  Public Shared lpC(100) As Double
  Public Shared lpB(100) As Double
  Public Shared lpA(100) As Double
  Public Shared Kop(6) As String
  Public Shared LO(6010) As String
  ''' <summary>
  ''' ErBnaam, ErModule and Fase form the context that ErPres prints. Methods set them before risky
  ''' steps, so the message shows the file and stage where the failure happened.
  ''' </summary>
  Public Shared ErBnaam As String
  Public Shared Result As DialogResult
  Public Shared Resp As MsgBoxResult
  Public Shared ErModule As String
  Public Shared Fase As Integer
  ''' <summary>
  ''' Ends with a backslash so that file names such as ALGPERC.FIX can be appended directly.
  ''' StartAltijd resolves it only while it is Nothing.
  ''' </summary>
  Public Shared Pad As String
  Public Shared FN As Integer
  Public Shared TC As String
  Public Shared LI As String
  Public Shared Fout As Integer
  Public Shared Status, LogiKlantnr As String
  Public Shared Getal, Getal2 As Double
  Public Shared DemoVersie As Boolean
  Public Shared emailGemaakt As Boolean
  Public Shared emailTo As String
  Public Shared emailOnderwerp As String
  Public Shared emailBnaam As String
  Public Shared emailStatus As String
  Public Shared WGDexlaatste As Integer
  Public Shared WgNr As String
  Public Shared SectorID As String
  Public Shared SectorWhk As String
  Public Shared EmpLaatste As Integer
  Public Shared EmpNr As String
  Public Shared EmpNaam As String
  Public Shared Leeftijd As Integer
  Public Shared Lft0101 As Integer
  Public Shared verjaard As Integer
  Public Shared lsfLaatste As Integer
  Public Shared CurrentSlipRow As Integer
  Public Shared SpareCounter As Integer
  Public Shared BoeknEind As Boolean
  ''' <summary>
  ''' Holds the customer number after BepaalKlantnr runs, but ControleerSleutel overwrites it with
  ''' two digits from the version number. Its content therefore depends on which of the two ran
  ''' last.
  ''' </summary>
  Public Shared Oude As String
  Public Shared UniekePeriode As Boolean
  Public Shared HoogstePeriode As Integer
  Public Shared WlkLaatste As Integer
  Public Shared OEDlaatste As Integer
  Public Shared FM As String
  Public Shared Bulken As Boolean
  Public Shared CBO As Integer
  Public Shared Bnaam As String
  Public Shared VorigeWG As String
  Public Shared Kpos As Integer
  Public Shared Lpos As Integer
  Public Shared StarterAlGedaan As Boolean
  Public Shared LessFoutnr As Integer
  Public Shared LessFoutMelding As String
  Public Shared Sectlaatste As Integer
  Public Const Slipvelden As Integer = 15
  ''' <summary>
  ''' Read once when the class is first used, so a later change of culture is not reflected here.
  ''' </summary>
  Private Shared decimalSeperator As String = System.Windows.Forms.Application.CurrentCulture.NumberFormat.NumberDecimalSeparator
  Public Shared SV(200) As String

  Public Shared Function GetAssemblyVersion() As String
    Return FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly().Location).FileVersion
  End Function
  Public Shared Function GetAssemblyVersionYear() As String
    Dim VersieNummer As String = GetAssemblyVersion()
    If VersieNummer.Length < 4 Then Return ""

    Dim Jaar As String = Left(VersieNummer, 4)
    If Not IsNumeric(Jaar) OrElse Not Jaar.StartsWith("20") Then Return ""

    Return Jaar

  End Function
  ''' <summary>
  ''' The checks run in order and the first match wins. The two host checks do DNS lookups before
  ''' the office name is examined, and there is no Try here, so a lookup failure reaches the caller.
  ''' </summary>
  Public Shared Function IsDeveloper() As Boolean
    If IsHost77() Then
      Return True
    ElseIf IsHostLogiDev01() Then
      Return True
    ElseIf instellingen.naamKantoor.ToLower.Contains("renvofen") Then
      Return True
    ElseIf instellingen.naamKantoor.ToLower.Contains("testbedrijf") Then
      Return True
    Else
      Return False
    End If
  End Function
  Public Shared Function IsHost77() As Boolean
    Dim Hostnaam As String = Dns.GetHostName()
    ' Only the first address the resolver returns is compared, as an exact string that includes
    ' any scope suffix. A change in address order on the machine therefore changes the result.
    Dim ipV6Adres As String = Dns.GetHostEntry(Hostnaam).AddressList(0).ToString()
    Return ipV6Adres = "fe80::40a:3e4a:3b35:5631%6"
  End Function
  Public Shared Function IsHostLogiDev01() As Boolean
    Dim Hostnaam As String = Dns.GetHostName()
    Dim ipV6Adres As String = Dns.GetHostEntry(Hostnaam).AddressList(0).ToString()
    ' Either of two fixed address strings counts as a match.
    Return ipV6Adres = "192.168.249.3" Or ipV6Adres = "fe80::1fae:c46c:9178:198c%6"
  End Function

  ''' <summary>
  ''' The startup folder wins when it contains instel.kop. Otherwise a per-year text file on the C
  ''' drive, named with the first four characters of the assembly version, supplies the folder. Pad
  ''' takes whatever that method returns, including an empty string from its error path.
  ''' </summary>
  Public Shared Function GetStartDirectory() As Boolean
    Try
      Fase = 0 : ErBnaam = ""
      Pad = ConvertToUncPath(Application.StartupPath) + "\"

      If File.Exists(Pad & "instel.kop") Then Return True

      Dim jaar As String = Left(GetAssemblyVersion(), 4)
      Dim dirFile As String = String.Format("c:\Dev_LogiSal_{0}.txt", jaar)
      If File.Exists(dirFile) Then
        Pad = GetStartDirectoryFromFile(dirFile)
        Return True
      End If

      MessageBox.Show("LogiSal 2020 kon niet worden gestart. Neem contact op met de helpdesk.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Return False

    Catch ex As Exception
      ErModule = "GeneralFunctions - GetStartDirectory"
      ErPres()
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Each line becomes one candidate folder with a backslash added. With one line it is returned as
  ''' is; with more, the user picks by number, so two lines and an answer of 2 return the second
  ''' line. A non-numeric answer, a number outside the list, or an empty file (the default answer 1
  ''' then points past the list) throws, and the Catch returns an empty string.
  ''' </summary>
  Private Shared Function GetStartDirectoryFromFile(ByVal fileWithDir As String) As String
    Dim listDirs As List(Of String) = New List(Of String)
    Try
      Fase = 0 : ErBnaam = fileWithDir

      Using sr As StreamReader = New StreamReader(fileWithDir)
        Do While sr.EndOfStream = False
          listDirs.Add(sr.ReadLine() + "\")
        Loop
      End Using

      If listDirs.Count = 1 Then Return listDirs(0).ToString

      Dim idTekst As String = "Geef nummer van directory" + Environment.NewLine + Environment.NewLine
      For x As Integer = 1 To listDirs.Count
        idTekst = idTekst + x.ToString + " " + listDirs(x - 1) + Environment.NewLine
      Next
      Dim idNr As Integer = Interaction.InputBox(idTekst, "LogiSal", 1)
      Return listDirs(idNr - 1).ToString

    Catch ex As Exception
      ErModule = "GeneralFunctions - GetStartDirectoryFromFile"
      ErPres()
      Return ""
    End Try
  End Function

  Public Shared Function ConvertToJaNee(ByVal value As Boolean) As String
    Try
      If value = True Then Return "Ja" Else Return "Nee"
    Catch ex As Exception
      MessageBox.Show("GeneralFunctions - ConvertToJaNee Boolean " & Environment.NewLine & ex.Message)
      Return Nothing
    End Try
  End Function
  Public Shared Function ConvertToJaNee(ByVal value As String) As String
    Try
      ' Only "j" in either case, or "1", gives "Ja"; every other text gives "Nee". Nothing throws
      ' on ToLower, so the Catch shows a message and returns Nothing.
      If value.ToLower = "j" Or value = "1" Then Return "Ja" Else Return "Nee"
    Catch ex As Exception
      MessageBox.Show("GeneralFunctions - ConvertToJaNee String " & Environment.NewLine & ex.Message)
      Return Nothing
    End Try
  End Function
  Public Shared Function ConvertToJaNee(ByVal value As Integer) As String
    Try
      ' Only 1 gives "Ja"; 0 and every other number give "Nee".
      If value = 1 Then Return "Ja"
      If value = 0 Then Return "Nee"
      Return "Nee"
    Catch ex As Exception
      MessageBox.Show("GeneralFunctions - ConvertToJaNee Value " & Environment.NewLine & ex.Message)
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Pads WithString with Character up to MaxLength, and Character must not be empty or the padding
  ''' loops never finish. The ToStart and ToEnd modes also cut a longer result to exactly MaxLength,
  ''' while ToUserposition never cuts.
  ''' </summary>
  Public Shared Function AddCharToString(ByVal WithString As String, ByVal Character As String, ByVal MaxLength As Integer, Optional ByVal startPosition As StartPosition = StartPosition.ToEnd, Optional ByVal Position As Integer = 0) As String
    Try
      ErBnaam = WithString : Fase = 0
      ' VB string comparison treats Nothing and "" as equal, so this turns Nothing into "" before
      ' Length is used.
      If WithString = Nothing Then WithString = ""

      Select Case startPosition
        Case GeneralFunctions.StartPosition.ToStart
          Fase = 3
          Do While WithString.Length < MaxLength
            WithString = Character + WithString
          Loop
          ' Keeps the rightmost characters. For example, "7" padded with "0" to length 3 gives
          ' "007", and "12345" with MaxLength 3 gives "345".
          If WithString.Length > MaxLength Then WithString = WithString.Substring(WithString.Length - MaxLength)

        Case GeneralFunctions.StartPosition.ToEnd
          Fase = 6
          Do While WithString.Length < MaxLength
            WithString = WithString + Character
          Loop
          ' Keeps the leftmost characters. A multi-character Character that overshoots, such as
          ' "A" padded with "xy" to length 4 giving "Axyxy", is cut to "Axyx".
          If WithString.Length > MaxLength Then WithString = WithString.Substring(0, MaxLength)

        Case GeneralFunctions.StartPosition.ToUserposition
          Fase = 9
          Do While WithString.Length < MaxLength
            ' Position is 1-based and must lie between 1 and the current length plus one, or
            ' Substring throws and the method returns "". Each insert moves Position past the new
            ' text, so "AB" with "-" at position 2 padded to length 4 gives "A-B", then "A--B".
            WithString = WithString.Substring(0, Position - 1) & Character & WithString.Substring(Position - 1)
            Position = Position + Character.Length
          Loop
      End Select
      Fase = 13
      Return WithString

    Catch ex As Exception
      ErModule = "GeneralFunctions - AddCharToString"
      ErPres()
      Return ""
    End Try
  End Function

  ''' <summary>
  ''' Err reflects the exception of the Catch block that called this, so the message is chosen from
  ''' its classic run-time error number. QuitApplication is called after the message, so code after
  ''' ErPres in a caller runs only if that call returns.
  ''' </summary>
  Public Shared Sub ErPres()
    Try
      Dim FoutMelding As String

      ' Errors 7 and 372 are reported as a lack of system resources, 13 as a possible regional
      ' settings problem, 68 as an unavailable device, 70 as denied access, 75 as a path or file
      ' access error, and 380 as a printer setting problem.
      If Err().Number = 7 Or Err().Number = 372 Then
        FoutMelding = "Err. " & Str(Err().Number) & " .Er zijn onvoldoende systeembronnen beschikbaar om dit programma te starten."
        FoutMelding = FoutMelding & vbCr
        FoutMelding = FoutMelding & "Sluit de pc en start haar opnieuw op."
      ElseIf Err().Number = 13 Then
        FoutMelding = "Er is een onverwachte fout opgetreden."
        FoutMelding = FoutMelding & vbCr
        FoutMelding = FoutMelding & "Deze fout kan betekenen dat uw landinstellingen (country) niet goed staan."
        FoutMelding = FoutMelding & vbCr
        FoutMelding = FoutMelding & "https://www.logisal.example/html/helpdesk/Uw_instellingen.htm"
        FoutMelding = FoutMelding & vbCr
      ElseIf Err().Number = 68 Then
        FoutMelding = "Er is een onverwachte fout opgetreden."
        FoutMelding = FoutMelding & vbCr
        FoutMelding = FoutMelding & "Deze fout geeft aan dat de logische eenheid niet beschikbaar is."
        FoutMelding = FoutMelding & vbCr
        FoutMelding = FoutMelding & "Probeer een andere logische eenheid."
        FoutMelding = FoutMelding & vbCr
        FoutMelding = FoutMelding & "Dit programma-onderdeel wordt afgesloten. De module is NIET uitgevoerd."
      ElseIf Err().Number = 70 Then
        FoutMelding = "Er is een onverwachte fout opgetreden."
        FoutMelding = FoutMelding & vbCr
        FoutMelding = FoutMelding & "Deze fout geeft aan dat geen toegang verkregen wordt."
        FoutMelding = FoutMelding & vbCr
        FoutMelding = FoutMelding & "Een bestand kan reeds in gebruik zijn of u heeft geen rechten."
        FoutMelding = FoutMelding & vbCr
        FoutMelding = FoutMelding & "Dit programma-onderdeel wordt afgesloten. De module is NIET uitgevoerd."
      ElseIf Err().Number = 75 Then
        FoutMelding = "Er is een onverwachte fout opgetreden."
        FoutMelding = FoutMelding & vbCr
        FoutMelding = FoutMelding & "Deze fout geeft aan dat geen toegang verkregen wordt tot een pad of bestand."
        FoutMelding = FoutMelding & vbCr
        FoutMelding = FoutMelding & "Sluit uw PC af en start haar opnieuw op. Doe deze module daarna nog eens."
      ElseIf Err().Number = 380 Then
        FoutMelding = "Er is een onverwachte fout opgetreden. Dit onderdeel wordt afgesloten."
        FoutMelding = FoutMelding & vbCr
        FoutMelding = FoutMelding & "Dit kan liggen aan een printerinstelling. Ga eerst naar menu Instellingen > Printer (standaard) en stel de printer in. "
        FoutMelding = FoutMelding & vbCr
        FoutMelding = FoutMelding & "Probeer daarna Beheer > Reorganiseren Bestanden."
      Else
        FoutMelding = "Er is een onverwachte fout opgetreden."
      End If

      FoutMelding = FoutMelding & vbCr
      FoutMelding = FoutMelding & "Fout       : " & Str(Err().Number) & " : " & Err().Description
      FoutMelding = FoutMelding & vbCr
      FoutMelding = FoutMelding & "Module  : " & ErModule
      FoutMelding = FoutMelding & vbCr
      FoutMelding = FoutMelding & "Fase      : " & Str(Fase)
      FoutMelding = FoutMelding & vbCr
      FoutMelding = FoutMelding & "Bestand : " & ErBnaam
      FoutMelding = FoutMelding & vbCr
      FoutMelding = FoutMelding & "Versie  : " & instellingen.versieNummer
      FoutMelding = FoutMelding & vbCr
      FoutMelding = FoutMelding & vbCr
      FoutMelding = FoutMelding & "Doe eerst een UPDATE en daarna Beheer > Reorganiseren en probeer het dan nog een keer."
      FoutMelding = FoutMelding & vbCr
      FoutMelding = FoutMelding & "Als het probleem blijft kijkt u op https://www.renvofen.example/support"
      FoutMelding = FoutMelding & vbCr
      MessageBox.Show(FoutMelding, "LogiSal Foutmelding")
      QuitApplication()

    Catch ex As Exception
      MessageBox.Show("GeneralFunctions - Erpres " & Environment.NewLine & ex.Message)
    End Try
  End Sub

  ''' <summary>Takes a form that its own Load closed out of OpenForms, where Mono's Show puts it after that Load.</summary>
  Private Shared ReadOnly SelnoDorNaLoad As EventHandler = Sub(venster, e) If DirectCast(venster, Form).IsDisposed Then GetType(Application).GetMethod("RemoveForm", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, {venster})

  Public Shared Sub StartAltijd()
    Try
      Fase = 0 : ErBnaam = ""
      ' As on Windows, a form closed in its Load is no open form (Application.OpenForms("naam") finds the one that is)
      Dim erbij = GetType(Application).GetEvent("FormAdded", BindingFlags.NonPublic Or BindingFlags.Static)
      ' Removing the handler before adding it keeps repeated StartAltijd calls from registering it
      ' twice. When the runtime's Application has no FormAdded event, erbij is Nothing and both
      ' calls are skipped.
      erbij?.GetRemoveMethod(True).Invoke(Nothing, {SelnoDorNaLoad}) : erbij?.GetAddMethod(True).Invoke(Nothing, {SelnoDorNaLoad})

      Fase = 10
      ' The start folder is looked up only once per run, and a failed lookup calls
      ' QuitApplication.
      If Pad = Nothing Then
        If GetStartDirectory() = False Then QuitApplication()
      End If

      ' Any office name that contains this word, in any case, marks the run as a demo before the
      ' key is checked.
      If instellingen.naamKantoor.ToUpper.IndexOf("DEMONSTRATIE") <> -1 Then DemoVersie = True

      Fase = 20
      gebruiker.ReadFile(instellingen, "")
      ' Pads the option flags with "0" to at least 13 characters, so later code can read any of
      ' the first 13 positions.
      Do Until instellingen.opties.Length >= 13
        instellingen.opties += "0"
      Loop

      Fase = 30
      LeesWgDex()

      Fase = 40
      ' Must run before the next line, which reads the year from AP(33). The Double is converted
      ' to Integer with VB's rounding.
      LeesAlgpercFix()
      ditJaar = AP(33)

      Fase = 50
      ' The year is appended to the existing title, so a second call to StartAltijd appends it
      ' again.
      applicationTitle += ditJaar.ToString

      Fase = 60
      BepaalKlantnr()

    Catch ex As Exception
      ErModule = "GeneralFunctions - StartAltijd"
      ErPres()
    End Try
  End Sub
  ''' <summary>
  ''' Builds the customer number as "1" followed by, for each of four key characters, its zero-based
  ''' position in the table from SelnoDorKey. For example, a character that is third in the table
  ''' adds "2", and a position above 9 adds two digits.
  ''' </summary>
  Public Shared Sub BepaalKlantnr()
    Try
      Dim AssemblyVersion As String = GetAssemblyVersionYear()
      Dim oKey As New SelnoDorKey(AssemblyVersion)
      Dim KEYK As String = oKey.KeyKn
      Dim SleutelFout As Boolean = False

      Dim Hulpstring As String = ""
      Dim Hulpnummer As Integer = 0

      LogiKlantnr = "1"
      ' Substring is zero-based, so indices 6, 12, 18 and 22 are the 7th, 13th, 19th and 23rd key
      ' characters. A key shorter than 23 characters throws and goes to ErPres.
      Hulpstring = instellingen.sleutel.Substring(6, 1)
      Hulpnummer = InStr(KEYK, Hulpstring)
      ' A character missing from the table adds no digit and only marks the key as wrong.
      If Hulpnummer > 0 Then LogiKlantnr = LogiKlantnr & (Hulpnummer - 1).ToString Else SleutelFout = True


      Hulpstring = instellingen.sleutel.Substring(12, 1)
      Hulpnummer = InStr(KEYK, Hulpstring)
      If Hulpnummer > 0 Then LogiKlantnr = LogiKlantnr & (Hulpnummer - 1).ToString Else SleutelFout = True

      Hulpstring = instellingen.sleutel.Substring(18, 1)
      Hulpnummer = InStr(KEYK, Hulpstring)
      If Hulpnummer > 0 Then LogiKlantnr = LogiKlantnr & (Hulpnummer - 1).ToString Else SleutelFout = True

      Hulpstring = instellingen.sleutel.Substring(22, 1)
      Hulpnummer = InStr(KEYK, Hulpstring)
      If Hulpnummer > 0 Then LogiKlantnr = LogiKlantnr & (Hulpnummer - 1).ToString Else SleutelFout = True

      Oude = LogiKlantnr

      ' A wrong key changes only Fase; the partial number stays in LogiKlantnr and Oude.
      If SleutelFout Then Fase = 123

    Catch ex As Exception
      ErModule = "GeneralFunctions - Bepaalklantnr"
      ErPres()
    End Try
  End Sub
  ''' <summary>
  ''' Reads one number per line of ALGPERC.FIX in the start folder into AP, starting at index 1. Val
  ''' reads a leading number with "." as the decimal point regardless of culture and gives 0 for
  ''' text that is not a number. Entries past the last line keep their earlier values.
  ''' </summary>
  Public Shared Sub LeesAlgpercFix()
    Dim Nrsl As Integer
    Try
      Dim apSl, ap_Tmp As String

      Fase = 0 : ErBnaam = Pad & "ALGPERC.FIX"

      Using objReader As New StreamReader(ErBnaam)
        Do While objReader.EndOfStream = False
          Nrsl += 1
          apSl = objReader.ReadLine()
          ap_Tmp = apSl

          AP(Nrsl) = Val(ap_Tmp)
        Loop
      End Using
    Catch ex As Exception
      ErModule = "GeneralFunctions - LeesAlgPercFix"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Tells whether the comparison date lies after the date the person reaches pension age, which is
  ''' derived from the birth date in Emp(10). An empty argument means Emp(14). "00/00/0000", text
  ''' that is not a date, and any error all return False.
  ''' </summary>
  Public Shared Function AowerBijInDienst(Optional ByVal Vergelijkdatum As String = "") As Boolean
    Dim blnOmdat As Boolean = False
    Try
      Fase = 2
      If Vergelijkdatum = "" Then Vergelijkdatum = Emp(14)
      If Vergelijkdatum = "00/00/0000" Then Exit Function
      If Not IsDate(Vergelijkdatum) Then Exit Function

      Fase = 4
      Dim dateVergelijk As Date = DateTime.Parse(Vergelijkdatum)
      Dim datePersoon As Date = DateTime.Parse(Emp(10))
      Dim dateDummy As Date = DateTime.Parse(Emp(10))
      Dim dateAowOp As Date = dateDummy.AddYears(65)

      ' The bracket bounds are parsed with the current culture, so they read as day/month only
      ' under a day-first culture. For example, a person born 15/03/1952 falls in the bracket
      ' starting 01/07/1951, giving 65 years plus 9 months, which is 15/12/2017; a comparison date
      ' of 01/01/2018 then returns True.
      If datePersoon.Year <= 1947 Then
        dateAowOp = dateDummy.AddYears(65)
      ElseIf datePersoon >= DateTime.Parse("01/01/1948") And datePersoon < DateTime.Parse("01/12/1948") Then '1 maand
        dateAowOp = dateDummy.AddYears(65)
        dateAowOp = dateAowOp.AddMonths(1)
      ElseIf datePersoon >= DateTime.Parse("01/12/1948") And datePersoon < DateTime.Parse("01/11/1949") Then '2 maanden
        dateAowOp = dateDummy.AddYears(65)
        dateAowOp = dateAowOp.AddMonths(2)
      ElseIf datePersoon >= DateTime.Parse("01/11/1949") And datePersoon < DateTime.Parse("01/10/1950") Then '3 maanden
        dateAowOp = dateDummy.AddYears(65)
        dateAowOp = dateAowOp.AddMonths(3)
      ElseIf datePersoon >= DateTime.Parse("01/10/1950") And datePersoon < DateTime.Parse("01/07/1951") Then '6 maanden
        dateAowOp = dateDummy.AddYears(65)
        dateAowOp = dateAowOp.AddMonths(6)
      ElseIf datePersoon >= DateTime.Parse("01/07/1951") And datePersoon < DateTime.Parse("01/04/1952") Then '9 maanden
        dateAowOp = dateDummy.AddYears(65)
        dateAowOp = dateAowOp.AddMonths(9)
      ElseIf datePersoon >= DateTime.Parse("01/04/1952") And datePersoon < DateTime.Parse("01/01/1953") Then '1 jaar
        dateAowOp = dateDummy.AddYears(66)
      ElseIf datePersoon >= DateTime.Parse("01/01/1953") And datePersoon < DateTime.Parse("01/09/1953") Then '1 jaar en 4 maanden
        dateAowOp = dateDummy.AddYears(66)
        dateAowOp = dateAowOp.AddMonths(4)
      ElseIf datePersoon >= DateTime.Parse("01/09/1953") And datePersoon < DateTime.Parse("01/09/1954") Then '1 jaar en 4 maanden
        dateAowOp = dateDummy.AddYears(66)
        dateAowOp = dateAowOp.AddMonths(4)
      ElseIf datePersoon >= DateTime.Parse("01/09/1954") And datePersoon < DateTime.Parse("01/09/1955") Then '1 jaar en 4 maanden
        dateAowOp = dateDummy.AddYears(66)
        dateAowOp = dateAowOp.AddMonths(4)
      ElseIf datePersoon >= DateTime.Parse("01/09/1955") And datePersoon < DateTime.Parse("01/06/1956") Then
        dateAowOp = dateDummy.AddYears(66)
        dateAowOp = dateAowOp.AddMonths(7)
      ElseIf datePersoon >= DateTime.Parse("01/06/1956") And datePersoon < DateTime.Parse("01/03/1957") Then
        dateAowOp = dateDummy.AddYears(66)
        dateAowOp = dateAowOp.AddMonths(10)
      Else '1957
        dateAowOp = dateDummy.AddYears(67)
      End If

      'Datum voorbij de AOWer Leeftijd.
      If dateAowOp < dateVergelijk Then blnOmdat = True

    Catch ex As Exception
      ErModule = "LA(dn) - ModLA - AowerBijInDienst"
      ErPres()
    End Try
    Return blnOmdat
  End Function
  ''' <summary>
  ''' Accepts the stored key for the office name in instellingen. Developer machines skip every
  ''' check, and temporary keys and the fixed demo key return True early. Otherwise the key must
  ''' carry the version's two-digit code and encode two letters of the office name at the positions
  ''' it also encodes. The offsets come from SelnoDorKey for ditJaar, which StartAltijd must have
  ''' set.
  ''' </summary>
  Public Shared Function ControleerSleutel() As Boolean
    ' This runs before the Try, so an error in the developer check is not handled by this method.
    If IsDeveloper() Then
      DemoVersie = False
      Return True
    End If

    Try
      Dim Bedrijfsruimte As String = instellingen.naamKantoor.ToUpper
      Dim inputSleutel As String = instellingen.sleutel
      Dim oKey As New SelnoDorKey(ditJaar)
      Dim Key As String = oKey.Key
      Dim BijtelAa As Integer = oKey.BijtelAa
      Dim BijtelBb As Integer = oKey.BijtelBb
      Dim BijtelCc As Integer = oKey.BijtelCc
      Dim N As Integer
      Dim SleutelInhoud As String
      Dim Tel As Integer
      Dim Tijdstring As String
      Dim Uitkom As Integer

      ErBnaam = "" : Fase = 8
      ' This local string hides the shared SL array inside this method.
      Dim SL As String = inputSleutel
      If CheckIfTijdelijkeSleutel(instellingen.sleutel) Then Return True
      ' Mid is 1-based, and the six pieces give a 10-character string. Characters 1-2 and 3-4 are
      ' pairs looked up in Key, 5-6 and 7-8 are offsets into the office name, and 9-10 are its
      ' length, each raised by a Bijtel value.
      SleutelInhoud = Mid$(SL, 17, 2) + Mid$(SL, 21, 2) + Mid$(SL, 8, 2) + Mid$(SL, 11, 2) + Mid$(SL, 6, 1) + Mid$(SL, 14, 1)

      Fase = 12 : DemoVersie = False
      If instellingen.sleutel = demoSleutel Then DemoVersie = True
      If DemoVersie = True Then Return True

      Fase = 16
      ' For example, a versieNummer starting "2020" gives "20", which must match the key's first
      ' two characters. Any other prefix goes straight to the error message.
      Oude = Left(instellingen.versieNummer, 4)
      Oude = Right(Oude, 2)

      If Left(SL, 2) = Oude Then
        Fase = 18
        If Mid$(SL, 16, 1) = "1" Or Mid$(SL, 16, 1) = "2" Or Mid$(SL, 16, 1) = "3" Or Mid$(SL, 16, 1) = "4" Then
          ' A small-licence key marks the run as a demo when WgNr differs numerically from the
          ' stored licence number, but the key is still checked below.
          If Val(WgNr) <> Val(instellingen.kleineLicentie) Then DemoVersie = True
        End If

        Fase = 23
        If Len(SleutelInhoud) <> 10 Then GoTo SleutelFout
        If Val(Mid$(SleutelInhoud, 5, 2)) - BijtelAa > Len(Bedrijfsruimte) Then GoTo SleutelFout
        If Val(Mid$(SleutelInhoud, 7, 2)) - BijtelBb > Len(Bedrijfsruimte) Then GoTo SleutelFout
        ' Office names of 44 or more characters pass even when the encoded length differs.
        If Len(Bedrijfsruimte) <> Val(Right(SleutelInhoud, 2)) - BijtelCc Then
          If Len(Bedrijfsruimte) < 44 Then GoTo SleutelFout
        End If

        N = 1
        Fase = 32

' The pair must be found at an odd position in Key. A match at an even position restarts the
' search one character further on.
TweedeCichek: Tel = InStr(N, Key, Left(Sleutelinhoud, 2))
        If Tel = 0 Then GoTo SleutelFout
        If Tel / 2 = Int(Tel / 2) Then
          N = Tel + 1
          GoTo TweedeCichek
        End If

        ' For an odd Tel the value is (Tel + 1) / 2 + 64; for example, Tel 5 gives 67. This must
        ' equal the character code of the office name character at the first encoded offset. An
        ' offset below 1 makes Mid throw, and the method returns False via ErPres.
        Fase = 41 : Uitkom = Tel + 1 : Uitkom = CShort(Uitkom / 2) : Uitkom = Int(Uitkom) : Uitkom = Uitkom + 64 : Tijdstring = Bedrijfsruimte

        If Uitkom <> Asc(Mid$(Tijdstring, CShort(Val(Mid$(Sleutelinhoud, 5, 2)) - BijtelAa), 2)) Then GoTo SleutelFout

SleutelCheck: Fase = 56 : N = 1
' The same lookup for the second pair, checked against the character at the second encoded offset.
VolgendeCheck: Tel = InStr(N, Key, Mid$(Sleutelinhoud, 3, 2))
        If Tel = 0 Then GoTo SleutelFout
        If Tel / 2 = Int(Tel / 2) Then
          N = Tel + 1
          GoTo VolgendeCheck
        End If

        Fase = 64 : Uitkom = Tel + 1 : Uitkom = CShort(Uitkom / 2) : Uitkom = Int(Uitkom) : Uitkom = Uitkom + 64
        If Uitkom <> Asc(Mid$(Tijdstring, CShort(Val(Mid$(Sleutelinhoud, 7, 2)) - BijtelBb), 2)) Then GoTo SleutelFout

        'Sleutel in orde.
        Return True
      End If

SleutelFout:
      MessageBox.Show("Sleutel en klantnaam passen niet bij elkaar of de tijdelijke sleutel is verlopen. Bel Renvofen b.v. of e-mail naar helpdesk@renvofen.example", "LogiSal Sleutelcontrole", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return False

    Catch ex As Exception
      ErModule = "GeneralFunctions - Controleer Sleutel"
      ErPres()
      Return False
    End Try


  End Function

  ''' <summary>
  ''' Rounds halves away from zero, so 2.5 with 0 decimals gives 3 and -2.5 gives -3. Decs outside 0
  ''' to 15 throws, ErPres runs, and the return value is 0.
  ''' </summary>
  Public Shared Function AfrondXDec(ByVal afTRget As Double, Decs As Integer) As Double
    Try
      ErBnaam = afTRget.ToString
      Return Math.Round(afTRget, Decs, MidpointRounding.AwayFromZero)
    Catch ex As Exception
      ErModule = "GeneralFunctions - AfrondXDec"
      ErPres()
      Return Nothing
    End Try
  End Function


End Class
