' Drives a mail form that either composes and sends messages or, when started with the
' INSTELLINGEN argument, only edits sender settings. On load it reads the command-line argument
' into cmdLine to pick a layout, loads sender row 1 once from the old mail.fix file when the
' migration conditions hold, or otherwise chooses a default sender number and passes it to
' VulAfzender. On close it writes the shown sender back through SchrijfAfzenders and
' SchrijfAfzNaarBestand and stores its number for the next start. The Afzenders table, Defaultje,
' KomtVanHoofdmenu and LeaveZonderOpslaan carry state between these handlers.
Imports System.IO
Imports SelnoDor
Imports SelnoDor.GeneralFunctions
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Mail
    Inherits System.Windows.Forms.Form

    Private myHelpProvider As New HelpProvider()
    ''' <summary>
    ''' Filled in Load from one command-line argument, upper-cased; compared with INSTELLINGEN and
    ''' the SERIE values to choose a layout, and passed to VerwijderGebruikteBestanden on close.
    ''' </summary>
    Private cmdLine As String = "" 'INSTELLINGEN OF BATCH
    Private verwijderBestanden As Boolean = True 'Tijdelijke bestanden worden verwijderd
    Private listMailGegevens As New List(Of SelnoDor.objMailGegevens)

    Private mailInstellingen As New SelnoDor.objMailInstellingen
    Private TekstGewijzigd As Boolean
    Private TekstGetal As Integer = 0
    Private BovenSend As Boolean = False
    Private KnopNr As Integer
    Private Meelservers(20, 5) As String
    Private MSlaatste As Integer
    ''' <summary>
    ''' Rows are sender numbers and columns are fields; VB bounds are inclusive, so this holds
    ''' indices 0 to 20 by 0 to 12. The fix-file import fills columns 1 to 5, 7, 8, 9 and 11 of row
    ''' 1.
    ''' </summary>
    Private Afzenders(20, 12) As String
    Private SmtpHoogsteNr As Integer = 0 'De hoogste Snelkeuzeknop waarvoor een definitie is
    Private AfzLaatste As Integer
    Private MessBody As String
    Private MessKop As String
    ''' <summary>
    ''' Set True only in INSTELLINGEN mode, so closing then keeps the temporary files.
    ''' </summary>
    Private KomtVanHoofdmenu As Boolean
    ''' <summary>
    ''' Sender number handed to VulAfzender in Load; a zero result falls back to 1.
    ''' </summary>
    Private Defaultje As Integer
    ''' <summary>
    ''' When True, the next close skips saving to file once and resets the flag, but
    ''' SchrijfAfzenders still runs.
    ''' </summary>
    Private LeaveZonderOpslaan As Boolean = False
    Private BestandToegevoegd As Boolean = False
    Private lstStreams As New List(Of FileStream)

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbl_MailServer As System.Windows.Forms.Label
    Friend WithEvents txt_MailServer As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnShowList As Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txt_CC As TextBox
    Friend WithEvents lbl_CC As Label
    Friend WithEvents btnBccUitleg As Button
    Friend WithEvents GoogleSignButton As Button
    Friend WithEvents GoogleLabel As Label

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frm_Mail_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim afz As Integer = SelnoDor.GeneralFunctions.ConvertToInt32(lblAfzNr.Text)
            ' Runs before the flag check, so the shown sender reaches the table even when saving
            ' to file is skipped.
            SchrijfAfzenders(afz)
            If LeaveZonderOpslaan Then
                LeaveZonderOpslaan = False
            Else
                SchrijfAfzNaarBestand()
                If KomtVanHoofdmenu = False Then
                    VerwijderGebruikteBestanden(cmdLine)
                End If
                Dim s As String = lblAfzNr.Text
                ' Pads to two digits, so "7" is stored as "07" while "12" stays as is.
                If s.Length = 1 Then
                    s = "0" & s
                End If
                ' The stored sender number goes to the user record in this mode and to
                ' Maillaatste.kop otherwise, matching where Load reads it back.
                If InStellingen.multiUser = "199959" Then
                    GEBRUIKER.UserAfzender = s
                Else
                    ErBnaam = Pad & "Maillaatste.kop"
                    ' CreateText overwrites any earlier file, leaving the single line that Load
                    ' reads.
                    Dim schrijven As StreamWriter = File.CreateText(ErBnaam)
                    schrijven.WriteLine(s)
                    schrijven.Flush()
                    schrijven.Close()
                End If
            End If
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - frm_Mail_FormClosing"
            ' Exceptions in any step are reported through ErModule and ErPres, and the steps after
            ' the failing one are skipped.
            ErPres()
        End Try
    End Sub

    Private Sub frm_Mail_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus

    End Sub

    Private Sub frm_Mail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus like Tab in every control except txt_Body, where Enter still
                ' reaches the text box.
                If Me.ActiveControl.Name <> "txt_Body" Then
                    SendKeys.Send("{TAB}")
                End If
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/", "e-mail-instellingen-logisal")

            End If
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - frm_Mail_KeyDown"
            ErPres()
        End Try

    End Sub

    Private Sub frm_Mail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            '#### MailBee Key sinds 23-09-2019
            MailBee.Global.LicenseKey = "YOUR-MAILBEE-LICENSE-KEY"
            Fase = 0
            ErBnaam = ""
            ' The StarterAlGedaan flag keeps StartAltijd and Starter to one run per process.
            If StarterAlGedaan = False Then
                SelnoDor.GeneralFunctions.StartAltijd()
                Starter()
                StarterAlGedaan = True
            End If
            lbl_Commands.Text = GEBRUIKER.loginNaam
            Dim strings() As String = Environment.GetCommandLineArgs()
            Dim strArgumenten As String = ""

            ' The setting argument is read from index 2 when three arguments are present in this
            ' mode, otherwise from index 1 when two are present; index 0 is the program path.
            If InStellingen.multiUser = "199959" Then
                If strings.GetLength(0) = 3 Then
                    cmdLine = strings(2).ToUpper
                End If
            Else
                If strings.GetLength(0) = 2 Then
                    cmdLine = strings(1).ToUpper
                End If
            End If
            strArgumenten = ""
            ' Each Try absorbs the index error when fewer arguments exist, so the label shows only
            ' those present.
            Try
                strArgumenten = strArgumenten & "Pad " & strings(0)
            Catch ex As Exception

            End Try
            Try
                strArgumenten = strArgumenten & "  User " & strings(1)
            Catch ex As Exception

            End Try
            Try
                strArgumenten = strArgumenten & "   ? " & strings(2)
            Catch ex As Exception

            End Try
            lbl_Commands.Text = strArgumenten
            Fase = 847
            ' Settings mode hides every compose and attachment control and moves the close and
            ' help buttons up.
            If cmdLine = "INSTELLINGEN" Then
                cmd_Einde.Location = New Point(420, 151)
                btnHelp.Location = New Point(420, 120)
                cmd_MailLokaal.Visible = False
                cmd_SmtpSend.Visible = False

                txt_Aan.Visible = False
                txt_Onderwerp.Visible = False
                btn_T1.Visible = False
                btn_T2.Visible = False
                btn_T3.Visible = False
                btn_T4.Visible = False
                btn_T5.Visible = False
                btn_T0.Visible = False
                txt_Body.Visible = False
                lsv_Bijlages.Visible = False
                cmd_Toevoegen.Visible = False
                cmd_Verwijder.Visible = False
                cmd_VerwijderAll.Visible = False
                lbl_Aan.Visible = False
                lbl_Onderwerp.Visible = False
                lbl_teksten.Visible = False
                txt_CC.Visible = False
                lbl_CC.Visible = False
                Me.Width = 580
                Me.Height = 650
                KomtVanHoofdmenu = True
                Call SetOverigeInstellingen(Me)
            ElseIf cmdLine = "SERIELA" Then
                Call SetSerieLaInstellingen(Me)
            ElseIf cmdLine = "SERIEJO" Then
                Call SetSerieJoInstellingen(Me)
            ElseIf cmdLine = "SERIEPRINTENSLIPS" Then
                Call SetSeriePrintenSlipsInstellingen(Me)
            ElseIf cmdLine = "SERIEPRINTENKOSTPRIJS" Then
                Call SetSeriePrintenKostPrijsInstellingen(Me)
            Else
                Call SetOverigeInstellingen(Me)
            End If

            Dim AlGeladen As Boolean = False

            ' The import runs only when mailafzs.kop is absent, the year check matches, mail.fix
            ' exists and no sender is loaded yet.
            If (Not File.Exists(SelnoDor.GeneralFunctions.Pad + "mailafzs.kop")) AndAlso (SelnoDor.GeneralFunctions.ditJaar = 2019 And File.Exists(SelnoDor.GeneralFunctions.Pad + "mail.fix") And AfzLaatste = 0) Then

                Dim FixBnaam As String = SelnoDor.GeneralFunctions.Pad + "mail.fix"
                Using BestandLezen As New StreamReader(FixBnaam) 'Oude Afzenderdata laden
                    ' Every line has its double quotes removed; a file with too few lines makes
                    ' ReadLine return Nothing, and the resulting exception goes to the outer
                    ' Catch.
                    Afzenders(1, 1) = BestandLezen.ReadLine.Replace(Chr(34), "")
                    Afzenders(1, 2) = Afzenders(1, 1)
                    Afzenders(1, 3) = BestandLezen.ReadLine.Replace(Chr(34), "")
                    Afzenders(1, 4) = BestandLezen.ReadLine.Replace(Chr(34), "")
                    Afzenders(1, 5) = BestandLezen.ReadLine.Replace(Chr(34), "")
                    Afzenders(1, 11) = BestandLezen.ReadLine.Replace(Chr(34), "")
                    Dim w As String = BestandLezen.ReadLine.Replace(Chr(34), "")
                    ' Maps the stored code to a port in column 8: 1 gives 25, 2 gives 587, 3 gives
                    ' 465, 4 gives 2626, and any other code leaves the column unchanged.
                    If Val(w) = 1 Then
                        Afzenders(1, 8) = "25"
                    ElseIf Val(w) = 2 Then
                        Afzenders(1, 8) = "587"
                    ElseIf Val(w) = 3 Then
                        Afzenders(1, 8) = "465"
                    ElseIf Val(w) = 4 Then
                        Afzenders(1, 8) = "2626"
                    Else
                    End If
                    w = BestandLezen.ReadLine.Replace(Chr(34), "")
                    ' Takes single characters by position: for "abc", column 7 gets "c" and column
                    ' 9 gets "b".
                    If w.Length >= 3 Then
                        Afzenders(1, 7) = w.Substring(2, 1)
                    Else

                    End If
                    If w.Length >= 2 Then
                        Afzenders(1, 9) = w.Substring(1, 1)
                    Else

                    End If

                    AfzLaatste = 1
                    VulAfzender(1)
                    Defaultje = 1

                    AlGeladen = True
                End Using
                ' Deleted after the Using block has closed the reader, so the import happens only
                ' once.
                File.Delete(FixBnaam)
            End If

            If Not AlGeladen Then

                'Default van Afzender
                KnopNr = 0
                If InStellingen.multiUser = "199959" Then
                    'Log LogiSalWin bug 5156
                    Try
                        ' If the conversion throws, Defaultje keeps its earlier value, and a zero
                        ' is later turned into 1.
                        Defaultje = SelnoDor.GeneralFunctions.ConvertToInt32(GEBRUIKER.UserAfzender)
                    Catch ex As Exception

                    End Try
                Else
                    ErBnaam = Pad & "Maillaatste.kop" 'LOG LogiSAlWin Bug 5156
                    Defaultje = 1
                    If File.Exists(ErBnaam) Then 'Naam Voor Terugschrijven Laatste Melding
                        Dim dftjeLees As Integer = 0
                        Using leesDefaultje As New StreamReader(ErBnaam)
                            ' Only the first line is read; after it the stream no longer advances,
                            ' so a file with more lines stays in the loop until the counter passes
                            ' 120.
                            Do Until leesDefaultje.EndOfStream
                                dftjeLees = dftjeLees + 1
                                If dftjeLees = 1 Then
                                    Oude = leesDefaultje.ReadLine
                                    'log LogiSAl 13567
                                    Defaultje = SelnoDor.GeneralFunctions.ConvertToInt32(Oude)
                                End If
                                If dftjeLees > 120 Then Exit Do
                            Loop
                        End Using
                    Else
                    End If
                End If
                If Defaultje = 0 Then Defaultje = 1 'Log LogiSalWin Bug 5156
                Call VulAfzender(Defaultje)
            Else
            End If 'AFzenders compleet initialisatie
        Catch ex As Exception
            ErModule = "SyteRex - frm_Mail - frm_Mail_Load"
            ErPres()
        End Try
    End Sub

End Class
