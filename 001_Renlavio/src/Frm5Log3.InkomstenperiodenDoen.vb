' Builds parts of a RENLAVIO XML declaration through the shared Writer and runs the form that
' shows progress during that step. RenlavioInkomstenperiodenDoen reads one employee's bookings and
' keeps those dated in the period being declared. For each kept booking it writes an income-period
' block, adding the employee details once. If the employee ends with no closed period, their
' number is listed in FF and Rubriek7 is called once more with its fourth argument True.
' RenlavioRubriek4Levering and RenlavioRubriek5AdministratieveEenheidRENLAVIO write the delivery
' header and the administrative-unit elements. State passes through shared fields such as SL, lsf,
' Oude and Fase, and through the message lists LL and FF; the Load handler fills FF's heading
' before any employee is added.
Option Explicit On
Imports System.IO
Imports SelnoDor.GeneralFunctions
Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the current employee (WgNr, EmpNr). Per counts Rubriek7 calls for this employee, and
    ''' Peri counts closed &lt;/inkomstenperiode&gt; elements; when Peri stays 0 the fallback after
    ''' the loop runs.
    ''' </summary>
    Public Sub RenlavioInkomstenperiodenDoen()
        Try
            Dim oId As Integer
            Dim Per As Integer = 0          'Teller deelnemers
            Dim Peri As Integer = 0         'Per inkomstenperiode
            Dim geenPensIntussen As Boolean = False
            ' Fase is set before each step, so the shared value holds the step reached when the
            ' catch calls ErPres.
            Fase = 301
            DatumEindVoorgaandeBoeking = ""
            VorigeIpDatumAanvang = ""
            VorigeIpDatumEinde = ""
            BoekingLeeg()
            ' After this read, lsf(1,1) = "LEEG" means there is no slip data: the booking loop is
            ' skipped and the code goes straight to the fallback.
            LeesSlipFile(WgNr, EmpNr)
            ' Resetting IPDatumEinde keeps the later end-date comparison from firing until the
            ' value is set again.
            IPDatumEinde = Nothing
            Fase = 303
            ErBnaam = EN.ToString
            Fase = 305
            TN = Renlavio.AangifteTijdvak
            Fase = 305
            If lsf(1, 1) <> "LEEG" Then
                Fase = 306
                'Er is een Inkomstenperiode
                Fase = 307
                Dim BoekNr As Integer = 0
                BoeknEind = False
                Per = 0
                Fase = 309
                ' Bookings are numbered from 1 and LeesBoeking fills SL. The loop stops at the
                ' first number whose SL(1,1) is "LEEG", so a gap in the numbering ends the scan.
                Do Until BoeknEind = True
                    Fase = 311
                    BoekNr += 1
                    Fase = 6054
                    LeesBoeking(BoekNr)
                    If SL(1, 1) = "LEEG" Then
                        BoeknEind = True
                    Else
                        Fase = 6056
                        Dim IX As Integer
                        oId = -1
                        ' Finds the first of the 13 LaTV periods (column 0 start, column 1 end)
                        ' that contains the booking date SL(1,3), with both ends included. QQ is
                        ' the number of days from the start to the booking and KK the days from
                        ' the booking to the end, so both are non-negative only inside the range.
                        ' If no period matches, oId stays -1 and the booking is ignored.
                        For IX = 0 To 12
                            Dim QQ As Double
                            Dim KK As Double
                            QQ = DateDiff("d", CDatum(LaTV(IX, 0), "00/00/0000"), CDatum(SL(1, 3), "00/00/0000"))
                            KK = DateDiff("d", CDatum(SL(1, 3), "00/00/0000"), CDatum(LaTV(IX, 1), "00/00/0000"))
                            If QQ >= 0 And KK >= 0 Then
                                oId = IX
                                Exit For
                            End If
                        Next
                        ' Only bookings in the period being declared are written, and
                        ' AangifteTijdvak uses the same 0-based index as the LaTV rows.
                        If oId = Renlavio.AangifteTijdvak Then
                            If SL(10, 10) = "VAD" Then
                                ' For "VAD" bookings the amount in SL(5,4) is scaled by 100/90 and
                                ' rounded to two decimals, so 90 becomes 100 and 45 becomes 50.
                                ' The result is written back into SL, so later writers see the
                                ' scaled value.
                                SL(5, 4) = AfrondXDec(Val(SL(5, 4)) * 100 / 90, 2).ToString
                            End If
                            geenPensIntussen = False
                            Fase = 407
                            'Er is vooraf gecontroleerd op een 'blanco' of 'onbekend' ProductCode
                            'Maar nu worden alleen de goede Boekingen meegenomen (zover nog aanwezig t/m deze correctie maar NIET bij sub RenlavioRubriek4ZVWInkomstenperiode(X, Per, False)!)
                            Dim Geen_Pensioengegevens As Boolean = False
                            Dim i As Integer
                            ' Checks column 15 of every booking row from row 1 up to the row
                            ' before "EINDESLIP" against each of ProductCode(1..PCodelaatste). A
                            ' single hit sets the flag and ends both loops.
                            For i = 1 To PCodelaatste Step 1
                                Dim j As Integer = 0
                                Do While SL(j + 1, 1) <> "EINDESLIP"
                                    j = j + 1
                                    If SL(j, 15) = ProductCode(i) Then
                                        Geen_Pensioengegevens = True
                                        Exit Do
                                    End If
                                Loop
                                If Geen_Pensioengegevens Then Exit For
                            Next i
                            If Geen_Pensioengegevens = False Then
                                Oude = EmpDex(EmpT)
                                ' When no code matched, a booking dated differently from
                                ' IPDatumEinde still sets the flag, after slashes are turned into
                                ' dashes for the compare. That booking is logged in LL and marked
                                ' through geenPensIntussen for Rubriek7.
                                If SL(1, 3).Replace("/", "-") <> IPDatumEinde And IPDatumEinde <> Nothing Then
                                    Geen_Pensioengegevens = True
                                    'ne 392000 de controle is omgekeerd!
                                    LL.Items.Add(EmpDex(EmpT) & " Boeking zonder pensioengegevens toch doen ")
                                    geenPensIntussen = True
                                End If
                            End If
                            If EN = 53 Then
                                Fase = 409
                            End If
                            Fase = 409
                            Dim TweedeZonderPensioengegevens As Boolean = False
                            If Geen_Pensioengegevens = False Then
                                'ne 392000 de controle is omgekeerd
                                'Haal de 1e boeking uit de tweede boeking
                                Dim Regel As Integer = 0
                                ' Regel stops on the index of this booking's "EINDESLIP" row,
                                ' counting from row 0. The lsf row after it is compared with this
                                ' booking's first row on columns 3 and 2, and a match means the
                                ' same booking follows, so this one is not written.
                                Do While SL(Regel, 1) <> "EINDESLIP"
                                    Regel += 1
                                Loop
                                If SL(1, 3) = lsf(Regel + 1, 3) And SL(1, 2) = lsf(Regel + 1, 2) Then
                                    ' de tweede boeking is identiek aan de eerste
                                    TweedeZonderPensioengegevens = True
                                    LL.Items.Add(EmpDex(EmpT) & " Eerste boeking zonder pensioengegevens wordt overgeslagen en er komt een tweede ")
                                Else
                                    TweedeZonderPensioengegevens = False
                                End If
                            End If
                            Fase = 413
                            If TweedeZonderPensioengegevens = False Then
                                ' Per rises only when a block was started here, so Per = 1 marks
                                ' the first written booking of this employee.
                                RenlavioRubriek7Inkomstenperiode(Renlavio.AangifteTijdvak, Geen_Pensioengegevens, Per, False, geenPensIntussen)
                                Per += 1
                            End If

                            If Per = 1 Then
                                Fase = 414
                                ' Employee details are written once, after the first income-period
                                ' block and only while no block has been closed yet; with
                                ' CodeMeetelling "nee" they are left out.
                                If CodeMeetelling <> "nee" Then
                                    If Peri = 0 Then
                                        RenlavioRubriek9Werknemergegevens(Renlavio.AangifteTijdvak)
                                    End If
                                Else
                                    Oude = EmpDex(EmpT)
                                End If
                            End If
                            Fase = 415
                            ' When the flag is still False and at least two blocks were started,
                            ' only a log line is added and Peri does not rise. Otherwise the block
                            ' is closed and counted, unless it was skipped as a duplicate.
                            If Geen_Pensioengegevens = False And Per >= 2 Then
                                LL.Items.Add(EmpDex(EmpT) & " Tweede boeking zonder pensioengegevens wordt overgeslagen ")
                            Else
                                If TweedeZonderPensioengegevens = False Then
                                    Writer.WriteLine(Tabs(4) & "</inkomstenperiode>")
                                    'ne 412000
                                    Peri = Peri + 1
                                End If
                            End If

                        End If 'Tijdvak = xRenlavio.AangiftijdvakNu
                    End If  '  If SL(1, 1) = "LEEG " Then EmpDex(EmpT) = "LEEG"
                Loop '  Until BoeknEind = True
            End If  ' If lsf(1, 1) <> "LEEG" Then
            Fase = 401
            ' With no closed income period, the employee number goes under the FF heading set in
            ' the Load handler. The booking data is then cleared and Rubriek7 is called with zero
            ' counters and its fourth argument True.
            If Peri = 0 Then
                LTe = EmpNr
                FF.Items.Add(LTe)
                BoekingLeeg()
                RenlavioRubriek7Inkomstenperiode(Renlavio.AangifteTijdvak, False, 0, True, False)
            End If
        Catch ex As Exception
            ' Any exception ends the routine here, and the employee's remaining bookings are not
            ' processed; ErModule names the routine for ErPres.
            ErModule = "APGolp - FrmLog3 - RenlavioInkomstenperiodenDoen"
            ErPres()
        End Try
    End Sub


    Private Sub FrmLog2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Fase = 0
        ErBnaam = ""
        Try
            ' F1 and F2 both open helplink through the shell, and SuppressKeyPress keeps the key
            ' from reaching the focused control.
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                System.Diagnostics.Process.Start(helplink)
                e.SuppressKeyPress = True
            End If

        Catch ex As Exception
            ErModule = "APGolp - FrmLog3 - FrmLog3_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub FrmLog3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A failing BringToFront is ignored so it cannot stop the rest of the setup; it is
            ' tried again at the end.
            Try
                Me.BringToFront()
            Catch exc As Exception
            End Try
            PB1.Visible = True
            ToolStripStatusLabel1.Visible = False
            cmdOK.Enabled = False
            CmdTerug.Enabled = False
            ' cmdOK and CmdTerug start disabled, and cmdX is disabled only when AllTheWay is True.
            If AllTheWay = True Then cmdX.Enabled = False Else cmdX.Enabled = True
            Fase = 0
            ErBnaam = ""
            ' The shared Oude serves as scratch space to build the label text, with carriage
            ' returns between lines.
            Oude = "Nu wordt de aangifte werkelijk samengesteld."
            Oude += vbCr
            Oude += "Als er fouten worden geconstateerd dan wordt dat gemeld en worden die fouten meegeprint op de volgende print."
            Oude += vbCr
            Oude += "U kunt in het volgende scherm printen en al dan niet de werkelijke aangifte maken."
            Oude += vbCr
            Oude += "Bovenaan het volgende scherm vindt u ook een knop naar LogiPoort voor het"
            Oude += vbCr
            Oude += "verzenden van de aangifte."
            label3.Text = Oude
            Fase = 6
            Me.Text = "Samenstellen XML bestand " & Jaar & "  " & WgNaam
            ' These heading lines come first in FF, and RenlavioInkomstenperiodenDoen adds
            ' employee numbers below them.
            FF.Items.Add("Van onderstaande werknemers zijn geen boekingen gevonden terwijl hij/zij wel in dienst is. ")
            FF.Items.Add("U wordt verzocht te controleren bij Werknemer Tab Sociaal Veld Code OLP-soort-regel.")
            FF.Items.Add("LogiSal neemt dan een leeg record op.")
            Try
                Me.BringToFront()
            Catch exc As Exception
            End Try
        Catch ex As Exception
            ErModule = "APGolp - FrmLog3 - FrmLog3_Load"
            ErPres()
        End Try
    End Sub

    Private Sub cmdX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdX.Click
        Try
            ' SchrijfOpenModuleFix is called with False and a key made of "RENLAVIO" plus the
            ' login name before the application quits.
            SchrijfOpenModuleFix(False, "RENLAVIO" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "APGolp - FrmLog3 - CmdX_click"
            ErPres()
        End Try
    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            PB1.Visible = False
            ToolStripStatusLabel1.Visible = True
            cmdOK.Enabled = False
            CmdTerug.Enabled = False
            cmdX.Enabled = False
            ' Refresh repaints the changed controls before the next form opens. The catch
            ' re-enables the buttons so the user can try again after an error.
            Me.Refresh()
            VanHist = False
            Frm6PrLA.Show()
            Me.Close()
        Catch ex As Exception
            cmdOK.Enabled = True
            CmdTerug.Enabled = True
            cmdX.Enabled = True
            ErModule = "APGolp - FrmLog3 - CmdOK_click"
            ErPres()
        End Try
    End Sub

    Public Sub RenlavioRubriek4Levering()
        Try
            LL.Items.Add("RenlavioVolgnr = " & GetPeriodeNo())
            XmlTijdstip = DatumTijdVoorXml()
            ' Each WriteLine with a placeholder uses TextWriter composite formatting, which puts
            ' the argument into {0}.
            Writer.WriteLine(Tabs(2) & "<nummerLeverancier>{0}</nummerLeverancier>", xRenlavioRelatie)
            Writer.WriteLine(Tabs(2) & "<periode>{0}</periode>", GetPeriodeNo())
            Writer.WriteLine(Tabs(2) & "<volgnummer>{0}</volgnummer>", RenlavioVolgInXml)
            ' No argument is passed here, so the year is formatted into the text first, giving
            ' "RENLAVIO", then the year value, then ".01".
            Writer.WriteLine(Tabs(2) & String.Format("<versieBericht>RENLAVIO{0}.01</versieBericht>", GetAssemblyVersionYear()))
            Writer.WriteLine(Tabs(2) & "<datumtijdLeveringaanmaak>{0}</datumtijdLeveringaanmaak>", XmlTijdstip)
            Writer.WriteLine(Tabs(2) & "<soort>R</soort>")
            ' T marks a test delivery and P a production one.
            Writer.WriteLine(Tabs(2) & "<type>{0}</type>", If(TestleveringRenlavio = True, "T", "P"))
            Writer.WriteLine(Tabs(2) & "<naamLeverancier>{0}</naamLeverancier>", TekenCheck(xRenlavioLeverancier, 45))

            Writer.WriteLine(Tabs(2) & "<gebruiktSoftwarepakket>LogiSal</gebruiktSoftwarepakket>")
            Writer.WriteLine(Tabs(2) & "<versieSoftwarepakket>{0}</versieSoftwarepakket>", GetAssemblyVersion().Replace(".", ""))
            Writer.WriteLine(Tabs(2) & "<referentieLevering>{0}</referentieLevering>", GetReferentieLevering())
        Catch ex As Exception
            ErModule = "APGolp - FrmLog3 - Sub RenlavioRubriek4Levering"
            ErPres()
        End Try
    End Sub
    Public Function GetPeriodeNo() As String
        ' AangifteTijdvak is 0-based. Adding 1, prefixing "0" and keeping the last two characters
        ' gives a two-digit period appended to ditJaar; for example 2 gives "03" and 11 gives
        ' "12".
        Dim retVal As String = "0" & (AangifteTijdvak + 1).ToString()
        retVal = ditJaar.ToString & retVal.Substring(retVal.Length - 2, 2)
        Return retVal
    End Function

    ''' <summary>
    ''' Builds a reference from letter-tagged parts: K with LogiKlantnr minus its first character, W
    ''' with WgNr, J with the last two characters of Jaar, T with XOpslagVolgNr, and L with the same
    ''' dot-free WG(12) used as loonheffingennummer. Anything past 32 characters is cut off. There
    ''' is no Try here, so an empty LogiKlantnr raises into the caller's handler.
    ''' </summary>
    Public Function GetReferentieLevering() As String
        Dim retVal As String = ""
        retVal = retVal & "K" & LogiKlantnr.Substring(1)
        retVal = retVal & "W" & WgNr
        retVal = retVal & "J" & Strings.Right(Jaar, 2)
        retVal = retVal & "T" & XOpslagVolgNr
        retVal = retVal & "L" & PuntenWeg(WG(12))
        If Len(retVal) > 32 Then retVal = Strings.Left(retVal, 32)
        Return retVal
    End Function

    Public Sub RenlavioRubriek5AdministratieveEenheidRENLAVIO()
        Try
            ' Only the opening tag is written here.
            Writer.WriteLine(Tabs(2) & "<administratieveEenheid>")
            Dim Aansluitnummer As String = ""
            ' A number shorter than 10 characters is a fatal error. It is logged, FataalFout is
            ' set, Pft counts it and the first 20 messages are kept in PrFouten, and an empty
            ' aansluitnummer element is still written.
            If wgAansluitnummer.Length < 10 Then
                LTe = "FATAAL: Aansluitnummer klopt niet " & wgAansluitnummer
                LL.Items.Add(LTe)
                FataalFout = True
                Pft += 1
                If Pft <= 20 Then
                    PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                End If
                Me.Refresh()
            Else
                ' Otherwise the last nine characters are kept and leading zeros are removed, so
                ' "1000012345" gives "000012345" and then "12345". The length guard keeps an
                ' all-zero value from failing and leaves it empty.
                Aansluitnummer = wgAansluitnummer.Substring(wgAansluitnummer.Length - 9)
            End If
            While Aansluitnummer.Length > 0 AndAlso Aansluitnummer.Substring(0, 1) = "0"
                Aansluitnummer = Aansluitnummer.Substring(1)
            End While
            Writer.WriteLine(Tabs(3) & "<aansluitnummer>{0}</aansluitnummer>", Aansluitnummer)
            Fase = 503
            Dim strNrOpdr As String = "1002"
            ' The menu check comes last, so keuzeMenu "81" gives 1011 even for sector "018"; every
            ' other case stays 1002.
            If SectorID = "018" Then strNrOpdr = "1003"
            If instellingen.keuzeMenu = "81" Then strNrOpdr = "1011"
            Writer.WriteLine(Tabs(3) & "<nummerOpdrachtgever>{0}</nummerOpdrachtgever>", strNrOpdr)
            Dim strPeriodiciteit As String = ""
            ' Val reads the leading number of the code. Below 13 gives MND, 13 to 54 gives VWK and
            ' exactly 90 gives JAA; anything else, such as 60 or 91, gives HJR, and a non-numeric
            ' code reads as 0 and gives MND.
            If Val(TijdvakcodeDezeAangifte) < 13 Then
                strPeriodiciteit = "MND"
            ElseIf Val(TijdvakcodeDezeAangifte) < 55 Then
                strPeriodiciteit = "VWK"
            ElseIf Val(TijdvakcodeDezeAangifte) = 90 Then
                strPeriodiciteit = "JAA"
            Else
                strPeriodiciteit = "HJR"
            End If
            Writer.WriteLine(Tabs(3) & "<periodiciteit>{0}</periodiciteit>", strPeriodiciteit)
            Fase = 507
            ' DatAanvTv is read as day, separator, month, separator, four-digit year and
            ' rearranged into year-month-day. The result is also kept in AEddAanvTijdv.
            AEddAanvTijdv = Strings.Right(DatAanvTv, 4) & "-" & Mid(DatAanvTv, 4, 2) & "-" & Strings.Left(DatAanvTv, 2)
            Writer.WriteLine(Tabs(3) & "<datumAanvangTijdvak>{0}</datumAanvangTijdvak>", AEddAanvTijdv)
            Fase = 507
            Oude = Strings.Right(DatEindTv, 4) & "-" & Mid(DatEindTv, 4, 2) & "-" & Strings.Left(DatEindTv, 2)
            Writer.WriteLine(Tabs(3) & "<datumEindeTijdvak>{0}</datumEindeTijdvak>", Oude)
            Writer.WriteLine(Tabs(3) & "<loonheffingennummer>{0}</loonheffingennummer>", PuntenWeg(WG(12)))
            Fase = 5072
            X = vbTab & vbTab '2 tabs
            ' WG(35) replaces WG(1) only when it has more than two characters after trimming.
            Oude = Trim(WG(1))
            Oude2 = Trim(WG(35)) ' Dit Is de volledige responsible naam
            If Len(Oude2) > 2 Then Oude = Oude2
            Dim Schoon As String = ""
            Dim P As Integer 'Pointer een plaats in de String
            ' Characters 147 and 148 and every ampersand are dropped, because the name goes into
            ' the XML unescaped and a bare ampersand would break the markup.
            For P = 1 To Len(Oude)
                If Mid(Oude, P, 1) <> Chr(147) And Mid(Oude, P, 1) <> Chr(148) And Mid(Oude, P, 1) <> "&" Then Schoon = Schoon & Mid(Oude, P, 1)
            Next P
            Oude = Schoon
            Writer.WriteLine(Tabs(3) & "<naamInhoudingsplichtige>{0}</naamInhoudingsplichtige>", Oude)
        Catch ex As Exception
            ErModule = "APGolp - FrmLog3 - Sub RenlavioRubriek5AdministratieveEenheidRENLAVIO"
            ErPres()
        End Try
    End Sub


End Class
