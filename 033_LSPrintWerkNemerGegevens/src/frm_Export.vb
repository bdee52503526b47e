' A form that writes the employees handed in through ExportGegevens to a file the user picks, in
' one of three layouts. The Export button reads the separator choices and picks the dialog
' settings. It then disables the buttons, calls one writer and offers to open the result. The
' layout-driven CSV writer reads the semicolon-separated file ExpEmpLayout.kop from Pad, which
' decides which columns appear, their titles, and how each value is cut, converted or mapped to a
' label. It loads each employee into shared module state before building that employee's line.
' Shared values tie the parts together: Veldscheider and Decimaalscheider carry the separator
' choices, Oude holds "fout" when an export stopped early, and Fase, ErBnaam and ErModule
' accompany every ErPres error report.
Imports System.Data.OleDb
Imports System.IO
Imports SelnoDor.GeneralFunctions
Public Class frm_Export
  ''' <summary>
  ''' Employees to export; every export routine walks this list in order and writes one line per
  ''' entry.
  ''' </summary>
  Private werknemerList As New List(Of objWerkNemerForPrint)

#Region "Properties"
  ''' <summary>
  ''' Sets the export data
  ''' </summary>
  ''' <value>List of objects with export data</value>
  ''' <remarks></remarks>
  Public WriteOnly Property ExportGegevens As List(Of objWerkNemerForPrint)
    Set(value As List(Of objWerkNemerForPrint))
      ' Stores the caller's list reference itself, so the export sees whatever that list holds
      ' when the Export button is pressed.
      werknemerList = value
    End Set
  End Property
#End Region

#Region "Button click"
  ''' <summary>
  ''' Every handler here starts by clearing the shared Fase and ErBnaam values and, on failure, sets
  ''' ErModule before calling ErPres; this one ends the whole application instead of returning to
  ''' the previous form.
  ''' </summary>
  Private Sub cmd_Einde_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Einde.Click
    Try
      Fase = 0
      ErBnaam = ""
      QuitApplication()
    Catch ex As Exception
      ErModule = "PrintWerkNemerGegevens - frm_Export - cmd_Einde_Click"
      ErPres()
    End Try
  End Sub

  Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
    Try
      Fase = 0
      ErBnaam = ""

      ' Closing raises FormClosing below, which makes frm_SorteringOpties visible again.
      Me.Close()
    Catch ex As Exception
      ErModule = "PrintWerkNemerGegevens - frm_Export - cmd_Terug_Click"
      ErPres()
    End Try
  End Sub
#End Region

#Region "Form"
  Private Sub frm_Export_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    Try
      Fase = 0
      ErBnaam = ""

      ' While the application is shutting down, the options form stays hidden; otherwise it is
      ' shown again so closing this form returns the user there. Indexing Application.OpenForms by
      ' a name that is not open returns Nothing, and setting Visible on it then throws into the
      ' catch.
      If Not quitingApplication Then
        Application.OpenForms("frm_SorteringOpties").Visible = True
      End If
    Catch ex As Exception
      ErModule = "PrintWerkNemerGegevens - frm_Export - frm_Export_FormClosing"
      ErPres()
    End Try
  End Sub

  Private Sub frm_Export_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Try
      Fase = 0
      ErBnaam = ""

      ' Enter acts like Tab and moves focus to the next control; the form only receives keys
      ' pressed in its child controls when KeyPreview is on.
      If e.KeyCode = Keys.Enter Then
        System.Windows.Forms.SendKeys.Send("{TAB}")
        e.Handled = True
      ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
        Help.ShowHelp(Me, "https://support.example/kennisbank/lijst-werknemers-diverse-sorteringen-logisal")
        e.Handled = True
      End If
    Catch ex As Exception
      ErModule = "PrintWerkNemerGegevens - frm_Export - FrmKeyDown"
      ErPres()
    End Try
  End Sub

  Private Sub frm_Export_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Try
      Fase = 0
      ErBnaam = ""

      Me.Text = applicationTitle & " - Gegevens exporteren"
      lblKop.Text = "Exporteren van de gegevens"
      ' Semicolon is preselected as the field separator.
      rdb_ScheidPuntkomma.Checked = True

      ' Oude starts as the sector code; the export routines reuse it, and the text "fout" in it
      ' tells cmd_Export_Click that an export stopped early.
      Oude = SectorID
    Catch ex As Exception
      ErModule = "PrintWerkNemerGegevens - frm_Export - frm_Export_Load"
      ErPres()
    End Try
  End Sub
#End Region

