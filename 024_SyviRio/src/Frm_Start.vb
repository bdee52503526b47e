' Start form of the program: its load handler sets shared state and the three-line button and
' header texts. Each choice button stores a number in Keuze, opens the next form and hides this
' one. The update button downloads a one-line version file into the program folder and compares it
' with the version of syvirio.exe. On a newer version it starts lcupdate.exe and ends the process.
' Errors are handled by naming the routine in ErModule and calling ErPres.
Imports System.Windows.Forms
Imports System.IO

Public Class Frm_Start

  Private Sub Frm_Start_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      ErBnaam = ""
      ' Fase is stepped through marker values (100, 104, 106, 199) as loading proceeds.
      Fase = 100

      Dim s As String = "Een hele map versleutelen en zippen met wachtwoord."
      s += Environment.NewLine + "Ontvanger kan met elk programma uitpakken."
      Me.btn_C1Zip.Text = s

      s = "Een bestand of map versleutelen met wachtwoord."
      s += Environment.NewLine + "Ontvanger heeft SyviRio nodig om te ontsleutelen."
      Me.btn_Versleutel.Text = s

      LeesLL()
      CrPad = ""
      MessKop = "SyviRio Melding"

      Fase = 104
      Versie = Me.GetType().Assembly.GetName().Version.ToString()
      Me.TsL_Versie.Text = "Renvofen SyviRio versie: " + Versie
      Fase = 106
      Dim kop As String = ""
      kop = "Welkom bij SyviRio voor versleutelen bestanden."
      kop += Environment.NewLine
      kop += "Een programma van Renvofen b.v. "
      kop += Environment.NewLine
      kop += Environment.NewLine
      kop += "Als u LogiSal gebruikt dan worden de loon- en "
      kop += Environment.NewLine
      kop += "pensioenaangiften standaard al versleuteld."
      kop += Environment.NewLine
      kop += Environment.NewLine
      kop += "Maak eerst  hieronder uw keuze."
      lbl_Kop.Text = kop
      Fase = 199

    Catch ex As Exception
      ErModule = "Frm_Start_Load"
      ErPres()
    End Try
  End Sub

  Private Sub btn_LIS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_LIS.Click
    Try
      ' Keuze 1 opens frm_Crypt; choices 2, 3 and 4 open Frm_Ww instead.
      Keuze = 1
      frm_Crypt.Show()
      ' The start form is hidden, not closed, so it stays loaded while the next form is in use.
      Me.Visible = False
    Catch ex As Exception
      ErModule = "btn_LIS_Click"
      ErPres()
    End Try
  End Sub

  Private Sub btn_Versleutel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Versleutel.Click
    Try
      Keuze = 2
      Frm_Ww.Show()
      Me.Visible = False
    Catch ex As Exception
      ErModule = "btn_Versleutel_Click"
      ErPres()
    End Try
  End Sub

  Private Sub btn_Ontsleutel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ontsleutel.Click
    Try
      Keuze = 3
      Frm_Ww.Show()
      Me.Visible = False
    Catch ex As Exception
      ErModule = "btn_Ontsleutel_Click"
      ErPres()
    End Try
  End Sub

  Private Sub btn_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Einde.Click
    Me.Close()
    End
  End Sub

  Private Sub btn_C1Zip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_C1Zip.Click
    Keuze = 4
    Frm_Ww.Show()
    Me.Visible = False
  End Sub

  Private Sub btnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
    Try
      ' versiefile downloaden. Het moet een lijn met alleen het versienr bevatten.
      ' text lezen.
      ' versienr vergelijken met syvirio.exe productversie (eerste 4 posities).
      ' Als dan verschil meldingstekst tonen.
      ' Wilt u nu updaten met ok done knoppen.
      ' Als ja, dan updateprogramma starten in eigen directory.

      Dim updatebestand As String
      Dim path As String
      Dim prodv As String
      Dim tekst As String

      Dim wc As New System.Net.WebClient
      path = Application.StartupPath + "\"
      updatebestand = path + "\updateversie.txt"
      tekst = ""

      ErBnaam = updatebestand
      Try
        ' The version file is written into the program's own folder. syvirio.exe and lcupdate.exe
        ' are also looked up there.
        wc.DownloadFile(My.Settings.UpdateAdres & "lcrypt.txt", updatebestand)
      Catch ex As Exception
        MessageBox.Show("Downloaden versiefile niet gelukt. Probeert u het later nog eens.", "SyviRio Update", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Exit Sub
      End Try
      'versienummer versie-file lezen
      Using reader As New StreamReader(updatebestand)
        tekst = reader.ReadLine()
      End Using
      'Versienummer productexe lezen
      prodv = FileVersionInfo.GetVersionInfo(path + "syvirio.exe").ProductVersion.ToString().Substring(0, 4)
      ' This is a text comparison, character by character: "2.02" > "2.01" because '2' > '1'. An
      ' empty version file leaves tekst as Nothing, which compares as an empty string, so the "no
      ' newer version" message is shown.
      If tekst > prodv Then
        Fase = 200
        Dim r As DialogResult
        r = MessageBox.Show("Er is een nieuwere versie beschikbaar. Het updaten start nu. ", "SyviRio Update", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
        If r = Windows.Forms.DialogResult.Cancel Then Exit Sub
        updatebestand = path + "lcupdate.exe"
        ' The updater is started from the program folder, and End then exits this process.
        System.Diagnostics.Process.Start(updatebestand)
        End
      Else
        MessageBox.Show("Er is geen nieuwere versie beschikbaar.", "SyviRio Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
      Fase = 899
    Catch ex As Exception
      ErModule = "SyviRio btnUpdate_Click"
      ErPres()
    End Try
  End Sub

End Class
