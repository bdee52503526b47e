Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Public Class frm_Gebruiker

    ''' <summary>
    ''' Record that is filled by ReadFile in Load and written back by WriteFile in cmd_Ok_Click, so
    ''' both handlers work on the same instance.
    ''' </summary>
    Dim gebruikerToEdit As New objUser

    ''' <summary>
    ''' Login name supplied by the caller. It is used both to read the record and as the login name
    ''' written on save, so it must be set before Load runs.
    ''' </summary>
    Dim gebruikersNaam As String

    Public WriteOnly Property SetGebruikersNaam As String
        Set(ByVal vGebruikersNaam As String)
            gebruikersNaam = vGebruikersNaam
        End Set
    End Property

    ''' <summary>
    ''' F1 and F2 both open the help page. Setting e.Handled stops the key from being processed
    ''' further.
    ''' </summary>
    Private Sub frm_Gebruiker_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.renvofen.nl/categorie/logisal")
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "Hoofdmenu - FormKeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fase is raised between steps so the Catch block's error report can tell how far the load
    ''' got.
    ''' </summary>
    Private Sub frm_Gebruiker_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            Me.Text = "Muteren gebruiker " + ditJaar.ToString
            ' Reads the record for gebruikersNaam into gebruikerToEdit. Every later step reads its
            ' fields.
            gebruikerToEdit.ReadFile(instellingen, gebruikersNaam)
            Fase = 3
            lbl_FormTitle.Text = "Laatste datum actief = " + gebruikerToEdit.ingelogdLaatst
            txt_VolledigeNaam.Text = gebruikerToEdit.volledigeNaam
            ' An empty stored password leaves the box blank. GetWachtWoord would return an empty
            ' string for it anyway.
            If gebruikerToEdit.wachtWoord.Length <> 0 Then
                txt_Wachtwoord.Text = GetWachtWoord(gebruikerToEdit.wachtWoord)
            End If
            Fase = 5
            ' In VB, comparing a String with Nothing treats Nothing as an empty string, so an
            ' empty login name also skips this block and keeps the year title.
            If gebruikerToEdit.loginNaam <> Nothing Then
                Me.Text = "Muteren gebruiker " + gebruikerToEdit.loginNaam.ToUpper

                ' For SUP, all rights are checked and their checkboxes disabled, and the
                ' bulk-rights buttons and access group are locked. The GoTo skips parsing the
                ' stored rights, so SUP is saved with every flag set.
                If gebruikerToEdit.loginNaam.ToUpper = "SUP" Then
                    txt_VolledigeNaam.Enabled = False
                    cmd_RechtenAan.Enabled = False
                    cmd_RechtenUit.Enabled = False
                    cmd_Assistent.Enabled = False
                    grp_Toegangen.Enabled = False
                    SetCheckBoxen(True, True, False)
                    GoTo Gegevens
                End If
            End If

            Fase = 7
            ' Padding to 50 with "0" lets a short or empty stored rights string parse without
            ' Substring going out of range; missing positions read as unchecked. Index 0 is never
            ' read here.
            Dim ditRecht = gebruikerToEdit.rechten.PadRight(50, "0"c)
            Fase = 9
            ' Each flag is one character turned into an integer and then to Boolean, so "0" gives
            ' unchecked and any nonzero digit gives checked. These indexes must match the order in
            ' which cmd_Ok_Click builds the string.
            chk_Berekenen.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(1, 1)))
            chk_PrintenSlips.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(2, 1)))
            chk_Betalen.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(3, 1)))
            chk_LoonAangifte.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(4, 1)))
            chk_Journaal.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(5, 1)))
            chk_Werkgever.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(6, 1)))
            chk_Werknemer.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(7, 1)))
            chk_Looncode.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(8, 1)))
            chk_GrootBoek.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(9, 1)))
            chk_Premies.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(10, 1)))
            chk_EindHeffing.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(11, 1)))
            chk_AfdrachtsVermindering.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(12, 1)))
            chk_Berichtenverkeer.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(13, 1)))
            chkPaww.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(14, 1)))
            ' Indexes 15 to 17 are skipped because save writes "000" there.
            chk_LoonStaat.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(18, 1)))
            chk_Grondslagen.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(19, 1)))
            chk_VerzamelLoonstaat.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(20, 1)))
            chk_SocialeLasten.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(22, 1)))
            chk_Wkr.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(23, 1)))
            chk_JaarOpgaveWN.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(24, 1)))
            chk_FondsenControle.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(28, 1)))
            chk_FondsenKoppelen.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(29, 1)))
            chk_LayOut.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(31, 1)))
            chk_LicentieHouder.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(32, 1)))
            chk_Copieren.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(34, 1)))
            chk_Reorganiseren.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(37, 1)))
            chk_Printer.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(38, 1)))
            chk_VerwijderenSlips.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(39, 1)))
            chk_VerwijderenWgWn.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(40, 1)))
            chk_Export.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(42, 1)))
            chk_Import.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(43, 1)))
            ' Index 44 is skipped. Save writes the CheckList value at both 44 and 45, and load
            ' reads 45.
            chk_CheckList.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(45, 1)))
            chk_Opslag.Checked = Convert.ToBoolean(ConvertToInt32(ditRecht.Substring(46, 1)))

