' Runs automatic payroll bookings in batch. The user picks either the default employer or one of
' five saved scripts, each a list of employer numbers, and KeuzeHandel turns that choice into
' Scri(1..ScriLa). cmdBulk_Click then walks every employer in Scri and every employee in that
' employer's index. For each employee it loads master data, wage lines and earlier bookings, skips
' the employee when settings, dates or an existing booking for the period rule out an automatic
' run, and otherwise computes and writes a booking. Every outcome goes to the list LL and to the
' PrLog rows. Nearly all working state lives in shared module-level arrays (Emp, WG, Wlk, SL, LK,
' ResStam, UI and others), which the Lees… routines fill and later routines read, so the order of
' calls inside the loop matters.
Imports SelnoDor
Imports LogiSalClasses
Imports SelnoDor.GeneralFunctions


Public Class FrmBulk
    ''' <summary>
    ''' Set True by the start-date, end-date, contract-end and "period already booked" checks in
    ''' cmdBulk_Click. The employee is then not booked, and the flag is cleared again only in the
    ''' skip branch at the end of that employee's processing.
    ''' </summary>
    Dim BulkOverslaan As Boolean
    ''' <summary>
    ''' Inside cmdBulk_Click a local Integer X hides this field, so the loops there never touch it.
    ''' </summary>
    Dim X As Double
    ''' <summary>
    ''' Employer number copied from WgNr when the form loads. It is taken before cmdBulk_Click
    ''' overwrites WgNr for each script entry, and KeuzeHandel matches it against the first three
    ''' characters of each WGdex entry.
    ''' </summary>
    Dim DefaultWg As String = ""
    ''' <summary>
    ''' Loop index over Scri(1..ScriLa) in cmdBulk_Click, kept as a field rather than a local.
    ''' </summary>
    Dim buWg As Integer


    ''' <summary>
    ''' Run log with rows 1..PLt (row 0 is never written). Column 1 holds the employer number, 2 the
    ''' employee number, 3 the trimmed name and 4 the message. Rows are filled after PLt is
    ''' incremented, and the row dimension runs 0..10000.
    ''' </summary>
    Dim PrLog(10000, 4) As String
    ''' <summary>
    ''' Last used PrLog row. cmdBulk_Click resets it to 0 before a run, so rows written earlier by
    ''' KeuzeHandel are overwritten.
    ''' </summary>
    Dim PLt As Integer


    Dim InhX As Integer

    ''' <summary>
    ''' True while FrmBulk_Load sets up the option buttons. KeuzeHandel returns at once while it is
    ''' set, so a Click raised during setup neither rebuilds LL nor changes Scri.
    ''' </summary>
    Dim VanLaad As Boolean

    ''' <summary>
    ''' Resets the shared progress and error fields, then either shows frmKies again or shuts the
    ''' application down. The choice depends on quitingApplication, which CmdTerug sets False and
    ''' cmdEinde sets True before they call Close.
    ''' </summary>
    Private Sub FrmBulk_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Fase = 0
            ErBnaam = ""
            Bulken = False
            VorigeWG = ""
            ' When the form was opened from "Slipzien", frmKies is not made visible again.
            If Not quitingApplication Then
                If VanForm <> "Slipzien" Then
                    ' Indexing OpenForms by name yields Nothing when no form of that name is open;
                    ' the resulting exception then ends up in the Catch below.
                    Application.OpenForms("frmKies").Visible = True
                End If
            Else
                DoeEindePelsalix()
            End If

        Catch ex As Exception
            ' Each handler in this form records its location in ErModule before calling ErPres, so
            ' the error report can name the routine that failed.
            ErModule = "PelsalixW dn FrmBulk_FormClosed"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Enter is turned into a TAB keystroke so it moves focus to the next control. F1 and F2 open
    ''' the help page. SuppressKeyPress keeps the original key from reaching the focused control.
    ''' </summary>
    Private Sub FrmBulk_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/berekenen-algemeen")
                e.SuppressKeyPress = True
            End If


        Catch ex As Exception
            ErModule = "PelsalixW dn Keydown"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Has two paths. In unattended mode (VBLdoen) the form stays hidden, runs the batch for one
    ''' employer and period and never builds the interactive screen. Otherwise it fills the
    ''' captions, the instruction text and the default-employer option, and then lets KeuzeHandel
    ''' build the initial selection.
    ''' </summary>
    Private Sub FrmBulk_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Fase = 0
            ErBnaam = ""

            ' Unattended run: the period comes from VBLperiode and the script holds only VBLwg.
            ' cmdBulk_Click ignores sender and e, and at its end it closes the forms and stops the
            ' process, so the Exit Sub here is reached only if that call returns through its
            ' Catch.
            If VBLdoen Then
                Visible = False
                Periode = VBLperiode.ToString
                Scri(1) = VBLwg
                ScriLa = 1
                cmdBulk_Click(sender, e)
                Exit Sub
            End If



            SetToolTips()
            ' Raised before any option is touched, so that KeuzeHandel ignores Click events until
            ' the captions and DefaultWg are in place.
            VanLaad = True

            Fase = 8
            lblSelectie.Text = "Ingestelde periode = " & Periode & "  " & PerDatum

            OptBulkKeuze0.Checked = True
            Fase = 12
            Dim Tellertje As Integer
            ' All five scripts are read so that ScriptKop(1..5) can serve as captions for the five
            ' script options below.
            For Tellertje = 1 To 5
                LeesScript(Tellertje)
            Next
            Fase = 14
            OptBulkKeuze1.Text = ScriptKop(1)
            OptBulkKeuze2.Text = ScriptKop(2)
            OptBulkKeuze3.Text = ScriptKop(3)
            OptBulkKeuze4.Text = ScriptKop(4)
            OptBulkKeuze5.Text = ScriptKop(5)
            ' DefaultWg must be captured here because cmdBulk_Click later replaces WgNr with each
            ' script employer in turn.
            DefaultWg = WgNr
            ' Oude is a shared scratch string. Here it assembles the instruction text for La2, and
            ' the batch code overwrites it many times later.
            Oude = "Alle werknemers worden automatisch geboekt op grond van hun looncodes of geimporteerde gegevens."
            Oude += Environment.NewLine
            Oude += "Uitgezonderd zijn oproepkrachten (tenzij er voor hen uren geimporteerd zijn) en uitgezonderde werknemers."
            Oude += Environment.NewLine
            Oude += "Oproepkracht: Werknemer tab Sociaal > Invloed Verz.plicht. Uitzonderen: Werknemer tab Instelling (links-onderaan). "
            Oude += Environment.NewLine
            Oude += "Het instellen van Periodenummer en -datum en het importeren van uren doet u in het scherm Terug."
            Oude += Environment.NewLine
            Oude += "Er wordt niets gedaan met snipperuren. Werknemers waarvan deze periode al geboekt is worden overgeslagen."
            Oude += Environment.NewLine
            Oude += "                                                                      MAAK EERST EEN KOPIE!"
            La2.Text = Oude

            OptBulkKeuze0.Text = "Werkgever " & DefaultWg
            OptBulkKeuze0.Checked = True
            ' Bulken stays True while this form is open; FrmBulk_FormClosed sets it back to False.
            Bulken = True
            ' Shows the reservation captions of the employer loaded at this moment, so the
            ' checkboxes match option 0 before any click.
            PresenteerWG()
            Fase = 77
            ' Must be cleared before the KeuzeHandel call below, or that call would return at once
            ' and LL and Scri would stay unset.
            VanLaad = False
            ' Mono raises no Click for the preselected option as the form opens; Windows does.
            KeuzeHandel()

        Catch ex As Exception
            ErModule = "JalleToN - FrmBulk - FrmBulkLoad"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Labels the nine reservation checkboxes with ResStam(n, 2) for rows 1..9. ChkRes0 belongs to
    ''' row 1, ChkRes8 to row 9. A box is enabled only when the row is active ("J" in column 1) and
    ''' Val of column 9 is below 11. For example ResStam(3,1)="J" with ResStam(3,9)="12" disables
    ''' ChkRes2. Val of an empty column 9 is 0, which counts as below 11.
    ''' </summary>
    Sub PresenteerWG()
        Try
            Fase = 0
            ErBnaam = ""

            ChkRes0.Text = ResStam(1, 2)
            ChkRes1.Text = ResStam(2, 2)
            ChkRes2.Text = ResStam(3, 2)
            ChkRes3.Text = ResStam(4, 2)
            ChkRes4.Text = ResStam(5, 2)
            ChkRes5.Text = ResStam(6, 2)
            ChkRes6.Text = ResStam(7, 2)
            ChkRes7.Text = ResStam(8, 2)
            ChkRes8.Text = ResStam(9, 2)
            ' And, not AndAlso, is used, so both tests always run; Val accepts any string here, so
            ' the second test cannot throw.
            If ResStam(1, 1) = "J" And Val(ResStam(1, 9)) < 11 Then
                ChkRes0.Enabled = True
            Else
                ChkRes0.Enabled = False
            End If
            If ResStam(2, 1) = "J" And Val(ResStam(2, 9)) < 11 Then
                ChkRes1.Enabled = True
            Else
                ChkRes1.Enabled = False
            End If

            If ResStam(3, 1) = "J" And Val(ResStam(3, 9)) < 11 Then
                ChkRes2.Enabled = True
            Else
                ChkRes2.Enabled = False
            End If
            If ResStam(4, 1) = "J" And Val(ResStam(4, 9)) < 11 Then
                ChkRes3.Enabled = True
            Else
                ChkRes3.Enabled = False
            End If
            If ResStam(5, 1) = "J" And Val(ResStam(5, 9)) < 11 Then
                ChkRes4.Enabled = True
            Else
                ChkRes4.Enabled = False
            End If
            If ResStam(6, 1) = "J" And Val(ResStam(6, 9)) < 11 Then
                ChkRes5.Enabled = True
            Else
                ChkRes5.Enabled = False
            End If
            If ResStam(7, 1) = "J" And Val(ResStam(7, 9)) < 11 Then
                ChkRes6.Enabled = True
            Else
                ChkRes6.Enabled = False
            End If
            If ResStam(8, 1) = "J" And Val(ResStam(8, 9)) < 11 Then
                ChkRes7.Enabled = True
            Else
                ChkRes7.Enabled = False
            End If
            If ResStam(9, 1) = "J" And Val(ResStam(9, 9)) < 11 Then
                ChkRes8.Enabled = True
            Else
                ChkRes8.Enabled = False
            End If
            ' Appends the employer line WG(6) to LL on every call. From KeuzeHandel's option 0
            ' path it therefore follows the WGdex line added there.
            LL.Items.Add(WG(6))

        Catch ex As Exception
            ErModule = "JalleToN - FrmBulk - PresenteerWG"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' All six option handlers only forward to KeuzeHandel, which reads the Checked state of every
    ''' option itself, so it does not matter which button raised the event.
    ''' </summary>
    Private Sub OptBulkKeuze0_Click(sender As Object, e As EventArgs) Handles OptBulkKeuze0.Click
        Try
            Fase = 0
            ErBnaam = ""
            KeuzeHandel()
        Catch ex As Exception
            ErModule = "JalleToN - FrmBulk - OptBulkKeuze0"
            ErPres()

        End Try
    End Sub

    Private Sub OptBulkKeuze1_Click(sender As Object, e As EventArgs) Handles OptBulkKeuze1.Click
        Try
            Fase = 0
            ErBnaam = ""
            KeuzeHandel()
        Catch ex As Exception
            ErModule = "JalleToN - FrmBulk - OptBulkKeuze1"
            ErPres()

        End Try
    End Sub

    Private Sub OptBulkKeuze2_Click(sender As Object, e As EventArgs) Handles OptBulkKeuze2.Click
        Try
            Fase = 0
            ErBnaam = ""
            KeuzeHandel()
        Catch ex As Exception
            ErModule = "JalleToN - FrmBulk - OptBulkKeuze2"
            ErPres()

        End Try
    End Sub

    Private Sub OptBulkKeuze3_Click(sender As Object, e As EventArgs) Handles OptBulkKeuze3.Click
        Try
            Fase = 0
            ErBnaam = ""
            KeuzeHandel()
        Catch ex As Exception
            ErModule = "JalleToN - FrmBulk - OptBulkKeuze3"
            ErPres()

        End Try
    End Sub

    Private Sub OptBulkKeuze5_Click(sender As Object, e As EventArgs) Handles OptBulkKeuze5.Click
        Try
            Fase = 0
            ErBnaam = ""
            KeuzeHandel()
        Catch ex As Exception
            ErModule = "JalleToN - FrmBulk - OptBulkKeuze5"
            ErPres()

        End Try
    End Sub

    Private Sub OptBulkKeuze4_Click(sender As Object, e As EventArgs) Handles OptBulkKeuze4.Click
        Try
            Fase = 0
            ErBnaam = ""
            KeuzeHandel()
        Catch ex As Exception
            ErModule = "JalleToN - FrmBulk - OptBulkKeuze4"
            ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds LL and the employer list Scri(1..ScriLa) from whichever option is checked. Option 0
    ''' selects just DefaultWg and restores that employer's own reservation captions. Options 1..5
    ''' load the matching script and list each of its employers with their names. The reservation
    ''' boxes then get generic captions, all enabled, because the employers in a script may define
    ''' their reservations differently.
    ''' </summary>
    Sub KeuzeHandel()
        Try
            Fase = 0
            ErBnaam = ""
            Dim Teller As Integer
            ' Guard for the setup phase in FrmBulk_Load; see VanLaad.
            If VanLaad Then Exit Sub

            LL.Items.Clear()
            If OptBulkKeuze0.Checked Then
                Teller = 0

                lblLog.Text = "Werkgever"
                Fase = 15

                ' Stops at the first WGdex entry whose first three characters equal DefaultWg. For
                ' example, DefaultWg "012" matches an entry beginning "012". An entry shorter than
                ' three characters makes Substring throw, which lands in the Catch.
                For index = 1 To WGDexlaatste
                    If WGdex(index).Substring(0, 3) = DefaultWg Then
                        LL.Items.Add(WGdex(index))
                        ' Writes a PrLog row with only the message column filled. cmdBulk_Click
                        ' resets PLt before a run, so this row is overwritten by the first log
                        ' line of the batch.
                        PLt += 1
                        PrLog(PLt, 1) = ""
                        PrLog(PLt, 2) = ""
                        PrLog(PLt, 3) = ""
                        PrLog(PLt, 4) = WGdex(index)
                        Exit For
                    End If
                Next
                Fase = 19
                ' For option 0 the script is just the default employer, so cmdBulk_Click processes
                ' one employer.
                Scri(1) = DefaultWg
                ScriLa = 1
                PresenteerWG()
                Exit Sub
            ElseIf OptBulkKeuze1.Checked Then
                Teller = 1
            ElseIf OptBulkKeuze2.Checked Then
                Teller = 2
            ElseIf OptBulkKeuze3.Checked Then
                Teller = 3
            ElseIf OptBulkKeuze4.Checked Then
                Teller = 4
            ElseIf OptBulkKeuze5.Checked Then
                Teller = 5
            End If
            ' Teller holds the script number 1..5. If no option is checked it stays 0 and
            ' LeesScript receives 0. ScriLa and Scri are read right after, for the listing.
            LeesScript(Teller)
            For index = 1 To ScriLa
                LL.Items.Add(Scri(index) & GetNameWerkgever(Scri(index)))
            Next
            ' The generic captions only number the reservations. cmdBulk_Click maps ChkResN to
            ' VVAlleEmps(N+1) separately for each employer, so ticking box 2 means reservation 3
            ' for every employer in the script.
            ChkRes0.Text = "Reservering nr. 1" : ChkRes0.Visible = True : ChkRes0.Enabled = True
            ChkRes1.Text = "Reservering nr. 2" : ChkRes1.Visible = True : ChkRes1.Enabled = True
            ChkRes2.Text = "Reservering nr. 3" : ChkRes2.Visible = True : ChkRes2.Enabled = True
            ChkRes3.Text = "Reservering nr. 4" : ChkRes3.Visible = True : ChkRes3.Enabled = True
            ChkRes4.Text = "Reservering nr. 5" : ChkRes4.Visible = True : ChkRes4.Enabled = True
            ChkRes5.Text = "Reservering nr. 6" : ChkRes5.Visible = True : ChkRes5.Enabled = True
            ChkRes6.Text = "Reservering nr. 7" : ChkRes6.Visible = True : ChkRes6.Enabled = True
            ChkRes7.Text = "Reservering nr. 8" : ChkRes7.Visible = True : ChkRes7.Enabled = True
            ChkRes8.Text = "Reservering nr. 9" : ChkRes8.Visible = True : ChkRes8.Enabled = True
        Catch ex As Exception
            ErModule = "JalleToN - FrmBulk - KeuzeHandel"
            ErPres()

        End Try


    End Sub

    ''' <summary>
    ''' Runs the whole batch on the UI thread. For each script employer it loads the employer data
    ''' and then loops over every employee in the index. Each employee passes, in order: state
    ''' reset, the master-data skip rules, wage-line preparation (import or fixed hours), the date
    ''' checks, a replay of the year's earlier bookings into cumulatives, and finally the booking
    ''' with its sign checks. An exception anywhere leaves through the Catch, so the remaining
    ''' employees and employers are not processed and the re-enabling steps at the end are not
    ''' reached.
    ''' </summary>
    Private Sub cmdBulk_Click(sender As Object, e As EventArgs) Handles cmdBulk.Click
        Try
            Fase = 0
            ErBnaam = ""
            Dim Teller, Index As Integer
            Dim X As Integer
            Dim Index2 As Integer
            Dim Y As Integer
            Dim Z As Integer
            Dim Slink As Integer
            Dim altB As Integer
            Dim AnyLaatste As Integer
            Dim loopj As Integer
            Dim aantalGeboeknSL As Integer
            ' Shared scratch Double, reused below for factors, day differences and rounded
            ' amounts.
            Dim j As Double = 0
            ' Set True by many of the logged conditions below. At the end it adds the closing
            ' notice that the log contains details, and is then cleared.
            Dim minimumUurLoonAfgeboord As Boolean = False

            lblKlaar.Visible = False

            Fase = 1
            LL.Items.Clear()
            lblLog.Text = "Log:"

            Fase = 3
            ' Restarts the run log at row 1 for this batch.
            PLt = 0
            PerDatum = VervangDeelString(PerDatum, 3, "/")
            Fase = 5
            ' These buttons stay disabled for the whole run so the batch cannot be restarted,
            ' closed or have its scripts edited halfway through. They are enabled again only after
            ' the final "Klaar".
            cmdBulk.Enabled = False
            CmdTerug.Enabled = False
            cmdEinde.Enabled = False
            cmdScrippie.Enabled = False
            LL.Items.Add("Periode " & Periode & "  " & PerDatum & " Productiedd " & Date.Now.ToShortDateString)

            Fase = 9
            ' The loop never yields to the message queue, so Refresh is called throughout to
            ' repaint LL while the run goes on.
            Refresh()
            Fase = 11
            ' For each script employer, the employer master, reservations, departments and wage
            ' codes are loaded in this order. Everything below reads WG, ResStam and LK as loaded
            ' here.
            For buWg = 1 To ScriLa
                WgNr = Scri(buWg)
                LeesWgStam()
                LeesReserveringen(WgNr)
                LeesWgAfd()
                LeesLoonKode(WgNr)
                NetNul = False
                UniekePeriode = True
                Fase = 15
                ' VVAlleEmps(n) mirrors checkbox ChkRes(n-1): reservation n is released for all
                ' employees of this employer.
                If ChkRes0.Checked Then
                    VVAlleEmps(1) = True
                Else
                    VVAlleEmps(1) = False
                End If
                If ChkRes1.Checked Then
                    VVAlleEmps(2) = True
                Else
                    VVAlleEmps(2) = False
                End If
                If ChkRes2.Checked Then
                    VVAlleEmps(3) = True
                Else
                    VVAlleEmps(3) = False
                End If
                If ChkRes3.Checked Then
                    VVAlleEmps(4) = True
                Else
                    VVAlleEmps(4) = False
                End If
                If ChkRes4.Checked Then
                    VVAlleEmps(5) = True
                Else
                    VVAlleEmps(5) = False
                End If
                If ChkRes5.Checked Then
                    VVAlleEmps(6) = True
                Else
                    VVAlleEmps(6) = False
                End If
                If ChkRes6.Checked Then
                    VVAlleEmps(7) = True
                Else
                    VVAlleEmps(7) = False
                End If
                If ChkRes7.Checked Then
                    VVAlleEmps(8) = True
                Else
                    VVAlleEmps(8) = False
                End If
                If ChkRes8.Checked Then
                    VVAlleEmps(9) = True
                Else
                    VVAlleEmps(9) = False
                End If
                Fase = 16

                ' The two loops together leave VrijValAlles(n) equal to VVAlleEmps(n) and every
                ' ResPay entry at "0".
                For Teller = 1 To 9
                    VrijValAlles(Teller) = False
                    ResPay(Teller) = "0"
                Next

                Fase = 19
                For Teller = 1 To 9
                    If VVAlleEmps(Teller) Then
                        VrijValAlles(Teller) = True
                    End If
                    If Not VVAlleEmps(Teller) Then
                        VrijValAlles(Teller) = False
                    End If
                Next
                BepaalSector()

                Fase = 21
                ' Brings the employer's stored period WG(27) and date WG(28) in line with the run
                ' and saves them. For example, WG(27)="4" with Periode="5" is rewritten and saved.
                ' The checks further down compare against WG(27) and WG(28), so they then refer to
                ' this run's period.
                If Val(WG(27)) <> Val(Periode) Or PerDatum <> WG(28) Then
                    WG(27) = Periode
                    WG(28) = PerDatum
                    SchrijfWgStam()
                End If

                Fase = 23
                ' Clears all 10000 index slots first, so entries from the previous employer cannot
                ' remain beyond the new EmpLaatste.
                For Index = 1 To 10000
                    EmpDex(Index) = ""
                Next
                LeesEmpDex()

                Fase = 27
                'SerieBoeking
                Fase = 29
                ' Employee loop. EmpNr is the first four characters of each index entry.
                For Index2 = 1 To EmpLaatste
                    EmpNr = Strings.Left(EmpDex(Index2), 4)

                    ' Per-employee reset of the shared counters and arrays (Emp, NW, UW, SL, Xfact
                    ' and the others), so values from the previous employee do not leak into this
                    ' one.
                    VeldUren = 0
                    TabelChange = False
                    EmpUurL = 0
                    BasisUurL = "0"
                    Fase = 101
                    loonDagen = 0
                    loonDagenVoorVerandering = 0
                    ZD = 0
                    LHkorting = 0

                    For X = 1 To 211
                        Emp(X) = ""
                    Next

                    For X = 1 To 30
                        NW(X) = 0
                        UW(X) = 0
                    Next
                    Fase = 1011
                    For X = 1 To 150
                        For Y = 1 To 15
                            SL(X, Y) = ""
                        Next
                    Next
                    Fase = 1012
                    HistZvwV = False
                    HistZvw = False

                    Fase = 102
                    For X = 0 To 99
                        Xfact(X) = 0
                        PtPp(X) = 0
                        TvPp(X) = 0
                    Next
                    PTfactDP = 0
                    PTfactor = 0
                    PTfactorOU = 0

                    Fase = 103
                    For Teller = 1 To 9
                        VrijValAlles(Teller) = False
                        ResPay(Teller) = "0"
                    Next

                    ' Per reservation: when it is not released for everyone, it is released for
                    ' this employee only if it is active, its type in column 9 is below 16, and
                    ' its period in column 23 equals the run period. ResPay is then marked "*".
                    ' For example, ResStam(2,23)="6" with Periode "6" releases reservation 2 now.
                    Fase = 589
                    For Teller = 1 To 9
                        If Not VVAlleEmps(Teller) Then
                            If ResStam(Teller, 1) = "J" Then
                                If ConvertToInt32(ResStam(Teller, 9)) < 16 Then
                                    If Val(ResStam(Teller, 23)) > 0 Then
                                        If Val(ResStam(Teller, 23)) = Val(Periode) Then
                                            ResPay(Teller) = "*"
                                            VrijValAlles(Teller) = True
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            VrijValAlles(Teller) = True
                        End If
                    Next
                    Fase = 105
                    ' Employee file name made of employer number, "EM", employee number and
                    ' ".dat", for example "012EM0034.dat". It is set before LeesWerknemerBestand
                    ' runs.
                    Bnaam = WgNr & "EM" & EmpNr & ".dat"
                    EmpUurL = 0

                    Fase = 107
                    LeesWerknemerBestand()
                    LeegmakenSLarray()
                    BepaalPerBeginDatum()



                    Fase = 1071
                    PelsalixLeesEmpLK()

                    Fase = 2
                    Dim Tellertje As Integer
                    ' Keeps a copy of wage-line rows 0..4 and columns 0..30 as loaded from the
                    ' employee's wage codes. The copy is taken before the import branch below can
                    ' add, remove or reorder Wlk rows.
                    For Tellertje = 0 To 4
                        For X = 0 To 30
                            KopWlk(Tellertje, X) = Wlk(Tellertje, X)

                        Next
                    Next
                    KopWlkLaatste = WlkLaatste

                    Fase = 1072
                    BepaalLoondagen()

                    If Emp92wasnul Then
                        LL.Items.Add(WgNr & "-" & EmpNr & " Let op: NUL dagen door LogiSal aangepast.")
                    End If

                    Fase = 1073
                    BepaalUrenInTijdvak(True, False, False)

                    Fase = 1074
                    ' Emp(93) is saved before BerekenMinimumUurloon and saved again before
                    ' BepaalUurloonAdhvLK further down.
                    Emp93origi = Emp(93)
                    Emp93orig2 = Emp(93)
                    BerekenMinimumUurloon()
                    ' Counts the Zvw levy blocks that are active for this employee. X = 50, 80, …,
                    ' 920 gives 30 blocks of 30 WG fields. WG(X+1)="J" means the block is active,
                    ' WG(X+2) holds its formula text, and character Teller of Emp(94) is the
                    ' employee's switch for that block. InStr compares literally, so "WNSZVW*" is
                    ' not found inside "WNSZVWV*" and the two tags count separately.
                    Dim aantAuGg As Integer = WlkLaatste
                    aantAuGg = 0
                    AnyLaatste = 0
                    Teller = 0
                    For X = 50 To 920 Step 30
                        Teller += 1
                        altB = InStr(WG(X + 2), "WNSZVWV*")
                        If altB > 0 And WG(X + 1) = "J" Then
                            If Mid(Emp(94), Teller, 1) = "1" Then
                                aantAuGg = aantAuGg + 1
                            End If
                        End If
                        altB = InStr(WG(X + 2), "WNSZVW*")
                        If altB > 0 And WG(X + 1) = "J" Then
                            If Mid(Emp(94), Teller, 1) = "1" Then
                                aantAuGg = aantAuGg + 1
                            End If
                        End If
                    Next
                    ' When more than one Zvw block is switched on, one of them is switched off in
                    ' Emp(94) and Emp(95). The high levy is switched off when
                    ' invloedVerzekeringsPlicht is 3, the low contribution otherwise. The search
                    ' takes the first block carrying that tag without checking WG(X+1). The change
                    ' is logged and saved with SchrijfEmpStam.
                    If aantAuGg > 1 Then 'in de voorgaande loop gaan alle 50 omslagen stuk voor stuk langl. telkens bepalen of het een Zvwheff-omslag is en zo ja kijken of die aan staat.
                        'Deze 2 in na de loop zijn er dus 2 omslagen Zvw aan...dan wordt er toch een verkeerde beschikking weergegeven die dan ook doorgestuurd gaat worden.
                        If sociaalInformatie.invloedVerzekeringsPlicht = 3 Then
                            Oude = "WNSZVW*"
                        Else
                            Oude = "WNSZVWV*"
                        End If
                        Teller = 0
                        For X = 50 To 920 Step 30
                            Teller += 1
                            altB = InStr(WG(X + 2), Oude)
                            If altB > 0 Then 'zorg dat na schrijven wgstam alle omslagen er inzitten en de juiste rtf-formule
                                Emp(94) = VervangDeelString(Emp(94), Teller, "0")
                                Emp(95) = VervangDeelString(Emp(95), Teller, "0")
                                Exit For
                            End If
                        Next X
                        ' Turns the tag into a readable label for the log line.
                        If Oude = "WNSZVWV*" Then Oude = "Bijdrage Zvw (laag)"
                        If Oude = "WNSZVW*" Then Oude = "WG-heffing Zvw (hoog)"
                        LL.Items.Add(Oude & " uitgezet. Ook in Werknemer.")
                        minimumUurLoonAfgeboord = True
                        SchrijfEmpStam()
                    End If
                    Fase = 109
                    Fout = 0
                    Dim AutoOverslaan As Boolean = False

                    ' Skip rules checked in this order as one ElseIf chain: skip set on the
                    ' employee (Emp(25) 1 or 3); one of the category flags Emp(75)..Emp(79) set;
                    ' on-call status 4 or 5; Emp(59) starting with "v2n" and not ending in "0000".
                    ' Only the first matching branch is evaluated. So when the category branch
                    ' matches but IsDeveloper or UrenImport lets the employee through, the on-call
                    ' and "v2n" rules are not checked for that employee.
                    If Val(Emp(25)) = 1 Or Val(Emp(25)) = 3 Then
                        LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & " Ingesteld op overslaan")
                        PLt += 1
                        PrLog(PLt, 1) = WgNr
                        PrLog(PLt, 2) = EmpNr
                        PrLog(PLt, 3) = Trim(Emp(1))
                        PrLog(PLt, 4) = "Ingesteld op overslaan"
                        Refresh()
                        AutoOverslaan = True
                    ElseIf Val(Emp(75)) = 1 Or Val(Emp(76)) = 1 Or Val(Emp(77)) = 1 Or Val(Emp(78)) = 1 Or Val(Emp(79)) = 1 Then
                        If IsDeveloper() Or UrenImport Then
                        Else
                            LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & " Student/Aannemer/Artiest enz kan niet in serie")
                            minimumUurLoonAfgeboord = True
                            PLt += 1
                            PrLog(PLt, 1) = WgNr
                            PrLog(PLt, 2) = EmpNr
                            PrLog(PLt, 3) = Trim(Emp(1))
                            PrLog(PLt, 4) = "Student"
                            Refresh()
                            AutoOverslaan = True
                        End If
                    ElseIf Val(sociaalInformatie.invloedVerzekeringsPlicht) = 4 Or Val(sociaalInformatie.invloedVerzekeringsPlicht) = 5 Then   'Oproepkrachten worden overgeslagen, vom 6 nov 2018 incl TussenUr1 en TussenUr2
                        '''Oproepkrachten worden alleen overgeslagen als import niet actief staat. Bij importactief zijn ze toegestaan.
                        If Not UrenImport Then
                            LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & " Oproepkracht overgeslagen")
                            minimumUurLoonAfgeboord = True
                            PLt += 1
                            PrLog(PLt, 1) = WgNr
                            PrLog(PLt, 2) = EmpNr
                            PrLog(PLt, 3) = Trim(Emp(1))
                            PrLog(PLt, 4) = "Oproepkracht overgeslagen"
                            Refresh()
                            AutoOverslaan = True
                        End If
                    ElseIf Strings.Left(Emp(59), 3) = "v2n" And Strings.Right(Emp(59), 4) <> "0000" Then 'Instelling is 3.niveau
                        LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & " 2 ink.verhoudingen overgeslagen")
                        minimumUurLoonAfgeboord = True
                        PLt += 1
                        PrLog(PLt, 1) = WgNr
                        PrLog(PLt, 2) = EmpNr
                        PrLog(PLt, 3) = Trim(Emp(1))
                        PrLog(PLt, 4) = "2 ink verhoudingen overgeslagen"
                        Refresh()
                        AutoOverslaan = True
                    End If

                    'Zvwh en Zvw laag wordt niet automatisch geboekt als er al eerder in het jaar "handmatig" voor deze werknemer geboekt is.
                    If Not AutoOverslaan Then
                        ' First scan: Teller becomes 1 when an active "WNSZVW*" block is switched
                        ' on for the employee. Together with HistZvwV this skips the employee. The
                        ' second scan below does the same for "WNSZVWV*" with HistZvw.
                        Teller = 0
                        AnyLaatste = 0
                        For X = 50 To 920 Step 30

                            AnyLaatste = AnyLaatste + 1
                            altB = InStr(WG(X + 2), "WNSZVW*")
                            If altB > 0 And WG(X + 1) = "J" Then
                                If Mid(Emp(94), AnyLaatste, 1) = "1" Then
                                    Teller = 1
                                    Exit For
                                End If
                            End If
                        Next X
                        If Teller = 1 And HistZvwV = True Then 'Als beide gebruikt kan worden in een jaar dan niet nogmaals een boekingspl.
                            LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & " Zvw Hoog (wg-heffing) en Laag (wn-bijdrage) in 1 jaar. Overgeslagen.")
                            minimumUurLoonAfgeboord = True
                            PLt += 1
                            PrLog(PLt, 1) = WgNr
                            PrLog(PLt, 2) = EmpNr
                            PrLog(PLt, 3) = Trim(Emp(1))
                            PrLog(PLt, 4) = "Zvw Hg en Laag in 1 jaar. Overgeslagen."

                            AutoOverslaan = True
                        End If

                        Teller = 0
                        AnyLaatste = 0
                        For X = 50 To 920 Step 30

                            AnyLaatste = AnyLaatste + 1
                            altB = InStr(WG(X + 2), "WNSZVWV*")
                            If altB > 0 And WG(X + 1) = "J" Then
                                If Mid(Emp(94), AnyLaatste, 1) = "1" Then
                                    Teller = 1
                                    Exit For
                                End If
                            End If
                        Next X
                        If Teller = 1 And HistZvw = True Then 'Als beide gebruikt kan worden in een jaar dan niet nogmaals een boekingspl.
                            LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & " Zvw Hoog (wg-heffing) en Laag (wn-bijdrage) in 1 jaar. Overgeslagen.")
                            minimumUurLoonAfgeboord = True
                            PLt += 1
                            PrLog(PLt, 1) = WgNr
                            PrLog(PLt, 2) = EmpNr
                            PrLog(PLt, 3) = Trim(Emp(1))
                            PrLog(PLt, 4) = "Zvw Hg en Laag in 1 jaar. Overgeslagen."

                            AutoOverslaan = True
                        End If
                    End If
                    ' Everything from here up to the booking runs only for employees that no
                    ' master-data or Zvw rule has skipped.
                    If Not AutoOverslaan Then
                        Emp93origi = Emp(93)
                        Emp93orig2 = Emp(93)
                        BepaalUurloonAdhvLK()


                        ' A non-zero Emp(97) overrides the hourly wage derived from the wage
                        ' codes.
                        If Val(Emp(97)) <> 0 Then
                            EmpUurL = Val(Emp(97))
                        End If
                        Fase = 440

                        ' Builds the index into MinLoon. The age on the period date is capped at
                        ' Z: AP(47) when the period month is after June, AP(46) otherwise. Then 40
                        ' is added for the second half of the year, and 100 when character 20 of
                        ' Emp(58) is "1". For example, age 25, month 8 and AP(47)=21 give 21 + 40
                        ' = 61, or 161 with the flag. Padding Emp(58) with 20 spaces keeps
                        ' Substring(19, 1) within range.
                        Dim LeeftijdTabel As Integer = LeeftijdOpDatum(Emp(10), PerDatum)
                        Z = 0
                        ' For the year tested here, both age caps are fixed at 22 and 23 instead
                        ' of being read from AP.
                        If ditJaar = 2017 Then
                            AP(47) = 22 : AP(46) = 23
                        End If
                        Fase = 441
                        If ConvDatum(PerDatum).Month > 6 Then
                            Z = ConvertToInt32(AP(47))
                        Else
                            Z = ConvertToInt32(AP(46))
                        End If
                        Fase = 442
                        If LeeftijdTabel > Z Then LeeftijdTabel = Z
                        If ConvDatum(PerDatum).Month > 6 Then LeeftijdTabel = LeeftijdTabel + 40
                        Fase = 443
                        If (Emp(58) & Space(20)).Substring(19, 1) = "1" Then LeeftijdTabel = LeeftijdTabel + 100
                        Fase = 444
                        ' MinLoon at that index divided by Val(WG(18)), through
                        ' DelingMetAfrondenOmhoog, gives the hourly minimum used in the next test.
                        Dim uurloonMinimum As Double = DelingMetAfrondenOmhoog(MinLoon(LeeftijdTabel), Val(WG(18)))
                        Fase = 445
                        ' Only a non-zero hourly wage below the minimum triggers TelNettoBrutoLK.
                        ' The message goes into BoodschapTekst only when NW(0) is still 0
                        ' afterwards.
                        If EmpUurL < uurloonMinimum And EmpUurL <> 0 Then
                            TelNettoBrutoLK()
                            If NW(0) = 0 Then BoodschapTekst = "Uurloon < MinimumUurloon"
                        End If
                        Getal = EmpUurL
                        ' An employee note longer than one character is copied into the log under
                        ' a heading line.
                        If Len(Trim(Emp(20))) > 1 Then
                            LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & ". Hieronder volgt boodschap: ")
                            LL.Items.Add(Emp(20))
                        End If

                        Fase = 531

                        Dim Printloon As Boolean
                        Dim ZetUitVakantieLk As Boolean = False

                        Fase = 533
                        '''UREN AANWEZIG?
                        If UrenImport Then
                            BepaalLoondagen()
                            Oude = DoubleToString(loonDagen)
                            Fase = 535
                            X = 0
                            Teller = 0
                            Slink = WlkLaatste
                            Dim UurLoon As Double
                            Dim uiTotal As Double
                            Dim inhVLK As Boolean

                            Fase = 537
                            'UI array staat op dit moment geladen met de werknemer abv loopvariabele x.
                            While X < UIlaatste And UIlaatste <> 0
                                X = X + 1

                                If Val(UI(X, 2)) = Val(EmpNr) Then
                                    If Val(WgNr) = Val(UI(X, 1)) Then
                                        UurLoon = 0
                                        Fase = 541
                                        Printloon = False
                                        Teller = 0
                                        ' Looks for an existing Wlk row with the same wage code;
                                        ' Teller is left pointing at it. If none is found, a new
                                        ' row is appended at WlkLaatste + 1. In both cases
                                        ' ZetUitVakantieLk becomes True, which marks that this
                                        ' employee had at least one import row.
                                        While Teller < WlkLaatste
                                            Teller = Teller + 1
                                            If Val(Wlk(1, Teller)) = Val(UI(X, 4)) Then
                                                ZetUitVakantieLk = True
                                                Printloon = True
                                                Exit While
                                            End If
                                        End While

                                        Fase = 543
                                        If Not Printloon Then
                                            WlkLaatste = WlkLaatste + 1
                                            ZetUitVakantieLk = True
                                            Teller = WlkLaatste
                                        End If
                                        Fase = 5435
                                        ' A zero imported rate is replaced by the wage code's rate
                                        ' LK(8, code - 100) when that is positive. LK columns are
                                        ' addressed by code minus 100, so code 101 reads column 1.
                                        If Val(UI(X, 6)) = 0 Then
                                            If Val(LK(8, ConvertToInt32(UI(X, 4)) - 100)) > 0 Then UI(X, 6) = LK(8, ConvertToInt32(UI(X, 4)) - 100)
                                        End If
                                        Fase = 5436
                                        ' inhVLK stays True only while no rate is known.
                                        If Val(UI(X, 6)) = 0 Then inhVLK = True Else inhVLK = False
                                        Fase = 549
                                        Wlk(1, Teller) = UI(X, 4)

                                        ' Quantity 0: the rate itself becomes the amount and the
                                        ' quantity column is emptied.
                                        If Val(UI(X, 5)) = 0 Then
                                            Fase = 553
                                            Wlk(2, Teller) = UI(X, 6)
                                            Wlk(3, Teller) = ""
                                        Else
                                            Fase = 557
                                            ' With a quantity but no rate, the rate is derived in
                                            ' one of three ways. Type-20 codes with a zero amount
                                            ' take AP(5). Codes whose factor LK(7) lies strictly
                                            ' between 0 and 0.02 use maandloonMN times the factor,
                                            ' with 6 decimals. All other codes use the factor j
                                            ' (default 1, but 0 for type 5) times an hourly wage:
                                            ' the existing row's amount when the code was already
                                            ' present, EmpUurL otherwise.
                                            If Val(UI(X, 6)) = 0 Then
                                                Fase = 558
                                                If Wlk(2, Teller) = "" Then Wlk(2, Teller) = "0"
                                                Oude = Wlk(1, Teller)
                                                Oude = Wlk(2, Teller)
                                                Oude = Wlk(3, Teller)
                                                Oude = Wlk(4, Teller)
                                                If Val(LK(3, ConvertToInt32(Wlk(1, Teller)) - 100)) = 20 And Val(Wlk(2, Teller)) = 0 Then
                                                    Fase = 559
                                                    UI(X, 6) = DoubleToString(AP(5))
                                                    inhVLK = False
                                                ElseIf inhVLK And Val(LK(7, ConvertToInt32(Wlk(1, Teller)) - 100)) > 0 And Val(LK(7, ConvertToInt32(Wlk(1, Teller)) - 100)) < 0.02 Then
                                                    j = Val(LK(7, ConvertToInt32(Wlk(1, Teller)) - 100))
                                                    UI(X, 6) = DoubleToDecs(maandloonMN * j, 6)
                                                    inhVLK = False
                                                Else
                                                    j = Val(LK(7, ConvertToInt32(Wlk(1, Teller)) - 100))

                                                    If j = 0 Then
                                                        Fase = 5571
                                                        j = 1
                                                        If Val(LK(3, ConvertToInt32(Wlk(1, Teller)) - 100)) = 5 Then j = 0
                                                    End If
                                                    Fase = 558
                                                    UurLoon = 0
                                                    If Printloon Then
                                                        UurLoon = Val(Wlk(2, Teller))
                                                    Else
                                                        UurLoon = EmpUurL
                                                    End If

                                                    ' When WG(22) is non-zero and character 23 of the
                                                    ' code's LK(4) is "T", the hourly wage is capped at
                                                    ' WG(22). For example, EmpUurL 15 with factor 1.5
                                                    ' gives 22.5, but with WG(22)=12 it gives 12 × 1.5 =
                                                    ' 18.
                                                    If Val(WG(22)) <> 0 And Mid(LK(4, ConvertToInt32(Wlk(1, Teller)) - 100), 23, 1) = "T" Then
                                                        If Val(WG(22)) < UurLoon Then
                                                            UurLoon = Val(WG(22))
                                                        End If
                                                    End If
                                                    UI(X, 6) = DoubleToDecs(UurLoon * j, 6)
                                                    inhVLK = False
                                                End If
                                            End If
                                            Fase = 559
                                            ' Codes with "D" or "Z" at position 30 of LK(4) get
                                            ' quantity 1 here. The loop after AutoVrijvalRes then
                                            ' multiplies their amount by loonDagen.
                                            If (Mid(LK(4, ConvertToInt32(Wlk(1, Teller)) - 100), 30, 1) = "D" Or Mid(LK(4, ConvertToInt32(Wlk(1, Teller)) - 100), 30, 1) = "Z") Then
                                                UI(X, 5) = "1"
                                            End If
                                            Fase = 560
                                            uiTotal = Val(UI(X, 5)) * Val(UI(X, 6))
                                            If Val(LK(7, ConvertToInt32(UI(X, 4)) - 100)) > 0 And Val(LK(7, ConvertToInt32(UI(X, 4)) - 100)) < 0.02 Then
                                                uiTotal = Val(UI(X, 5)) * Val(UI(X, 6))
                                            End If
                                            If inhVLK Then
                                                If Val(LK(3, ConvertToInt32(Wlk(1, Teller)) - 100)) = 20 Or Val(LK(3, ConvertToInt32(Wlk(1, Teller)) - 100)) = 21 Then
                                                    UI(X, 6) = DoubleToDecs(Val(Wlk(2, Teller)) * j, 2)
                                                Else
                                                    uiTotal = Val(UI(X, 5)) * EmpUurL * j
                                                End If
                                            End If

                                            ' Amount = quantity × rate, rounded to 2 decimals; for
                                            ' example 8 × 22.5 gives 180. Column 4 shows
                                            ' maandloonMN for percentage codes, otherwise the
                                            ' hourly wage used or, failing that, the imported
                                            ' rate.
                                            uiTotal = AfrondXDec(uiTotal, 2)
                                            Wlk(2, Teller) = DoubleToString(uiTotal)
                                            Wlk(3, Teller) = UI(X, 5)
                                            If Val(LK(7, ConvertToInt32(Wlk(1, Teller)) - 100)) > 0 And Val(LK(7, ConvertToInt32(Wlk(1, Teller)) - 100)) < 0.02 Then
                                                Wlk(4, Teller) = DoubleToString(maandloonMN)
                                            ElseIf UurLoon <> 0 Then
                                                Wlk(4, Teller) = DoubleToString(UurLoon)
                                            Else
                                                Wlk(4, Teller) = UI(X, 6)
                                            End If
                                        End If
                                        Fase = 561
                                        ' A non-zero day count in the import row replaces
                                        ' loonDagen. It can switch on-call employees to the day
                                        ' table.
                                        If Val(UI(X, 7)) <> 0 Then
                                            loonDagen = Val(UI(X, 7))
                                            loonDagenVoorVerandering = loonDagen
                                            If Val(sociaalInformatie.invloedVerzekeringsPlicht) = 4 Then ' Oproepkracht verplicht. Emp(92) is invloed verplichting
                                                TabelChange = True
                                                LdWasNul = True
                                            ElseIf ConvertToInt32(sociaalInformatie.invloedVerzekeringsPlicht) = 5 And ConvertToInt32(Emp(92)) = 5 Then ' onder de 7 dagen per jaar dus niet verplicht.
                                                ' The threshold in the code is 20 days: 20 switches
                                                ' to the day table, 21 does not.
                                                If loonDagen <= 20 Then ' Oproepkracht niet verplicht
                                                    TabelChange = True
                                                    LdWasNul = True
                                                End If
                                            End If
                                        End If
                                        Fase = 564
                                        ' For a zero-quantity row without a rate, EmpUurL is shown
                                        ' as the rate when the code's factor is neither 0 nor 1.
                                        If inhVLK Then
                                            If EmpUurL <> 0 Then
                                                If Val(LK(7, ConvertToInt32(Wlk(1, Teller)) - 100)) <> 0 And Val(LK(7, ConvertToInt32(Wlk(1, Teller)) - 100)) <> 1 Then
                                                    Wlk(4, Teller) = DoubleToString(EmpUurL)
                                                End If
                                            End If
                                        End If

                                    End If

                                End If
                            End While

                            ' Removes rows whose quantity is 0 when their code is an hours-type
                            ' code ("J" at position 12, 14, 15 or 16 of LK(4)) or of type 20 or
                            ' 21. Later rows move up one place and X is decremented, so the row
                            ' that moved into this position is tested too. For example, [101 with
                            ' quantity 0, 105 with quantity 8] becomes [105].
                            If WlkLaatste >= 1 Then
                                X = 0
                                Do
                                    X = X + 1
                                    Oude = LK(4, ConvertToInt32(Wlk(1, X)) - 100)
                                    If (Mid$(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 12, 1) = "J" _
                                  Or Mid$(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 14, 1) = "J" _
                                  Or Mid$(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 15, 1) = "J" _
                                  Or Mid$(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 16, 1) = "J" _
                                  Or Val(LK(3, ConvertToInt32(Wlk(1, X)) - 100)) = 20 _
                                  Or Val(LK(3, ConvertToInt32(Wlk(1, X)) - 100)) = 21) _
                                          And Val(Wlk(3, X)) = 0 Then 'Na inpassen Wlk is lege regel entstaan. Roepen AansluitenOp regels die daarop samenpassen en geaggregeerd worden.
                                        For Index = X To WlkLaatste + 1
                                            Wlk(0, Index) = Wlk(0, Index + 1)
                                            Wlk(1, Index) = Wlk(1, Index + 1)
                                            Wlk(2, Index) = Wlk(2, Index + 1)
                                            Wlk(3, Index) = Wlk(3, Index + 1)
                                            Wlk(4, Index) = Wlk(4, Index + 1)
                                        Next
                                        WlkLaatste = WlkLaatste - 1
                                        X = X - 1
                                    End If
                                Loop While X < WlkLaatste
                            End If

                            Fase = 581
                            ' Sorts the rows ascending by Val of the wage code, swapping all five
                            ' columns together. Rows with equal codes are never swapped because
                            ' the test is strict. For example, codes 130, 101, 120 become 101,
                            ' 120, 130.
                            If WlkLaatste > 1 Then
                                For X = 1 To WlkLaatste - 1  'Array Wlk op volgorde looncodes brengen.
                                    For Teller = X To WlkLaatste
                                        If Val(Wlk(1, Teller)) < Val(Wlk(1, X)) Then
                                            Oude = Wlk(0, X)
                                            Wlk(0, X) = Wlk(0, Teller)
                                            Wlk(0, Teller) = Oude
                                            Oude = Wlk(1, X)
                                            Wlk(1, X) = Wlk(1, Teller)
                                            Wlk(1, Teller) = Oude
                                            Oude = Wlk(2, X)
                                            Wlk(2, X) = Wlk(2, Teller)
                                            Wlk(2, Teller) = Oude
                                            Oude = Wlk(3, X)
                                            Wlk(3, X) = Wlk(3, Teller)
                                            Wlk(3, Teller) = Oude
                                            Oude = Wlk(4, X)
                                            Wlk(4, X) = Wlk(4, Teller)
                                            Wlk(4, Teller) = Oude
                                        End If
                                    Next Teller
                                Next
                            End If
                            Fase = 221 ''''''''''''AANSLUITING UREN OP IMPORT''''''''''
                            Fase = 222
                            Fase = 235
                            ' Hours are recomputed from the merged Wlk rows, and the fixed hours
                            ' become the basis for UrenVanGuren.
                            BepaalUrenAdhvWLK()
                            UrenVanGuren = UUvast
                            Fase = 239
                        Else
                            ' No import: every hours-type code (position 12 or 14 "J") gets the
                            ' fixed hours UUvast as quantity. Its original amount becomes the
                            ' rate, and the amount becomes UUvast × rate rounded to 2 decimals.
                            ' For example, UUvast 160 and Wlk(2) 15 give Wlk(3) "160", Wlk(4) "15"
                            ' and Wlk(2) "2400".
                            Fase = 301 ''''''''UREN IN TABEL, VAST/VARIABEL ENZ''''''''''''
                            BepaalLoondagen()
                            Fase = 305
                            Fase = 307
                            For X = 1 To WlkLaatste
                                If Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 12, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 14, 1) = "J" Then
                                    Wlk(3, X) = DoubleToString(UUvast)
                                    Wlk(4, X) = Wlk(2, X)
                                    j = AfrondXDec(UUvast * Val(Wlk(2, X)), 2)
                                    Wlk(2, X) = DoubleToString(j)
                                End If
                            Next X
                            BepaalUrenAdhvWLK()
                            UrenVanGuren = UUvast
                            If UrenVanGuren = 0 Then
                                Fase = 123
                                LL.Items.Add(WgNr & "-" & EmpNr & " Let op: NUL UREN")
                            End If
                            j = UUvast : j = UUvari
                            Fase = 311
                        End If


                        ' Runs after both paths, once Wlk holds its final rows and amounts.
                        AutoVrijvalRes()

                        Fase = 321
                        ' Day-based codes ("D" or "Z" at position 30) are turned into days ×
                        ' amount. For example, loonDagen 21.75 with 10 gives 217.5, with the days
                        ' in column 3 and the old amount as the rate in column 4.
                        For X = 1 To WlkLaatste
                            If Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 30, 1) = "D" Or Mid(LK(4, ConvertToInt32(Wlk(1, X)) - 100), 30, 1) = "Z" Then
                                j = loonDagen * Val(Wlk(2, X))
                                j = AfrondXDec(j, 2)
                                Wlk(3, X) = DoubleToString(loonDagen)
                                Wlk(4, X) = Wlk(2, X)
                                Wlk(2, X) = DoubleToString(j)

                            End If
                        Next X

                        Fase = 333
                        ' On-call employees (status 4 or 5) with no matching import row are
                        ' treated as having no imported hours. ZetUitVakantieLk is set only in the
                        ' import path.
                        Dim StudentTeVeelDagen As Boolean = False
                        If Val(sociaalInformatie.invloedVerzekeringsPlicht) = 4 Or Val(sociaalInformatie.invloedVerzekeringsPlicht) = 5 Then
                            If Not ZetUitVakantieLk Then
                                StudentTeVeelDagen = True
                            End If
                        End If
                        Fase = 337
                        '''' Werknemer heeft geen looncodes in SL() gekregen..wat verkeerd is.
                        If Trim(Wlk(1, 1)) = "" Or StudentTeVeelDagen Then
                            Fase = 339
                            If Trim(Wlk(1, 1)) = "" Then
                                LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & " heeft geen looncodes")
                                minimumUurLoonAfgeboord = True
                                PLt += 1
                                PrLog(PLt, 1) = WgNr
                                PrLog(PLt, 2) = EmpNr
                                PrLog(PLt, 3) = Trim(Emp(1))
                                PrLog(PLt, 4) = "heeft geen looncodes"

                            Else
                                LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & " heeft geen uren in import")
                                minimumUurLoonAfgeboord = True
                                PLt += 1
                                PrLog(PLt, 1) = WgNr
                                PrLog(PLt, 2) = EmpNr
                                PrLog(PLt, 3) = Trim(Emp(1))
                                PrLog(PLt, 4) = "heeft geen uren in import"

                            End If
                            Refresh()
                        Else
                            Fase = 341 ''''''''''basisloon of uurloon fotograferen
                            BepaalBasisLoonOfUurloon()
                            Fase = 347 ''Bepaal of korting nog geldt
                            ' LHkorting starts from Emp(60). It is replaced by Emp(62) when the
                            ' day in Emp(63), completed with the current year, lies before WG(28),
                            ' and then by Emp(64) under the same test on Emp(65). The later test
                            ' wins. DateDiff("d", a, b) counts days from a to b, so a positive
                            ' result means the Emp date is earlier.
                            LHkorting = ConvertToInt32(Emp(60))
                            If IsDatum(Emp(63)) Then
                                j = DateDiff("d", Emp(63) & "/" & ditJaar.ToString, WG(28))
                                If j > 0 Then
                                    LHkorting = ConvertToInt32(Emp(62))
                                End If
                            End If
                            Fase = 349
                            If IsDatum(Emp(65)) Then
                                j = DateDiff("d", Emp(65) & "/" & ditJaar.ToString, WG(28))
                                If j > 0 Then
                                    LHkorting = ConvertToInt32(Emp(64))
                                End If
                            End If

                            Fase = 351 ' Leeftijd bepalen
                            Leeftijd = LeeftijdOpDatum(Emp(10), PerDatum)
                            Fase = 359
                            Fout = 0
                            Fase = 361
                            'BEGIN-DATUM 
                            If IsDatum(Emp(14)) And Emp(14) <> "00/00/0000" Then
                                Ddif = DateDiff("d", ConvDatum(WG(28)), ConvDatum(Emp(14)))
                                If Ddif > 0 Then
                                    LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & " Datum in dienst na periodedatum")

                                    PLt += 1
                                    PrLog(PLt, 1) = WgNr
                                    PrLog(PLt, 2) = EmpNr
                                    PrLog(PLt, 3) = Trim(Emp(1))
                                    PrLog(PLt, 4) = "Datum in dienst na periodedatum"

                                    BulkOverslaan = True
                                End If
                            End If
                            Fase = 367
                            ' Only tested when not already skipped. An entry date after
                            ' PerBeginDdVoorCorrInDienst means the employee started during this
                            ' period and must be booked by hand.
                            If Not BulkOverslaan Then
                                If IsDatum(Emp(14)) And Emp(14) <> "00/00/0000" Then
                                    Ddif = DateDiff("d", ConvDatum(PerBeginDdVoorCorrInDienst), ConvDatum(Emp(14)))
                                    If Ddif > 0 Then
                                        LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & " Datum in dienst in deze maand. Svp handmatig boeken. ")
                                        minimumUurLoonAfgeboord = True
                                        PLt += 1
                                        PrLog(PLt, 1) = WgNr
                                        PrLog(PLt, 2) = EmpNr
                                        PrLog(PLt, 3) = Trim(Emp(1))
                                        PrLog(PLt, 4) = "Datum in dienst in deze maand"

                                        BulkOverslaan = True
                                    End If

                                End If
                            End If
                            Fase = 2367
                            ' A leaving date in Emp(19) before the period start skips the
                            ' employee.
                            If IsDatum(PerBeginDd) Then
                                If IsDatum(Emp(19)) And Emp(19) <> "00/00/0000" Then
                                    Ddif = DateDiff("d", PerBeginDd, Emp(19))
                                    If Ddif < 0 Then
                                        LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & " Ontslagen voor begindatum " & PerBeginDd)

                                        PLt += 1
                                        PrLog(PLt, 1) = WgNr
                                        PrLog(PLt, 2) = EmpNr
                                        PrLog(PLt, 3) = Trim(Emp(1))
                                        PrLog(PLt, 4) = "Ontslagen voor begindatum "

                                        BulkOverslaan = True
                                    End If
                                End If
                            End If
                            ' A leaving date on or before PerDatum that is also on or after the
                            ' period start means the employee left during this period. These
                            ' checks are independent Ifs, so one employee can get several log
                            ' lines, for example this one and "Uit dienst" as well.
                            If IsDatum(Emp(19)) And Strings.Left(Emp(19), 2) <> "00" Then
                                If ConvertToInt32(DateDiff("d", ConvDatum(PerDatum), ConvDatum(Emp(19)))) <= 0 Then
                                    If IsDatum(PerBeginDd) Then
                                        Ddif = DateDiff("d", PerBeginDd, Emp(19))
                                        If Ddif >= 0 Then
                                            LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & " Deze maand ontslagen " & Emp(19) & " > niet verwerkt. ")
                                            minimumUurLoonAfgeboord = True
                                            PLt += 1
                                            PrLog(PLt, 1) = WgNr
                                            PrLog(PLt, 2) = EmpNr
                                            PrLog(PLt, 3) = Trim(Emp(1))
                                            PrLog(PLt, 4) = "Ontslagen in deze maand "
                                            BulkOverslaan = True
                                        End If
                                    End If
                                End If

                            End If
                            ''EINDDATUM
                            If IsDatum(Emp(19)) Then
                                Fase = 369
                                If Emp(19) <> "00/00/0000" Then
                                    Ddif = DateDiff("d", WG(28), Emp(19))
                                    If Ddif < 0 Then
                                        LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & " Uit dienst")
                                        PLt += 1
                                        PrLog(PLt, 1) = WgNr
                                        PrLog(PLt, 2) = EmpNr
                                        PrLog(PLt, 3) = Trim(Emp(1))
                                        PrLog(PLt, 4) = "Uit dienst"

                                        BulkOverslaan = True
                                    End If
                                End If
                            End If

                            ' A contract end in Emp(15) before WG(28) skips the employee.
                            If IsDatum(Emp(15)) Then
                                Fase = 369
                                If Emp(15) <> "00/00/0000" Then
                                    Ddif = DateDiff("d", WG(28), Emp(15))
                                    If Ddif < 0 Then
                                        LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & " EINDE CONTRACT")
                                        minimumUurLoonAfgeboord = True
                                        PLt += 1
                                        PrLog(PLt, 1) = WgNr
                                        PrLog(PLt, 2) = EmpNr
                                        PrLog(PLt, 3) = Trim(Emp(1))
                                        PrLog(PLt, 4) = "EINDE CONTRACT"

                                        BulkOverslaan = True
                                    End If
                                End If
                            End If


                            ' Only a notice, no skip. It is compared with the system clock rather
                            ' than the period date, and fires when today lies between two months
                            ' and one month before the contract end.
                            If IsDatum(Emp(15)) Then
                                If Emp(15) <> "00/00/0000" Then
                                    If System.DateTime.Now < DateAdd(DateInterval.Month, -1, ConvDatum(Emp(15))) And System.DateTime.Now > DateAdd(DateInterval.Month, -2, ConvDatum(Emp(15))) Then
                                        LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & " Aanzegtermijn datum einde contract = NU.")
                                        minimumUurLoonAfgeboord = True
                                        PLt += 1
                                        PrLog(PLt, 1) = WgNr
                                        PrLog(PLt, 2) = EmpNr
                                        PrLog(PLt, 3) = Trim(Emp(1))
                                        PrLog(PLt, 4) = "Aanzegtermijn datum einde contract = NU."

                                    End If

                                End If
                            End If
                            IsEmpDitJaarVerjaard()

                            VraagAowGerechtigd()

                            Fase = 381
                            ByzPercBepalen()
                            Fase = 385
                            ' Counts bookings per period number; index 0..100 is taken directly
                            ' from the period in SL(1, 2).
                            Dim PerArray(100) As Integer


                            UniekePeriode = True
                            FoutSit = "cumtel"


                            Fase = 387
                            ' Cumulatives are zeroed and initialised for the year before the
                            ' earlier bookings are replayed into them below.
                            NulstellenCum()
                            BeginCumulatieven()
                            ResBeginJaar()

                            Fase = 390

                            ' The employee's booking file is read and copied into QL as 5000 × 15
                            ' cells.
                            LeesSlipFile(WgNr, EmpNr)
                            For X = 1 To 5000
                                For Y = 1 To 15
                                    QL(X, Y) = lsf(X, Y)
                                Next
                            Next

                            Fase = 393
                            PerTel = 0
                            Teller = 0
                            Qy = 0
                            loopj = 0
                            SlipPlek = 1

                            'LEZEN VAN DE BOEKINGEN

                            Fase = 395
                            Dim BoekNrS As Integer

                            BoekNrS = 0

                            BoeknEind = False
                            Qy = 0

                            ' Reads bookings 1, 2, 3, … until SL(1, 1) returns "LEEG". A booking
                            ' for the run period marks the employee as skipped, but the loop still
                            ' continues to the end.
                            While Not BoeknEind

                                BoekNrS += 1
                                Fase = 5370
                                LeesBoeking(BoekNrS)
                                aantalGeboeknSL = SlLaatste
                                Fase = 5380

                                If SL(1, 1) = "LEEG" Then
                                    BoeknEind = True
                                    Exit While
                                End If
                                loopj = 0
                                Teller = 0
                                Fout = 0

                                Fase = 3005
                                'ACCEPTATIETEST IN HETZELFDE BOEKJAAR AL VERWERKT
                                If Val(SL(1, 2)) = Val(Periode) Then
                                    LL.Items.Add(WgNr & "-" & EmpNr & " " & Emp(1).Trim & " Deze periode al geboekt")

                                    PLt += 1
                                    PrLog(PLt, 1) = WgNr
                                    PrLog(PLt, 2) = EmpNr
                                    PrLog(PLt, 3) = Trim(Emp(1))
                                    PrLog(PLt, 4) = "Deze periode al geboekt"
                                    Refresh()
                                    BulkOverslaan = True

                                End If

                                Fase = 3009
                                ' Bookings up to WG(27), which equals the run period since the
                                ' update above, are added to the cumulatives. Later ones are
                                ' passed over. SL rows 1..99 are cleared after each booking so the
                                ' next read starts empty.
                                If Val(SL(1, 2)) <= Val(WG(27)) Then
                                    Fase = 3010
                                    ' Puts the booking's date into ErBnaam so an error report
                                    ' shows which booking was being processed.
                                    ErBnaam = SL(1, 3)
                                    ' EerstePerdatum keeps the earliest booking date seen.
                                    If ConvDatum(SL(1, 3)) < ConvDatum(EerstePerdatum) Then
                                        EerstePerdatum = SL(1, 3)
                                    End If
                                    Fase = 3011
                                    ' A booking counts for its period only when SL(3, 3) and
                                    ' SL(15, 2) are both non-zero.
                                    If Val(SL(3, 3)) <> 0 And Val(SL(15, 2)) <> 0 Then


                                        PerArray(ConvertToInt32(SL(1, 2))) = PerArray(ConvertToInt32(SL(1, 2))) + 1
                                    End If

                                    Fase = 3015
                                    Cumulatieven(False)
                                    Fase = 3016
                                    Qy += SlLaatste
                                    Fase = 3017
                                    For X = 1 To 15
                                        For Y = 1 To 99
                                            SL(Y, X) = ""
                                        Next
                                    Next
                                    SlipPlek += 1
                                Else
                                    j = 9999
                                End If
                                Teller = 0

                            End While 'boeknEind

                            Fase = 3031
                            Fase = 3023
                            'Qlaatste alleen gebruikt in PrtFacts. Ook geupdate binnen een loop bij serie-boeking
                            Qlaatste = Qy
                            Fase = 5630
                            If BulkOverslaan = False Then
                                ' The run period is counted too, and PerTel becomes the number of
                                ' distinct periods 1..100 with bookings. For example, bookings in
                                ' periods 1, 2, 2 and 4 with run period 5 give PerTel 4.
                                PerArray(ConvertToInt32(WG(27))) = PerArray(ConvertToInt32(WG(27))) + 1
                                For X = 1 To 100
                                    If PerArray(X) <> 0 Then
                                        PerTel += 1
                                    End If
                                Next
                                'Nieuwe regels om PerTel voor PFZW goed te krijgen ikv invloed verplichting.
                                If SectorPFZW Then
                                    If Val(Emp(90)) = 1 And UniekePeriode Then
                                        Dim DatumTem As String = "01-01-" & ditJaar.ToString
                                        If ConvDatum(Emp(14)) > ConvDatum(DatumTem) Then DatumTem = Emp(14)
                                        PerTel = ConvertToInt32(Math.Ceiling((ConvDatum(PerDatum) - ConvDatum(DatumTem)).TotalDays / 7))
                                    ElseIf Emp(14).Substring(6, 4) < ditJaar.ToString Then ' In een eerder jaar in dienst gekomen.
                                        PerTel = ConvertToInt32(WG(27))
                                    Else
                                        PerTel = 0
                                        Dim PeriodeGrens As String = ""
                                        ' X = 7, 17, …, 117 gives 12 slices of five characters
                                        ' from WG(21), each completed with the current year. The
                                        ' count stops at the first boundary after WG(28).
                                        For X = 7 To 117 Step 10
                                            PeriodeGrens = WG(21).Substring(X - 1, 5) & "/" & ditJaar.ToString
                                            If ConvDatum(PeriodeGrens) > ConvDatum(WG(28)) Then Exit For
                                            If ConvDatum(Emp(14)) < ConvDatum(PeriodeGrens) Then PerTel = PerTel + 1
                                        Next
                                    End If
                                End If

                                'Resvn
                                For Teller = 1 To 9
                                    ResPay(Teller) = ""
                                Next

                                ' The checkbox choice is copied into VVAlleEmps again, just before
                                ' the reservation routines run.
                                Fase = 588
                                If ChkRes0.Checked Then
                                    VVAlleEmps(1) = True
                                Else
                                    VVAlleEmps(1) = False
                                End If
                                If ChkRes1.Checked Then
                                    VVAlleEmps(2) = True
                                Else
                                    VVAlleEmps(2) = False
                                End If
                                If ChkRes2.Checked Then
                                    VVAlleEmps(3) = True
                                Else
                                    VVAlleEmps(3) = False
                                End If
                                If ChkRes3.Checked Then
                                    VVAlleEmps(4) = True
                                Else
                                    VVAlleEmps(4) = False
                                End If
                                If ChkRes4.Checked Then
                                    VVAlleEmps(5) = True
                                Else
                                    VVAlleEmps(5) = False
                                End If
                                If ChkRes5.Checked Then
                                    VVAlleEmps(6) = True
                                Else
                                    VVAlleEmps(6) = False
                                End If
                                If ChkRes6.Checked Then
                                    VVAlleEmps(7) = True
                                Else
                                    VVAlleEmps(7) = False
                                End If
                                If ChkRes7.Checked Then
                                    VVAlleEmps(8) = True
                                Else
                                    VVAlleEmps(8) = False
                                End If
                                If ChkRes8.Checked Then
                                    VVAlleEmps(9) = True
                                Else
                                    VVAlleEmps(9) = False
                                End If
                                Fase = 589
                                ' Unlike the earlier pass, this release test runs for every
                                ' reservation whatever VVAlleEmps says. VrijValAlles values
                                ' already True stay True.
                                For Teller = 1 To 9
                                    If ResStam(Teller, 1) = "J" Then
                                        If ConvertToInt32(ResStam(Teller, 9)) < 16 Then
                                            If Val(ResStam(Teller, 23)) > 0 Then
                                                If Val(ResStam(Teller, 23)) = Val(Periode) Then
                                                    ResPay(Teller) = "*"
                                                    VrijValAlles(Teller) = True
                                                End If
                                            End If
                                        End If
                                    End If
                                Next

                                Fase = 5633  'AutoresvnW
                                AutomatischeResvn()
                                'Transiteer nieuwe waarden van de PelsaLix-LS naar BoekMod-LS
                                Fase = 5635
                                ' BulkTerugKoppeling is cleared before A1VoorBereekSchema, so any
                                ' text found there afterwards belongs to this employee.
                                BulkTerugKoppeling = ""
                                Oude = SL(20, 2)
                                A1VoorBereekSchema()
                                'Herberekenen SL nadat Ziekenfondsovergang geschreven is in MonthF/Wlk()
                                '** Gebaseerd op bedragen uit de boeking,- nu in Berekeningen.
                                Fase = 56361
                                ' When NW(0) is non-zero, SL row 19 + n gets NW(n) / UW(n) rounded
                                ' to 2 decimals for each wage line n, or NW(n) itself when UW(n)
                                ' is 0. For example, 300 / 20 gives "15.00". Row 20 corresponds to
                                ' Wlk row 1.
                                If NW(0) <> 0 Then
                                    For Teller = 1 To WlkLaatste
                                        If UW(Teller) <> 0 Then
                                            Getal = AfrondXDec(NW(Teller) / UW(Teller), 2)
                                            SL(19 + Teller, 2) = DoubleToDecs(Getal, 2)
                                        Else
                                            SL(19 + Teller, 2) = DoubleToDecs(NW(Teller), 2)
                                        End If
                                    Next
                                End If
                                Fase = 5637
                                If BulkTerugKoppeling <> "" Then
                                    LL.Items.Add(BulkTerugKoppeling)
                                    BulkTerugKoppeling = ""
                                End If
                                GrondslagenOpslaanInSl()
                                Fase = 5634
                                ReserveringenTijdBijImport()

                                Fase = 5691
                                ' Lines whose code starts with "95" are reservation lines, with
                                ' number = code - 950, so "953" is reservation 3. For types 16..19
                                ' with a non-zero ResPay amount, column 4 gets the negated amount;
                                ' "125.5" becomes "-125.5". A "*" marker has Val 0 and is left
                                ' alone.
                                For Teller = 20 To SlLaatste
                                    If Strings.Left(SL(Teller, 1), 2) = "95" Then
                                        Dim ResNr As Integer = ConvertToInt32(SL(Teller, 1)) - 950
                                        If Val(ResStam(ResNr, 9)) >= 16 And Val(ResStam(ResNr, 9)) <= 19 AndAlso Val(ResPay(ResNr)) <> 0 Then
                                            SL(Teller, 4) = DoubleToString(Val(ResPay(ResNr)) * -1)
                                            Oude = ""
                                        End If
                                    End If
                                Next
                                Fase = 5637
                                ' Runs only after all the SL adjustments above, so those are the
                                ' values it sees.
                                Boekschijf()
                                Fase = 5638
                                ' Checks signs on wage codes below 200: a positive amount on a
                                ' type-18 code, a negative amount on a type-17 code, and a
                                ' negative amount on a code with "A" at position 28 of LK(4). Each
                                ' is only logged, and the last SL row is not inspected.
                                For Teller = 20 To SlLaatste - 1
                                    If Val(SL(Teller, 1)) < 200 Then
                                        If Val(LK(3, ConvertToInt32(SL(Teller, 1)) - 100)) = 18 Then
                                            If Val(SL(Teller, 3)) > 0 Then
                                                Oude = WgNr & "-" & EmpNr & " " & Emp(1).Trim & " POSITIEF BEDRAG OP LK INHOUDING"
                                                LL.Items.Add(Oude)
                                                minimumUurLoonAfgeboord = True
                                                PLt += 1
                                                PrLog(PLt, 1) = WgNr
                                                PrLog(PLt, 2) = EmpNr
                                                PrLog(PLt, 3) = Trim(Emp(1))
                                                PrLog(PLt, 4) = "POSITIEF BEDRAG OP LK INHOUDING"
                                            End If
                                        ElseIf Val(LK(3, ConvertToInt32(SL(Teller, 1)) - 100)) = 17 Then
                                            If Val(SL(Teller, 3)) < 0 Then
                                                Oude = WgNr & "-" & EmpNr & " " & Emp(1).Trim & " NEGATIEF BEDRAG OP LK BETALING"
                                                PLt += 1
                                                PrLog(PLt, 1) = WgNr
                                                PrLog(PLt, 2) = EmpNr
                                                PrLog(PLt, 3) = Trim(Emp(1))
                                                PrLog(PLt, 4) = "NEGATIEF BEDRAG OP LK BETALING"
                                                LL.Items.Add(Oude)
                                                minimumUurLoonAfgeboord = True
                                            End If
                                        ElseIf Mid(LK(4, ConvertToInt32(SL(Teller, 1)) - 100), 28, 1) = "A" AndAlso Val(SL(Teller, 3)) < 0 Then
                                            Oude = WgNr & "-" & EmpNr & " " & Emp(1).Trim & " NEGATIEF BEDRAG OP AUTO VD ZAAK"
                                            PLt += 1
                                            PrLog(PLt, 1) = WgNr
                                            PrLog(PLt, 2) = EmpNr
                                            PrLog(PLt, 3) = Trim(Emp(1))
                                            PrLog(PLt, 4) = "NEGATIEF BEDRAG OP AUTO VD ZAAK"
                                            LL.Items.Add(Oude)
                                            minimumUurLoonAfgeboord = True
                                        End If
                                    End If
                                Next
                                Fase = 5639
                                ' Logs the net amount SL(3, 5) with 2 decimals; a negative amount
                                ' is also marked in PrLog column 3.
                                Oude = WgNr & "-" & EmpNr & " " & Emp(1).Trim & " geboekt netto € " & DoubleToDecs(Val(SL(3, 5)), 2)
                                If Val(SL(3, 5)) < 0 Then Oude += " <<< Negatief"
                                PLt += 1
                                PrLog(PLt, 1) = WgNr
                                PrLog(PLt, 2) = EmpNr
                                PrLog(PLt, 3) = Trim(Emp(1))
                                PrLog(PLt, 4) = " geboekt netto € " & DoubleToDecs(Val(SL(3, 5)), 2)
                                If Val(SL(3, 5)) < 0 Then PrLog(PLt, 3) = PrLog(PLt, 3) & " <<< Negatief"
                                LL.Items.Add(Oude)
                                Oude = ""
                                ' On-call employees get an extra line stating their status and,
                                ' when TabelChange was set, that the day table was used.
                                If Val(sociaalInformatie.invloedVerzekeringsPlicht) = 4 Or Val(sociaalInformatie.invloedVerzekeringsPlicht) = 5 Then
                                    If Val(sociaalInformatie.invloedVerzekeringsPlicht) = 4 Then
                                        Oude = "Oproep ZONDER verplichting. "
                                    ElseIf Val(sociaalInformatie.invloedVerzekeringsPlicht) = 5 Then
                                        Oude = "Oproep MET verplichting. "
                                    End If
                                    If TabelChange Then Oude += "DAGtabel"
                                    LL.Items.Add(WgNr & "-" & EmpNr & " " & Oude)
                                    minimumUurLoonAfgeboord = True
                                End If
                                Refresh()
                                Fase = 5645
                            Else 'overslaan
                                ' Clears the skip flag so the next employee starts without it.
                                BulkOverslaan = False
                            End If 'Overslaan
                        End If
                    End If
                    Refresh()
                    Fase = 5666
                    ' Keeps the newest log line visible.
                    LL.SelectedIndex = LL.Items.Count - 1
                Next
            Next 'Wgnr



            LL.Items.Add("Klaar")
            If minimumUurLoonAfgeboord Then
                LL.Items.Add("Er zijn bijzonderheden. Lees het log.")
                LL.SelectedIndex = LL.Items.Count - 1
                minimumUurLoonAfgeboord = False
            End If
            PLt += 1
            PrLog(PLt, 1) = ""
            PrLog(PLt, 2) = ""
            PrLog(PLt, 3) = ""
            PrLog(PLt, 4) = "Klaar"
            lblKlaar.Visible = True
            cmdBulk.Enabled = True
            CmdTerug.Enabled = True
            cmdEinde.Enabled = True
            CmdKlembord.Visible = True
            cmdScrippie.Enabled = True
            ' In unattended mode both forms are closed and End then stops the process straight
            ' away.
            If VBLdoen Then
                frmKies.Close()
                Close()
                End
            End If

        Catch ex As Exception
            ErModule = "JalleToN - FrmBulk - CmdBulk-Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the script editor as a modal dialog and then rereads all five scripts. When
    ''' quitingApplication is True after the dialog, this form closes. Otherwise the option captions
    ''' are refreshed and KeuzeHandel rebuilds Scri and LL, so an edited script is used by the next
    ''' run.
    ''' </summary>
    Private Sub cmdScrippie_Click(sender As Object, e As EventArgs) Handles cmdScrippie.Click
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 0
            ErBnaam = ""
            Dim scriptsForm = New frmScripts()
            ' The editor gets the data path before ShowDialog, since it works on the same script
            ' files.
            scriptsForm.lgs_Scripts.Pad = Pad

            scriptsForm.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
            ' explicitly here.
            scriptsForm.Dispose()
            Dim Tellertje As Integer
            For Tellertje = 1 To 5
                LeesScript(Tellertje)
            Next
            If quitingApplication Then
                Me.Close()
            Else
                Fase = 14
                OptBulkKeuze1.Text = ScriptKop(1)
                OptBulkKeuze2.Text = ScriptKop(2)
                OptBulkKeuze3.Text = ScriptKop(3)
                OptBulkKeuze4.Text = ScriptKop(4)
                OptBulkKeuze5.Text = ScriptKop(5)

                KeuzeHandel()
            End If
        Catch ex As Exception
            ErModule = "JalleToN - FrmBulk - cmdScrippie_Click"
            ErPres()
        End Try

    End Sub


    Private Sub CmdTerug_Click(sender As Object, e As EventArgs) Handles CmdTerug.Click
        Try
            ErBnaam = ""
            Fase = 0
            VorigeWG = ""
            ' With quitingApplication False, FrmBulk_FormClosed shows frmKies again instead of
            ' ending the application.
            quitingApplication = False
            Me.Close()
        Catch ex As Exception
            ErModule = "JalleToN - FrmBulk - CmdTerug-Click"
            ErPres()

        End Try
    End Sub
    ''' <summary>
    ''' FormClosed sees quitingApplication True and calls DoeEindePelsalix.
    ''' </summary>
    Private Sub cmdEinde_Click(sender As Object, e As EventArgs) Handles cmdEinde.Click
        Try
            ErBnaam = ""
            Fase = 0
            quitingApplication = True
            Me.Close()

        Catch ex As Exception
            ErModule = "JalleToN - FrmBulk - CmdEinde-Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Copies LL, not PrLog, to the clipboard, one item per line. Each item is read by selecting it
    ''' and reading LL.Text, so afterwards the last item is left selected. The local Oude hides the
    ''' shared scratch string of the same name.
    ''' </summary>
    Private Sub CmdKlembord_Click_1(sender As Object, e As EventArgs) Handles CmdKlembord.Click
        Try
            ErBnaam = ""
            Fase = 0
            Dim Teller As Integer
            Dim Oude As String = ""
            For Teller = 0 To LL.Items.Count - 1
                LL.SelectedIndex = Teller
                Oude += LL.Text & Environment.NewLine
            Next

            My.Computer.Clipboard.SetText(Oude)
        Catch ex As Exception
            ErModule = "JalleToN - FrmBulk - CmdKlembord-Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Called once from FrmBulk_Load. A new ToolTip component is created on each call, and only
    ''' cmdScrippie gets a tip.
    ''' </summary>
    Private Sub SetToolTips()
        Dim tips = New ToolTip()
        Try
            Fase = 0
            ErBnaam = ""
            tips.SetToolTip(cmdScrippie, "Indelen en wijzigen van Scripts. Een script is een samenstelling van werknemers en werkgevers.")
        Catch ex As Exception
            ErModule = "JalleToN - FrmBulk - SetToolTips"
            ErPres()
        End Try
    End Sub
End Class
