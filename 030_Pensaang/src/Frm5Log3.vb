' Builds the pension declaration XML for one reporting period into a temporary file, showing
' progress in the list box and the progress bar. Log3Actief works out the total due, creates the
' file, calls XmlKop, then walks every employee index, decides whether that employee is declared,
' and for those calls LaInkVerhInit and LaNominatief before writing the closing tags. The state is
' mostly module-level globals (Fase, LaSerie, JaarCorr, EN, Oude and others), and Fase is updated
' before most steps as a marker. Every handler catches its own exceptions, sets ErModule and calls
' ErPres.
Imports SelnoDor.GeneralFunctions
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    Private Act2Gedaan As Boolean
    ''' <summary>
    ''' Writer for pensxml.tmp, opened in Log3Actief with AutoFlush so each line reaches the file at
    ''' once, and closed after the root element is written.
    ''' </summary>
    Private myStreamWriter As IO.StreamWriter
    Private EersteEmpIvmKop As Boolean
    ''' <summary>
    ''' Aangeven is reset for each employee and decides whether that employee is declared;
    ''' ErZijnEmps only decides whether the inner declaration element gets its closing tag.
    ''' </summary>
    Private Aangeven As Boolean, ErZijnEmps As Boolean
    Private Gr1035Onthouden As Double

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm5Log3))
        Me.cmdX = New System.Windows.Forms.Button()
        Me.LL = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.PB1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.CmdTerug = New System.Windows.Forms.Button()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdX
        '
        Me.cmdX.BackColor = System.Drawing.SystemColors.Control
        Me.cmdX.Location = New System.Drawing.Point(513, 197)
        Me.cmdX.Name = "cmdX"
        Me.cmdX.Size = New System.Drawing.Size(95, 23)
        Me.cmdX.TabIndex = 105
        Me.cmdX.Text = "&Einde"
        Me.cmdX.UseVisualStyleBackColor = True
        '
        'LL
        '
        Me.LL.FormattingEnabled = True
        Me.LL.Location = New System.Drawing.Point(30, 139)
        Me.LL.Name = "LL"
        Me.LL.Size = New System.Drawing.Size(458, 290)
        Me.LL.TabIndex = 104
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(27, 118)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 103
        Me.Label1.Text = "Logboek"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Location = New System.Drawing.Point(513, 139)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(95, 23)
        Me.cmdOK.TabIndex = 102
        Me.cmdOK.Text = "&Volgende"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(513, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 82)
        Me.PictureBox2.TabIndex = 101
        Me.PictureBox2.TabStop = False
        '
        'label3
        '
        Me.label3.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.label3.Location = New System.Drawing.Point(12, 9)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(476, 82)
        Me.label3.TabIndex = 100
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(629, 105)
        Me.PictureBox1.TabIndex = 99
        Me.PictureBox1.TabStop = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PB1, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 440)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(631, 22)
        Me.StatusStrip1.TabIndex = 108
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'PB1
        '
        Me.PB1.Name = "PB1"
        Me.PB1.Size = New System.Drawing.Size(600, 16)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(225, 13)
        Me.ToolStripStatusLabel1.Text = "Uw print wordt samengesteld. Moment a.u.b."
        Me.ToolStripStatusLabel1.Visible = False
        '
        'CmdTerug
        '
        Me.CmdTerug.BackColor = System.Drawing.SystemColors.Control
        Me.CmdTerug.Location = New System.Drawing.Point(513, 168)
        Me.CmdTerug.Name = "CmdTerug"
        Me.CmdTerug.Size = New System.Drawing.Size(95, 23)
        Me.CmdTerug.TabIndex = 109
        Me.CmdTerug.Text = "&Terug"
        Me.CmdTerug.UseVisualStyleBackColor = True
        '
        'Frm5Log3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(631, 462)
        Me.Controls.Add(Me.CmdTerug)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cmdX)
        Me.Controls.Add(Me.LL)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm5Log3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Samenstellen"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdX As System.Windows.Forms.Button
    Friend WithEvents LL As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents PB1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CmdTerug As System.Windows.Forms.Button

    Private Sub FrmLog3_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated

    End Sub
    ''' <summary>
    ''' Takes the whole build from the total due through the closed file; the closing tags written
    ''' here must match the elements that XmlKop and the per-employee calls open.
    ''' </summary>
    Sub Log3Actief()
        Try
            Fase = 2
            ' Headings and progress bar are set up only for a single (non-series) run; a maximum
            ' of EmpLaatste + 3 leaves room beyond one step per employee.
            If LaSerie = False Then
                LTe = "Aangifte in XML samenstellen"
                LL.Items.Add(LTe)
                LTe = "Tijdvak " & LaTV(AangifteTijdvak, 0) & " tm " & LaTV(AangifteTijdvak, 1)
                LL.Items.Add(LTe)
                Fase = 4
                PB1.Minimum = 0
                PB1.Maximum = EmpLaatste + 3
                PB1.Value = 1
                Refresh()
            End If
            ' In a normal run TotGen is the amount due for the period plus the correction balances
            ' of earlier periods that are nonzero and marked for correction; e.g. period 3 with
            ' CorrSaldo(0)=10 marked and CorrSaldo(1)=5 unmarked gives TotTeBet(1,3)+10. A year
            ' correction starts from 0 and also includes index AangifteTijdvak itself.
            If JaarCorr = False Then
                TotGen = TotTeBet(1, AangifteTijdvak)
                For N As Integer = 0 To AangifteTijdvak - 1
                    If CorrSaldo(N) <> 0 And TeKorrigerenTV(N) > 0 Then
                        TotGen += CorrSaldo(N)
                    End If
                Next
            Else
                TotGen = 0
                For N As Integer = 0 To AangifteTijdvak
                    If CorrSaldo(N) <> 0 And TeKorrigerenTV(N) > 0 Then
                        TotGen += CorrSaldo(N)
                    End If
                Next
            End If
            Fase = 104
            ' CreateText replaces any earlier pensxml.tmp in the employer folder, so each build
            ' starts from an empty file.
            ErBnaam = Pad & WgNr & "\pensxml.tmp"
            myStreamWriter = IO.File.CreateText(ErBnaam)
            myStreamWriter.AutoFlush = True
            Fase = 110
            XmlKop()
            If JaarCorr = False Then
                Fase = 200
                ' EmpNr takes the first four characters of the EmpDex entry, while the array
                ' lookups below convert the whole entry to an integer index.
                For EmpT = 1 To EmpLaatste
                    EmpNr = Microsoft.VisualBasic.Left(EmpDex(EmpT), 4)
                    Fase = 202
                    LeesEmpStam()
                    Fase = 204
                    Aangeven = False
                    Fase = 210
                    ' First rule: any nonzero value in these three arrays for this employee and
                    ' period means the employee is declared.
                    If LnLbPh(1, ConvertToInt32(EmpDex(EmpT)), AangifteTijdvak) <> 0 Then Aangeven = True
                    If LnSV(1, ConvertToInt32(EmpDex(EmpT)), AangifteTijdvak) <> 0 Then Aangeven = True
                    If Reisk(1, ConvertToInt32(EmpDex(EmpT)), AangifteTijdvak) <> 0 Then Aangeven = True
                    Fase = 206
                    ' Second rule: the date in Emp(14), or a valid date in Emp(19), falls inside
                    ' DatAanvTv..DatEindTv inclusive; e.g. period 01/01 to 31/01 with
                    ' Emp(14)=15/01 gives 14 and -16, so the employee is shown.
                    If Aangeven = False Then
                        Dim ToonEmp As Boolean = False
                        Fase = 207
                        If DateDiff("d", CDatum(DatAanvTv, "00/00/0000"), CDatum(Emp(14), "00/00/0000")) >= 0 And DateDiff("d", CDatum(DatEindTv, "00/00/0000"), CDatum(Emp(14), "00/00/0000")) <= 0 Then
                            ToonEmp = True
                        End If
                        Fase = 208
                        If IsDatum(Emp(19)) Then
                            If DateDiff("d", CDatum(DatAanvTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000")) >= 0 And DateDiff("d", CDatum(DatEindTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000")) <= 0 Then
                                ToonEmp = True
                            End If
                        End If
                        Fase = 209
                        If ToonEmp = True Then
                            Aangeven = True
                            ToonEmp = False
                        End If
                    End If
                    Fase = 220
                    ' Third rule, in minutes: declared when Emp(14) is not after the period end
                    ' and Emp(19), if it holds a date, is not before the period start; an empty or
                    ' invalid Emp(19) leaves the employee counted as still active.
                    If Aangeven = False Then
                        Fase = 220
                        Dim AfsR As Boolean = True
                        Getal = DateDiff("n", CDatum(DatEindTv, "00/00/0000"), CDatum(Emp(14), "00/00/0000"))
                        If Getal > 0 Then AfsR = False
                        Fase = 230
                        If AfsR = True Then
                            If IsDatum(Emp(19)) Then
                                Getal = DateDiff("n", CDatum(DatAanvTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000"))
                                If Getal < 0 Then AfsR = False
                            End If
                        End If
                        Fase = 240
                        If AfsR = True Then
                            Aangeven = True
                        End If
                    End If
                    Fase = 2081
                    ' The cap keeps Value from exceeding Maximum, which the progress bar would
                    ' reject with an exception.
                    If PB1.Value < PB1.Maximum Then PB1.Value += 1
                    Fase = 210
                    If Aangeven = True Then
                        If LaSerie = False Then
                            LTe = EmpDex(EmpT) & " Wordt aangegeven in dit tijdvak"
                            LL.Items.Add(LTe)
                            Refresh()
                        End If
                        ' EN must hold the employee index before the two calls, since they receive
                        ' only the period.
                        EN = ConvertToInt32(EmpDex(EmpT))
                        LaInkVerhInit(AangifteTijdvak)
                        LaNominatief(AangifteTijdvak)
                    Else
                        If LaSerie = False Then
                            LTe = EmpDex(EmpT) & " Wordt niet aangegeven in dit tijdvak"
                            LL.Items.Add(LTe)
                        End If
                    End If
                    Refresh()
                Next
                Fase = 300
                ' Aanvullende is closed for a correction with PAvoorAZL set; Volledige only when
                ' neither correction nor JopBel applies.
                If ErZijnEmps = True Then
                    If OudeOvernieuwViaCorrectie And PAvoorAZL = True Then
                        X = vbTab & vbTab & vbTab
                        X = X & "</AanvullendeAangifte>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    Else
                        If OudeOvernieuwViaCorrectie = False And JopBel = False Then
                            X = vbTab & vbTab & vbTab
                            X = X & "</VolledigeAangifte>"
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()
                        End If
                    End If
                End If
                X = vbTab & vbTab
                ' And binds tighter than Or, so this reads (PAvoorAZL False And
                ' OudeOvernieuwViaCorrectie True) Or JopBel True.
                If PAvoorAZL = False And OudeOvernieuwViaCorrectie = True Or JopBel = True Then
                    X = X & "</TijdvakCorrectie>"
                Else
                    X = X & "</TijdvakAangifte>"
                End If
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If
            Fase = 310
            X = vbTab
            X = X & "</AdministratieveEenheid>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            ' The root element closes as Jaarloonopgaaf for JopBel and as Pensioenaangifte
            ' otherwise.
            If JopBel = True Then
                X = "</Jaarloonopgaaf>"
            Else
                X = "</Pensioenaangifte>"
            End If
            myStreamWriter.WriteLine(X)

            CheckIso8859()
            Fase = 400
            myStreamWriter.Close()
            Fase = 500
            ' For a year correction a side file TEMPCORR<XmlAangTijdvakCorr>.TMP lists every
            ' nonzero balance of indices 0 to 12 as periods 1 to 13; CorrSaldo(2)=-40 gives a line
            ' for period 3 with -40.
            If JaarCorr = True Then
                Oude = "TEMPCORR" & XmlAangTijdvakCorr & ".TMP"
                ErBnaam = Pad & WgNr & "\" & Oude
                Dim myStreamWriter3 As IO.StreamWriter = IO.File.CreateText(ErBnaam)
                For Teller As Integer = 0 To 12
                    If CorrSaldo(Teller) <> 0 Then
                        myStreamWriter3.WriteLine("Tijdvak " & DoubleToString(Teller + 1) & " = " & DoubleToString(CorrSaldo(Teller)))
                    End If
                Next
                myStreamWriter3.Close()
            End If

            Fase = 510
            Fase = 511
            ' Records where the finished file is, the same path the XML was written to.
            AangifteZien = Pad & WgNr & "\pensxml.tmp"

            ' Selecting the last entry scrolls the log to its end; an empty list gives index -1,
            ' which clears the selection.
            LL.SelectedIndex = LL.Items.Count - 1
            Refresh()

        Catch ex As Exception
            ErModule = "PaSaTkp - FrmLog3 - SubLog3Actief"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so this sees keys before the controls: Enter is turned into Tab to move
    ''' focus, and F1 or key code 113 opens the help at Helplink.
    ''' </summary>
    Private Sub FrmLog2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Fase = 0
        ErBnaam = ""
        Try
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
                Exit Sub
            End If
            If e.KeyCode = Keys.F1 Or e.KeyCode = 113 Then
                System.Windows.Forms.Help.ShowHelp(Me, Helplink)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmLog3 - FrmLog3_KeyDown"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' BringToFront sits in its own Try so a failure there does not stop the rest; Oude is reused
    ''' as a scratch string for the introduction text, joined with Chr(13) line breaks.
    ''' </summary>
    Private Sub FrmLog3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Try
                Me.BringToFront()
            Catch ex As Exception
            End Try
            Fase = 0
            ErBnaam = ""
            Oude = "Nu wordt de aangifte werkelijk samengesteld."
            Oude = Oude & Chr(13)
            Oude = Oude & "Als er fouten worden geconstateerd dan wordt dat gemeld en worden die fouten meegeprint op de volgende print."
            Oude = Oude & Chr(13)
            Oude = Oude & "U kunt in het volgende scherm printen en al dan niet de werkelijke aangifte maken."
            Oude = Oude & Chr(13)
            Oude = Oude & "Bovenaan het volgende scherm vindt u ook een knop naar LogiPoort voor het"
            Oude = Oude & Chr(13)
            Oude = Oude & "verzenden van de aangifte."
            label3.Text = Oude

            Fase = 6
            Text = "Samenstellen XML bestand Pensioenaangifte " & Jaar & "  " + WgNaam

        Catch ex As Exception
            ErModule = "PaSaTkp - FrmLog3 - FrmLog3_Load"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Calls SchrijfOpenModuleFix with False and a key built from the login name, then quits the
    ''' whole application.
    ''' </summary>
    Private Sub cmdX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdX.Click
        Try
            SchrijfOpenModuleFix(False, "PensioenAangifte" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmLog3 - CmdX_click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The buttons are disabled and the status label shown before Frm6PrLA opens, so no second
    ''' click can start it again; on an error the buttons are enabled again.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try
            PB1.Visible = False
            ToolStripStatusLabel1.Visible = True
            cmdOK.Enabled = False
            CmdTerug.Enabled = False
            cmdX.Enabled = False
            Refresh()
            VanHist = False
            Frm6PrLA.Show()
            Me.Close()
        Catch ex As Exception
            cmdOK.Enabled = True
            CmdTerug.Enabled = True
            cmdX.Enabled = True
            ErModule = "PaSaTkp - FrmLog3 - CmdOK_click"
            ErPres()
        End Try
    End Sub

End Class