' Jump target for SUP. The administration fields and contact details below load for every user.
Gegevens:
            Fase = 27
            lgs_Administratie1.AddValue(gebruikerToEdit.administratieBlocked1)
            Fase = 271
            lgs_Administratie2.AddValue(gebruikerToEdit.administratieBlocked2)
            Fase = 272
            lgs_Administratie3.AddValue(gebruikerToEdit.administratieBlocked3)
            Fase = 273
            lgs_Administratie4.AddValue(gebruikerToEdit.administratieBlocked4)

            Fase = 29
            lgs_AdministratieToegang.AddValue(gebruikerToEdit.alleenToegangTot)
            Fase = 31
            txt_LoonAangifteNaam.Text = gebruikerToEdit.naamInLoonAangifte
            txt_LoonAangifteTelNr.Text = gebruikerToEdit.telInLoonAangifte
            ' Reading the e-mail has its own Try, so a failure there only blanks the field and the
            ' load still completes.
            Try
                txt_Email.Text = gebruikerToEdit.EmailGebruiker
            Catch ex As Exception
                txt_Email.Text = ""
            End Try

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_Gebruiker - frm_Gebruiker_Load"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Ok_Click(sender As Object, e As EventArgs) Handles cmd_Ok.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Stops before anything is changed if the password is empty. Controles has already
            ' shown the message and moved focus.
            If Not Controles() Then
                Exit Sub
            End If

            Dim thisSetup As String

            ' Index 0 is always "0". Each following append adds exactly one character, so the
            ' string ends at 50 characters (indexes 0 to 49), matching the indexes parsed in Load.
            thisSetup = "0"
            ' Convert.ToInt16 of a Boolean gives 1 or 0, so each checkbox adds one digit.
            thisSetup += Convert.ToInt16(chk_Berekenen.Checked).ToString
            thisSetup += Convert.ToInt16(chk_PrintenSlips.Checked).ToString
            thisSetup += Convert.ToInt16(chk_Betalen.Checked).ToString
            thisSetup += Convert.ToInt16(chk_LoonAangifte.Checked).ToString
            thisSetup += Convert.ToInt16(chk_Journaal.Checked).ToString
            thisSetup += Convert.ToInt16(chk_Werkgever.Checked).ToString
            thisSetup += Convert.ToInt16(chk_Werknemer.Checked).ToString
            thisSetup += Convert.ToInt16(chk_Looncode.Checked).ToString
            thisSetup += Convert.ToInt16(chk_GrootBoek.Checked).ToString
            thisSetup += Convert.ToInt16(chk_Premies.Checked).ToString
            thisSetup += Convert.ToInt16(chk_EindHeffing.Checked).ToString
            thisSetup += Convert.ToInt16(chk_AfdrachtsVermindering.Checked).ToString
            thisSetup += Convert.ToInt16(chk_Berichtenverkeer.Checked).ToString
            thisSetup += Convert.ToInt16(chkPaww.Checked).ToString
            ' Indexes 15 to 17 are always saved as zero, whatever was stored before.
            thisSetup += "000" ' Uitgesteld tot versie 2
            thisSetup += Convert.ToInt16(chk_LoonStaat.Checked).ToString
            thisSetup += Convert.ToInt16(chk_Grondslagen.Checked).ToString
            thisSetup += Convert.ToInt16(chk_VerzamelLoonstaat.Checked).ToString
            thisSetup += "0"
            thisSetup += Convert.ToInt16(chk_SocialeLasten.Checked).ToString
            thisSetup += Convert.ToInt16(chk_Wkr.Checked).ToString
            thisSetup += Convert.ToInt16(chk_JaarOpgaveWN.Checked).ToString
            thisSetup += "0"
            thisSetup += "0"
            thisSetup += "0"
            thisSetup += Convert.ToInt16(chk_FondsenControle.Checked).ToString
            thisSetup += Convert.ToInt16(chk_FondsenKoppelen.Checked).ToString
            thisSetup += "0"
            thisSetup += Convert.ToInt16(chk_LayOut.Checked).ToString
            thisSetup += Convert.ToInt16(chk_LicentieHouder.Checked).ToString
            thisSetup += "0"
            thisSetup += Convert.ToInt16(chk_Copieren.Checked).ToString
            thisSetup += "0"
            thisSetup += "0"
            thisSetup += Convert.ToInt16(chk_Reorganiseren.Checked).ToString
            thisSetup += Convert.ToInt16(chk_Printer.Checked).ToString
            thisSetup += Convert.ToInt16(chk_VerwijderenSlips.Checked).ToString
            thisSetup += Convert.ToInt16(chk_VerwijderenWgWn.Checked).ToString
            thisSetup += "0"
            thisSetup += Convert.ToInt16(chk_Export.Checked).ToString
            thisSetup += Convert.ToInt16(chk_Import.Checked).ToString
            thisSetup += Convert.ToInt16(chk_CheckList.Checked).ToString
            ' CheckList is written a second time, at index 45, which is the index Load reads it
            ' from. Opslag then lands at 46.
            thisSetup += Convert.ToInt16(chk_CheckList.Checked).ToString
            thisSetup += Convert.ToInt16(chk_Opslag.Checked).ToString
            thisSetup += "0"
            thisSetup += "0"
            thisSetup += "0"

            gebruikerToEdit.volledigeNaam = txt_VolledigeNaam.Text
            ' The login name comes from the value the caller passed in, not from what ReadFile
            ' loaded.
            gebruikerToEdit.loginNaam = gebruikersNaam
            ' Encoding runs again on every save with new random filler, so the stored value
            ' changes even when the password does not.
            gebruikerToEdit.wachtWoord = VersleutelWachtwoord(txt_Wachtwoord.Text.Trim)
            gebruikerToEdit.rechten = thisSetup
            ' A number of 0 is stored as an empty string, meaning no administration; otherwise the
            ' control's formatted text is stored.
            gebruikerToEdit.administratieBlocked1 = If(lgs_Administratie1.GetalAsInteger = 0, "", lgs_Administratie1.GetalAsFormatted)
            gebruikerToEdit.administratieBlocked2 = If(lgs_Administratie2.GetalAsInteger = 0, "", lgs_Administratie2.GetalAsFormatted)
            gebruikerToEdit.administratieBlocked3 = If(lgs_Administratie3.GetalAsInteger = 0, "", lgs_Administratie3.GetalAsFormatted)
            gebruikerToEdit.administratieBlocked4 = If(lgs_Administratie4.GetalAsInteger = 0, "", lgs_Administratie4.GetalAsFormatted)
            gebruikerToEdit.alleenToegangTot = If(lgs_AdministratieToegang.GetalAsInteger = 0, "", lgs_AdministratieToegang.GetalAsFormatted)
            gebruikerToEdit.naamInLoonAangifte = txt_LoonAangifteNaam.Text
            gebruikerToEdit.telInLoonAangifte = txt_LoonAangifteTelNr.Text
            gebruikerToEdit.EmailGebruiker = txt_Email.Text
            ' The record is written first, and the form closes only after that. If anything above
            ' throws, the Catch runs and the form stays open.
            gebruikerToEdit.WriteFile(False)
            Me.Close()
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_Gebruiker - cmd_Ok_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a digit string: one length digit ("0" means 10), then 60 random digits seen as 20
    ''' three-digit slots. Each password character's 3-digit code overwrites a slot chosen by its
    ''' position. For example, "ab" gives "2" plus filler, with "097" at indexes 16-18 (table value
    ''' 6) and "098" at 52-54 (table value 18).
    ''' </summary>
    Private Function VersleutelWachtwoord(wachtWoord As String) As String
        Dim wachtWoordGecodeerd As String
        Dim subWachtWoord As String
        Dim subWachtWoordCode As String
        Dim posVanLetter As Integer
        ' Only indexes 1 to 10 are filled, so an 11th character makes the lookup throw and the
        ' Catch returns an empty string.
        Dim ArrayPositieLetter(10) As Integer
        Dim LetterTeller As Integer = 0

        Try
            Fase = 0
            ErBnaam = ""

            ' Positie in wachtwoord geeft positie in deze array:
            ArrayPositieLetter(1) = 6
            ArrayPositieLetter(2) = 18
            ArrayPositieLetter(3) = 3
            ArrayPositieLetter(4) = 12
            ArrayPositieLetter(5) = 19
            ArrayPositieLetter(6) = 7
            ArrayPositieLetter(7) = 15
            ArrayPositieLetter(8) = 10
            ArrayPositieLetter(9) = 14
            ArrayPositieLetter(10) = 8

            ' Length 10 is written as "0" so that the length always takes one digit for passwords
            ' of 1 to 10 characters. GetWachtWoord turns 0 back into 10.
            If wachtWoord.Length <> 10 Then
                subWachtWoord = wachtWoord.Length.ToString
            Else
                subWachtWoord = "0"
            End If

            wachtWoordGecodeerd = subWachtWoord

            wachtWoordGecodeerd += GenerateRandomString(60)

            Dim chrs() As Char = wachtWoord.ToCharArray
            For Each ch As Char In chrs
                LetterTeller += 1
                subWachtWoordCode = Convert.ToInt32(ch).ToString.PadLeft(3, "0"c)
                ' Slot n starts at (n-1)*3+1, because index 0 holds the length digit. The largest
                ' table value, 19, gives 55, so the write ends at index 57, inside the
                ' 61-character string.
                posVanLetter = (ArrayPositieLetter(LetterTeller) - 1) * 3 + 1
                ' Splices the code over three filler digits, so the total length stays 61.
                wachtWoordGecodeerd = wachtWoordGecodeerd.Substring(0, posVanLetter) & subWachtWoordCode & wachtWoordGecodeerd.Substring(posVanLetter + 3)
            Next ch

            VersleutelWachtwoord = wachtWoordGecodeerd

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_Gebruiker - VersleutelWachtwoord"
            ErPres()
            VersleutelWachtwoord = ""
        End Try
    End Function

    ''' <summary>
    ''' Returns lengte random decimal digits, used as filler around the password slots. A new Random
    ''' is created on each call.
    ''' </summary>
    Private Function GenerateRandomString(lengte As Integer) As String
        Dim Random As New Random
        Dim Letters() As Char = "0123456789".ToCharArray
        Dim Valee_str As String = ""

        Try
            For i As Integer = 0 To lengte - 1
                Valee_str = Valee_str & Letters(Random.Next(Letters.Length))
            Next

            Return Valee_str

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_Gebruiker - GenerateRandomString"
            ErPres()
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' The only check before saving is that the trimmed password is not empty. Other fields are
    ''' saved as entered.
    ''' </summary>
    Private Function Controles() As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            If txt_Wachtwoord.Text.Trim.Length = 0 Then
                MessageBox.Show("Wachtwoord is verplicht.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txt_Wachtwoord.Focus()
                Return False
            End If

            Return True
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_Gebruiker - Controles"
            ErPres()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reverses VersleutelWachtwoord. It reads the leading length digit, maps 0 to 10, then reads
    ''' each character's 3-digit code from the slot that position maps to through the same table.
    ''' The tables in the two functions must stay identical.
    ''' </summary>
    Public Function GetWachtWoord(wachtwoordGecodeerd As String) As String
        Dim aantalKarakters As Integer
        Dim posVanLetter As Integer
        Dim ArrayPositieLetter(10) As Integer
        Dim wachtWoord As String = ""

        Try
            Fase = 0
            ErBnaam = ""
            ' Positie in wachtwoord geeft positie in deze array:
            ArrayPositieLetter(1) = 6
            ArrayPositieLetter(2) = 18
            ArrayPositieLetter(3) = 3
            ArrayPositieLetter(4) = 12
            ArrayPositieLetter(5) = 19
            ArrayPositieLetter(6) = 7
            ArrayPositieLetter(7) = 15
            ArrayPositieLetter(8) = 10
            ArrayPositieLetter(9) = 14
            ArrayPositieLetter(10) = 8

            ' A null or empty value returns an empty string before Substring can throw.
            If String.IsNullOrEmpty(wachtwoordGecodeerd) Then
                Return ""
            End If

            aantalKarakters = ConvertToInt32(wachtwoordGecodeerd.Substring(0, 1))
            If aantalKarakters = 0 Then
                aantalKarakters = 10
            End If

            For telletter As Integer = 1 To aantalKarakters
                posVanLetter = (ArrayPositieLetter(telletter) - 1) * 3 + 1
                ' Chr turns the 3-digit code back into a character. For example, "097" at index 16
                ' gives "a".
                wachtWoord += Chr(ConvertToInt32(wachtwoordGecodeerd.Substring(posVanLetter, 3)))
            Next telletter

            Return wachtWoord
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_Gebruiker - GetWachtWoord"
            ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sets every rights checkbox to value. When setEnabled is True, it also sets their Enabled
    ''' state to enabledValue; otherwise Enabled is left as it is.
    ''' </summary>
    Private Sub SetCheckBoxen(value As Boolean, Optional setEnabled As Boolean = False, Optional enabledValue As Boolean = False)
        Try
            Fase = 0
            ErBnaam = ""
            ' Rechten
            chk_Berekenen.Checked = value
            chk_PrintenSlips.Checked = value
            chk_Betalen.Checked = value
            chk_LoonAangifte.Checked = value
            chk_Journaal.Checked = value
            chk_Werkgever.Checked = value
            chk_Werknemer.Checked = value
            chk_Looncode.Checked = value
            chk_GrootBoek.Checked = value
            chk_Premies.Checked = value
            chk_EindHeffing.Checked = value
            chk_AfdrachtsVermindering.Checked = value
            chk_Berichtenverkeer.Checked = value
            chk_LoonStaat.Checked = value
            chk_Grondslagen.Checked = value
            chkPaww.Checked = value
            chk_Berichtenverkeer.Checked = value
            chk_VerzamelLoonstaat.Checked = value
            chk_SocialeLasten.Checked = value
            chk_Wkr.Checked = value
            chk_JaarOpgaveWN.Checked = value
            chk_FondsenControle.Checked = value
            chk_FondsenKoppelen.Checked = value
            chk_LayOut.Checked = value
            chk_LicentieHouder.Checked = value
            chk_Copieren.Checked = value
            chk_Reorganiseren.Checked = value
            chk_Printer.Checked = value
            chk_VerwijderenSlips.Checked = value
            chk_VerwijderenWgWn.Checked = value
            chk_Export.Checked = value
            chk_Import.Checked = value
            chk_CheckList.Checked = value
            chk_Opslag.Checked = value
            If setEnabled Then
                chk_Berekenen.Enabled = enabledValue
                chk_PrintenSlips.Enabled = enabledValue
                chk_Betalen.Enabled = enabledValue
                chk_LoonAangifte.Enabled = enabledValue
                chk_Journaal.Enabled = enabledValue
                chk_Werkgever.Enabled = enabledValue
                chk_Werknemer.Enabled = enabledValue
                chk_Looncode.Enabled = enabledValue
                chk_GrootBoek.Enabled = enabledValue
                chk_Premies.Enabled = enabledValue
                chk_EindHeffing.Enabled = enabledValue
                chk_AfdrachtsVermindering.Enabled = enabledValue
                chk_Berichtenverkeer.Enabled = enabledValue
                chk_LoonStaat.Enabled = enabledValue
                chk_Grondslagen.Enabled = enabledValue
                chkPaww.Enabled = enabledValue
                chk_Berichtenverkeer.Enabled = enabledValue
                chk_VerzamelLoonstaat.Enabled = enabledValue
                chk_SocialeLasten.Enabled = enabledValue
                chk_Wkr.Enabled = enabledValue
                chk_JaarOpgaveWN.Enabled = enabledValue
                chk_FondsenControle.Enabled = enabledValue
                chk_FondsenKoppelen.Enabled = enabledValue
                chk_LayOut.Enabled = enabledValue
                chk_LicentieHouder.Enabled = enabledValue
                chk_Copieren.Enabled = enabledValue
                chk_Reorganiseren.Enabled = enabledValue
                chk_Printer.Enabled = enabledValue
                chk_VerwijderenSlips.Enabled = enabledValue
                chk_VerwijderenWgWn.Enabled = enabledValue
                chk_Export.Enabled = enabledValue
                chk_Import.Enabled = enabledValue
                chk_CheckList.Enabled = enabledValue
                chk_Opslag.Enabled = enabledValue
            End If

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_Gebruiker - SetCheckBoxen"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_RechtenAan_Click(sender As Object, e As EventArgs) Handles cmd_RechtenAan.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Checks every right but leaves the checkboxes' enabled state unchanged.
            SetCheckBoxen(True)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_Gebruiker - cmd_RechtenAan_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_RechtenUit_Click(sender As Object, e As EventArgs) Handles cmd_RechtenUit.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetCheckBoxen(False)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_Gebruiker - cmd_RechtenUit_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Preset: every right is checked, then eight of them are cleared again, so the order of these
    ''' two steps matters.
    ''' </summary>
    Private Sub cmd_Assistent_Click(sender As Object, e As EventArgs) Handles cmd_Assistent.Click
        Try
            Fase = 0
            ErBnaam = ""
            SetCheckBoxen(True)
            chk_Looncode.Checked = False
            chk_GrootBoek.Checked = False
            chk_FondsenKoppelen.Checked = False
            chk_LayOut.Checked = False
            chk_LicentieHouder.Checked = False
            chk_VerwijderenSlips.Checked = False
            chk_VerwijderenWgWn.Checked = False
            chk_Opslag.Checked = False
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_Gebruiker - cmd_Assistent_Click"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Email_LostFocus(sender As Object, e As EventArgs) Handles txt_Email.LostFocus
        Try
            ' An empty field is allowed. Only non-empty text that CheckEmail rejects shows the
            ' message.
            If Not CheckEmail(txt_Email.Text.Trim, False) And txt_Email.Text.Trim <> "" Then
                MessageBox.Show("Geen geldig e-mailadres")
                ' Selecting the text and refocusing lets the user correct it at once. Any failure
                ' in doing so is ignored, so it cannot reach the outer error handler.
                Try
                    txt_Email.SelectAll()
                    txt_Email.Focus()
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_Gebruiker - txt_Email_LostFocus"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Email_TextChanged(sender As Object, e As EventArgs) Handles txt_Email.TextChanged

    End Sub

End Class