#Region "Buttons adn Radiobuttons"
  ''' <summary>
  ''' Disables the three action buttons while an export runs, so it cannot be started twice through
  ''' them; KnoppenZien re-enables them on every path of cmd_Export_Click that got past the checks.
  ''' </summary>
  Public Sub KnoppenWeg()
    cmd_Export.Enabled = False
    cmd_Terug.Enabled = False
    cmd_Einde.Enabled = False
  End Sub
  Public Sub KnoppenZien()
    cmd_Export.Enabled = True
    cmd_Terug.Enabled = True
    cmd_Einde.Enabled = True
  End Sub

  Private Sub cmd_Export_Click(sender As Object, e As EventArgs) Handles cmd_Export.Click
    Dim dlgSave As New SaveFileDialog
    Try
      Fase = 0
      ErBnaam = ""

      ' The radio-button choices are stored in shared fields that the export routines and
      ' GetLoonCodes read instead of the controls.
      If rdb_ScheidKomma.Checked Then
        Veldscheider = ","
      Else : Veldscheider = ";"
      End If
      If rdb_DecimaalPunt.Checked Then
        Decimaalscheider = "."
      Else : Decimaalscheider = ","
      End If
      ' The two separators must differ, or a value like 12,50 would split into two columns;
      ' choosing comma for both stops here before any dialog opens.
      If Veldscheider = Decimaalscheider Then
        MessageBox.Show("Veldscheiding mag niet gelijk zijn aan decimaalscheiding.", "LogiSal Export")
        Exit Sub
      End If

      ' All three choices start in folder WG(36) and put WgNr in the suggested name, such as
      ' werknemers followed by WgNr and .csv.
      If rdb_ExpExc2018.Checked Then
        dlgSave.Filter = "CSV bestanden (*.CSV)|*.csv"
        dlgSave.FilterIndex = 1
        dlgSave.InitialDirectory = WG(36)
        dlgSave.FileName = "werknemers" & WgNr & ".csv"
      ElseIf rdb_ExportToWord.Checked Then
        dlgSave.Filter = "Word bestanden (*.doc)|*.doc"
        dlgSave.FilterIndex = 1
        dlgSave.InitialDirectory = WG(36)
        dlgSave.FileName = "werknemers" & WgNr & ".doc"
      ElseIf rdb_ExportToVerloning.Checked Then
        dlgSave.Filter = "CSV bestanden (*.CSV)|*.csv"
        dlgSave.FilterIndex = 1
        dlgSave.InitialDirectory = WG(36)
        dlgSave.FileName = "Verloongegevens" & WgNr & ".csv"
      Else
        ' No export type selected, so nothing is asked or written.
        MessageBox.Show("Geef aan hoe de gegevens geëxporteerd moeten worden.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      End If

      ' Cancelling the dialog skips the export and falls through to KnoppenZien.
      If dlgSave.ShowDialog = Windows.Forms.DialogResult.OK Then
        KnoppenWeg()
        ' Repaints now so the disabled buttons show before the export occupies the UI thread.
        Refresh()
        If rdb_ExpExc2018.Checked Then
          PB.Minimum = 0
          ' Only the layout-driven CSV shows the bar. Steps: one here, one after the layout file
          ' is read, one per employee, one after the export returns and two more below;
          ' PerformStep stops at Maximum, so further steps leave the bar full.
          PB.Maximum = EmpLaatste + 4

          PB.Step = 1
          PB.PerformStep()

          PB.Visible = True
          Me.Refresh()
        End If

        Dim fileName As String = dlgSave.FileName
        If rdb_ExpExc2018.Checked Then
          ExportToExcel2020(fileName)
          PB.PerformStep()
          Me.Refresh()
          ' Oude is "fout" when the layout file was missing or the old file could not be deleted;
          ' the open-file prompt is then skipped and Oude is cleared for the next attempt.
          If Oude = "fout" Then
            Oude = ""
            KnoppenZien()
            Exit Sub
          End If
        ElseIf rdb_ExportToWord.Checked Then
          ExportToWord(fileName)
        ElseIf rdb_ExportToVerloning.Checked Then
          ExportVerloning(fileName)
        End If
        PB.PerformStep()

        PB.PerformStep()
        If MessageBox.Show("Gegevens zijn geëxporteerd. Bestand openen?", applicationTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
          ' Process.Start on a file path opens it with the program associated with its extension.
          System.Diagnostics.Process.Start(fileName)
        End If

      End If

      KnoppenZien()
    Catch ex As Exception
      ErModule = "PrintWerkNemerGegevens - frm_Export - cmd_Export_Click"
      ' Buttons are re-enabled before the error is shown, so the form stays usable after a
      ' failure.
      KnoppenZien()

      ErPres()
    End Try
  End Sub
#End Region

#Region "Export to excel"
  ''' <summary>
  ''' Writes a CSV whose columns come from ExpEmpLayout.kop. The file holds one header line of
  ''' column titles, then one line per employee in werknemerList, each starting with the employee
  ''' number and ending with EINDE. Fase advances through the work to mark the step reached, and
  ''' ErBnaam names the current item for ErPres.
  ''' </summary>
  Private Sub ExportToExcel2020(fileName As String)
    Dim sep As String = Veldscheider
    Try
      Fase = 1
#Disable Warning BC42105 ' Variabelen van een opsommingstype veroorzaken geen waarschuwing
      ' Layout table: row r holds line r of the layout file, counted from 1, and column k+1 holds
      ' its k-th ';' field, so row 0 and column 0 stay empty. Columns used: 2 tag, 3 title or
      ' VRIJ, 4 "1" to include, 9 to 12 source position, 13 format, 14 list name, 15 to 19 labels.
      ' It holds at most 1000 layout lines.
      Dim HoofdData(1000, 26) As String
      Dim Scrn As String
#Enable Warning BC42105 ' Variabelen van een opsommingstype veroorzaken geen waarschuwing
      Fase = 3

      ' Without the layout there is nothing to export; Oude = "fout" makes the caller stop without
      ' the success prompt.
      If Not File.Exists(Pad & "ExpEmpLayout.kop") Then
        Fase = 30
        MessKop = "Fout"
        MessBody = "Bestand ExpEmpLayout.kop niet gevonden. Raadpleeg de helpdesk voor een exemplaar."
        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Oude = "fout"
        Exit Sub
      End If

      Fase = 5
      ' Deleting first surfaces a lock by another program before any work is done; the bar is
      ' reset and hidden and Oude set to "fout" so the caller stops.
      If System.IO.File.Exists(fileName) Then
        Try
          System.IO.File.Delete(fileName)
        Catch ex As Exception
          MessKop = "Fout"
          MessBody = "Bestand vermoedelijk in gebruik door een ander proces. "
          Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
          Oude = "fout"
          PB.Value = 0
          PB.Visible = False
          Err.Clear()
          Exit Sub
        End Try
      End If

      Fase = 10
      Bnaam = Pad & "ExpEmpLayout.kop"

      Dim MaxReg As Integer = 0
      Dim RegNr As Integer = 0

      Fase = 20
      Using Ein = New System.IO.StreamReader(Bnaam)
        Do While Not Ein.EndOfStream
          Scrn = Ein.ReadLine()
          ErBnaam = Scrn
          Fase = 22
          ' Short lines are padded: an index past the end of HW2 throws, and the catch stores ""
          ' instead, so all 26 cells of a read row hold a string for the ToUpper and Trim calls
          ' below. For example "x;BOUW;Naam;1" fills columns 1 to 4 and leaves 5 to 26 empty.
          Dim HW2() As String = Scrn.Split(";"c)
          Dim HelpVeld(25) As String
          For VNr As Integer = 0 To 25
            Try
              HelpVeld(VNr) = HW2(VNr)
            Catch ex As Exception
              HelpVeld(VNr) = ""
            End Try
          Next
          Fase = 24
          RegNr += 1
          For KNr As Integer = 0 To 25
            HoofdData(RegNr, KNr + 1) = HelpVeld(KNr)
          Next
        Loop
      End Using
      ' MaxReg is the number of layout lines read; both passes below stop at that row.
      MaxReg = RegNr
      PB.PerformStep()
      Me.Refresh()

      Fase = 100
      '        Layout laden in geheugen
      Fase = 150
      Dim HText As String = ""
      ' The header pass increments before use, so rows 1 to 3 never become columns. The data pass
      ' starts one row later, at 5, because each data line opens with the employee number, which
      ' lines up under row 4's title when that row is included.
      RegNr = 3
      Do While RegNr < MaxReg
        RegNr += 1
        ' A row becomes a column only when its title is not VRIJ and column 4 is "1"; the sector
        ' checks then drop rows meant for other sectors.
        If HoofdData(RegNr, 3).ToUpper <> "VRIJ" And HoofdData(RegNr, 4) = "1" Then
          Dim Actief = False
          ' Actief is True when the row is tagged for a sector that is not the current one, and
          ' such a row is dropped; rows with any other tag, LC included, stay. With SectorID "017"
          ' a DETAIL row stays and an AGRA row is dropped; BOUW rows stay for seven sector codes.
          If HoofdData(RegNr, 2).ToUpper = "AGRA" And SectorID <> "001" Then Actief = True
          If HoofdData(RegNr, 2).ToUpper = "BOUW" And (SectorID <> "003" And SectorID <> "006" And SectorID <> "056" And SectorID <> "057" And SectorID <> "058" And SectorID <> "059" And SectorID <> "060") Then Actief = True
          If HoofdData(RegNr, 2).ToUpper = "DETAIL" And SectorID <> "017" Then Actief = True
          If HoofdData(RegNr, 2).ToUpper = "ZORG" And SectorID <> "035" Then Actief = True
          If HoofdData(RegNr, 2).ToUpper = "SCHOON" And SectorID <> "018" Then Actief = True
          If HoofdData(RegNr, 2).ToUpper = "UITZEND" And SectorID <> "052" Then Actief = True
          ' Each kept title is followed by the separator, matching the separator written after
          ' every data value.
          If Not Actief Then HText += HoofdData(RegNr, 3) & sep
        End If
      Loop
      ' EINDE closes every line, header and data alike.
      HText += "EINDE"
      HText += System.Environment.NewLine
      Fase = 180
      ErBnaam = fileName
      ' Opening without append creates the file anew holding only the header; employee lines are
      ' appended below.
      Using Uit = New System.IO.StreamWriter(fileName)
        Uit.Write(HText)
      End Using


      Fase = 200
      ErBnaam = "werknemers"
      For Each wn As objWerkNemerForPrint In werknemerList
        Dim Regel As String

        Fase = 210
        Oude = WgNr
        ConvertToInt32(wn.nummer)
        EmpNr = wn.nummer
        ErBnaam = "Emp " & EmpNr
        ' Both loaders work from the shared EmpNr set just above; the code then reads Emp and Wlk
        ' as this employee's data.
        LeesEmpStam()
        LeesEmployeeLoonCodes()
        ' Wlk cells that are Nothing become "" so the Trim calls on LC columns do not meet
        ' Nothing.
        For i As Integer = 0 To 4
          For j As Integer = 0 To 30
            If Wlk(i, j) = Nothing Then Wlk(i, j) = ""
          Next
        Next

        Fase = 210
        ' Each data line starts with the employee number, outside the layout rows.
        Regel = EmpNr & sep

        Fase = 220
        RegNr = 4
        Do While RegNr < MaxReg
          Fase = 230
          RegNr += 1
          If RegNr = 89 Then Fase = 123
          If HoofdData(RegNr, 3).ToUpper <> "VRIJ" And HoofdData(RegNr, 4) = "1" Then
            Dim Actief1 = False
            If HoofdData(RegNr, 2).ToUpper = "AGRA" And SectorID <> "001" Then Actief1 = True
            If HoofdData(RegNr, 2).ToUpper = "BOUW" And (SectorID <> "003" And SectorID <> "006" And SectorID <> "056" And SectorID <> "057" And SectorID <> "058" And SectorID <> "059" And SectorID <> "060") Then Actief1 = True
            If HoofdData(RegNr, 2).ToUpper = "DETAIL" And SectorID <> "017" Then Actief1 = True
            If HoofdData(RegNr, 2).ToUpper = "ZORG" And SectorID <> "035" Then Actief1 = True
            If HoofdData(RegNr, 2).ToUpper = "SCHOON" And SectorID <> "018" Then Actief1 = True
            If HoofdData(RegNr, 2).ToUpper = "UITZEND" And SectorID <> "052" Then Actief1 = True
            If Not Actief1 Then

              Fase = 240
              '                  Als werknemersgegegvens gevraagd worden
              Dim VeldInhoud As String = ""
              ' LC rows read from Wlk with column 10 as first and column 9 as second index: 10 =
              ' "2" and 9 = "7" give Wlk(2, 7). With a comma decimal separator, dots become
              ' commas, so "12.50" becomes "12,50".
              If HoofdData(RegNr, 2).ToUpper = "LC" Then
                Fase = 241
                ErBnaam = "Looncode " & HoofdData(RegNr, 10) & HoofdData(RegNr, 9)
                Dim VrsPos = ConvertToInt32(HoofdData(RegNr, 10))
                Dim NaPos = ConvertToInt32(HoofdData(RegNr, 9))
                Fase = 243
                If HoofdData(RegNr, 13).Trim.ToUpper = "G" Then
                  VeldInhoud = Wlk(VrsPos, NaPos).Trim
                Else
                  VeldInhoud = Wlk(VrsPos, NaPos).Trim
                End If
                If Decimaalscheider = "," Then
                  VeldInhoud = VeldInhoud.Replace(".", ",")
                End If
                Fase = 249
              Else
                '              Personeelsgegevens
                Fase = 242
                ' Other rows take the Emp entry chosen by column 9 and shape it using columns 10
                ' to 12.
                ErBnaam = HoofdData(RegNr, 4) & "  " & Emp(ConvertToInt32(HoofdData(RegNr, 9)))

                '                  Indien veld uit > 20 posities
                Dim HelpTxt As String = ""
                ' Columns 11 and 12 give start position and length. From position 0 a value no
                ' longer than the length is taken whole and a longer one is cut, so length 4 turns
                ' "ABCDEFG" into "ABCD". From a later start, a value not reaching past it gives
                ' "", and length 0 takes the rest: start 2 on "ABCDEFG" gives "CDEFG".
                If HoofdData(RegNr, 11) <> "" Then
                  Fase = 246
                  Dim VrsPos = ConvertToInt32(HoofdData(RegNr, 11))
                  Dim Ln = ConvertToInt32(HoofdData(RegNr, 12))
                  If VrsPos = 0 Then
                    If Emp(ConvertToInt32(HoofdData(RegNr, 9))).Length >= 0 And Emp(ConvertToInt32(HoofdData(RegNr, 9))).Length <= Ln Then
                      Fase = 2461
                      HelpTxt = Emp(ConvertToInt32(HoofdData(RegNr, 9))).Substring(VrsPos).Trim
                    Else
                      Fase = 2462
                      HelpTxt = Emp(ConvertToInt32(HoofdData(RegNr, 9))).Substring(VrsPos, Ln).Trim
                    End If
                  Else
                    If Emp(ConvertToInt32(HoofdData(RegNr, 9))).Length <= VrsPos Then
                      Fase = 2463
                      HelpTxt = ""
                    Else
                      Fase = 2464
                      If Ln = 0 Then HelpTxt = Emp(ConvertToInt32(HoofdData(RegNr, 9))).Substring(VrsPos).Trim Else HelpTxt = Emp(ConvertToInt32(HoofdData(RegNr, 9))).Substring(VrsPos, Ln).Trim
                    End If
                  End If
                ElseIf HoofdData(RegNr, 10) <> "" Then
                  Fase = 250
                  '                  Indien veld is dat een tekstveld is, bv naw (vast te leggen naam kantoren)
                  Dim Velden() As String = Emp(ConvertToInt32(HoofdData(RegNr, 9))).Split(";"c)
                  Dim VeldNr = ConvertToInt32(HoofdData(RegNr, 10))
                  Oude = Velden(0)
                  If Velden.Length > 1 Then Oude = Velden(1)
                  HelpTxt = Velden(VeldNr - 1)
                Else
                  Fase = 260
                  '                  Indien veld is dat een tekstveld is
                  HelpTxt = Emp(ConvertToInt32(HoofdData(RegNr, 9)))
                End If
                Fase = 270
                ' Nothing becomes "" first, because Trim on Nothing would throw.
                If HelpTxt = Nothing Then HelpTxt = ""
                HelpTxt = HelpTxt.Trim
                '                  Als werknemersgegevens gevraagd worden
                If HoofdData(RegNr, 13).Trim.ToUpper = "G" Then
                  ' Format G marks a number, whose dots become commas under a comma decimal
                  ' separator, as for LC values.
                  VeldInhoud = HelpTxt
                  If Decimaalscheider = "," Then
                    VeldInhoud = VeldInhoud.Replace(".", ",")
                  End If
                Else
                  VeldInhoud = HelpTxt
                End If

                Fase = 280
                ' LIST formats turn a code into a label. Without a list name in column 14, codes 1
                ' to 5 select columns 15 to 19; LIST0 codes count from 0 and are shifted up one,
                ' so LIST0 "2" gives column 17 while LIST "2" gives column 16. Any other code
                ' keeps the raw text.
                If HoofdData(RegNr, 13).ToUpper = "LIST0" Or HoofdData(RegNr, 13).ToUpper = "LIST1" Or HoofdData(RegNr, 13).ToUpper = "LIST" Then
                  If HoofdData(RegNr, 14).Trim = "" Then
                    Fase = 280
                    Dim HelpVal = ConvertToInt32(HelpTxt)
                    If HoofdData(RegNr, 13).ToUpper = "LIST0" Then
                      HelpVal += 1
                    End If
                    If HelpVal = 1 Then
                      VeldInhoud = HoofdData(RegNr, 15)
                    ElseIf HelpVal = 2 Then
                      VeldInhoud = HoofdData(RegNr, 16)
                    ElseIf HelpVal = 3 Then
                      VeldInhoud = HoofdData(RegNr, 17)
                    ElseIf HelpVal = 4 Then
                      VeldInhoud = HoofdData(RegNr, 18)
                    ElseIf HelpVal = 5 Then
                      VeldInhoud = HoofdData(RegNr, 19)
                    End If
                  Else
                    Fase = 290
                    ' With a list name, a non-negative code indexes the named lst array.
                    ' DIENSTVERBAND only records the code in ErBnaam and keeps the raw value, as
                    ' does an unknown name; a negative code gives an empty field.
                    Dim int = 0
                    int = ConvertToInt32(VeldInhoud)
                    If int >= 0 Then
                      Select Case HoofdData(RegNr, 14).Trim.ToUpper
                        Case "DIENSTVERBAND" 'lstDienstverband
                          ErBnaam = "Dienstverband " & int.ToString()
                        Case "BIJTELLING" 'lstbijtelling
                          ErBnaam = "Bijtelling " & int.ToString()
                          VeldInhoud = lstBijtelling(int)
                        Case "INVLOED" 'lstInvloed
                          ErBnaam = "Invloed " & int.ToString()
                          VeldInhoud = lstInvloed(int)
                        Case "LAGERLOON" 'lstLagerLoon
                          ErBnaam = "Lagerloon " & int.ToString()
                          VeldInhoud = lstLagerLoon(int)
                        Case "EINDEFLEX" 'lstEindeFlex
                          ErBnaam = "EindeFlex " & int.ToString()
                          VeldInhoud = lstEindeFlex(int)
                        Case "FASEFZ" 'lstFaseFZ
                          ErBnaam = "Fasefz " & int.ToString()
                          VeldInhoud = lstFaseFZ(int)
                        Case "BYZCAT" 'lstByzCat
                          ErBnaam = "Byzcat " & int.ToString()
                          VeldInhoud = lstByzCat(int)
                      End Select
                    Else
                      VeldInhoud = ""
                    End If
                  End If
                End If
              End If
              Fase = 295
              ' Every included row adds its value plus separator, even when empty, so the data
              ' columns stay aligned with the header titles.
              Regel = Regel & VeldInhoud & sep

            End If
          End If
        Loop
        Fase = 299
        Regel = Regel & "EINDE"
        Regel = Regel & System.Environment.NewLine
        Fase = 320

        ErBnaam = fileName
        ' Append mode adds this line after the header and earlier lines; closing the writer per
        ' employee puts each finished line in the file before the next employee is loaded.
        Using Uit = New System.IO.StreamWriter(fileName, True)
          Uit.Write(Regel)
        End Using
        ' One progress step per employee, repainted at once because the loop keeps the UI thread
        ' busy.
        PB.PerformStep()
        Me.Refresh()
        Me.Refresh()

        Pause(1)
      Next
      Fase = 1000
    Catch ex As Exception
      ' The last ErBnaam context is copied into Oude before reporting; lines already appended stay
      ' in the file.
      Oude = ErBnaam
      ErModule = "PrintWerkNemerGegevens - frm_Export - ExportToExcel2020"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Builds the same layout-driven CSV as ExportToExcel2020, with the same layout columns, sector
  ''' filter, field shaping and file handling; the only difference is in the split-field branch
  ''' below.
  ''' </summary>
  Private Sub ExportToExcel2018(fileName As String)
    Dim sep As String = Veldscheider
    Try
      Fase = 1
#Disable Warning BC42105 ' Variabelen van een opsommingstype veroorzaken geen waarschuwing
      Dim HoofdData(1000, 26) As String
      Dim Scrn As String
#Enable Warning BC42105 ' Variabelen van een opsommingstype veroorzaken geen waarschuwing
      Fase = 3

      If Not File.Exists(Pad & "ExpEmpLayout.kop") Then
        Fase = 30
        MessKop = "Fout"
        MessBody = "Bestand ExpEmpLayout.kop niet gevonden. Raadpleeg de helpdesk voor een exemplaar."
        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Oude = "fout"
        Exit Sub
      End If

      Fase = 5
      If System.IO.File.Exists(fileName) Then
        Try
          System.IO.File.Delete(fileName)
        Catch ex As Exception
          MessKop = "Fout"
          MessBody = "Bestand vermoedelijk in gebruik door een ander proces. "
          Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
          Oude = "fout"
          PB.Value = 0
          PB.Visible = False
          Err.Clear()
          Exit Sub
        End Try
      End If

      Fase = 10
      Bnaam = Pad & "ExpEmpLayout.kop"

      Dim MaxReg As Integer = 0
      Dim RegNr As Integer = 0

      Fase = 20
      ' Layout lines fill HoofdData from row 1, with missing fields padded with "".
      Using Ein = New System.IO.StreamReader(Bnaam)
        Do While Not Ein.EndOfStream
          Scrn = Ein.ReadLine()
          ErBnaam = Scrn
          Fase = 22
          Dim HW2() As String = Scrn.Split(";"c)
          Dim HelpVeld(25) As String
          For VNr As Integer = 0 To 25
            Try
              HelpVeld(VNr) = HW2(VNr)
            Catch ex As Exception
              HelpVeld(VNr) = ""
            End Try
          Next
          Fase = 24
          RegNr += 1
          For KNr As Integer = 0 To 25
            HoofdData(RegNr, KNr + 1) = HelpVeld(KNr)
          Next
        Loop
      End Using
      MaxReg = RegNr
      PB.PerformStep()
      Me.Refresh()

      Fase = 100
      '        Layout laden in geheugen
      Fase = 150
      Dim HText As String = ""
      ' As in ExportToExcel2020, titles come from row 4 onward, while data values come from row 5
      ' after the employee number.
      RegNr = 3
      Do While RegNr < MaxReg
        RegNr += 1
        If HoofdData(RegNr, 3).ToUpper <> "VRIJ" And HoofdData(RegNr, 4) = "1" Then
          Dim Actief = False
          If HoofdData(RegNr, 2).ToUpper = "AGRA" And SectorID <> "001" Then Actief = True
          If HoofdData(RegNr, 2).ToUpper = "BOUW" And (SectorID <> "003" And SectorID <> "006" And SectorID <> "056" And SectorID <> "057" And SectorID <> "058" And SectorID <> "059" And SectorID <> "060") Then Actief = True
          If HoofdData(RegNr, 2).ToUpper = "DETAIL" And SectorID <> "017" Then Actief = True
          If HoofdData(RegNr, 2).ToUpper = "ZORG" And SectorID <> "035" Then Actief = True
          If HoofdData(RegNr, 2).ToUpper = "SCHOON" And SectorID <> "018" Then Actief = True
          If HoofdData(RegNr, 2).ToUpper = "UITZEND" And SectorID <> "052" Then Actief = True
          If Not Actief Then HText += HoofdData(RegNr, 3) & sep
        End If
      Loop
      HText += "EINDE"
      HText += System.Environment.NewLine
      Fase = 180
      ErBnaam = fileName
      Using Uit = New System.IO.StreamWriter(fileName)
        Uit.Write(HText)
      End Using


      Fase = 200
      ErBnaam = "werknemers"
      For Each wn As objWerkNemerForPrint In werknemerList
        Dim Regel As String

        Fase = 210
        Oude = WgNr
        ConvertToInt32(wn.nummer)
        EmpNr = wn.nummer
        ErBnaam = "Emp " & EmpNr
        LeesEmpStam()
        LeesEmployeeLoonCodes()
        For i As Integer = 0 To 4
          For j As Integer = 0 To 30
            If Wlk(i, j) = Nothing Then Wlk(i, j) = ""
          Next
        Next

        Fase = 210
        Regel = EmpNr & sep

        Fase = 220
        RegNr = 4
        Do While RegNr < MaxReg
          Fase = 230
          RegNr += 1
          If RegNr = 89 Then Fase = 123
          If HoofdData(RegNr, 3).ToUpper <> "VRIJ" And HoofdData(RegNr, 4) = "1" Then
            Dim Actief1 = False
            If HoofdData(RegNr, 2).ToUpper = "AGRA" And SectorID <> "001" Then Actief1 = True
            If HoofdData(RegNr, 2).ToUpper = "BOUW" And (SectorID <> "003" And SectorID <> "006" And SectorID <> "056" And SectorID <> "057" And SectorID <> "058" And SectorID <> "059" And SectorID <> "060") Then Actief1 = True
            If HoofdData(RegNr, 2).ToUpper = "DETAIL" And SectorID <> "017" Then Actief1 = True
            If HoofdData(RegNr, 2).ToUpper = "ZORG" And SectorID <> "035" Then Actief1 = True
            If HoofdData(RegNr, 2).ToUpper = "SCHOON" And SectorID <> "018" Then Actief1 = True
            If HoofdData(RegNr, 2).ToUpper = "UITZEND" And SectorID <> "052" Then Actief1 = True
            ' Rows tagged for another sector are skipped, keeping data columns in step with the
            ' header.
            If Not Actief1 Then

              Fase = 240
              '                  Als werknemersgegegvens gevraagd worden
              Dim VeldInhoud As String = ""
              If HoofdData(RegNr, 2).ToUpper = "LC" Then
                Fase = 241
                ErBnaam = "Looncode " & HoofdData(RegNr, 10) & HoofdData(RegNr, 9)
                Dim VrsPos = ConvertToInt32(HoofdData(RegNr, 10))
                Dim NaPos = ConvertToInt32(HoofdData(RegNr, 9))
                Fase = 243
                If HoofdData(RegNr, 13).Trim.ToUpper = "G" Then
                  VeldInhoud = Wlk(VrsPos, NaPos).Trim
                Else
                  VeldInhoud = Wlk(VrsPos, NaPos).Trim
                End If
                If Decimaalscheider = "," Then
                  VeldInhoud = VeldInhoud.Replace(".", ",")
                End If
                Fase = 249
              Else
                '              Personeelsgegevens
                Fase = 242
                ErBnaam = HoofdData(RegNr, 4) & "  " & Emp(ConvertToInt32(HoofdData(RegNr, 9)))

                '                  Indien veld uit > 20 posities
                Dim HelpTxt As String = ""
                If HoofdData(RegNr, 11) <> "" Then
                  Fase = 246
                  Dim VrsPos = ConvertToInt32(HoofdData(RegNr, 11))
                  Dim Ln = ConvertToInt32(HoofdData(RegNr, 12))
                  If VrsPos = 0 Then
                    If Emp(ConvertToInt32(HoofdData(RegNr, 9))).Length >= 0 And Emp(ConvertToInt32(HoofdData(RegNr, 9))).Length <= Ln Then
                      Fase = 2461
                      HelpTxt = Emp(ConvertToInt32(HoofdData(RegNr, 9))).Substring(VrsPos).Trim
                    Else
                      Fase = 2462
                      HelpTxt = Emp(ConvertToInt32(HoofdData(RegNr, 9))).Substring(VrsPos, Ln).Trim
                    End If
                  Else
                    If Emp(ConvertToInt32(HoofdData(RegNr, 9))).Length <= VrsPos Then
                      Fase = 2463
                      HelpTxt = ""
                    Else
                      Fase = 2464
                      If Ln = 0 Then HelpTxt = Emp(ConvertToInt32(HoofdData(RegNr, 9))).Substring(VrsPos).Trim Else HelpTxt = Emp(ConvertToInt32(HoofdData(RegNr, 9))).Substring(VrsPos, Ln).Trim
                    End If
                  End If
                ElseIf HoofdData(RegNr, 10) <> "" Then
                  Fase = 250
                  '                  Indien veld is dat een tekstveld is, bv naw (vast te leggen naam kantoren)
                  Dim Velden() As String = Emp(ConvertToInt32(HoofdData(RegNr, 9))).Split(";"c)
                  Dim VeldNr = ConvertToInt32(HoofdData(RegNr, 10))
                  ' Oude receives Velden(0) and then Velden(1); the exported text is still the
                  ' piece chosen by column 10.
                  Oude = Velden(0)
                  Oude = Velden(1)
                  HelpTxt = Velden(VeldNr - 1)
                Else
                  Fase = 260
                  '                  Indien veld is dat een tekstveld is
                  HelpTxt = Emp(ConvertToInt32(HoofdData(RegNr, 9)))
                End If
                Fase = 270
                If HelpTxt = Nothing Then HelpTxt = ""
                HelpTxt = HelpTxt.Trim
                '                  Als werknemersgegevens gevraagd worden
                If HoofdData(RegNr, 13).Trim.ToUpper = "G" Then
                  VeldInhoud = HelpTxt
                  If Decimaalscheider = "," Then
                    VeldInhoud = VeldInhoud.Replace(".", ",")
                  End If
                Else
                  VeldInhoud = HelpTxt
                End If

                Fase = 280
                If HoofdData(RegNr, 13).ToUpper = "LIST0" Or HoofdData(RegNr, 13).ToUpper = "LIST1" Or HoofdData(RegNr, 13).ToUpper = "LIST" Then
                  If HoofdData(RegNr, 14).Trim = "" Then
                    Fase = 280
                    Dim HelpVal = ConvertToInt32(HelpTxt)
                    If HoofdData(RegNr, 13).ToUpper = "LIST0" Then
                      HelpVal += 1
                    End If
                    If HelpVal = 1 Then
                      VeldInhoud = HoofdData(RegNr, 15)
                    ElseIf HelpVal = 2 Then
                      VeldInhoud = HoofdData(RegNr, 16)
                    ElseIf HelpVal = 3 Then
                      VeldInhoud = HoofdData(RegNr, 17)
                    ElseIf HelpVal = 4 Then
                      VeldInhoud = HoofdData(RegNr, 18)
                    ElseIf HelpVal = 5 Then
                      VeldInhoud = HoofdData(RegNr, 19)
                    End If
                  Else
                    Fase = 290
                    Dim int = 0
                    int = ConvertToInt32(VeldInhoud)
                    If int >= 0 Then
                      Select Case HoofdData(RegNr, 14).Trim.ToUpper
                        Case "DIENSTVERBAND" 'lstDienstverband
                          ErBnaam = "Dienstverband " & int.ToString()
                        Case "BIJTELLING" 'lstbijtelling
                          ErBnaam = "Bijtelling " & int.ToString()
                          VeldInhoud = lstBijtelling(int)
                        Case "INVLOED" 'lstInvloed
                          ErBnaam = "Invloed " & int.ToString()
                          VeldInhoud = lstInvloed(int)
                        Case "LAGERLOON" 'lstLagerLoon
                          ErBnaam = "Lagerloon " & int.ToString()
                          VeldInhoud = lstLagerLoon(int)
                        Case "EINDEFLEX" 'lstEindeFlex
                          ErBnaam = "EindeFlex " & int.ToString()
                          VeldInhoud = lstEindeFlex(int)
                        Case "FASEFZ" 'lstFaseFZ
                          ErBnaam = "Fasefz " & int.ToString()
                          VeldInhoud = lstFaseFZ(int)
                        Case "BYZCAT" 'lstByzCat
                          ErBnaam = "Byzcat " & int.ToString()
                          VeldInhoud = lstByzCat(int)
                      End Select
                    Else
                      VeldInhoud = ""
                    End If
                  End If
                End If
              End If
              Fase = 295
              Regel = Regel & VeldInhoud & sep

            End If
          End If
        Loop
        Fase = 299
        Regel = Regel & "EINDE"
        Regel = Regel & System.Environment.NewLine
        Fase = 320

        ErBnaam = fileName
        ' Each employee's line is appended and closed before the next one is read.
        Using Uit = New System.IO.StreamWriter(fileName, True)
          Uit.Write(Regel)
        End Using
        PB.PerformStep()
        Me.Refresh()
        Me.Refresh()

        Pause(1)
      Next
      Fase = 1000
    Catch ex As Exception
      ' Failure context goes into Oude before the error is reported.
      Oude = ErBnaam
      ErModule = "PrintWerkNemerGegevens - frm_Export - ExportToExcel2018"
      ErPres()
    End Try
  End Sub
#End Region

#Region "Export to Word"
  ''' <summary>
  ''' Writes a tab-separated text file under the .doc name chosen in the dialog. One heading line
  ''' comes first, then one line per employee: number and name, street with house number, postcode,
  ''' place, and nationaliteit under the heading Land. It does not use the separator choices.
  ''' </summary>
  Private Sub ExportToWord(fileName As String)
    Try
      Fase = 0

      ErBnaam = fileName
      ' Delete the file if it exists. 
      If System.IO.File.Exists(ErBnaam) Then
        ' Delete is followed by creating the file anew; a locked file makes Delete throw, and the
        ' catch reports it.
        System.IO.File.Delete(ErBnaam)
      End If

      Using Uit = New System.IO.StreamWriter(ErBnaam)
        Uit.WriteLine("Nummer Naam" & vbTab & "Straat" & vbTab & "Postcode" & vbTab & "Plaats" & vbTab & "Land")
        For Each wn As objWerkNemerForPrint In werknemerList
          Uit.Write(wn.nummer & " " & wn.volledigeNaam & vbTab &
                    wn.straat & " " & wn.huisNummer & vbTab &
                    wn.postCode & vbTab &
                    wn.plaats & vbTab &
                    wn.nationaliteit & System.Environment.NewLine)
        Next
      End Using
    Catch ex As Exception
      ErModule = "PrintWerkNemerGegevens - frm_Export - ExportToWord"
      ErPres()
    End Try
  End Sub
#End Region

#Region "Export loongegevens"
  ''' <summary>
  ''' export data that can be used to receive data for Verloning Service
  ''' </summary>
  ''' <remarks>
  ''' Nummer	Naam	    In dienst	Uit dienst	LK	Bedrag	LK	Bedrag	LK	Bedrag	LK	Bedrag
  ''' 10001	Jansen	    1-1-2000		        1001	
  ''' </remarks>
  Private Sub ExportVerloning(fileName As String)
    ' The header names four LK/Bedrag pairs, but each row carries as many pairs as GetLoonCodes
    ' returns for that employee.
    Dim sep As String = Veldscheider
    Try
      Fase = 0

      ErBnaam = fileName
      If System.IO.File.Exists(ErBnaam) Then
        System.IO.File.Delete(ErBnaam)
      End If

      Using Uit = New System.IO.StreamWriter(ErBnaam)
        Uit.Write("Nummer" & sep &
                  "Naam" & sep &
                  "In dienst" & sep &
                  "Uit dienst" & sep &
                  "LK" & sep &
                  "Bedrag" & sep &
                  "LK" & sep &
                  "Bedrag" & sep &
                  "LK" & sep &
                  "Bedrag" & sep &
                  "LK" & sep &
                  "Bedrag" & System.Environment.NewLine)
        For Each wn As objWerkNemerForPrint In werknemerList
          ' Each row holds number, name, inDienst and uitDienst, then the code pairs with their
          ' own trailing separator.
          Uit.Write(wn.nummer & sep &
                    wn.volledigeNaam & sep &
                    wn.inDienst & sep &
                    wn.uitDienst & sep &
                    GetLoonCodes(wn) & System.Environment.NewLine)
        Next
      End Using
    Catch ex As Exception
      ErModule = "PrintWerkNemerGegevens - frm_Export - ExportVerloning"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Joins each entry of loonCodesList as code, separator, amount, separator, so a non-empty result
  ''' ends with a separator. With ";", codes 1001 at "12,50" and 1002 at "3" give
  ''' "1001;12.50;1002;3;". Commas in amounts become dots whatever decimal separator was chosen, and
  ''' an empty list gives "".
  ''' </summary>
  Private Function GetLoonCodes(werkNemer As objWerkNemerForPrint) As String
    Dim str As String = ""
    ' Reads the separator through PrintWerkNemerGegevensGeneral.Veldscheider.
    Dim sep As String = PrintWerkNemerGegevensGeneral.Veldscheider
    Try
      Fase = 0
      ErBnaam = ""

      For Each lc As objWerkNemerForPrintLoonCode In werkNemer.loonCodesList
        str += lc.code & sep & lc.bedrag.Replace(",", ".") & sep
      Next

      Return str

    Catch ex As Exception
      ErModule = "PrintWerkNemerGegevens - frm_Export - GetLoonCodes"
      ErPres()
      ' On failure the error is reported and "" returned, so that row has no code pairs and the
      ' export goes on with the next employee.
      Return ""
    End Try
  End Function
#End Region

End Class
