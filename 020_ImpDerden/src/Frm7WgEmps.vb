' Converts the selected payroll declaration XML files for one employer into per-employee import
' files plus an employer master record. On load, a 211-line template is read into MasE, then
' Actief walks the files listed in LV. Each file is read with LeesXML into the shared Ber lines
' and searched with ZoekInX; employer fields go into WG, and each InkomstenverhoudingInitieel
' block becomes one Emp array that starts as a template copy, is filled from the block, and is
' written as an EM file and an LK file. Emps keeps each employee's sofinummer, PersNr, assigned
' number and NumIV so later numbers can be checked for duplicates. Problems are logged in LL and
' set Waarschuwing, which raises a message box at the end before SchrijfWgStam runs and the Next
' button is enabled.
Imports SelnoDor.GeneralFunctions

Public Class Frm7WgEmps
    ''' <summary>
    ''' Template for one employee record: slots 1 to 211 hold the lines of MASEMP.FIX, and slot 0 is
    ''' never filled from the file. Every employee starts as a copy of it, so any field the XML
    ''' lacks keeps the template value.
    ''' </summary>
    Private MasE(0 To 211) As String
    ''' <summary>
    ''' Set by any step that logs a problem to LL during Actief; a single message box is shown at
    ''' the end instead of one per problem.
    ''' </summary>
    Private Waarschuwing As Boolean

    Private Sub Frm7WgEmps_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Fase and ErBnaam are shared globals that the Catch blocks report through ErPres.
            ' They are reset here so a key press does not leave values from an earlier step.
            Fase = 0 : ErBnaam = ""
            ' Op Enter muis zelfde als Tab
            If e.KeyCode = Keys.Enter Then
                ' SendKeys moves the focus on as a real Tab would, and Handled stops the Enter
                ' from also reaching the focused control.
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' F1 and F2 both open the local help file named in ImpDerdenBas.Localhelp.
                Help.ShowHelp(Me, ImpDerdenBas.Localhelp)
                e.Handled = True
            End If
        Catch exc As Exception
            ErModule = "Imp3en(DN) - Frm7WgEmps - Frm_KeyDown" : ErPres()
        End Try
    End Sub

    Private Sub Frm7WgEmps_Load(sender As Object, ea As EventArgs) Handles MyBase.Load
        Dim E As Integer
        Try
            ' Fase 3 and the template path stay in the globals, so a missing or unreadable
            ' MASEMP.FIX is reported with that file name.
            Fase = 3 : ErBnaam = Pad & "MASEMP.FIX"
            Using sr As New IO.StreamReader(ErBnaam)
                Do Until sr.EndOfStream
                    ' E is incremented before it is stored, so the first line lands in MasE(1) and
                    ' line n in MasE(n), matching the 1-to-211 copy done in Actief.
                    E += 1
                    MasE(E) = sr.ReadLine.Replace("""", "") ' Verwijder dubbele aanhalingstekens
                Loop
            End Using
            ' Slot 93 of the template is overwritten with the trimmed WG(18). An employee without
            ' AantCtrcturenPWk therefore inherits it, although Actief also sets Emp(93) from
            ' WG(18) directly.
            MasE(93) = Trim(WG(18))
            ' Processing starts during Load, so all files are converted before the form is first
            ' shown.
            Actief()
        Catch exc As Exception
            ErModule = "Imp3en(DN) - Frm7WgEmps - FrmLoad" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Performs the whole conversion in one pass. For each selected file it fills WG with employer
    ''' data, then loops over every InkomstenverhoudingInitieel block between TijdvakAangifte tags
    ''' and builds, numbers and writes one employee. The shown code reads each value as Mid(Ber(i),
    ''' P1, P2 - P1) right after a ZoekInX call, so the search leaves P1 and P2 as the bounds of the
    ''' found element's text on line i.
    ''' </summary>
    Private Sub Actief()
        Dim SofiT, SofiTT, UitdLine, Pas2020 As String
        Dim E, E2, F2 As Integer
        ' Base for numbers handed out to duplicate or zero PersNr values. The first replacement is
        ' 9001, and the count is not reset between files in one run.
        Dim NieuwNr As Integer = 9000
        Dim Partjon As Boolean
        Try
            Fase = 0 : ErBnaam = ""
            SofiT = "" : SofiTT = "" : Pas2020 = "" : UitdLine = ""
            Fase = 2 : EmpLaatste = 0
            Waarschuwing = False

            ' Initialiseer de gegevens van de werknemers.
            ' Conform om beschikking sofinummer kunnen er geen identieke sofi's zijn.
            Fase = 4
            ' Clears the employee lookup table. Column 0 holds the formatted sofinummer, column 1
            ' the PersNr text, column 2 the assigned four-digit number and column 3 NumIV. EmpT
            ' counts the filled rows.
            For E = 1 To 5000
                Emps(E, 0) = "" : Emps(E, 1) = "" : Emps(E, 2) = "" : Emps(E, 3) = ""
            Next
            EmpT = 0
            ' The first two log lines show the target and the source folder, followed by a header
            ' and one line per selected message (columns 0, 1 and 4 of LV).
            LL.Items.Add(DoelPad) ' Doel
            LL.Items.Add(Bron) ' Bron
            LL.Items.Add("LA berichten die geldig zijn en geimporteerd zullen worden.")
            For E = 1 To LASelectDexLaatste
                LL.Items.Add(LV(0, E) & " - " & LV(1, E) & " - " & LV(4, E))
            Next
            Fase = 4
            ' LV(0, n) is the file name inside Bron. Only entries 1 to LASelectDexLaatste are
            ' processed.
            For E2 = 1 To LASelectDexLaatste
                Fase = 8
                ErBnaam = Bron & LV(0, E2)
                LL.Items.Add("Openen en lezen " & ErBnaam)
                LeesXML(ErBnaam, False) ' Alleen lezen, niet wegschrijven
                Fase = 20 : TA1 = ZoekInX("<LhNr>", 1, BerLaatste)
                If TA1 > 0 Then
                    Oude = Mid(Ber(TA1), P1, P2 - P1)
                    ' An 11-character number gets a leading zero. Only a 12-character value is
                    ' formatted: for example 123456789L01 becomes 1234.56.789.L.01, with the 10th
                    ' character replaced by the literal L. Any other length leaves WG(12)
                    ' unchanged and logs a warning.
                    If Len(Oude) = 11 Then Oude = "0" & Oude
                    If Len(Oude) = 12 Then
                        WG(12) = Microsoft.VisualBasic.Left(Oude, 4) & "." & Mid(Oude, 5, 2) & "." & Mid(Oude, 7, 3) & ".L." & Microsoft.VisualBasic.Right(Oude, 2) '  Werkgeversnummer met punten
                    Else
                        LL.Items.Add("LhNr is geen 12 posities. WORDT NIET OPGENOMEN: " & Oude)
                        Waarschuwing = True
                    End If
                Else
                    LL.Items.Add("GEEN LhNr=loonbelastingnummer GEVONDEN")
                    Waarschuwing = True
                End If
                Fase = 25 : TA1 = ZoekInX("<NmIP>", 1, BerLaatste) ' Naam Inhoudingsplichtige
                If TA1 > 0 Then
                    WG(1) = Mid(Ber(TA1), P1, P2 - P1)
                Else
                    LL.Items.Add("GEEM NmIP GEVONDEN")
                    Waarschuwing = True
                End If
                Fase = 30 : TA1 = 0 ' Als er meer ContPers voorkomen, vervallen die.
                TA1 = ZoekInX("<ContPers>", 1, BerLaatste)
                If TA1 > 0 Then
                    Oude = Mid(Ber(TA1), P1, P2 - P1) ' Naam Contactpersoon
                    WG(7) = Oude
                End If
                Fase = 35
                TA1 = ZoekInX("<TelNr>", 1, BerLaatste) ' Telefoonnummer Contactpersoon
                If TA1 > 0 Then
                    WG(8) = Mid(Ber(TA1), P1, P2 - P1)
                End If
                ' Zoek naar alle werknemers
                Fase = 40
                ' The end tag is searched from the start tag on, so employee blocks are only taken
                ' from inside this period section.
                TA1 = ZoekInX("<TijdvakAangifte>", 1, BerLaatste)
                TA2 = ZoekInX("</TijdvakAangifte>", TA1, BerLaatste)
                If TA1 = 0 Or TA2 = 0 Then
                    LL.Items.Add("GEEN ELEMENT TIJDVAKAANGIFTE GEVONDEN.")
                    Waarschuwing = True
                Else
                    ' Z2 starts at TA1 and afterwards holds the end of the last employee block, so
                    ' each search continues after the previous employee. The loop ends when no
                    ' further start tag is found before TA2.
                    Fase = 50 : Z2 = TA1 : Z1 = TA1
                    Do Until Z1 = 0
                        Z1 = ZoekInX("<InkomstenverhoudingInitieel>", Z2, TA2)
                        If Z1 > 0 Then
                            ' Employees are only processed when the block's closing tag is found.
                            ' Every field search below is limited to the lines Z1 to Z2 so it
                            ' cannot pick up a value from another employee.
                            Z2 = ZoekInX("</InkomstenverhoudingInitieel>", Z1, TA2)
                            If Z2 > 0 Then
                                Fase = 55 : Oude = Emp(32) ' Airod code niet bewaren, wordt in importprogramma gevuld.
                                Fase = 60 : Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                If Z3 > 0 Then SofiTT = Mid(Ber(Z3), P1, P2 - P1) ' Interne code derden
                                Fase = 61 : Z3 = ZoekInX("<NumIV>", Z1, Z2)
                                If Z3 > 0 Then Pas2020 = Mid(Ber(Z3), P1, P2 - P1) ' Volgnummer
                                ' SofiT is cleared for each employee, so an employee without a
                                ' valid 9-character number is stored with an empty sofinummer. For
                                ' example, 12345678 is padded to 012345678 and becomes
                                ' 0123.45.678.
                                Fase = 70 : SofiT = "" : Z3 = ZoekInX("<SofiNr>", Z1, Z2)
                                If Z3 > 0 Then
                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                    If Len(Oude) = 8 Then Oude = "0" & Oude
                                    If Len(Oude) = 9 Then SofiT = Microsoft.VisualBasic.Left(Oude, 4) & "." & Mid(Oude, 5, 2) & "." & Microsoft.VisualBasic.Right(Oude, 3)
                                    If Not Len(Oude) = 9 Then
                                        LL.Items.Add("Sofinummer is geen 9 posities. WORDT NIET OPGENOMEN: " & Oude)
                                        Waarschuwing = True
                                    End If
                                End If

                                Fase = 80
                                ' Machtigingsconstructie is niet van toepassing.
                                ' De inkomstenverhoudingen staan ook in deze constructie onder TA1 en TA2.
                                ' Dubbele sofinummers aanpasssen.
                                ' Zoek elke werknemer
                                Fase = 90
                                ' Fresh copy of the template for this employee. Emp(0) is cleared
                                ' because it receives the employee number below.
                                For E = 1 To 211 : Emp(E) = MasE(E) : Next
                                Emp(0) = ""

                                ' Nummer van de werknemer
                                Dim E3 As Integer
                                Dim Dubbel As Boolean
                                ' NummerOvernemen chooses between reusing the PersNr from the XML
                                ' and numbering employees in sequence.
                                If NummerOvernemen Then
                                    ' Neem van de werknemer het nummer over
                                    Dubbel = False
                                    Z3 = 0 : Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                    If Z3 > 0 Then
                                        Oude = Mid(Ber(Z3), P1, P2 - P1)
                                        ' Only the last four characters count. For example, PersNr
                                        ' 123456 gives 3456 and PersNr 12 gives 0012. A value of
                                        ' zero or a number already in Emps column 2 marks the
                                        ' employee as a duplicate.
                                        If Len(Oude) > 4 Then Oude = Microsoft.VisualBasic.Right(Oude, 4)
                                        If Val(Oude) > 0 Then Emp(0) = "0000" & Oude : Emp(0) = Microsoft.VisualBasic.Right(Emp(0), 4)
                                        If Val(Oude) = 0 Then Dubbel = True
                                        ' The check compares numerically, so 0012 and 12 count as
                                        ' the same number.
                                        For E3 = 1 To EmpT
                                            If Val(Emps(E3, 2)) = Val(Emp(0)) Then Dubbel = True
                                        Next
                                    Else
                                        Dubbel = True
                                    End If
                                    ' Duplicate or zero numbers get 9001, 9002 and so on. NieuwNr
                                    ' keeps counting over all files of this run.
                                    If Dubbel Then
                                        NieuwNr += 1 : Emp(0) = NieuwNr.ToString
                                        LL.Items.Add("WERKNEMERNR. DUBBEL OF EINDIGT OP NUL.  AANGEMAAKT ONDER  " & Emp(0))
                                        Waarschuwing = True
                                    End If
                                Else
                                    ' Nieuwe werknemersnummers aanmaken
                                    F2 = 0
                                    ' Without reuse, the next number is one above the highest
                                    ' already assigned. With 0001 and 0002 present, the employee
                                    ' gets 0003; the first employee gets 0001.
                                    For E3 = 1 To EmpT
                                        If Val(Emps(E3, 2)) > F2 Then F2 = Val(Emps(E3, 2))
                                    Next
                                    F2 += 1 : Emp(0) = "0000" & F2 : Emp(0) = Microsoft.VisualBasic.Right(Emp(0), 4)
                                End If

                                Fase = 94
                                ' The employee is registered before the remaining fields are read,
                                ' so later employees in this and later files are checked against
                                ' it.
                                EmpT += 1 : Emps(EmpT, 0) = SofiT : Emps(EmpT, 1) = SofiTT
                                Emps(EmpT, 2) = Emp(0) : Emps(EmpT, 3) = Pas2020
                                EmpNr = Emp(0)

                                LL.Items.Add("Opnemen Nr " & EmpT & " Sofi " & SofiT)
                                Emp(9) = SofiT : Emp(36) = "" : Emp(37) = Pas2020
                                ' Machtigingsconstructie is niet van toepassing.
                                ' Vervangen door Inkomstenverhoudingen die zijn verwijderd.
                                Z3 = ZoekInX("<LbTab>", Z1, Z2)
                                ' LbTab 940 is treated as the anonymous case: it fills a missing
                                ' surname and birth date below.
                                If Mid(Ber(Z3), P1, P2 - P1) = "940" Then
                                    Partjon = True
                                Else
                                    Partjon = False
                                End If
                                Fase = 100 : Z3 = ZoekInX("<Voorl>", Z1, Z2)
                                ' Emp(2) gets initials padded to at least 10 characters, followed
                                ' by the voorvoegsel. Initials without dots, such as JP, become
                                ' J.P. followed by spaces; initials that already contain a dot are
                                ' kept. A missing or empty Voorl element yields 10 spaces.
                                UitdLine = "          "
                                If Z3 > 0 Then
                                    UitdLine = ""
                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                    ' Bij Anonieme lonen punten toevoegen.
                                    E = InStr(Oude, ".") ' bevat dit punten
                                    If E > 0 Then UitdLine = Oude : GoTo VV1
                                    If Len(Oude) > 0 Then
                                        For F2 = 1 To Len(Oude)
                                            UitdLine &= Mid(Oude, F2, 1) & "."
                                        Next
                                        GoTo VV1
                                    End If
