' Builds the payroll tax return as an XML file named tempxml.tmp in the folder Pad & WgNr, and
' logs each step in the list box. Log3Actief does the whole run and must be called by other code.
' It first works out the correction total TotGen and opens myStreamWriter. It then writes the
' header and, for an original return, decides per employee whether to report them and writes any
' withdrawals. Last it writes the correction part and the closing tags, and closes the writer. All
' other state (Fase, the period and employee arrays, LaSerie, JaarCorr, JopBel) is shared
' module-level data read and updated along the way.
Option Strict Off
Option Explicit On

Imports SelnoDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form
    '****************************************************************************************************
    '    AANGIFTE      (LOGISAL)
    '   FORM           Frm5Log3
    '   DOEL           samenstellen van het belastingbestand
    '   NAAR BESTAND   Xml-bestand
    '   MODULES        Frm5Log3
    '                  Module ModLA
    '   INPUT          diverse nodig voor berekeningen
    '   OUTPUTBESTANDEN   xml-bestand
    '****************************************************************************************************

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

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
    Friend WithEvents cmdTerug As System.Windows.Forms.Button

    Private Act2Gedaan As Boolean
    ''' <summary>
    ''' Created by Log3Actief over tempxml.tmp and kept open until the root closing tag has been
    ''' written and it is closed there.
    ''' </summary>
    Private myStreamWriter As System.IO.StreamWriter      'a stream write object
    Private Conditie1512 As Boolean
    Private Conditie1513 As Boolean
    Private Conditie1514 As Boolean
    Private Conditie1704 As Boolean
    Dim CdAardArbVerh As String
    Dim LbTab As String
    Dim IVIDatumEinde As Boolean

    ''' <summary>
    ''' Only builds the controls; building the XML starts only when Log3Actief is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is disposed even if disposing the designer
        ' components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm5Log3))
        cmdX = New System.Windows.Forms.Button()
        LL = New System.Windows.Forms.ListBox()
        Label1 = New System.Windows.Forms.Label()
        cmdOK = New System.Windows.Forms.Button()
        PictureBox2 = New System.Windows.Forms.PictureBox()
        label3 = New System.Windows.Forms.Label()
        PictureBox1 = New System.Windows.Forms.PictureBox()
        StatusStrip1 = New System.Windows.Forms.StatusStrip()
        PB1 = New System.Windows.Forms.ToolStripProgressBar()
        ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        cmdTerug = New System.Windows.Forms.Button()
        CType(PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        StatusStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' cmdX
        ' 
        cmdX.BackColor = System.Drawing.SystemColors.Control
        cmdX.Location = New System.Drawing.Point(513, 197)
        cmdX.Name = "cmdX"
        cmdX.Size = New System.Drawing.Size(95, 23)
        cmdX.TabIndex = 105
        cmdX.Text = "&Einde"
        cmdX.UseVisualStyleBackColor = True
        ' 
        ' LL
        ' 
        LL.FormattingEnabled = True
        LL.Location = New System.Drawing.Point(30, 139)
        LL.Name = "LL"
        LL.Size = New System.Drawing.Size(458, 290)
        LL.TabIndex = 104
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label1.Location = New System.Drawing.Point(27, 118)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(56, 13)
        Label1.TabIndex = 103
        Label1.Text = "Logboek"
        ' 
        ' cmdOK
        ' 
        cmdOK.BackColor = System.Drawing.SystemColors.Control
        cmdOK.Location = New System.Drawing.Point(513, 139)
        cmdOK.Name = "cmdOK"
        cmdOK.Size = New System.Drawing.Size(95, 23)
        cmdOK.TabIndex = 102
        cmdOK.Text = "&Volgende"
        cmdOK.UseVisualStyleBackColor = True
        ' 
        ' PictureBox2
        ' 
        PictureBox2.BackColor = System.Drawing.Color.White
        PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        PictureBox2.Location = New System.Drawing.Point(513, 12)
        PictureBox2.Name = "PictureBox2"
        PictureBox2.Size = New System.Drawing.Size(95, 82)
        PictureBox2.TabIndex = 101
        PictureBox2.TabStop = False
        ' 
        ' label3
        ' 
        label3.BackColor = System.Drawing.SystemColors.ButtonHighlight
        label3.Location = New System.Drawing.Point(12, 9)
        label3.Name = "label3"
        label3.Size = New System.Drawing.Size(476, 82)
        label3.TabIndex = 100
        ' 
        ' PictureBox1
        ' 
        PictureBox1.BackColor = System.Drawing.Color.White
        PictureBox1.ErrorImage = Nothing
        PictureBox1.InitialImage = Nothing
        PictureBox1.Location = New System.Drawing.Point(0, 1)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New System.Drawing.Size(629, 105)
        PictureBox1.TabIndex = 99
        PictureBox1.TabStop = False
        ' 
        ' StatusStrip1
        ' 
        StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {PB1, ToolStripStatusLabel1})
        StatusStrip1.Location = New System.Drawing.Point(0, 440)
        StatusStrip1.Name = "StatusStrip1"
        StatusStrip1.Size = New System.Drawing.Size(631, 22)
        StatusStrip1.TabIndex = 107
        ' 
        ' PB1
        ' 
        PB1.Name = "PB1"
        PB1.Size = New System.Drawing.Size(600, 16)
        ' 
        ' ToolStripStatusLabel1
        ' 
        ToolStripStatusLabel1.Font = New System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        ToolStripStatusLabel1.Size = New System.Drawing.Size(223, 14)
        ToolStripStatusLabel1.Text = "Uw print wordt samengesteld. Moment a.u.b."
        ToolStripStatusLabel1.Visible = False
        ' 
        ' cmdTerug
        ' 
        cmdTerug.BackColor = System.Drawing.SystemColors.Control
        cmdTerug.Location = New System.Drawing.Point(513, 168)
        cmdTerug.Name = "cmdTerug"
        cmdTerug.Size = New System.Drawing.Size(95, 23)
        cmdTerug.TabIndex = 108
        cmdTerug.Text = "&Terug"
        cmdTerug.UseVisualStyleBackColor = True
        ' 
        ' Frm5Log3
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 13.0F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        BackColor = System.Drawing.SystemColors.Control
        ClientSize = New System.Drawing.Size(631, 462)
        Controls.Add(cmdTerug)
        Controls.Add(StatusStrip1)
        Controls.Add(cmdX)
        Controls.Add(LL)
        Controls.Add(Label1)
        Controls.Add(cmdOK)
        Controls.Add(PictureBox2)
        Controls.Add(label3)
        Controls.Add(PictureBox1)
        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        KeyPreview = True
        Name = "Frm5Log3"
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Text = "LA samenstellen"
        CType(PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        StatusStrip1.ResumeLayout(False)
        StatusStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    ''' <summary>
    ''' Empty, so activating the form triggers no work.
    ''' </summary>
    Private Sub FrmLog3_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    End Sub

    Sub Log3Actief()
        Try
            '    'maakt het belastingbestand aan

            Fase = 2
            ' In series mode (LaSerie True) the header lines are not logged and the progress bar
            ' range is not set here.
            If LaSerie = False Then
                LTe = "Aangifte in XML samenstellen"
                Me.LL.Items.Add(LTe)
                LTe = "Tijdvak " & LaTV(AangifteTijdvak, 0) & " tm " & LaTV(AangifteTijdvak, 1)
                Me.LL.Items.Add(LTe)
                Fase = 4
                PB1.Minimum = 0
                ' One step per employee plus three spare, e.g. EmpLaatste = 10 gives Maximum 13,
                ' and the value ends at 11 after the loop.
                PB1.Maximum = EmpLaatste + 3
                PB1.Value = 1
                Me.Refresh()
            End If
            Fase = 5
            Dim i As Integer
            Dim IVIDatumEinde As Boolean
            ' For an original return, TotGen starts from the amount due for this period and adds
            ' the open correction balances of earlier periods 0 to AangifteTijdvak - 1. For
            ' example, with period 3 and CorrSaldo(1) = 50 where TeKorrigerenTV(1) > 0, TotGen
            ' becomes TotTeBet + 50.
            If JaarCorr = False Then
                ' originele aangifte
                ' nu het correctiebedrag er af halen
                ' indien correctie op ander tijdvak
                TotGen = TotTeBet(1, AangifteTijdvak)
                For i = 0 To AangifteTijdvak - 1
                    If CorrSaldo(i) <> 0.0F And TeKorrigerenTV(i) > 0 Then
                        ' er is nog een correctie te doen
                        TotGen = TotGen + CorrSaldo(i)
                    End If
                Next
            Else
                '    ' nu de totalen voor een correctie
                Fase = 6
                ' A correction return starts from zero and also includes the current period,
                ' because this loop runs up to AangifteTijdvak inclusive.
                TotGen = 0.0F
                For i = 0 To AangifteTijdvak
                    If CorrSaldo(i) <> 0.0F And TeKorrigerenTV(i) > 0 Then
                        TotGen = TotGen + CorrSaldo(i)
                    End If
                Next
            End If

            '    'xml-bestand open maken
            Fase = 104
            ErBnaam = Pad & WgNr & "\tempxml.tmp"
            ' CreateText overwrites any earlier tempxml.tmp, so each run starts a fresh file.
            myStreamWriter = System.IO.File.CreateText(ErBnaam)
            Fase = 110
            ' The header must come after the writer is opened and before any employee or
            ' withdrawal output.
            XmlKop()
            If JaarCorr = False Then
                ' originele aangifte
                Fase = 200
                For Teller As Integer = 1 To EmpLaatste
                    wNemrTeller = Teller
                    ' The employee number is the first four characters of the index entry; the
                    ' full entry is converted to an integer to index the amount arrays.
                    EmpNr = Strings.Left(EmpDex(wNemrTeller), 4)
                    Fase = 202
                    '        'haal nu het loon en de inhoud op
                    LeesEmpStam()
                    Fase = 204
                    '        'en kijk dan of er een loon aanwezig is of de vorige inhouding
                    Dim NietOpgeven As Boolean = False
                    Fase = 210
                    ' Any nonzero wage, social insurance or travel amount for this period is
                    ' enough to report the employee.
                    If LnLbPh(1, ConvertToInt32(EmpDex(wNemrTeller)), AangifteTijdvak) <> 0.0F Then
                        NietOpgeven = True
                    End If
                    If LnSV(1, ConvertToInt32(EmpDex(wNemrTeller)), AangifteTijdvak) <> 0.0F Then
                        NietOpgeven = True
                    End If
                    If Reisk(1, ConvertToInt32(EmpDex(wNemrTeller)), AangifteTijdvak) <> 0.0F Then
                        NietOpgeven = True
                    End If
                    Fase = 206
                    IVIDatumEinde = False
                    If NietOpgeven = False Then
                        Fase = 207
                        ' Without amounts, a start date (Emp(14)) inside the period, both ends
                        ' inclusive, marks the employee as reported; an end date (Emp(19)) inside
                        ' the period does the same if it is a valid date.
                        If DateDiff("d", CDatum(DatAanvTv, "00/00/0000"), CDatum(SelnoDor.GeneralFunctions.Emp(14), "00/00/0000")) >= 0 And
                            DateDiff("d", CDatum(DatEindTv, "00/00/0000"), CDatum(SelnoDor.GeneralFunctions.Emp(14), "00/00/0000")) <= 0 Then
                            'diensttredatum is in huidige tijdvak
                            IVIDatumEinde = True
                        End If
                        Fase = 208
                        If IsDatum(SelnoDor.GeneralFunctions.Emp(19)) Then
                            'uit dienst of eind inzet is ingevuld
                            If DateDiff("d", CDatum(DatAanvTv, "00/00/0000"), CDatum(SelnoDor.GeneralFunctions.Emp(19), "00/00/0000")) >= 0 And
                               DateDiff("d", CDatum(DatEindTv, "00/00/0000"), CDatum(SelnoDor.GeneralFunctions.Emp(19), "00/00/0000")) <= 0 Then
                                'uitdienstdatum is in huidige tijdvak
                                IVIDatumEinde = True
                            End If
                        End If

                        Fase = 209
                        If IVIDatumEinde = True Then
                            NietOpgeven = True
                            ' Reset so that the overlap check below starts from a clean value.
                            IVIDatumEinde = False
                        End If

                    End If
                    '        'als de inhouding van dit tijdvak of de vorig tijdvak gevuld is of uitdienstdatum
                    Fase = 220
                    ' Still unreported employees are reported when employment overlaps the period:
                    ' the start is not after the period end, and the end date is absent or not
                    ' before the period start. For a January period, a start in an earlier year
                    ' with no end date gives a negative difference, so the employee is reported;
                    ' an end date in the previous December gives a negative difference from the
                    ' period start, so they are not.
                    If NietOpgeven = False Then
                        Fase = 220
                        IVIDatumEinde = True
                        Getal = DateDiff("n", CDatum(DatEindTv, "00/00/0000"), CDatum(SelnoDor.GeneralFunctions.Emp(14), "00/00/0000"))
                        If Getal > 0.0F Then
                            IVIDatumEinde = False
                        End If
                        Fase = 230
                        If IVIDatumEinde = True Then
                            If IsDatum(SelnoDor.GeneralFunctions.Emp(19)) = True Then
                                Getal = DateDiff("n", CDatum(DatAanvTv, "00/00/0000"), CDatum(SelnoDor.GeneralFunctions.Emp(19), "00/00/0000"))
                                If Getal < 0.0F Then
                                    IVIDatumEinde = False
                                End If
                            End If
                        End If
                        Fase = 240
                        If IVIDatumEinde = True Then
                            NietOpgeven = True
                        End If
                    End If
                    Fase = 240

                    Fase = 208
                    ' The guard keeps Value within Maximum, since a larger value would throw; in
                    ' series mode Maximum is not set by this method.
                    If PB1.Value < PB1.Maximum Then
                        PB1.Value = PB1.Value + 1
                    End If

                    Fase = 210
                    If NietOpgeven = True Then
                        If LaSerie = False Then
                            LTe = EmpDex(wNemrTeller) & " Wordt aangegeven in dit tijdvak"
                            Me.LL.Items.Add(LTe)
                            Me.Refresh()
                        End If
                        ' The numeric employee number is set just before the two calls, which
                        ' receive only the period.
                        wNemerNr = ConvertToInt32(EmpDex(wNemrTeller))
                        LaInkVerhInit(AangifteTijdvak)
                        LaNominatief(AangifteTijdvak)
                    Else
                        If LaSerie = False Then
                            LTe = EmpDex(wNemrTeller) & " Wordt niet aangegeven in dit tijdvak"
                            Me.LL.Items.Add(LTe)
                        End If
                    End If
                    Me.Refresh()
                    ' Scrolls to the newest log line; with an empty list this is -1, which just
                    ' clears the selection.
                    Me.LL.SelectedIndex = Me.LL.Items.Count - 1
                Next
                '    'nu de intrekkingen op het XML -bestand plaatsen
                Fase = 300
                ' Withdrawals are written only when JopBel is False.
                If JopBel = False Then
                    If IntrekTeller(AangifteTijdvak) > 0 Then
                        ' Each withdrawal is written only if no earlier slot (down to index 0) has
                        ' the same numeric IntrekN, IntrekS and IntrekP, so duplicates produce one
                        ' element.
                        For i = 1 To IntrekTeller(AangifteTijdvak)
                            Fout = 0
                            For j As Integer = i - 1 To 0 Step -1
                                If Val(IntrekN(AangifteTijdvak, i)) = Val(IntrekN(AangifteTijdvak, j)) And IntrekS(AangifteTijdvak, i) = IntrekS(AangifteTijdvak, j) And IntrekP(AangifteTijdvak, i) = IntrekP(AangifteTijdvak, j) Then
                                    Fout = 1
                                End If
                            Next
                            If Fout = 0 Then
                                LTe = "Intrekking " & IntrekP(AangifteTijdvak, i)
                                Me.LL.Items.Add(LTe)
                                DoeIntrekking(IntrekN(AangifteTijdvak, i), IntrekS(AangifteTijdvak, i), IntrekP(AangifteTijdvak, i))
                            End If
                            Fase = 1165
                        Next
                        Fase = 1167
                    End If
                    X = Chr(9) & Chr(9) & Chr(9)
                    ' With no withdrawals the full-return element is closed; otherwise the
                    ' supplementary-return element is closed. The tabs give the nesting depth.
                    If IntrekTeller(AangifteTijdvak) = 0 Then
                        X = X & "</VolledigeAangifte>"
                    Else
                        X = X & "</AanvullendeAangifte>"
                    End If
                    Call myStreamWriter.WriteLine(X)
                    ' gaat het goed met controle op IsoLatin
                    CheckIso8859()
                End If
                X = Chr(9) & Chr(9)
                ' The period element closed here depends on JopBel and matches the kind of output
                ' being built.
                If JopBel = True Then
                    X = X & "</TijdvakCorrectie>"
                Else
                    X = X & "</TijdvakAangifte>"
                End If
                Call myStreamWriter.WriteLine(X)
                ' gaat het goed met controle op IsoLatin
                CheckIso8859()
            End If
            Fase = 310
            ' Runs for both original and correction returns, before the administrative unit and
            ' root elements are closed.
            XmlCorr()
            X = Chr(9)
            X = X & "</AdministratieveEenheid>"
            Call myStreamWriter.WriteLine(X)
            ' gaat het goed met controle op IsoLatin
            CheckIso8859()
            ' The root closing tag depends on JopBel.
            If JopBel = True Then
                X = "</Jaarloonopgaaf>"
            Else
                X = "</Loonaangifte>"
            End If
            Call myStreamWriter.WriteLine(X)
            ' gaat het goed met controle op IsoLatin
            CheckIso8859()
            Fase = 400
            myStreamWriter.Flush()
            ' The file must be flushed and closed before AangifteZien points to it for display.
            myStreamWriter.Close()
            Fase = 500

            ' A correction run also writes a text summary with one line per period 0 to 12 that
            ' has a nonzero balance, numbered from 1. For example, CorrSaldo(2) = -120 gives a
            ' line for period 3 with -120.
            If JaarCorr = True Then
                Oude = "TEMPCORR" & XmlAangTijdvakCorr & ".TMP"
                ErBnaam = Pad & WgNr & "\" & Oude
                Dim myWriter As System.IO.StreamWriter
                myWriter = System.IO.File.CreateText(ErBnaam)
                For i = 0 To 12
                    If CorrSaldo(i) <> 0.0F Then
                        myWriter.WriteLine("Tijdvak " & DoubleToString(i + 1) & " = " & DoubleToString(CorrSaldo(i)))
                    End If
                Next
                myWriter.Flush()
                myWriter.Close()
            End If
            Fase = 510
            Fase = 511
            ' Set only when every step succeeded; after an exception AangifteZien keeps its
            ' previous value.
            AangifteZien = Pad & WgNr & "\tempxml.tmp"   'alles naar xml-bestand, dus laat zien
        Catch Excep As Exception
            ErModule = "LA(dn) - FrmLog3 - SubLog3Actief"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' KeyPreview is set on the form, so this handler sees keys before the focused control. Enter
    ''' (code 13) is turned into Tab to move to the next control, and F1 or F2 opens help at
    ''' Helplink.
    ''' </summary>
    Private Sub FrmLog2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '    'dit is van het form
        Fase = 0
        ' Every key press resets the shared step marker and file name.
        ErBnaam = ""
        Try
            If e.KeyCode = 13 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                ' Suppressing the key stops the Enter press itself from reaching the control after
                ' the Tab is sent.
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Call Help.ShowHelp(Me, Helplink)
            End If
        Catch Excep As Exception
            ErModule = "LA(dn) - FrmLog3 - FrmLog3_KeyDown"
            ErPres()
        End Try
    End Sub

End Class
