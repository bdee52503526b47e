' Builds the pension declaration as an XML file for the current declaration period. Log3Actief
' drives the whole run: it totals the amount due, writes the start of the document, walks the
' employee list to decide who is included, closes the open elements and then rewrites the file in
' a new line order. The StreamWriter field is shared with XmlRegelEen, so Log3Actief must open it
' before that call. The form's Load prepares the labels and buttons, the OK button hands over to
' the next form, and the X button ends the application.
Imports System.IO
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdX As System.Windows.Forms.Button
    Friend WithEvents LL As System.Windows.Forms.ListBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents PB1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CmdTerug As Button

    ''' <summary>
    ''' Log3Actief creates this writer twice, once for the first draft of the file and once for the
    ''' rewritten version, and closes it after each.
    ''' </summary>
    Private myStreamWriter As StreamWriter
    ''' <summary>
    ''' Decides per employee whether that employee is written; Log3Actief sets it to False at the
    ''' start of each pass through the employee loop.
    ''' </summary>
    Private Aangeven As Boolean
    Private PATotIkvReg() As Integer
    Private DatumEindVoorgaandeBoeking As String
    Private IPDatumEinde As String
    Private DitIsEenNihilAangifte As Boolean
    Private IPDatumAanvang As String
    Private Conditie1512 As Boolean
    Private Conditie1513 As Boolean
    Private Conditie1514 As Boolean
    Private IVIDatumEinde As Boolean

    Public Sub Log3Actief()

        Try

            ' ReDim gives indices 0 to PCodelaatste + 1, which is the same range the zeroing loop
            ' in the correction branch clears.
            ReDim PATotIkvReg(PCodelaatste + 1)
            ' Fase values mark the step being run; on an exception the catch block sets ErModule
            ' and calls ErPres.
            Fase = 2
            LTe = "Aangifte in XML samenstellen"
            LL.Items.Add(LTe)
            LTe = "Tijdvak " & LaTV(AangifteTijdvak, 0) & " tm " & LaTV(AangifteTijdvak, 1)
            LL.Items.Add(LTe)


            Fase = 4
            PB1.Minimum = 0
            ' The maximum is EmpLaatste + 3 with a start value of 1, and each employee adds one
            ' step; the guard before the increment keeps Value from passing Maximum.
            PB1.Maximum = EmpLaatste + 3
            PB1.Value = 1
            Me.Refresh()

            Dim mVert As Boolean
            Dim EmpTeller As Integer
            Dim ppg As Integer
            Dim DitWerknemerIstAangegeven As Boolean
            ' Het totaal bedrag van de aangifte vaststellen


            If Not JaarCorr Then
                ' For a normal period, the total starts from TotTeBet for this period and adds the
                ' correction balance of each earlier period that has TeKorrigerenTV above zero.
                ' Example: TotTeBet 1000, CorrSaldo(0) = 50 with TeKorrigerenTV(0) = 1, and
                ' CorrSaldo(1) = -20 with TeKorrigerenTV(1) = 0, gives 1050.
                TotGen = TotTeBet(1, AangifteTijdvak)
                For ppg = 0 To AangifteTijdvak - 1


                    ' Alle bedragen van alle correcties meetellen
                    If CorrSaldo(ppg) <> 0 And TeKorrigerenTV(ppg) > 0 Then
                        TotGen = TotGen + CorrSaldo(ppg)
                    End If
                Next
            Else
                ' For a year correction the total starts at zero, and the loop also takes in the
                ' current period's own correction balance.
                TotGen = 0
                For ppg = 0 To AangifteTijdvak


                    ' Alle bedragen van alle correcties meetellen
                    If CorrSaldo(ppg) <> 0 And TeKorrigerenTV(ppg) > 0 Then
                        TotGen = TotGen + CorrSaldo(ppg)
                    End If
                Next
            End If


            Fase = 104
            ErBnaam = Pad & WgNr & "\upaxml.tmp"
            ' The draft goes to upaxml.tmp in the folder built from Pad and WgNr; File.CreateText
            ' overwrites any earlier file with that name.
            myStreamWriter = File.CreateText(ErBnaam)
            ' AutoFlush sends each WriteLine to disk at once.
            myStreamWriter.AutoFlush = True
            Fase = 106

            DitWerknemerIstAangegeven = False

            ' regel1
            Fase = 109
            ' The XML declaration has to come first, followed by the header, message and
            ' administrative unit parts in that order.
            XmlRegelEen()
            Fase = 110
            UpaXmlKop()
            UpaBericht()
            UpaAdministratieveEenheid()

            ' Correctie
            If Not JaarCorr Then
                Fase = 200
                For Ppc As Integer = 0 To PCodelaatste + 1
                    PATotIkvReg(Ppc) = 0
                Next
                For EmpTeller = 1 To EmpLaatste
                    EmpT = EmpTeller

                    ' The first four characters of the EmpDex entry are taken as the employee
                    ' number.
                    EmpNr = Strings.Left(EmpDex(EmpT), 4)
                    If EmpNr = "0009" Then
                        Fase = 2000
                        ' is de nihil regel
                    End If

                    Fase = 202
                    LeesEmpStam()
                    ' An Emp(45) value shorter than three characters is replaced by two spaces and
                    ' a double quote.
                    If Emp(45).Length < 3 Then
                        Emp(45) = "  " & Chr(34)
                    End If


                    Fase = 203
                    ' naamveld leegmaken
                    For i As Integer = 0 To 150
                        ' Clears the whole SL table, 151 by 16 entries, so no data carries over
                        ' from the previous employee.
                        For u As Integer = 0 To 15
                            SL(i, u) = ""
                        Next
                    Next
                    Fase = 204
                    Aangeven = False
                    ' de werknemer in de aangifte opnemen
                    ' al naar gelang de duur van de arbeidsovereenkomst

                    Fase = 210
                    ' The employee is included as soon as any one of the three amounts for this
                    ' period is non-zero.
                    If LnLbPh(1, ConvertToInt32(EmpDex(EmpT)), AangifteTijdvak) <> 0 Then Aangeven = True
                    If LnSV(1, ConvertToInt32(EmpDex(EmpT)), AangifteTijdvak) <> 0 Then Aangeven = True
                    If Reisk(1, ConvertToInt32(EmpDex(EmpT)), AangifteTijdvak) <> 0 Then Aangeven = True

                    Fase = 206

                    If Not (Aangeven) Then
                        mVert = False
                        Fase = 207
                        ' Otherwise the employee is included when the start date Emp(14) lies
                        ' inside DatAanvTv to DatEindTv, inclusive at both ends. Example: for a
                        ' period of 01/01 to 31/01, a start on 15/01 gives a difference of at
                        ' least 0 from the period start and at most 0 from the period end.
                        If DateDiff("d", CDatum(DatAanvTv, "00/00/0000"), CDatum(Emp(14), "00/00/0000")) >= 0 And DateDiff("d", CDatum(DatEindTv, "00/00/0000"), CDatum(Emp(14), "00/00/0000")) <= 0 Then mVert = True
                        Fase = 208
                        ' The end date Emp(19) is tested the same way, but only when it is a valid
                        ' date and not 00/00/0000.
                        If IsDatum(Emp(19)) And Emp(19) <> "00/00/0000" Then
                            If DateDiff("d", CDatum(DatAanvTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000")) >= 0 And DateDiff("d", CDatum(DatEindTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000")) <= 0 Then mVert = True
                        End If
                        Fase = 209
                        If mVert Then
                            Aangeven = True
                            mVert = False
                        End If
                    End If

                    Fase = 220
                    If Not Aangeven Then


                        Fase = 220
                        mVert = True
                        ' As a last test, the employment is treated as overlapping the period when
                        ' it started on or before the period end and, if an end date is set, ended
                        ' on or after the period start. Example: a start in the previous year with
                        ' end date 00/00/0000 leaves mVert True, so the employee is included.
                        Getal = DateDiff("n", CDatum(DatEindTv, "00/00/0000"), CDatum(Emp(14), "00/00/0000"))

                        If Getal > 0 Then
                            mVert = False
                        End If

                        Fase = 230
                        If mVert AndAlso (IsDatum(Emp(19)) And Emp(19) <> "00/00/0000") Then
                            Getal = DateDiff("n", CDatum(DatAanvTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000"))
                            If Getal < 0 Then
                                mVert = False
                            End If
                        End If

                        Fase = 235
                        Fase = 240
                        If mVert Then Aangeven = True
                    End If

                    Fase = 235

                    Fase = 2081
                    If PB1.Value < PB1.Maximum Then PB1.Value += 1

                    ' werknemer verwerken

                    Fase = 210
                    ' For an included employee, the writer calls run in a fixed order: start,
                    ' initial income relation, person, income periods, and last the closing call.
                    If Aangeven Then

                        LTe = EmpDex(EmpT) & " Wordt aangegeven in dit tijdvak"
                        LL.Items.Add(LTe)

                        Me.Refresh()

                        ' werknemerbijdrage
                        employeeNo = ConvertToInt32(EmpDex(EmpT))

                        Fase = 2000
                        UPAWerknemerStart()
                        UpaInkomstenverhoudingInitieel(AangifteTijdvak)
                        UpaNatuurlijkPersoon()
                        UPaInkomstenperiodenDoen()
                        ' Sluit de werknemer
                        UpaWerknemerSlot()
                        ' Records that at least one employee was written, which decides below
                        ' between a full collective section and an empty one.
                        DitWerknemerIstAangegeven = True
                    Else
                        ' werknemer niet aangegeven tijdens deze perioden

                        LTe = EmpDex(EmpT) & " Wordt niet aangegeven in dit tijdvak"
                        LL.Items.Add(LTe)

                    End If

                    ' Scrolls the log list to its newest line.
                    LL.SelectedIndex = LL.Items.Count - 1
                    Me.Refresh()


                Next
                Fase = 300
            End If

            ' If no employee was written, an empty CollectieveAangifte element is written at four
            ' tabs' depth and the run is marked as a nihil declaration.
            If DitWerknemerIstAangegeven Then
                UpaCollectieveAangifte()
            Else

                X = vbTab & vbTab & vbTab & vbTab
                X = X & "<CollectieveAangifte/>"

                myStreamWriter.WriteLine(X)
                CheckIso8859()

                DitIsEenNihilAangifte = True
            End If

            UPAIntrekkingen()
            ' Sluiten VolledigeAangifte.
            If Not OudeOvernieuwViaCorrectie Then


                If OudeOvernieuwViaAanvulling Then
                    X = vbTab & vbTab & vbTab
                    X = X & "</AanvullendeAangifte>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                Else

                    X = vbTab & vbTab & vbTab
                    X = X & "</VolledigeAangifte>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                End If
            End If

            ' Sluiten TijdvakAangifte

            X = vbTab & vbTab
            If OudeOvernieuwViaCorrectie Then
                X = X & "</TijdvakCorrectie>"
            Else

                X = X & "</TijdvakAangifte>"
            End If
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            ' Sluiten AdministratieveEenheid

            X = vbTab
            X = X & "</AdministratieveEenheid>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            ' Sluiten PensioenAangifte

            X = "</PensioenAangifte>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()


            Fase = 310
            ' The draft must be closed before it is read back in and deleted further on.
            myStreamWriter.Close()
            Fase = 511
            AangifteZien = Pad & WgNr & "\upaxml.tmp"
            Fase = 600
            LL.Items.Add("Moment nog ...")
            LL.SelectedIndex = LL.Items.Count - 1
            Me.Refresh()

            ' A nihil declaration stays as written; any other declaration is read back and written
            ' out again in a new line order.
            If Not DitIsEenNihilAangifte Then
                Fase = 610
                Pause(1)
                ErBnaam = AangifteZien
                ' The lines handled after this point are Ber(0) to Ber(BerLaatste), and they are
                ' searched with ZoekInX.
                LeesXML(AangifteZien, False, True)
                Fase = 620
                ' de oude terug schrijven
                Pause(1)
                ' The draft is deleted and created again under the same name, so the rewritten
                ' version takes its place at AangifteZien.
                Kill(AangifteZien)
                Fase = 630
                Pause(1)
                myStreamWriter = File.CreateText(AangifteZien)
                myStreamWriter.AutoFlush = True

                Dim IAanf As Integer = 0

                ' nieuwe begin en vaste delen

                myStreamWriter.WriteLine(UpaHeader1)
                myStreamWriter.WriteLine(UpaHeader2)

                If Not OudeOvernieuwViaCorrectie Then
                    Fase = 640

                    ' When HInwteller is above zero the AanvullendeAangifte opening tag is
                    ' searched for first, otherwise VolledigeAangifte is, and each search falls
                    ' back to the other tag within the first 40 lines. If neither tag is found,
                    ' IAanf stays 0 and the loop writes nothing.
                    If HInwteller > 0 Then
                        IAanf = ZoekInX("<AanvullendeAangifte>", 0, 40)
                        If IAanf = 0 Then IAanf = ZoekInX("<VolledigeAangifte>", 0, 40)
                    Else
                        IAanf = ZoekInX("<VolledigeAangifte>", 0, 40)
                        If IAanf = 0 Then IAanf = ZoekInX("<AanvullendeAangifte>", 0, 40)
                    End If

                    For r As Integer = 3 To IAanf

                        myStreamWriter.WriteLine(Ber(r))

                    Next
                    Fase = 650

                    ' voc and cam are the first opening and the first closing CollectieveAangifte
                    ' lines.
                    Dim voc, cam As Integer    'zoek voor het eerst voorkomen en cam voor slotaangifte
                    voc = ZoekInX("<CollectieveAangifte>", 0, BerLaatste)
                    cam = ZoekInX("</CollectieveAangifte>", 0, BerLaatste)

                    For r As Integer = voc To cam
                        myStreamWriter.WriteLine(Ber(r))
                    Next


                    Fase = 660

                    For r As Integer = IAanf + 1 To voc - 1
                        myStreamWriter.WriteLine(Ber(r))
                    Next

                    Fase = 670

                    For r As Integer = cam + 1 To BerLaatste
                        myStreamWriter.WriteLine(Ber(r))
                    Next


                    myStreamWriter.Close()

                Else
                    ' Correctieaangifte
                    Fase = 750

                    ' <TijdvakCorrectie> en de 2 volgende regels
                    IAanf = ZoekInX("<TijdvakCorrectie>", 0, 40) + 2
                    ' For a correction run, the copy goes up to two lines past the
                    ' TijdvakCorrectie tag, and after that the same reordering as above is
                    ' applied.
                    For r As Integer = 3 To IAanf

                        myStreamWriter.WriteLine(Ber(r))

                    Next
                    Fase = 752

                    Dim voc, cam As Integer
                    ' zoek voc en cam
                    voc = ZoekInX("<CollectieveAangifte>", 0, BerLaatste)
                    cam = ZoekInX("</CollectieveAangifte>", 0, BerLaatste)



                    Fase = 754
                    ' wegschrijven vanaf het eerste voorkomen van <CollectieveAangifte> t/m het eerste voorkomen van </CollectieveAangifte>
                    For r As Integer = voc To cam
                        myStreamWriter.WriteLine(Ber(r))
                    Next

                    ' zoek <InkomstenverhoudingInitieel>
                    Fase = 756
                    ZoekInX("<InkomstenverhoudingInitieel>", 0, BerLaatste)

                    ' nog even alles ervoor  correctie aangifte zetten
                    For r As Integer = IAanf + 1 To voc - 1
                        myStreamWriter.WriteLine(Ber(r))
                    Next

                    ' het deel na </CollectieveAangifte> weer terugschrijven
                    Fase = 758

                    For r As Integer = cam + 1 To BerLaatste
                        myStreamWriter.WriteLine(Ber(r))
                    Next

                    Fase = 760
                    myStreamWriter.Close()
                End If
            End If

        Catch ex As Exception
            ' Any exception stops the rest of the run; it is reported through ErModule and ErPres.
            ErModule = "UPA - FrmLog3 - SubLog3Actief"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Clears the per-employee period fields and sets ErBnaam to the employee number and tijdvakNo
    ''' to the current period. It then writes the income period and the employee details for
    ''' AangifteTijdvak, in that order.
    ''' </summary>
    Public Sub UPaInkomstenperiodenDoen()
        Try
            Fase = 301
            DatumEindVoorgaandeBoeking = ""
            IPDatumEinde = Nothing

            Fase = 303
            ErBnaam = employeeNo.ToString
            Fase = 305
            tijdvakNo = AangifteTijdvak

            UpaInkomstenperiode(AangifteTijdvak, False, 0)
            UpaWerknemersgegevens(AangifteTijdvak, False)

            Fase = 599
        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - UPaInkomstenperiodenDoen"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' F1 or F2 opens HelpLink through Process.Start, and SuppressKeyPress stops the key from
    ''' reaching the focused control.
    ''' </summary>
    Private Sub FrmLog2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Fase = 0
        ErBnaam = ""
        Try
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                System.Diagnostics.Process.Start(HelpLink)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - FrmLog3_KeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Each visual step has its own Try, so one failing step does not stop the others. The X button
    ''' is disabled when AllTheWay is set.
    ''' </summary>
    Private Sub FrmLog3_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            Try
                Me.BringToFront()
            Catch ex As Exception
            End Try
            Try
                PB1.Visible = True
            Catch ex As Exception
            End Try
            Try
                ToolStripStatusLabel1.Visible = False
            Catch ex As Exception
            End Try
            If AllTheWay Then
                cmdX.Enabled = False
            Else

                cmdX.Enabled = True
            End If

            Fase = 0
            ErBnaam = ""
            ' Builds the multi-line instruction text, with Chr(13) between sentences, for label3.
            Oude = "Nu wordt de aangifte werkelijk samengesteld."
            Oude = Oude & Chr(13)
            Oude = Oude & "Als er fouten worden geconstateerd dan wordt dat gemeld en worden die fouten meegeprint op de volgende print."
            Oude = Oude & Chr(13)
            Oude = Oude & "U kunt in het volgende scherm printen en al dan niet de werkelijke aangifte maken."
            Oude = Oude & Chr(13)
            Oude = Oude & "Bovenaan het volgende scherm vindt u ook een knop naar IxvaTor voor het"
            Oude = Oude & Chr(13)
            Oude = Oude & "verzenden van de aangifte."
            label3.Text = Oude

            Fase = 6
            Me.Text = "Samenstellen XML bestand voor " & UitvoerderKorteNaam & " " & Jaar & "  " & WgNaam
        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - FrmLog3_Load"
            ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Calls SchrijfOpenModuleFix with False and a key made of UPA plus the login name, then ends
    ''' the application.
    ''' </summary>
    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmdX.Click
        Try
            SchrijfOpenModuleFix(False, "UPA" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - CmdX_click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' All three buttons are disabled before Frm6PrLA is opened so they cannot be clicked twice,
    ''' and they are enabled again if an exception occurs.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try
            PB1.Visible = False
            Me.ToolStripStatusLabel1.Visible = True

            Me.cmdOK.Enabled = False
            CmdTerug.Enabled = False
            cmdX.Enabled = False


            Me.Refresh()

            VanHist = False
            Frm6PrLA.Show()
            Me.Close()
        Catch ex As Exception
            Me.cmdOK.Enabled = True
            CmdTerug.Enabled = True
            cmdX.Enabled = True
            ErModule = "UPA - FrmLog3 - CmdOK_click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the XML declaration with ISO-8859-1 encoding, building the quotes with Chr(34), to
    ''' the shared writer. It also stores the line in UpaHeader1 so the rewrite in Log3Actief can
    ''' put it back as the first line.
    ''' </summary>
    Public Sub XmlRegelEen()

        Try

            Fase = 10
            ' <?xml version="1.0" encoding="ISO-8859-1" ?>
            X = "<?xml version="
            X = X & Chr(34)
            X = X & "1.0"
            X = X & Chr(34)
            X = X & " encoding="
            X = X & Chr(34)
            X = X & "ISO-8859-1"
            X = X & Chr(34)
            X = X & " ?>"

            myStreamWriter.WriteLine(X)
            CheckIso8859()
            UpaHeader1 = X
        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - Sub XmlRegelEen"
            ErPres()
        End Try

    End Sub


End Class