' VV0 and VV1 form a loop that appends spaces until the length reaches 10. Longer initials are
' left as they are.
VV0:                                UitdLine &= " "
VV1:                                If Len(UitdLine) < 10 Then GoTo VV0
                                End If
                                Fase = 106 : Z3 = ZoekInX("<Voorv>", Z1, Z2)
                                Oude = ""
                                If Z3 > 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
                                Emp(2) = UitdLine & Oude
                                '
                                Fase = 110 : Z3 = ZoekInX("<SignNm>", Z1, Z2) : Emp(1) = ""
                                If Z3 > 0 Then
                                    Emp(1) = Mid(Ber(Z3), P1, P2 - P1)
                                ElseIf Partjon Then
                                    Emp(1) = "Anoniem"
                                End If
                                Fase = 120 : Z3 = ZoekInX("<Gebdat>", Z1, Z2) : Emp(10) = "00/00/0000"
                                If Z3 > 0 Then
                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                    ' A date in the form YYYY-MM-DD is turned into DD/MM/YYYY by
                                    ' taking the last two, middle two and first four characters.
                                    Emp(10) = Microsoft.VisualBasic.Right(Oude, 2) & "/" & Mid(Oude, 6, 2) & "/" & Microsoft.VisualBasic.Left(Oude, 4)
                                ElseIf Partjon Then
                                    Emp(10) = "01/01/1955" : LL.Items.Add("GEBOORTEDATUM ANONIEM NIET GEVONDEN: 01/01/1955 ingevuld.")
                                    Waarschuwing = True
                                End If
                                ' Sekse
                                Fase = 130 : Emp(11) = "0M0001 Nederlandse"
                                Fase = 131 : Z3 = ZoekInX("<Gesl>", Z1, Z2)
                                If Z3 > 0 Then
                                    If Mid(Ber(Z3), P1, P2 - P1) = "2" Then Emp(11) = "0V0001 Nederlandse"
                                End If
                                Fase = 132
                                Try ' kan een fout geven
                                    Z3 = ZoekInX("<Nat>", Z1, Z2)
                                    Dim Las As String
                                    If Z3 > 0 Then
                                        Las = Mid(Ber(Z3), P1, P2 - P1)
                                        For E3 = 1 To NatnLaatste
                                            Fase = 133
                                            ' A Natn entry matches when the Nat code occurs after
                                            ' its first character. The new value keeps the gender
                                            ' prefix, adds the entry's last four characters, then
                                            ' the text before the separator that is fifth from the
                                            ' end.
                                            If InStr(Natn(E3), Las) > 1 Then
                                                ' Any error in this lookup is swallowed by the empty
                                                ' Catch, so the default nationality stays.
                                                Emp(11) = Emp(11).Substring(0, 2) & Natn(E3).Substring(Natn(E3).Length - 4) & " " & Natn(E3).Substring(0, Natn(E3).Length - 5)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                Catch
                                End Try
                                Fase = 140 : Z3 = ZoekInX("<Str>", Z1, Z2) : Emp(3) = ""
                                If Z3 > 0 Then Emp(3) = Mid(Ber(Z3), P1, P2 - P1)
                                Fase = 150 : Z3 = ZoekInX("<HuisNr>", Z1, Z2) : Emp(4) = ""
                                If Z3 > 0 Then Emp(4) = Mid(Ber(Z3), P1, P2 - P1)
                                Fase = 155 : Z3 = ZoekInX("<HuisNrToev>", Z1, Z2)
                                If Z3 > 0 Then Emp(4) &= " " & Mid(Ber(Z3), P1, P2 - P1)
                                Fase = 160 : Z3 = ZoekInX("<Pc>", Z1, Z2) : Emp(5) = ""
                                If Z3 > 0 Then Emp(5) = Mid(Ber(Z3), P1, P2 - P1)
                                Fase = 170 : Z3 = ZoekInX("<Woonpl>", Z1, Z2) : Emp(6) = ""
                                If Z3 > 0 Then Emp(6) = Mid(Ber(Z3), P1, P2 - P1)
                                ' The LandCd value is compared case-insensitively with the first
                                ' two characters of each Landen entry. The first match becomes
                                ' Emp(7); with no match the default remains.
                                Fase = 180 : Emp(7) = "NL - Nederland"
                                Try ' kan een fout geven
                                    Z3 = ZoekInX("<LandCd>", Z1, Z2)
                                    Dim Las As String
                                    If Z3 > 0 Then
                                        Las = Mid(Ber(Z3), P1, P2 - P1)
                                        For Each Land In Landen
                                            If Land.Substring(0, 2).ToUpper = Las.ToUpper Then
                                                Emp(7) = Land
                                                Exit For
                                            End If
                                        Next
                                    End If
                                Catch
                                End Try

                                Fase = 190 : Z3 = ZoekInX("<DatAanv>", Z1, Z2) : Emp(14) = "01/01/2000"
                                If Z3 > 0 Then
                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                    Emp(14) = Microsoft.VisualBasic.Right(Oude, 2) & "/" & Mid(Oude, 6, 2) & "/" & Microsoft.VisualBasic.Left(Oude, 4)
                                End If
                                ' Only a start date in ditJaar also stores its day and month as
                                ' DD/MM in Emp(61).
                                If Val(Microsoft.VisualBasic.Left(Oude, 4)) = ditJaar Then Emp(61) = Microsoft.VisualBasic.Right(Oude, 2) & "/" & Mid(Oude, 6, 2)
                                Fase = 200 : Z3 = ZoekInX("<SrtIV>", Z1, Z2) : Emp(70) = "15"
                                If Z3 > 0 Then Emp(70) = Mid(Ber(Z3), P1, P2 - P1)
                                ' The number of contracted hours per week falls back to the
                                ' employer's value WG(18).
                                Fase = 205 : Z3 = ZoekInX("<AantCtrcturenPWk>", Z1, Z2) : Emp(93) = WG(18)
                                If Z3 > 0 Then Emp(93) = Mid(Ber(Z3), P1, P2 - P1)
                                Fase = 210 : Z3 = ZoekInX("<CdAard>", Z1, Z2)
                                Dim Tint As Integer = Val(Mid(Ber(Z3), P1, P2 - P1))
                                ' Code 10 is remapped to 0 with a warning. Codes not listed in the
                                ' Select fall back to 01.
                                If Tint = 10 Then
                                    Tint = 0 : LL.Items.Add("Aard arbeidsverhouding, code 10 vervalt.  Voor werknemer " & Emp(0) & " is de code op Nvt gezet. Controleer bij: Werknemer > tab Sociaal.")
                                    Waarschuwing = True
                                End If
                                Select Case Tint
                                    Case 0 : Emp(40) = "00 Geen"
                                    Case 1 : Emp(40) = "01 Arbeidsovereenkomst"
                                    Case 4 : Emp(40) = "04 Deelvisser"
                                    Case 6 : Emp(40) = "06 Musicus/Artiest"
                                    Case 7 : Emp(40) = "07 Stagiair"
                                    Case 10 : Emp(40) = "10 WSW-er"
                                    Case 11 : Emp(40) = "11 Uitzendkracht"
                                    Case 18 : Emp(40) = "18 Publiekrechtelijke aanstelling"
                                    Case 21 : Emp(40) = "21 WSW beschut werk"
                                    Case 22 : Emp(40) = "22 WSW detachering bij reguliere werkgever"
                                    Case 23 : Emp(40) = "23 WSW begeleid werk"
                                    Case 24 : Emp(40) = "24 Participatiewet beschut werk"
                                    Case 79 : Emp(40) = "79 Opting-in regeling"
                                    Case 81 : Emp(40) = "81 Overige fictieve dienstbetrekkingen"
                                    Case 82 : Emp(40) = "82 Payrolling"
                                    Case 83 : Emp(40) = "83 BBL"
                                    Case Else
                                        Emp(40) = "01 Arbeidsovereenkomst"
                                End Select
                                ' The first field of Emp(41) maps CdInvlVpl A, B, D and E to 1, 2,
                                ' 4 and 5; anything else is 0. A CdOprOv of J then turns a
                                ' remaining 0 into 4.
                                Fase = 210 : Z3 = ZoekInX("<CdInvlVpl>", Z1, Z2) : Emp(41) = "0"
                                If Z3 > 0 Then
                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                    If UCase(Oude) = "A" Then
                                        Emp(41) = "1"
                                    ElseIf UCase(Oude) = "B" Then
                                        Emp(41) = "2"
                                    ElseIf UCase(Oude) = "D" Then
                                        Emp(41) = "4"
                                    ElseIf UCase(Oude) = "E" Then
                                        Emp(41) = "5"
                                    Else
                                        Emp(41) = "0"
                                    End If
                                End If
                                Fase = 215 : Z3 = ZoekInX("<CdOprOv>", Z1, Z2)
                                If Z3 > 0 Then
                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                    If UCase(Oude) = "J" Then
                                        If Emp(41) = "0" Then Emp(41) = "4"
                                    End If
                                End If
                                ' CdBepTd B gives 1 and any other CdBepTd value gives 0. Only when
                                ' CdBepTd is absent is IndArbovOnbepTd used, where J gives 0 and
                                ' anything else gives 1.
                                Fase = 220 : Dim Bep As String = "0" : Z3 = ZoekInX("<CdBepTd>", Z1, Z2)
                                If Z3 > 0 Then
                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                    If Oude = "B" Then Bep = "1" ' Onbepaalde tijd
                                Else
                                    Fase = 224 : Z3 = ZoekInX("<IndArbovOnbepTd>", Z1, Z2)
                                    If Z3 > 0 Then
                                        Oude = Mid(Ber(Z3), P1, P2 - P1)
                                        If Oude = "J" Then Bep = "0" Else Bep = "1" ' Onbepaalde tijd
                                    End If
                                End If
                                ' Dit getal is 0=bepaald, 1=onbepaald
                                Emp(41) &= ";" & Bep '  1 getal invullen
                                ' Codes other than O, S, Z and G pass through unchanged, and a
                                ' missing element gives 0.
                                Fase = 230 : Z3 = ZoekInX("<CdIncInkVerm>", Z1, Z2) : Oude = "0"
                                If Z3 > 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
                                If Oude = "O" Then Oude = "1"
                                If Oude = "S" Then Oude = "2"
                                If Oude = "Z" Then Oude = "3"
                                If Oude = "G" Then Oude = "4"
                                ' Dit getal staat voor Overeen, Statuut, Zelfstandig-Minist, Gewoon-minist 0,1,2,3,4
                                Emp(41) &= ";" & Oude
                                Emp(41) &= ";" & "0;0;0" ' nog geen gegevens in de aangifte
                                Emp(41) &= ";" & "0" ' nvt
                                Emp(41) &= ";" & "0" ' nvt
                                Emp(41) &= ";" & "0" ' nvt
                                Emp(41) &= ";" & "0" ' nvt
                                Fase = 261 : Oude = "N"
                                Z3 = ZoekInX("<IndSchriftArbov>", Z1, Z2)
                                If Z3 > 0 Then
                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                End If
                                ' Emp(41) always ends with 12 semicolon-separated fields. For
                                ' example A, B, no CdIncInkVerm and J, N for the last two
                                ' indicators give 1;1;0;0;0;0;0;0;0;0;1;0.
                                If Oude = "J" Then Emp(41) &= ";" & "1" Else Emp(41) &= ";" & "0"
                                Fase = 263 : Oude = "N" : Z3 = ZoekInX("<IndJrurennrm>", Z1, Z2)
                                If Z3 > 0 Then
                                    Oude = Mid(Ber(Z3), P1, P2 - P1) '  Jr ur of krt's niet van toepassing
                                End If
                                If Oude = "J" Then Emp(41) &= ";" & "1" Else Emp(41) &= ";" & "0"
                                ' Maps the listed FsIndFZ codes onto the indexes 0 to 12. Any code
                                ' not listed, including a missing element, stays 0.
                                Fase = 270 : Z3 = ZoekInX("<FsIndFZ>", Z1, Z2) : Oude = "0" : F2 = 0
                                If Z3 > 0 Then F2 = Val(Mid(Ber(Z3), P1, P2 - P1))
                                If F2 = 0 Then Oude = "0"
                                If F2 = 1 Then Oude = "1"
                                If F2 = 3 Then Oude = "2"
                                If F2 = 4 Then Oude = "3"
                                If F2 = 5 Then Oude = "4"
                                If F2 = 6 Then Oude = "5"
                                If F2 = 17 Then Oude = "6"
                                If F2 = 18 Then Oude = "7"
                                If F2 = 19 Then Oude = "8"
                                If F2 = 38 Then Oude = "9"
                                If F2 = 40 Then Oude = "10"
                                If F2 = 41 Then Oude = "11"
                                If F2 = 43 Then Oude = "12"
                                Emp(42) = Oude ' als getal
                                Fase = 280 : Z3 = ZoekInX("<CAO>", Z1, Z2) : Oude = "9999"
                                If Z3 > 0 Then ' Controleer juiste CAO
                                    UitdLine = Mid(Ber(Z3), P1, P2 - P1)
                                    UitdLine = Microsoft.VisualBasic.Left(UitdLine, 4)
                                    ' Only the first four characters are taken, and a non-numeric
                                    ' or zero value keeps 9999. Emp(45) then becomes the first Cao
                                    ' entry that starts with this code, or the bare code when none
                                    ' matches. The CAO match is also stored as the employer's
                                    ' WG(25), so the last employee with a match wins.
                                    If Val(UitdLine) < 10000 And Not Val(UitdLine) = 0 Then Oude = UitdLine
                                End If
                                For E = 1 To CaoLaatste
                                    If Microsoft.VisualBasic.Left(Cao(E), Len(Oude)) = Oude Then Oude = Cao(E) : WG(25) = Cao(E) : Exit For
                                Next
                                Emp(45) = Oude
                                Fase = 285 : Z3 = ZoekInX("<CdCaoInl>", Z1, Z2) : Oude = "9999"
                                If Z3 > 0 Then
                                    UitdLine = Mid(Ber(Z3), P1, P2 - P1)
                                    UitdLine = Microsoft.VisualBasic.Left(UitdLine, 4)
                                    If Val(UitdLine) < 10000 And Not Val(UitdLine) = 0 Then Oude = UitdLine
                                End If
                                ' Same lookup for CdCaoInl, without updating WG.
                                For E = 1 To CaoLaatste
                                    If Microsoft.VisualBasic.Left(Cao(E), Len(Oude)) = Oude Then Oude = Cao(E) : Exit For
                                Next
                                Emp(46) = Oude
                                Fase = 290 : Z3 = ZoekInX("<LbTab>", Z1, Z2) : Oude = "012"
                                If Z3 > 0 Then
                                    Oude = Mid(Ber(Z3), P1, P2 - P1)
                                    ' Only a three-character LbTab is decoded; its digits set
                                    ' several Emp fields in LbTabZoeken.
                                    If Len(Oude) = 3 Then Call LbTabZoeken(Oude)
                                End If
                                ' Emp(60) defaults to 1 and becomes 0 only on an explicit N.
                                Fase = 300 : Z3 = ZoekInX("<IndLhKort>", Z1, Z2) : Emp(60) = "1"
                                If Z3 > 0 Then If Mid(Ber(Z3), P1, P2 - P1) = "N" Then Emp(60) = "0"
                                ' Emp(58) starts with the new-style pattern; any IndZW value other
                                ' than J switches it to the all-zero pattern.
                                Fase = 305 : Z3 = ZoekInX("<IndZW>", Z1, Z2) : Emp(58) = "000010000000000000000000000000" ' Nieuw, ziekteverzuim via APP
                                If Z3 > 0 Then If Not Mid(Ber(Z3), P1, P2 - P1) = "J" Then Emp(58) = "000000000000000000000000000000"
                                Fase = 310
                                If Verloontijdvak = 1 Then Emp(90) = "2" Else Emp(90) = "0"
                                ' Emp(80) holds four flag characters. Each of the four AVR
                                ' indicators set to J writes a 1 at its position, 1 to 4, through
                                ' VervangDeelString.
                                Fase = 320 : Emp(80) = "0000"
                                ' AVR wordt altijd niet uitgekeerd. AVR wordt altijd aangehouden
                                Z3 = ZoekInX("IndAvrLkvOudrWn", Z1, Z2) ' Indicatorm of avr en Uitgekeerd in loon staat
                                If Z3 > 0 Then If Mid(Ber(Z3), P1, P2 - P1) = "J" Then Emp(80) = VervangDeelString(Emp(80), 1, "1")
                                Z3 = ZoekInX("IndAvrLkvAgWn", Z1, Z2)
                                If Z3 > 0 Then If Mid(Ber(Z3), P1, P2 - P1) = "J" Then Emp(80) = VervangDeelString(Emp(80), 2, "1")
                                Z3 = ZoekInX("IndAvrLkvDgBafSb", Z1, Z2)
                                If Z3 > 0 Then If Mid(Ber(Z3), P1, P2 - P1) = "J" Then Emp(80) = VervangDeelString(Emp(80), 3, "1")
                                Z3 = ZoekInX("IndAvrLkvHpAgWn", Z1, Z2)
                                If Z3 > 0 Then If Mid(Ber(Z3), P1, P2 - P1) = "J" Then Emp(80) = VervangDeelString(Emp(80), 4, "1")
                                ' Zoek naar loonbeslaglast bij dit beeindigd dienstverband.
                                ' Nu alleen sw bekijken
                                Fase = 400
                                Z3 = ZoekInX("<LbTab>", Z1, Z2)
                                If Mid(Ber(Z3), P1, P2 - P1) = "940" Then
                                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                                    Dim Las As Integer = Z3
                                    ' Partjon, of sofinummer aangifteplichtige
                                    ' Als er een LbTab 940 is en PersNr aangifteplichtige. Deze gegevens staan opgenomen in meerdere inhoudingsplichtigen.
                                    ' Als de aangifteplichtige bekend is, staat deze in inhoudingsplichtige op Loon > Salarisstandbestanden
                                End If
                                '
                                ErBnaam = Pad & WgNr & "\" & WgNr & "EM" & Emp(0) & ".dat"
                                ' The record is written before the optional wage data below, and
                                ' its number is added to EmpDex.
                                SchrijfImportEmp(ErBnaam)
                                EmpLaatste += 1 : EmpDex(EmpLaatste) = Emp(0)
                                Fase = 720 : Oude = "" : UitdLine = ""
                                ' With Klk set, the LnInGld value is placed with ImpLK in the
                                ' first column of Wlk for the wage-code write below.
                                If Klk Then ' Er staat netto loon van de werknemer in de beschikking 1f
                                    Z3 = ZoekInX("<LnInGld>", Z1, Z2)
                                    If Z3 > 0 Then
                                        Wlk(1, 1) = ImpLK
                                        Wlk(2, 1) = Mid(Ber(Z3), P1, P2 - P1)
                                    End If
                                End If
                                ' Kopieer de tijdelijke LK/ML bestanden naar de wg-directory wgNr\WgNrEMnnnn.dat
                                Fase = 725
                                ' SchrijfLooncodesWn takes no argument, so the LK file name is
                                ' placed in ErBnaam before the call.
                                ErBnaam = Pad & WgNr & "\" & WgNr & "LK" & Emp(0) & ".dat"
                                SchrijfLooncodesWn()
                            End If
                        End If
                    Loop
                End If
            Next

            ' Schrijf nog WGSTAM weg
            Fase = 795 : SchrijfWgStam()
            ' The message box is shown once for all files; the uppercase lines in LL hold the
            ' details.
            If Waarschuwing Then
                MessKop = "SelnoDor Import Derden"
                MessBody = "Er zijn meldingen. Lees het logboek op regels met hoofdletters."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' The Next button is enabled only after all selected files have been processed and
            ' WGSTAM has been written.
            cmd_Volgende.Enabled = True
        Catch exc As Exception
            ErModule = "LS_Imp3en - frm7WgEmps - Actief" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes Emp(1) to Emp(211) one per line, each wrapped in double quotes; Emp(0), the number,
    ''' only appears in the file name. The load routine strips these quotes again when it reads the
    ''' template.
    ''' </summary>
    Private Sub SchrijfImportEmp(Bestandsnaam As String)
        Try
            ErBnaam = Bestandsnaam
            Using SR As New IO.StreamWriter(ErBnaam)
                ' The count of 211 matches the size of MasE and the copy loop in Actief.
                For JJ = 1 To 211
                    SR.Write("""" & Emp(JJ) & """" & System.Environment.NewLine)
                Next
                SR.Flush()
            End Using

        Catch exc As Exception
            ErModule = "LS_Imp3en - frm7WgEmps - SchrijfImportEmp" : ErPres()
        End Try
    End Sub

#Region "Buttonkliks"
    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Opens the online help page for importing employees with the system's default
            ' handler.
            Process.Start("http://www.helpdesk.example/html/helpdesk/Importeren_Werknemers.htm")
        Catch exc As Exception
            ErModule = "LS_Imp3en - frm7WgEmps - cmd_Help_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Ends the whole application, not just this form.
            QuitApplication()
        Catch exc As Exception
            ErModule = "LS_Imp3en - frm7WgEmps - cmd_Einde_Click" : ErPres()
        End Try
    End Sub

    Private Sub CmdVorige_Click(sender As Object, e As EventArgs) Handles CmdVorige.Click
        Try
            ' Goes back one step by showing the options form before this one closes.
            Frm6Opties.Show()

            Me.Close()
        Catch exc As Exception
            ErModule = "LS_Imp3en - frm7WgEmps - cmd_Vorige_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Decodes a three-digit LbTab code into Emp fields. Whole-code matches come first, then the
    ''' first digit sets Emp(71), the second digit Emp(68) and the third digit Emp(90). For example
    ''' 221 sets Emp(76) to 1, Emp(68) to 1 and, through its third digit 1, Emp(90) to 3; 940 only
    ''' sets Emp(59).
    ''' </summary>
    Private Sub LbTabZoeken(inho As String)
        Try
            Fase = 0
            If inho = "220" Then Emp(72) = "1"
            If inho = "210" Then Emp(75) = "1"      ' Studenten
            If inho = "221" Then Emp(76) = "1"
            If inho = "226" Then Emp(71) = "4"
            If inho = "227" Then Emp(71) = "11"
            If inho = "228" Then Emp(71) = "3"
            If inho = "940" Then Emp(59) = "2" ' Bijzonder
            ' Dit zijn geen onbepaald, maar mag vooralsnog. Zie beschikking.
            If Microsoft.VisualBasic.Left(inho, 1) = "3" Then Emp(71) = "1"      ' Incomp
            If Microsoft.VisualBasic.Left(inho, 1) = "5" Then Emp(71) = "2"      ' Pensioen
            If Microsoft.VisualBasic.Left(inho, 1) = "6" Then Emp(71) = "3"      ' Nabestaanden. LbTab staat ook op 940
            If Microsoft.VisualBasic.Left(inho, 1) = "7" Then Emp(71) = "10"     ' Pensioen
            ' A second digit of 2 sets Emp(68); any other second digit leaves it unchanged.
            If Mid(inho, 2, 1) = "2" Then Emp(68) = "1"    ' Opzegging gezag minderjarige
            ' Third digits 0 and 6 to 9 leave Emp(90) unchanged.
            If Mid(inho, 3, 1) = "3" Then Emp(90) = "1"    ' Vakantieuitkering verv scheepsinv
            If Mid(inho, 3, 1) = "4" Then Emp(90) = "2"    ' Bijzondere beloning verv scheepsinv
            If Mid(inho, 3, 1) = "1" Then Emp(90) = "3"    ' Ontslaguitkering verv scheepsinv
            If Mid(inho, 3, 1) = "5" Then Emp(90) = "4"    ' Ontslav lid raad beheer scheepsinv
            If Mid(inho, 3, 1) = "2" Then Emp(90) = "0"    ' Gewoon loon
        Catch exc As Exception
            ErModule = "LS_Imp3en - frm7WgEmps - LbTabZoeken" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 0 : ErBnaam = ""
            MessKop = "SelnoDor Imnport Derden"
            MessBody = "Het is mogelijk dat namen met bijzondere leestekens door u aangepast moeten worden."
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Fase = 7
            ' The stored menu choice and the user settings are saved before the settings program
            ' starts, so it can read them on launch.
            instellingen.keuzeMenu = "VanJaarX"
            instellingen.WriteFile(gebruiker)
            Fase = 11 ' Start de instellingen, die het volgende formulier opent.
            ErBnaam = "Instell.exe"
            ' Starts instell.exe from Pad with the login name as argument, then ends this
            ' application.
            Shell(Pad & "instell.exe " & gebruiker.loginNaam, AppWinStyle.NormalFocus)
            QuitApplication()
        Catch exc As Exception
            ErModule = "LS_Imp3en - frm7WgEmps - Cmd_Volgende" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds a wait line to the log and repaints the form twice.
    ''' </summary>
    Private Sub Frm7WgEmps_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            LL.Items.Add("Moment a.u.b. ")
            Refresh() : Refresh()
        Catch
        End Try
    End Sub
#End Region

End Class
