Imports SelnoDor

''' <summary>
''' Collects the license holder name and 24-character key, checks the key in cmd_Ok_Click against
''' the version year and a fixed digit table, and writes accepted values into instellingen before
''' opening frm_LicentieGegevens. Keys for a single administration go through a second step
''' (cbo_Lijst, cmd_OkKlein) before they are saved.
''' </summary>
Public Class frm_Sleutel2

    ''' <summary>
    ''' Year text that GetBoekJaar reads from algperc.fix; it is only used in the caption.
    ''' </summary>
    Private boekJaar As String
    ''' <summary>
    ''' Digit table set in cmd_Ok_Click. Two-digit pairs from the key are looked up in it at even
    ''' offsets and turned into a capital letter, which must match a letter of the license holder
    ''' name.
    ''' </summary>
    Private key As String

    ''' <summary>
    ''' Snapshot of name and key taken in Load, so cmd_Cancel_Click can write them back after other
    ''' handlers changed instellingen.
    ''' </summary>
    Private instelling8Origineel As String
    Private instelling9Origineel As String

    ''' <summary>
    ''' Set from the Yes/No answer in cmd_Ok_Click on the single-administration path;
    ''' cmd_OkKlein_Click adds the reminder to create the administration when it is False.
    ''' </summary>
    Public kleinIsAl As Boolean
    ''' <summary>
    ''' False while Load fills the controls, so TextChanged does not call PopulateSleutelInfo for
    ''' text set from the settings. The Finally sets it True even when loading fails.
    ''' </summary>
    Private _isFormLoaded As Boolean

    Private Sub frm_Sleutel2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        _isFormLoaded = False

        Try

            ' Fase and ErBnaam are shared error-context globals. Most handlers reset them first,
            ' and their Catch sets ErModule before ErPres, so a report names the handler that
            ' failed.
            Fase = 0
            ErBnaam = ""

            System.Windows.Forms.Application.EnableVisualStyles()
            SetToolTips()

            instelling8Origineel = instellingen.naamKantoor
            instelling9Origineel = instellingen.sleutel

            Fase = 10

            boekJaar = GetBoekJaar()
            Me.Text = "Gegevens licentiehouder " & boekJaar

            Fase = 20

            txt_LicentieHouder.Text = instellingen.naamKantoor

            ' A stored key of any other length is not shown, and the key field stays empty.
            If instellingen.sleutel.Length = 24 Then
                txt_Sleutel.Text = instellingen.sleutel
            End If

            LeesWgDex()
            ' Array.Sort(array, index, length) sorts WGDexlaatste entries starting at index 1.
            ' That is the same 1..WGDexlaatste range the loop adds to cbo_Lijst, so element 0 is
            ' neither sorted nor listed.
            Array.Sort(WGdex, 1, WGDexlaatste) 'sorteer. sort() vindt je in Array.Sort

            For i As Integer = 1 To WGDexlaatste
                cbo_Lijst.Items.Add(WGdex(i))
            Next

            ' The key details label is only for developers. For them it is filled here once,
            ' because the TextChanged handler is suppressed during load.
            If Not IsDeveloper() Then
                LblSleutelInfo.Visible = False
            Else
                PopulateSleutelInfo()
            End If

        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_Sleutel2 - frm_Sleutel2_Load"
            ErPres()
        Finally
            _isFormLoaded = True
        End Try
    End Sub


    Private Sub txt_Sleutel_TextChanged(sender As Object, e As EventArgs) Handles txt_Sleutel.TextChanged
        If _isFormLoaded = False Then Exit Sub

        PopulateSleutelInfo()

    End Sub

    ''' <summary>
    ''' Clears the label first, so a non-developer or a key that is too short never keeps stale
    ''' text; only a full 24-character key reaches GetLicenseText.
    ''' </summary>
    Private Sub PopulateSleutelInfo()


        LblSleutelInfo.Text = ""

        If Not IsDeveloper() Then Exit Sub
        If txt_Sleutel.Text.Length <> 24 Then Exit Sub

        Dim LicenseInfo = ModProductLicense.GetLicenseText(txt_Sleutel.Text)
        LblSleutelInfo.Text = LicenseInfo

    End Sub



    ''' <summary>
    ''' Checks the key in stages and leaves through SleutelFout at the first check that fails. Only
    ''' a key passing every check, or a recognised temporary key, is written to instellingen and
    ''' followed by frm_LicentieGegevens.
    ''' </summary>
    Private Sub cmd_Ok_Click(sender As Object, e As EventArgs) Handles cmd_Ok.Click

        Dim sleutel As String
        Dim sleutelJaar As String
        Dim f As New frm_LicentieGegevens

        Try

            Fase = 0
            ErBnaam = ""

            ' The trimmed text of an empty key field is only the separator dashes, so this catches
            ' a key that was never typed.
            If txt_Sleutel.Text.Trim = "-    -    -    -" Then
                MessageBox.Show("Veld 'sleutel' is verplicht", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txt_Sleutel.Focus()
                Exit Sub
            End If

            Dim a1 As Integer
            Dim a2 As Integer
            Dim a3 As Integer

            ' Three offsets from AP(30..32). They are subtracted from two-digit values inside the
            ' key before those values are compared with, or used as positions in, the license
            ' holder name.
            a1 = Convert.ToInt16(AP(30))
            a2 = Convert.ToInt16(AP(31))
            a3 = Convert.ToInt16(AP(32))
            key = "6857463524139281493827169584736251998877665544332211"

            ' Characters 3 and 4 of the assembly version year; for example "2025" gives "25". A
            ' normal key must start with these two characters.
            sleutelJaar = GetAssemblyVersionYear().Substring(2, 2)

            sleutel = txt_Sleutel.Text.ToUpper

            ' A key from another year is only accepted as a temporary key when its first two
            ' characters are one of the listed prefixes, and it then skips all checks below.
            ' Letter is only tested for being above zero.
            If sleutel.Substring(0, 2) <> sleutelJaar Then
                Dim LverkorteSleutel As Boolean
                Dim Letter As Integer
                Select Case sleutel.Substring(0, 2)
                    Case "11"
                        LverkorteSleutel = True
                        Letter = 3
                    Case "17"
                        LverkorteSleutel = True
                        Letter = 3
                    Case "25"
                        LverkorteSleutel = True
                        Letter = 4
                    Case "47"
                        LverkorteSleutel = True
                        Letter = 5
                    Case "52"
                        LverkorteSleutel = True
                        Letter = 6
                    Case "64"
                        LverkorteSleutel = True
                        Letter = 7
                    Case "39"
                        LverkorteSleutel = True
                        Letter = 8
                    Case "76"
                        LverkorteSleutel = True
                        Letter = 9
                    Case "85"
                        LverkorteSleutel = True
                        Letter = 10
                    Case "31"
                        LverkorteSleutel = True
                        Letter = 11
                    Case "29"
                        LverkorteSleutel = True
                        Letter = 12
                    Case "57"
                        LverkorteSleutel = True
                        Letter = 12

                    Case Else
                        LverkorteSleutel = False
                        Letter = 0
                End Select

                If LverkorteSleutel And Letter > 0 Then

                    ' A temporary key is refused with the demo name, so the stored name is a real
                    ' one.
                    If txt_LicentieHouder.Text = "DEMONSTRATIE" Then
                        MessageBox.Show("Dit is een tijdelijke sleutel en u heeft de bedrijfsnaam niet ingevoerd. Doe dat svp wel.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    MessageBox.Show("Uw sleutel is geaccepteerd als tijdelijke sleutel." & Environment.NewLine & "Welkom en veel succes met LogiSal Salaris." & Environment.NewLine & "U ontvangt van ons een definitieve sleutel." & Environment.NewLine & "U wordt hierna doorgeschakeld naar het formulier voor de overige gegevens van de licentiehouder." & Environment.NewLine & "Vul in ieder geval uw postcode en woonplaats in.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' The temporary key is written to file straight away, before the details form
                    ' opens and this form closes.
                    instellingen.naamKantoor = txt_LicentieHouder.Text
                    instellingen.sleutel = sleutel
                    instellingen.multiUser = "030555"
                    instellingen.WriteFile(gebruiker)

                    f.ShowDialog()

                    Me.Close()
                    Exit Sub

                End If
            End If

            Dim fdeveloper As Boolean
            ' Evaluated before the length test. Characters 15 and 23 (0-based) are the pair
            ' checked below, and 9 followed by 0 marks a developer key.
            If sleutel.Substring(15, 1) = "9" And sleutel.Substring(23, 1) = "0" Then fdeveloper = True

            ' SleutelFout without an argument receives "", so the in-memory key in instellingen is
            ' blanked here rather than restored; only the later calls pass oudeInstelling9.
            If sleutel.Length <> 24 Then
                SleutelFout()
                Exit Sub
            End If

            If sleutel.Substring(0, 2) <> sleutelJaar Then
                SleutelFout()
                Exit Sub
            End If

            'tweede karakter fout
            If Not (sleutel.Substring(15, 1) = "A" And sleutel.Substring(23, 1) = "X") Then
                If Not (sleutel.Substring(15, 1) = "B" And sleutel.Substring(23, 1) = "Y") Then
                    If Not (sleutel.Substring(15, 1) = "C" And sleutel.Substring(23, 1) = "Z") Then
                        ' Apart from the letter pairs A/X, B/Y and C/Z, character 23 must be the
                        ' digit after character 15, wrapping 9 to 0. So 4/5 and 9/0 pass, and 4/6
                        ' fails.
                        Dim asci1 As Integer
                        Dim asci2 As Integer
                        asci1 = ConvertToInt32(sleutel.Substring(15, 1))
                        asci2 = ConvertToInt32(sleutel.Substring(23, 1))
                        asci1 = asci1 + 1
                        If asci1 = 10 Then asci1 = 0
                        If asci1 <> asci2 Then
                            SleutelFout()
                            Exit Sub
                        End If
                    End If
                End If
            End If

            Dim kleineLicentie As Boolean
            ' Digits 2, 3 or 4 in position 15 mark a single-administration license, which is
            ' handled by the second step below.
            If sleutel.Substring(15, 1) = "2" Or sleutel.Substring(15, 1) = "3" Or sleutel.Substring(15, 1) = "4" Then
                kleineLicentie = True
            End If

            Dim sleutelInstellingen As String
            ' Builds ten characters from fixed key positions: [0-1] from 16-17, [2-3] from 20-21,
            ' [4-5] from 7-8, [6-7] from 10-11, [8] from 5 and [9] from 13. The checks below read
            ' this string by those offsets.
            sleutelInstellingen = sleutel.Substring(16, 2) & sleutel.Substring(20, 2) & sleutel.Substring(7, 2) & sleutel.Substring(10, 2) & sleutel.Substring(5, 1) & sleutel.Substring(13, 1)

            Dim oudeInstelling9 As String = instellingen.sleutel
            Dim sleuteltekst As String = txt_LicentieHouder.Text.ToUpper

            ' Because the string is ten characters long, this rejects exactly the sequence
            ' 0123456789.
            If sleutelInstellingen.IndexOf("0123456789") <> -1 Then
                SleutelFout(oudeInstelling9)
                Exit Sub
            End If

            ' Characters 4-5 and 6-7, minus their AP offsets, are 1-based positions in the
            ' upper-cased name and must not pass its end. For example, "07" with an offset of 2
            ' points at the 5th letter, so the name needs at least 5 characters.
            If Val(sleutelInstellingen.Substring(4, 2)) - a1 > sleuteltekst.Length Then
                SleutelFout(oudeInstelling9)
                Exit Sub
            End If

            If Val(sleutelInstellingen.Substring(6, 2)) - a2 > sleuteltekst.Length Then
                SleutelFout(oudeInstelling9)
                Exit Sub
            End If

            ' The last two characters minus a3 must equal the name length. Names of 44 or more
            ' characters skip this test.
            If Val(sleutelInstellingen.Substring(sleutelInstellingen.Length - 2)) - a3 <> sleuteltekst.Length Then
                If sleuteltekst.Length < 44 Then
                    SleutelFout(oudeInstelling9)
                    Exit Sub
                End If
            End If

            Dim BlnTeller As Boolean = True
            Dim intTeller As Integer = 0
            Dim asciitekstdeel1 As Integer

            ' Looks up characters 0-1 as a pair in key and accepts only a match starting at an
            ' even 0-based offset. After a match at an odd offset, intTeller is raised and the
            ' search repeated until it starts past that match. No match gives 0 after the +1 and
            ' fails the key.
            Do While BlnTeller

                asciitekstdeel1 = key.IndexOf(sleutelInstellingen.Substring(0, 2), intTeller)
                asciitekstdeel1 = asciitekstdeel1 + 1
                If asciitekstdeel1 = 0 Then
                    SleutelFout(oudeInstelling9)
                    Exit Sub
                End If
                ' asciitekstdeel1 holds the 1-based position here, so an even value means an odd
                ' 0-based start, which straddles two pairs.
                If asciitekstdeel1 / 2 = Convert.ToInt16(asciitekstdeel1 / 2) Then
                    intTeller = intTeller + 1
                    BlnTeller = True
                Else
                    BlnTeller = False
                End If

            Loop

            ' Turns the 1-based match position into its pair number plus 64. A match at offset 4
            ' gives 5, then (5 + 1) / 2 = 3, and 3 + 64 = 67, the code of "C"; pair n stands for
            ' the nth capital letter.
            asciitekstdeel1 = asciitekstdeel1 + 1
            asciitekstdeel1 = Convert.ToInt16(asciitekstdeel1 / 2) + 64

            ' That letter must equal the name character at the 1-based position given by
            ' characters 4-5 minus a1.
            If asciitekstdeel1 <> Asc(sleuteltekst.Substring(ConvertToInt32(sleutelInstellingen.Substring(4, 2)) - a1 - 1, 1)) Then
                SleutelFout(oudeInstelling9)
                Exit Sub
            End If

            BlnTeller = True
            intTeller = 0

            ' The same pair lookup for characters 2-3, checked against the name position given by
            ' characters 6-7 minus a2.
            Do While BlnTeller
                asciitekstdeel1 = key.IndexOf(sleutelInstellingen.Substring(2, 2), intTeller)
                asciitekstdeel1 = asciitekstdeel1 + 1

                If asciitekstdeel1 = 0 Then
                    SleutelFout(oudeInstelling9)
                    Exit Sub
                End If

                If asciitekstdeel1 / 2 = Convert.ToInt16(asciitekstdeel1 / 2) Then
                    intTeller = intTeller + 1
                    BlnTeller = True
                Else
                    BlnTeller = False
                End If
            Loop

            asciitekstdeel1 = asciitekstdeel1 + 1
            asciitekstdeel1 = Convert.ToInt16(asciitekstdeel1 / 2) + 64
            intTeller = ConvertToInt32(sleutelInstellingen.Substring(6, 2)) - a2 - 1

            ' Asc uses only the first character, so both branches compare one name character. The
            ' one-character Substring is needed at the last position, where taking two characters
            ' would run past the end.
            If intTeller = (sleuteltekst.Length - 1) Then
                intTeller = Asc(sleuteltekst.Substring(intTeller, 1))
            Else
                intTeller = Asc(sleuteltekst.Substring(intTeller, 2))
            End If

            If asciitekstdeel1 <> intTeller Then
                SleutelFout(oudeInstelling9)
                Exit Sub
            End If

            ' The demo name only gets a notice, then goes on to the common save below.
            If sleuteltekst.ToUpper = "DEMONSTRATIE" Then
                MessageBox.Show("U kunt werken met de demonstratieversie.", "LogiSal Demo", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else

                'is nodig als iemand in beheer gaat staan of als iemand een administratie uit de lijst kiest en die staat onder de licentie.
                If kleineLicentie And Val(instellingen.kleineLicentie) = 0 Then
                    instellingen.naamKantoor = txt_LicentieHouder.Text
                    instellingen.sleutel = sleutel

                    ' Yes means the administration exists and is picked from cbo_Lijst. No
                    ' prefills 001 as the number for a new one.
                    If MessageBox.Show("Uw sleutel is geaccepteerd." & Environment.NewLine & "Welkom en veel succes met LogiSal Salaris" &
                        Environment.NewLine & Environment.NewLine & "U heeft een licentie voor 1 administratie." & Environment.NewLine &
                        "Heeft u uw administratie al aangemaakt cq bestaat deze al?",
                        "Licentie voor 1 administratie",
                        MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                        kleinIsAl = True
                        lbl_Klein.Text = "Kies in de lijst hiernaast uw administratie."
                    Else
                        kleinIsAl = False
                        lbl_Klein.Text = "Geef op de bovenste regel het nummer van de administratie."
                        cbo_Lijst.Text = "001"
                    End If
                    lbl_Klein.Visible = True
                    cbo_Lijst.Visible = True
                    cmd_OkKlein.Visible = True
                    cmd_Cancel2.Visible = True

                    cmd_Ok.Visible = False
                    cmd_Cancel.Visible = False
                    cmd_DemoVersie.Visible = False

                    Exit Sub

                End If

                ' Developer keys write the file and shut the application down so the user logs in
                ' again. vorigJaar is boekJaar minus one (2025 gives 2024); Integer.Parse throws
                ' on a non-numeric year, and the Catch reports that.
                If fdeveloper Then
                    Dim vorigJaar As String
                    vorigJaar = (Integer.Parse(instellingen.boekJaar) - 1).ToString
                    MessageBox.Show("Uw sleutel is geaccepteerd." & Environment.NewLine &
                        "LogiSal wordt nu gesloten. " &
                        "Daarna kunt u LogiSal opnieuw starten en inloggen met gebruiker SUP en wachtwoord supervisor (kleine letters)." & Environment.NewLine &
                        "Werkte u al met LogiSal" & vorigJaar & " dan gaat u eerst minimaal 1 administratie importeren en kiest daarbij voor de optie " &
                        "Stamgegevens mee-importeren. Dan komen de users mee." & Environment.NewLine &
                        "Werkte u nog niet met LogiSal" & vorigJaar & " dan gaat u eerst gebruikers maken via menu Bestand > Openen > Gebruikers.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    instellingen.WriteFile(gebruiker)
                    quitingApplication = True
                    QuitApplication()
                Else
                    ' Dit is dus ook het geval bij bestaande gebruikers met een licentie voor max 5 werkgevers
                    ' Als deze werkgevers nog niet vrij waren voor gebruik dan krijgen ze nu automatisch vrije werkgevers aangeboden
                    If sleutel.Substring(15, 1) = "A" Or
                        sleutel.Substring(15, 1) = "B" Or
                        sleutel.Substring(15, 1) = "C" Then
                        ' Letter keys A, B and C get an extra notice to remove employers until at
                        ' most two remain.
                        MessageBox.Show("Uw sleutel is geaccepteerd. Welkom en veel succes met LogiSal Salaris" & Environment.NewLine &
                            "U wordt hierna doorgeschakeld naar het formulier voor de overige gegevens van de licentiehouder." & Environment.NewLine & "Vul in ieder geval uw postcode en woonplaats in." &
                            Environment.NewLine & Environment.NewLine & "LET OP. Daarna gaat u naar Beheer > Verwijderen werkgevers. " & Environment.NewLine & "Verwijder werkgevers tot u er maximaal 2 over hebt.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Uw sleutel is geaccepteerd. Welkom en veel succes met LogiSal Salaris" & Environment.NewLine &
                            "U wordt hierna doorgeschakeld naar het formulier voor de overige gegevens van de licentiehouder." & Environment.NewLine & "Vul in ieder geval uw postcode en woonplaats in.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If

            ' Common save for every accepted non-temporary key; the multiUser value depends only
            ' on the developer flag.
            instellingen.naamKantoor = txt_LicentieHouder.Text
            instellingen.sleutel = sleutel
            If fdeveloper Then
                instellingen.multiUser = "199959"
            Else
                instellingen.multiUser = "030555"
            End If
            instellingen.WriteFile(gebruiker)

            BepaalKlantnr()

            ' Leaves demo mode once the saved name no longer contains DEMONSTRATIE.
            If DemoVersie And instellingen.naamKantoor.ToUpper.IndexOf("DEMONSTRATIE") = -1 Then
                DemoVersie = False
            End If

            ' The details form is modal, so this form closes only after that form is dismissed.
            f.ShowDialog()

            Me.Close()

        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_Sleutel2 - cmd_Ok_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Enter moves focus the way Tab does; F1 and F2 open the help page about license keys.
    ''' </summary>
    Private Sub frm_Sleutel2_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        Try

            Fase = 0
            ErBnaam = ""

            If e.KeyCode = Keys.Return Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                System.Windows.Forms.Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/sleutel-licentie-logisal")
                e.Handled = True
            End If

        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_Sleutel2 - frm_Sleutel2_KeyDown"
            ErPres()
        End Try

    End Sub

    Private Sub txt_LicentieHouder_Enter(sender As Object, e As EventArgs) Handles txt_LicentieHouder.Enter
        Try

            Fase = 0
            ErBnaam = ""

            ' BeginInvoke runs SelectAll after the current focus processing, so the mouse click
            ' that gave focus does not cancel the selection.
            Me.BeginInvoke(New Action(Sub()
                                          txt_LicentieHouder.SelectAll()
                                      End Sub))
        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_Sleutel2 - txt_LicentieHouder_Enter"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Trimming here means the name that cmd_Ok_Click compares and saves has no surrounding spaces.
    ''' Typing the demo name fills in the demo key, and one fixed numeric code replaces both fields
    ''' with fixed values.
    ''' </summary>
    Private Sub txt_LicentieHouder_LostFocus(sender As Object, e As EventArgs) Handles txt_LicentieHouder.LostFocus
        Try

            Fase = 0
            ErBnaam = ""
            txt_LicentieHouder.Text = txt_LicentieHouder.Text.Trim

            If txt_LicentieHouder.Text.ToUpper = "DEMONSTRATIE" Then
                txt_LicentieHouder.Text = txt_LicentieHouder.Text.ToUpper
                txt_Sleutel.Text = demoSleutel
            ElseIf txt_LicentieHouder.Text = "960960" Then
                txt_LicentieHouder.Text = "RENVOFEN"
                txt_Sleutel.Text = "2497-6X46-43Q3-916F-88N0"

            End If

        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_Sleutel2 - txt_LicentieHouder_LostFocus"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Sleutel_Enter(sender As Object, e As EventArgs) Handles txt_Sleutel.Enter
        Try

            Fase = 0
            ErBnaam = ""

            Me.BeginInvoke(New Action(Sub()
                                          txt_Sleutel.SelectAll()
                                      End Sub))

        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_Sleutel2 - txt_Sleutel_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The empty pattern is let through so the user can leave the field. Any other text that is not
    ''' 24 characters long is cleared, and focus returns to the field.
    ''' </summary>
    Private Sub txt_Sleutel_LostFocus(sender As Object, e As EventArgs) Handles txt_Sleutel.LostFocus
        Try

            Fase = 0
            ErBnaam = ""

            If txt_Sleutel.Text.Trim = "-    -    -    -" Then
                Exit Sub
            End If

            If Not CheckSleutel(txt_Sleutel.Text) Then
                txt_Sleutel.Text = ""
                txt_Sleutel.Focus()
            End If

        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_Sleutel2 - txt_Sleutel_LostFocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Checks only the length; the content checks are in cmd_Ok_Click.
    ''' </summary>
    Private Function CheckSleutel(ByVal sleutel As String) As Boolean
        Try

            Fase = 0
            ErBnaam = ""

            If sleutel.Length <> 24 Then
                MessageBox.Show("Geen geldige invoer", "LogiSal Hoofdmenu", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            Else
                Return True
            End If


        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_Sleutel2 - CheckSleutel"
            ErPres()
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Sets instellingen.sleutel to the given value, which defaults to "". This happens in memory
    ''' only; nothing is written to file here.
    ''' </summary>
    Private Sub SleutelFout(Optional oudeInstelling9 As String = "")

        Try

            Fase = 0
            ErBnaam = ""

            MessageBox.Show("Uw sleutel klopt niet. Controleer uw invoer.", "LogiSal Invoercontrole", MessageBoxButtons.OK, MessageBoxIcon.Information)

            instellingen.sleutel = oudeInstelling9
            txt_Sleutel.Focus()

        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_Sleutel2 - SleutelFout"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Writes back the name and key captured in Load, undoing in-memory changes such as those made
    ''' on entering the single-administration step.
    ''' </summary>
    Private Sub cmd_Cancel_Click(sender As Object, e As EventArgs) Handles cmd_Cancel.Click

        Try

            Fase = 0
            ErBnaam = ""
            instellingen.naamKantoor = instelling8Origineel
            instellingen.sleutel = instelling9Origineel
            instellingen.WriteFile(gebruiker)
            Me.Close()

        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_Sleutel2 - cmd_Cancel_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Returns from the single-administration step to the main buttons. The name and key set in
    ''' memory on entering that step stay until they are saved or cancelled.
    ''' </summary>
    Private Sub cmd_Cancel2_Click(sender As Object, e As EventArgs) Handles cmd_Cancel2.Click
        Try
            Fase = 0
            ErBnaam = ""

            lbl_Klein.Visible = False
            cbo_Lijst.Visible = False
            cmd_Cancel2.Visible = False
            cmd_OkKlein.Visible = False
            cmd_Ok.Visible = True
            cmd_Cancel.Visible = True

        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_Sleutel2 - cmd_Cancel2_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the demo name and key at once and switches DemoVersie on without running the key
    ''' checks.
    ''' </summary>
    Private Sub cmd_DemoVersie_Click(sender As Object, e As EventArgs) Handles cmd_DemoVersie.Click


        Try
            Fase = 0
            ErBnaam = ""
            txt_LicentieHouder.Text = "DEMONSTRATIE"
            txt_Sleutel.Text = demoSleutel

            instellingen.naamKantoor = "DEMONSTRATIE"
            instellingen.sleutel = demoSleutel

            instellingen.WriteFile(gebruiker)
            MessageBox.Show("U kunt werken met de Demoversie", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

            DemoVersie = True

            Me.Close()

        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_Sleutel2 - cmd_DemoVersie_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_OkKlein_Click(sender As Object, e As EventArgs) Handles cmd_OkKlein.Click
        Try
            Fase = 0
            ErBnaam = ""

            If cbo_Lijst.Text.Length = 0 Then
                MessageBox.Show("Voer een administatienummer in of selecteer een bestaande administratie", "LogiSal licentie", MessageBoxButtons.OK, MessageBoxIcon.Information)
                cbo_Lijst.Focus()
                Exit Sub
            End If

            ' Keeps at most the first three characters, so "001 Bakkerij" gives "001". The value
            ' is stored in instellingen even when the check below refuses it.
            instellingen.kleineLicentie = cbo_Lijst.Text.Substring(0, Math.Min(3, cbo_Lijst.Text.Length))

            ' Only a three-character value with a non-zero numeric value is accepted, so "0",
            ' "000" and "12" are refused.
            If Val(instellingen.kleineLicentie) <> 0 And instellingen.kleineLicentie.Length = 3 Then

                Dim boodschap As String = "Uw sleutel is geaccepteerd. Welkom en veel succes met LogiSal Salaris." & Environment.NewLine &
                    "U wordt hierna doorgeschakeld naar het formulier voor de overige gegevens van de licentiehouder."
                If Not kleinIsAl Then
                    boodschap = boodschap & Environment.NewLine & Environment.NewLine & "Vergeet niet om daarna uw administratie nog aan te maken onder nummer " & instellingen.kleineLicentie & ". Dat doet u via Werkgever > Nieuw"
                End If

                MessageBox.Show(boodschap, "Welkom!", MessageBoxButtons.OK, MessageBoxIcon.Information)


                ' The file written here also holds the name and key that cmd_Ok_Click set in
                ' memory before switching to this step.
                instellingen.multiUser = "030555"

                instellingen.WriteFile(gebruiker)

                BepaalKlantnr()

                If DemoVersie And instellingen.naamKantoor.ToUpper.IndexOf("DEMONSTRATIE") = -1 Then
                    DemoVersie = False
                End If

                Dim ftest As frm_LicentieGegevens
                ftest = New frm_LicentieGegevens
                ftest.ShowDialog()
                Me.Close()
            Else
                MessageBox.Show("Niet gelukt. Maak svp eerst hiernaast een keuze.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - frm_Sleutel2 - cmd_OkKlein_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Enter moves to the next control, as it does on the form.
    ''' </summary>
    Private Sub cbo_Lijst_KeyDown(sender As Object, e As KeyEventArgs) Handles cbo_Lijst.KeyDown
        Try
            If e.KeyCode = Keys.Return Then
                SendKeys.Send("{TAB}")
            End If

        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu-frm_Sleutel2-cbo_Lijst_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Function GetBoekJaar() As String

        Try

            Fase = 0
            ErBnaam = Pad & "algperc.fix"

            Dim sr As String

            'Pad bepalen bepaalt nu de datadirectory
            sr = System.IO.File.ReadAllLines(ErBnaam)(32)
            Return sr

        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - instellingenAlgemeen - GetBoekJaar"
            ErPres()
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Only the name field gets a tooltip, telling the user to enter the demo name when no key is
    ''' available.
    ''' </summary>
    Private Sub SetToolTips()

        Dim tooltip1 As New ToolTip()
        Try

            Fase = 0
            ErBnaam = ""

            tooltip1.SetToolTip(txt_LicentieHouder, "Voer Demonstratie in als u de sleutel niet heeft.")

        Catch ex As Exception
            ErModule = "LogiSal Hoofdmenu - instellingenAlgemeen - GetBoekJaar"
            ErPres()
        End Try

    End Sub


    Private Sub txt_LicentieHouder_TextChanged(sender As Object, e As EventArgs) Handles txt_LicentieHouder.TextChanged

    End Sub

End Class
