Imports System.Data.SqlClient
Imports SelnoDor.GeneralFunctions
Imports LogiSal.GDIPrintFunctions
Imports LogiSal.Announcements
Imports LogiSal.Parameters

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm3Log2
    Inherits System.Windows.Forms.Form

    Dim Act2Gedaan As Boolean
    Dim z6 As Integer

    ''' <summary>
    ''' InitializeComponent has to run first, because the Load, KeyDown and Click handlers below all
    ''' touch the controls it creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose itself even if disposing the designer
        ' components throws.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm3Log2))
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
        Me.cmdX.TabIndex = 97
        Me.cmdX.Text = "&Einde"
        Me.cmdX.UseVisualStyleBackColor = True
        '
        'LL
        '
        Me.LL.FormattingEnabled = True
        Me.LL.Location = New System.Drawing.Point(30, 139)
        Me.LL.Name = "LL"
        Me.LL.Size = New System.Drawing.Size(458, 290)
        Me.LL.TabIndex = 95
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(27, 118)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 94
        Me.Label1.Text = "Logboek"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Location = New System.Drawing.Point(513, 139)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(95, 23)
        Me.cmdOK.TabIndex = 93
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
        Me.PictureBox2.TabIndex = 92
        Me.PictureBox2.TabStop = False
        '
        'label3
        '
        Me.label3.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.label3.Location = New System.Drawing.Point(12, 9)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(476, 82)
        Me.label3.TabIndex = 91
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(629, 105)
        Me.PictureBox1.TabIndex = 90
        Me.PictureBox1.TabStop = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PB1, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 440)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(631, 22)
        Me.StatusStrip1.TabIndex = 110
        '
        'PB1
        '
        Me.PB1.Name = "PB1"
        Me.PB1.Size = New System.Drawing.Size(600, 16)
        Me.PB1.Visible = False
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(225, 17)
        Me.ToolStripStatusLabel1.Text = "Uw print wordt samengesteld. Moment a.u.b."
        Me.ToolStripStatusLabel1.Visible = False
        '
        'CmdTerug
        '
        Me.CmdTerug.BackColor = System.Drawing.SystemColors.Control
        Me.CmdTerug.Location = New System.Drawing.Point(513, 168)
        Me.CmdTerug.Name = "CmdTerug"
        Me.CmdTerug.Size = New System.Drawing.Size(95, 23)
        Me.CmdTerug.TabIndex = 111
        Me.CmdTerug.Text = "&Terug"
        Me.CmdTerug.UseVisualStyleBackColor = True
        '
        'Frm3Log2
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
        Me.Name = "Frm3Log2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LA verleden"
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

    ''' <summary>
    ''' Besides undoing the period shift, this handler resets the shared Fase to 0 and ErBnaam to
    ''' empty. It runs after each of the Close calls in cmdOK_Click.
    ''' </summary>
    Private Sub FrmLog2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Fase = 0
            ErBnaam = ""
            ' This undoes the increment made in Load. It runs on every close, including the one
            ' before End.
            If JaarCorr Then
                AangifteTijdvak -= 1
            End If
        Catch ex As Exception
            ' As in every handler of this form, the handler's name is stored in the shared
            ' ErModule before ErPres is called, and the exception is not rethrown.
            ErModule = "LA(dn) - FrmLog2 - FrmLog2_FormClosed"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' This form-level handler only receives keys because KeyPreview is set to True in
    ''' InitializeComponent. Fase and ErBnaam are reset on every key press, outside the Try.
    ''' </summary>
    Private Sub FrmLog2_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Fase = 0
        ErBnaam = ""
        Try
            ' Enter moves focus like Tab, and the key is suppressed so it does not reach the
            ' focused control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, Helplink)
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - FrmLog2_KeyDown"
            ErPres()
        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' The shared Oude is filled with the explanation text for label3, and the text depends on
    ''' CumulatiefLA. cmdOK_Click later overwrites Oude with a flag and then a message, so its text
    ''' only lasts until the button is clicked.
    ''' </summary>
    Private Sub FrmLog2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Failures in these cosmetic steps are swallowed so the explanation text is still set.
            Try
                Me.BringToFront()
            Catch ex As Exception
            End Try
            Try
                PB1.Visible = True
            Catch ex As Exception
            End Try
            If CumulatiefLA Then
                ' Only the cumulative mode changes the window title, appending WgNr; otherwise the
                ' designer title stays.
                Me.Text = "Cumulatieve loonaangiften " & WgNr
                Oude = "Alle loonaangiften worden ingelezen en geteld."
                Oude += Chr(13)
                Oude += "Als dit klaar is klikt u op Volgende."
            Else
                Oude = "Nu wordt de data van voorgaande perioden vergeleken met de gedane aangiften."
                Oude += Chr(13)
                Oude += "Als hier verschillen in aangetroffen worden dan is de administratie van het"
                Oude += Chr(13)
                Oude += "betreffende tijdvak gewijzigd en zal LogiSal u voorstellen een correctie mee"
                Oude += Chr(13)
                Oude += "te nemen in deze aangifte."
                Oude += Chr(13)
                Oude += "Als dit klaar is kijkt u naar hoofdletters in het logboek en klikt u op Volgende."
            End If
            label3.Text = Oude
            ' In year correction mode the period is raised by one for as long as this form is
            ' open; FormClosed lowers it again, so every path out must close the form.
            If JaarCorr Then
                AangifteTijdvak += 1
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - FrmLog2_load"
            ErPres()
        End Try
    End Sub


    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            ' The cumulative path skips the year correction check entirely and hands over to the
            ' print form Frm6PrLA instead of Frm4Afzender.
            If CumulatiefLA Then
                cmdOK.Enabled = False
                cmdOK.Text = "Moment a.u.b."
                CmdTerug.Enabled = False
                cmdX.Enabled = False
                ' Refresh makes the disabled buttons and wait text show before the print form is
                ' built.
                Me.Refresh()
                Frm6PrLA.Show()
                ' The buttons are restored right after Show returns and just before this form
                ' closes.
                cmdOK.Enabled = True
                cmdOK.Text = "Volgende"
                CmdTerug.Enabled = True
                cmdX.Enabled = True
                Me.Close()
            Else
                If JaarCorr Then
                    Oude = "n"
                    ' Oude doubles as a yes/no flag here; any entry above zero marks a correction
                    ' as needed.
                    For z = 0 To 12
                        ' The loop does not stop at the first hit, so all 13 entries are read.
                        ' Example: if TeKorrigerenTV(3) is 2 and every other entry is 0, Oude ends
                        ' as "j" and control moves on to Frm4Afzender.
                        If TeKorrigerenTV(z) > 0 Then Oude = "j"
                    Next
                    ' If no period in 0 to 12 has anything to correct, End stops the whole
                    ' application, not just this step. Close runs first, so FormClosed still
                    ' undoes the period shift.
                    If Oude = "n" Then
                        Oude = "Er is niets te corrigeren. Deze module wordt beeindigd."
                        MessageBox.Show(Oude)
                        Me.Close()
                        End
                    End If
                End If
                ' Frm4Afzender is shown before this form closes, so its Load still sees the
                ' shifted AangifteTijdvak; Close then shifts it back.
                Frm4Afzender.Show()
                ' Closing here fires FormClosed, which resets Fase and ErBnaam and, in year
                ' correction mode, lowers AangifteTijdvak again.
                Me.Close()
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - CmdOK_click"
            ErPres()
        End Try
    End Sub

End Class
