' Builds and shows a print preview of the submission file named by PloBas.DoelPadNaam, then lets
' the user print it, pick a printer, save it as PDF or mail it. Load chooses the title from
' instellingen.keuzeMenu and calls PrintDoc1. PrintDoc1 adds a heading block and then one of three
' bodies to CP: StippPrint for menu "66", PrintTabelAO for "67", and PrintTabelPLO otherwise. The
' two table routines walk the file line by line through the shared ObjReader and branch on the
' record-type character at position 13. EersteRondje, Waarden, AantalE and AantalTot carry state
' between calls while the file is read.
Imports System.IO
Imports C1.C1Preview
Imports C1.Win.C1Preview
Imports SelnoDor
Public Class FrmGeleideprint
  Dim Aantal As Integer
  Dim Tel As Integer
  Dim EersteRondje As Boolean
  Dim HeadTekst As String
  ''' <summary>
  ''' Set while the Control key is held down (KeyDown) and cleared on release (KeyUp), so MouseWheel
  ''' zooms only during Ctrl+wheel.
  ''' </summary>
  Dim CtrlIsIn As Boolean
  Dim lk1 As String
  Dim EersteKeer As Boolean
  Dim TKopT As String
  Dim TBrT As String
  Dim Kopjes(12) As String
  Dim Kol As Integer
  Dim Rij As Integer
  Dim Q As Integer
  Dim TransP(100) As Double
  ''' <summary>
  ''' Waarden holds seven slots because TabelRegel fills indices 0–5 and TabelRegelAO fills 0–6. The
  ''' row is rebuilt before each table is added.
  ''' </summary>
  Dim ReportFunctions As New ReportFunctions
  Dim reportItems As New ReportLayOutItems
  Dim Waarden(6) As String
  ''' <summary>
  ''' Opened when the form is constructed. PrintTabelPLO and PrintTabelAO dispose it at the end of
  ''' their Using block, and the "66" branch disposes it directly, so the file can be read only once
  ''' per form instance. TabelRegel and TabelRegelAO read from this same reader to consume each
  ''' second record line.
  ''' </summary>
  Dim ObjReader As StreamReader = New StreamReader(PloBas.DoelPadNaam)
  ''' <summary>
  ''' AantalE counts "E" records since the last "C" record. AantalTot accumulates the per-employer
  ''' counts that are printed at a "Z" record.
  ''' </summary>
  Dim AantalE As Integer
  Dim AantalTot As Integer
  Dim P1 As Integer
  Dim P2 As Integer
  Dim Z1 As Integer
  Dim TA1 As Integer
  Dim TA2 As Integer

  Private Sub FrmGeleideprint_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    Try
      Dim ScrInst As String

      GeneralFunctions.ErBnaam = ""
      GeneralFunctions.Fase = 0
      ScrInst = "@W" & IntegerToString(Me.WindowState)
      ' Negative coordinates, such as those of a window pushed partly off screen, are stored as 0
      ' so the saved position stays on screen.
      If Me.Top < 0 Then
        ScrInst = ScrInst & "@T0"
      Else
        ScrInst = ScrInst & "@T" & IntegerToString(Me.Top)
      End If
      If Me.Left < 0 Then
        ScrInst = ScrInst & "@L0"
      Else
        ScrInst = ScrInst & "@L" & IntegerToString(Me.Left)
      End If
      ScrInst = ScrInst & "@H" & IntegerToString(Me.Height)
      ScrInst = ScrInst & "@B" & IntegerToString(Me.Width) & "@"
      GeneralFunctions.instellingen.schermInstelling = ScrInst
      GeneralFunctions.gebruiker.SchermInstelling = ScrInst

      GeneralFunctions.QuitApplication()
    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - FormClosed"
      GeneralFunctions.ErPres()
    End Try
  End Sub
  Private Sub FrmGeleideprint_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Try
      GeneralFunctions.Fase = 0
      GeneralFunctions.ErBnaam = ""
      ' Enter is turned into Tab so it moves focus to the next control. The key press itself is
      ' suppressed so it does not also act on the focused control.
      If e.KeyCode = Keys.Enter Then
        SendKeys.Send("{TAB}")
        e.SuppressKeyPress = True
      ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
        Help.ShowHelp(Me, "https://support.example/kennisbank/" & PloBas.Helpadres)
        e.SuppressKeyPress = True
      ElseIf e.KeyCode = Keys.ControlKey Then
        CtrlIsIn = True
        e.SuppressKeyPress = True
      ElseIf e.KeyCode = Keys.PageDown Then
        ' One page step is 113 single scroll steps of the preview pane.
        For i = 1 To 113
          Prev.PreviewPane.DoScrollDown()
        Next
        e.SuppressKeyPress = True
      ElseIf e.KeyCode = Keys.PageUp Then
        For i = 1 To 113
          Prev.PreviewPane.DoScrollUp()
        Next
        e.SuppressKeyPress = True
      ElseIf e.KeyCode = Keys.Add Then
        Prev.PreviewPane.DoZoomIn()
      ElseIf e.KeyCode = Keys.Subtract Then
        Prev.PreviewPane.DoZoomOut()
      End If
    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - Frm_KeyDown"
      GeneralFunctions.ErPres()
    End Try
  End Sub
  Private Sub FrmGeleideprint_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    If e.KeyCode = Keys.ControlKey Then
      CtrlIsIn = False
    End If
  End Sub
  Private Sub FrmGeleideprint_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
    Try
      GeneralFunctions.ErBnaam = "" : GeneralFunctions.Fase = 0
      Me.BringToFront()

      ' The preview buttons, position, default layout items and margins must be set before
      ' PrintDoc1 builds the document, because PrintDoc1 and SetHeaderFooter use reportItems.
      ReportFunctions.SetPreviewControlButtons(Me.Prev)
      GetReportPosition(Me)
      reportItems = ReportFunctions.GetReportDefaultItems
      ReportFunctions.SetReportMargins(Me.CP, reportItems)
      GeneralFunctions.Fase = 123

      Dim ZoekenTx As String
      Dim TeVinden As Integer
      Dim PosB As Integer
      Dim PosA As Integer
      ZoekenTx = instellingen.KnoppenHoofdmenu
      ' Pulls the number after "/KNO" out of the main-menu setting, for example "/KNO255/...".
      ' InStr is 1-based, so PosA = 1 + 3 = 4, which as a 0-based Substring start points just past
      ' "/KNO". PosB = 8 is the 1-based position of the next "/", so the length is 8 − 4 − 1 = 3
      ' and the result is "255".
      PosA = InStr(ZoekenTx, "/KNO") + 3
      PosB = InStr(PosA + 1, ZoekenTx, "/")
      TeVinden = GeneralFunctions.ConvertToInt32(ZoekenTx.Substring(PosA, PosB - PosA - 1))
      ' When the first value equals this special number, the same parsing is repeated on the
      ' "/LOA" entry and its value is used instead.
      If TeVinden = 123456 Then
        PosA = InStr(ZoekenTx, "/LOA") + 3
        PosB = InStr(PosA + 1, ZoekenTx, "/")
        TeVinden = GeneralFunctions.ConvertToInt32(ZoekenTx.Substring(PosA, PosB - PosA - 1))
      End If
      ' The parsed integer is an OLE colour value and is applied to all five command buttons.
      Me.cmdPrint.BackColor = ColorTranslator.FromOle(TeVinden)
      Me.cmdSetup.BackColor = ColorTranslator.FromOle(TeVinden)
      Me.cmdPDF.BackColor = ColorTranslator.FromOle(TeVinden)
      cmdEmail.BackColor = ColorTranslator.FromOle(TeVinden)
      CmdEinde.BackColor = ColorTranslator.FromOle(TeVinden)

      GeneralFunctions.Fase = 129
      Me.BackColor = Color.White
      Prev.LeftToolStripPanel.BackColor = System.Drawing.Color.White
      Prev.PreviewNavigationPanel.BackColor = System.Drawing.Color.White
      Prev.PreviewOutlineView.BackColor = System.Drawing.Color.White
      Prev.PreviewPane.BackColor = System.Drawing.Color.White
      Prev.PreviewStatusText.BackColor = System.Drawing.Color.White
      Prev.PreviewStatusBar.BackColor = System.Drawing.Color.White
      Prev.PreviewTextSearchPanel.BackColor = System.Drawing.Color.White
      Prev.PreviewThumbnailView.BackColor = System.Drawing.Color.White
      Prev.RightToolStripPanel.BackColor = System.Drawing.Color.White
      Prev.TopToolStripPanel.BackColor = System.Drawing.Color.White
      Prev.ToolBars.Navigation.ToolStrip.BackColor = System.Drawing.Color.White
      Prev.ToolBars.File.ToolStrip.BackColor = System.Drawing.Color.White
      Prev.ToolBars.Page.ToolStrip.BackColor = System.Drawing.Color.White
      Prev.ToolBars.Text.ToolStrip.BackColor = System.Drawing.Color.White
      Prev.ToolBars.Zoom.ToolStrip.BackColor = System.Drawing.Color.White
      Prev.BottomToolStripPanel.BackColor = System.Drawing.Color.White
      Prev.ContentPanel.BackColor = System.Drawing.Color.White

      ' Makes the first "E" record that the table routines meet print a column-header row before
      ' the data.
      EersteRondje = True

      '~~~~~>
      GeneralFunctions.Fase = 2
      ' The title depends on the menu choice and, for "61" to "63", on PloBas.LevSrt. Any other
      ' menu value leaves HeadTekst unset, so both the window caption and the heading line show no
      ' title.
      If instellingen.keuzeMenu = "61" Then
        If PloBas.LevSrt = 1 Then
          HeadTekst = "Periodieke loonopgaaf Colland/GUO-Agrarisch"
        Else
          HeadTekst = "Melding dienstverband Colland/GUO-Agrarisch"
        End If
      ElseIf instellingen.keuzeMenu = "62" Then
        If PloBas.LevSrt = 1 Then
          HeadTekst = "Periodieke loonopgaaf Colland/GUO-Vlees"
        Else
          HeadTekst = "Melding dienstverband Colland/GUO-Vlees."
        End If
      ElseIf instellingen.keuzeMenu = "63" Then
        If PloBas.LevSrt = 1 Then
          HeadTekst = "Periodieke loonopgaaf Colland/GUO-Tabak"
        Else
          HeadTekst = "Melding dienstverband Colland/GUO-Tabak."
        End If
      ElseIf instellingen.keuzeMenu = "65" Then
        HeadTekst = "Periodieke loonopgaaf Recreatie"
      ElseIf instellingen.keuzeMenu = "66" Then
        HeadTekst = "Periodieke loonopgaaf Stipp (uitzend)"
      ElseIf instellingen.keuzeMenu = "67" Then
        HeadTekst = "Periodieke loonopgaaf Schilders"
      End If
      Me.Text = HeadTekst
      '~~~~~>
      GeneralFunctions.Fase = 386
      ' WgNaam is set before PrintDoc1 because PrintKopTabel prints it next to the title.
      PloBas.WgNaam = Trim(GeneralFunctions.WG(1))
      PrintDoc1()
      ' A failure to focus the preview pane is ignored so it does not raise the general error
      ' report after the document has been built.
      Try
        Prev.PreviewPane.Focus()
      Catch ex As Exception
      End Try
    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - FormLoad"
      GeneralFunctions.ErPres()
    End Try
  End Sub
  Private Sub FrmGeleideprint_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
    If CtrlIsIn Then
      If e.Delta < 0 Then
        Prev.PreviewPane.DoZoomOut()
      Else
        Prev.PreviewPane.DoZoomIn()
      End If
    End If
  End Sub
  Private Sub FrmGeleideprint_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
    ReportFunctions.SetPreviewControlSize(Me.Prev, Me)
  End Sub

  Private Sub PrintDoc1()
    Try
      ' Deze procedure gebruikt C1PrintDocument
      GeneralFunctions.ErBnaam = ""
      GeneralFunctions.Fase = 0
      ' Every unitless measure in the document is read as millimetres. The layout strings such as
      ' "20mm" name their unit explicitly anyway.
      CP.DefaultUnit = UnitTypeEnum.Mm
      GeneralFunctions.Fase = 711
      CP.DocumentInfo.Title = "LogiSal "
      CP.DocumentInfo.Subject = "Plo Geleideprint"
      Me.Prev.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.ScaleToPaper
      CP.PageLayout.PageSettings.Landscape = False

      '' define a4 page size
      CP.PageLayout.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4

      GeneralFunctions.Fase = 3
      ' Fills GeneralFunctions.Kop, which SetHeaderFooter then places as the page header and
      ' footer on CP.
      GeneralFunctions.GetHeaderFooterGegevens(GeneralFunctions.Kop, False)

      ReportFunctions.SetHeaderFooter(Me.CP, reportItems, GeneralFunctions.Kop, Nothing)

      '' create document
      If instellingen.keuzeMenu = "66" Then
        PrintKopTabel()
        StippPrint()
        ObjReader.Dispose()
      ElseIf instellingen.keuzeMenu = "67" Then
        PrintKopTabel()
        PrintLegeHoogteMM(10)
        PrintTabelAO()
      Else
        PrintKopTabel()
        PrintLegeHoogteMM(10)
        PrintTabelPLO()
      End If

      ' Generate lays out every render object added above into pages. The objects only appear in
      ' the preview after this call.
      CP.Generate()
    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - Sub PrintDoc1"
      GeneralFunctions.ErPres()
    End Try
  End Sub
  Private Sub PrintKopTabel()
    Try
      GeneralFunctions.ErBnaam = "" : GeneralFunctions.Fase = 0

      ' The first line starts 35 mm below the previous object, leaving space under the page
      ' header. Each later line is positioned relative to the bottom of the one before it.
      Dim s1 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + 35mm"}
      With s1
        .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
        .X = "20mm" : .Style.FontBold = True
        .Text = HeadTekst & "  " & PloBas.WgNaam
      End With
      CP.Body.Children.Add(s1)

      Dim s2 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + 3mm"}
      With s2
        .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
        .X = "20mm" : .Style.FontBold = False
        ' Columns 2 and 3 of PloBas.TV for the current VolgNr give the start and end of the
        ' period.
        .Text = "Tijdvak: " & PloBas.TV(PloBas.VolgNr, 2) & " tm " & PloBas.TV(PloBas.VolgNr, 3)
      End With
      CP.Body.Children.Add(s2)

      Dim s3 As New C1.C1Preview.RenderText(CP)
      With s3
        .Y = "prev.bottom + 2mm"
        .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
        .X = "20mm" : .Style.FontBold = False
        ' A test submission shows a marker in place of the creation date.
        If PloBas.TestAanl Then
          .Text = ">>> TESTAANLEVERING <<< "
        Else
          .Text = "Gemaakt op " & Now.ToShortDateString
        End If
      End With
      CP.Body.Children.Add(s3)
    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - PrintKopTabel"
      GeneralFunctions.ErPres()
    End Try
  End Sub
  Private Sub PrintLegeHoogteMM(ByVal Milm As Integer)
    Try
      GeneralFunctions.Fase = 0
      GeneralFunctions.ErBnaam = ""

      ' A line holding only a carriage return, placed Milm millimetres below the previous object,
      ' serves as vertical spacing.
      Dim s100 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + " & Milm.ToString & "mm"}
      With s100
        .X = "20mm"
        .Text = vbCr
      End With
      CP.Body.Children.Add(s100)
    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - PrintLegeHoogteMM"
      GeneralFunctions.ErPres()
    End Try
  End Sub
  Private Sub PrintTabelPLO()
    Try
      GeneralFunctions.Fase = 0
      GeneralFunctions.ErBnaam = ""
      Dim Tab As New C1.C1Preview.RenderTable(CP)
      Dim CestLaVue As String
      GeneralFunctions.Fase = 2
      GeneralFunctions.ErBnaam = PloBas.DoelPadNaam
      ' Each line's type is taken from character 13, using 1-based Mid. Lines whose type is not A,
      ' C, E, Y or Z are skipped.
      Using ObjReader
        While Not ObjReader.EndOfStream
          CestLaVue = ObjReader.ReadLine
          If Mid(CestLaVue, 13, 1) = "A" Then
            ' met afzender
            Dim s5 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + 2mm"}
            With s5
              .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
              .X = "20mm" : .Style.FontBold = False
              ' The sender name, wage-tax number and UVI number are read from fixed positions: 14
              ' for 22 characters, 76 for 12 and 124 for 15.
              .Text = "Inzender: " & Mid(CestLaVue, 14, 22) _
                    & " LBnr: " & Mid(CestLaVue, 76, 12) _
                    & " UVInr: " & Mid(CestLaVue, 124, 15)
            End With
            CP.Body.Children.Add(s5)
          ElseIf Mid(CestLaVue, 13, 1) = "C" Then
            ' Opdracht geber
            Dim s6 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + 6mm"}
            With s6
              .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
              .X = "20mm" : .Style.FontBold = False
              .Text = "Werkgever: " & Mid(CestLaVue, 14, 22) _
                    & " LBnr: " & Mid(CestLaVue, 76, 12) _
                    & " UVInr: " & Mid(CestLaVue, 124, 15)
            End With
            CP.Body.Children.Add(s6)
            ' Starting a new employer resets the count that the following "Y" record prints.
            AantalE = 0
          ElseIf Mid(CestLaVue, 13, 1) = "E" Then
            ' Een werknemer-record
            If EersteRondje Then
              PrintLegeHoogteMM(4)
              TabelRegel("")
            End If
            ' TabelRegel reads the record's second line from ObjReader itself, so this loop never
            ' sees that line.
            TabelRegel(CestLaVue)
            AantalE += 1
          ElseIf Mid(CestLaVue, 13, 1) = "Y" Then
            Dim s7 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + 4mm"}
            With s7
              .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
              .X = "20mm" : .Style.FontBold = False
              ' The printed count is the number of "E" records seen since the last "C" record. It
              ' is not a value read from the file.
              .Text = " Aantal opgaven = " & AantalE
            End With
            CP.Body.Children.Add(s7)
            AantalTot += AantalE
          ElseIf Mid(CestLaVue, 13, 1) = "Z" Then
            Dim s8 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + 2mm"}
            With s8
              .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
              .X = "20mm" : .Style.FontBold = False
              .Text = " Totaal aantal opgaven = " & AantalTot
            End With
            CP.Body.Children.Add(s8)
            ' AantalTot is increased here as well as at each "Y" record.
            AantalTot += AantalE                                        ' tellen volgende wg
          End If
        End While
      End Using
    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - PrintTabelPLO"
      GeneralFunctions.ErPres()
    End Try
  End Sub
  Private Sub PrintTabelAO()
    Try
      GeneralFunctions.Fase = 0
      GeneralFunctions.ErBnaam = ""
      Dim Tab As New C1.C1Preview.RenderTable(CP)
      Dim CestLaVue As String
      GeneralFunctions.Fase = 2
      GeneralFunctions.ErBnaam = PloBas.DoelPadNaam
      Using ObjReader
        While Not ObjReader.EndOfStream
          CestLaVue = ObjReader.ReadLine
          If Mid(CestLaVue, 13, 1) = "A" Then                   ' met afzender
            Dim s5 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + 2mm"}
            With s5
              .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
              .X = "20mm" : .Style.FontBold = False
              ' In this layout the "A" record holds the name at 14 for 35 characters and the UVI
              ' number at 102 for 9. The "C" record puts the UVI number (20, 9) before the name
              ' (29, 35).
              .Text = "Inzender: " & Mid(CestLaVue, 14, 35) _
                    & " UVInr: " & Mid(CestLaVue, 102, 9)
            End With
            CP.Body.Children.Add(s5)
          ElseIf Mid(CestLaVue, 13, 1) = "C" Then               ' Opdracht geber
            Dim s6 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + 2mm"}
            With s6
              .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
              .X = "20mm" : .Style.FontBold = False
              .Text = "Werkgever: " & Mid(CestLaVue, 29, 35) _
                    & " UVInr: " & Mid(CestLaVue, 20, 9)
            End With
            CP.Body.Children.Add(s6)
            AantalE = 0
          ElseIf Mid(CestLaVue, 13, 1) = "E" Then          ' Een werknemer-record
            If EersteRondje Then
              PrintLegeHoogteMM(4)
              TabelRegelAO("")
            End If

            TabelRegelAO(CestLaVue)
            AantalE += 1
          ElseIf Mid(CestLaVue, 13, 1) = "Y" Then
            Dim s7 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + 4mm"}
            With s7
              .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
              .X = "20mm" : .Style.FontBold = False
              ' Unlike the PLO layout, the totals come straight from fixed positions in the "Y"
              ' record (88 for 5 and 145 for 12). They are not counted while reading.
              .Text = " Aantal werknemers = " & Mid(CestLaVue, 88, 5)
            End With
            CP.Body.Children.Add(s7)
            Dim s9 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + 2mm"}
            With s9
              .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
              .X = "20mm" : .Style.FontBold = False
              .Text = " Totaal bruto loon SV = " & Mid(CestLaVue, 145, 12)
            End With
            CP.Body.Children.Add(s9)
          End If
        End While
      End Using
    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - PrintTabelAO"
      GeneralFunctions.ErPres()
    End Try
  End Sub
  ''' <summary>
  ''' Adds one single-row six-column table to CP. On the first call after EersteRondje is set it
  ''' writes the column titles and clears the flag. On later calls it writes employee data taken
  ''' from the given line and the line that follows it in ObjReader.
  ''' </summary>
  Sub TabelRegel(ByVal Recordje As String)
    Try
      Dim tabel As New C1.C1Preview.RenderTable(CP)
      Dim Reg, Kol As Integer
      Reg = 0 : Kol = 5
      If EersteRondje Then
        EersteRondje = False
        Waarden(0) = "Nr"
        Waarden(1) = "Naam of BSN"
        Waarden(2) = "Dagen"
        Waarden(3) = "Loon"
        Waarden(4) = "Uren"
        ' Column 5 is titled "Bter" by default. Menu "65" and "62" title it "Leeg", and "63"
        ' titles it "Deeltijd". The "62" and "63" checks run after the first If, so they win.
        If instellingen.keuzeMenu = "65" Then
          Waarden(5) = "Leeg"
        Else
          Waarden(5) = "Bter"
        End If
        If instellingen.keuzeMenu = "63" Then
          Waarden(5) = "Deeltijd"
        ElseIf instellingen.keuzeMenu = "62" Then
          Waarden(5) = "Leeg"
        End If
      Else
        ' The number joins positions 5–7 and 9–12 with a dash. For example, "012" and "0034" give
        ' "012-0034".
        Waarden(0) = Mid(Recordje, 5, 3) & "-" & Mid(Recordje, 9, 4)
        Waarden(1) = Mid(Recordje, 145, 9)
        ' The employee entry spans two lines. Days, wage, hours and the last column come from this
        ' second line, and reading it here keeps it out of the caller's loop.
        Recordje = ObjReader.ReadLine
        Waarden(2) = Mid(Recordje, 81, 3)
        Waarden(3) = Mid(Recordje, 84, 7)
        Waarden(4) = Mid(Recordje, 94, 9)
        ' Menu "65" prints an empty last column, matching its "Leeg" header.
        If instellingen.keuzeMenu = "65" Then
          Waarden(5) = ""
        Else
          Waarden(5) = Mid(Recordje, 121, 9)
        End If
      End If
      With tabel
        ' Each row is its own RenderTable placed directly under the previous one with no gap. The
        ' rows therefore read as one continuous grid with matching column widths.
        .BreakAfter = BreakEnum.RowGroup
        .X = "20mm"
        .Y = "prev.bottom + 0mm"
        .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
        .Style.TextAlignVert = AlignVertEnum.Center
        .Style.TextAlignHorz = AlignHorzEnum.Right
        .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left           ' Nr
        .Cols(1).Style.TextAlignHorz = AlignHorzEnum.Left           ' naam en bsn
        .CellStyle.Padding.All = "1mm"
        .RowSizingMode = TableSizingModeEnum.AutoSize
        .Width = Unit.Auto
        .Cols(0).Width = "22mm"
        .Cols(1).Width = "50mm"
        .Cols(2).Width = "22mm"
        .Cols(3).Width = "22mm"
        .Cols(4).Width = "22mm"
        .Cols(5).Width = "22mm"
        .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
        .RowGroups(0, 1).Header = TableHeaderEnum.Page     ' Print Kopregel op elke volgende pagina.
        Reg = 0
        For Kol = 0 To 5
          .Cells(Reg, Kol).Text = Waarden(Kol)
        Next
      End With
      CP.Body.Children.Add(tabel)

    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - TabelRegel"
      GeneralFunctions.ErPres()
    End Try
  End Sub
  ''' <summary>
  ''' Works like TabelRegel for the menu "67" layout, with seven columns. Name and BSN come from the
  ''' "E" line, and the remaining five values come from the line after it, which is read from
  ''' ObjReader here.
  ''' </summary>
  Sub TabelRegelAO(ByVal Recordje As String)
    Try
      Dim tabel As New C1.C1Preview.RenderTable(CP)
      Dim Reg, Kol As Integer
      Reg = 0 : Kol = 6
      If EersteRondje Then
        EersteRondje = False
        Waarden(0) = "Naam"
        Waarden(1) = "BSN"
        Waarden(2) = "Dagen"
        Waarden(3) = "Cum-SvwL"
        Waarden(4) = "PRISuurloon"
        Waarden(5) = "Vast-loon"
        Waarden(6) = "PRIS-uren"
      Else
        Waarden(0) = Mid(Recordje, 23, 35)
        Waarden(1) = Mid(Recordje, 14, 9)
        Recordje = ObjReader.ReadLine
        ' The field positions differ from the PLO layout. Here days are 2 characters at 78 and the
        ' last column is 5 characters at 80.
        Waarden(2) = Mid(Recordje, 78, 2)
        Waarden(3) = Mid(Recordje, 37, 7)
        Waarden(4) = Mid(Recordje, 66, 5)
        Waarden(5) = Mid(Recordje, 71, 6)
        Waarden(6) = Mid(Recordje, 80, 5)
      End If

      With tabel
        .BreakAfter = BreakEnum.RowGroup
        .X = "20mm"
        .Y = "prev.bottom + 0mm"
        .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
        .Style.TextAlignVert = AlignVertEnum.Center
        .Style.TextAlignHorz = AlignHorzEnum.Right
        .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left           ' Nr
        .Cols(1).Style.TextAlignHorz = AlignHorzEnum.Left           ' naam en bsn
        .CellStyle.Padding.All = "1mm"
        .RowSizingMode = TableSizingModeEnum.AutoSize
        .Width = Unit.Auto
        .Cols(0).Width = "40mm"
        .Cols(1).Width = "20mm"
        .Cols(2).Width = "20mm"
        .Cols(3).Width = "20mm"
        .Cols(4).Width = "20mm"
        .Cols(5).Width = "20mm"
        .Cols(6).Width = "20mm"
        .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
        .RowGroups(0, 1).Header = TableHeaderEnum.Page     ' Print Kopregel op elke volgende pagina.
        Reg = 0
        For Kol = 0 To 6
          .Cells(Reg, Kol).Text = Waarden(Kol)
        Next
      End With
      CP.Body.Children.Add(tabel)

    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - TabelRegelAO"
      GeneralFunctions.ErPres()
    End Try
  End Sub

  Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
    Try
      GeneralFunctions.Fase = 0
      GeneralFunctions.ErBnaam = ""
      ' The button stays disabled and the wait cursor stays on while CP.Print runs, which blocks a
      ' second print from starting meanwhile.
      Me.Cursor = Cursors.WaitCursor
      cmdPrint.Enabled = False
      Me.Refresh()
      CP.Print()
      Me.Cursor = Cursors.Default
      cmdPrint.Enabled = True

    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - CmdPrint"
      GeneralFunctions.ErPres()
    End Try
  End Sub
  Private Sub cmdPrint_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrint.MouseHover
    Try
      GeneralFunctions.Fase = 0
      GeneralFunctions.ErBnaam = ""
      ' The tooltip, naming the configured printer, shows for 2 seconds. It is skipped when no
      ' printer name is set or the name is "0".
      If instellingen.printerNaam <> "" And instellingen.printerNaam <> "0" Then
        ToolTip1.Show("Direct naar " & instellingen.printerNaam, Me, Control.MousePosition.X, Control.MousePosition.Y, 2000)
      End If
    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - CmdPrint_MouseHover"
      GeneralFunctions.ErPres()
    End Try

  End Sub
  Private Sub cmdSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSetup.Click
    Try
      GeneralFunctions.Fase = 0
      GeneralFunctions.ErBnaam = ""
      Me.Cursor = Cursors.WaitCursor
      cmdSetup.Enabled = False
      Me.Refresh()
      ' Opens the print dialog so the user can choose a printer and its settings before printing
      ' CP.
      CP.PrintDialog()
      Me.Cursor = Cursors.Default
      cmdSetup.Enabled = True
    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - CmdSetup"
      GeneralFunctions.ErPres()
    End Try
  End Sub
  Private Sub cmdEmail_Click(sender As Object, e As EventArgs) Handles cmdEmail.Click
    Try
      GeneralFunctions.Fase = 0
      GeneralFunctions.ErBnaam = ""

      Dim DetailsDuizend As New List(Of objMailGegevens)
      Dim lineobj As New objMailGegevens()

      GeneralFunctions.Fase = 10
      ' The PDF goes into the employer's folder under GeneralFunctions.Pad, with the employer
      ' number in both the folder and the file name. For example, WgNr "17" gives Pad &
      ' "17\LMail17PLO-print.pdf".
      Dim BestNaam = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & "LMail" & GeneralFunctions.WgNr & "PLO-print.pdf"
      CP.Export(BestNaam, True)

      ' The mail address comes from entry 10 of the employer data. The exported PDF is the only
      ' attachment.
      lineobj.Email = GeneralFunctions.WG(10)
      lineobj.Onderwerp = "PLO"
      lineobj.BodyTekst = "Bijgaand uw " & lineobj.Onderwerp
      lineobj.ListAttachments.Add(BestNaam)
      lineobj.CheckBijlages()

      DetailsDuizend.Add(lineobj)
      ' The mail file must be written before SyteRex.exe starts, since that program receives only
      ' the login name.
      lineobj.WriteFile(DetailsDuizend, objMailGegevens.eOptie.bestaand, gebruiker.loginNaam)

      GeneralFunctions.Fase = 30
      GeneralFunctions.ErBnaam = GeneralFunctions.Pad & "SyteRex.exe"
      Process.Start(GeneralFunctions.ErBnaam, gebruiker.loginNaam)

    Catch ex As Exception
      GeneralFunctions.ErModule = "PA dn - frm_6PrLA-cmd_Email_Click"
      GeneralFunctions.ErPres()
    End Try
  End Sub
  Private Sub cmdPDF_Click(sender As Object, e As EventArgs) Handles cmdPDF.Click
    Try
      GeneralFunctions.Fase = 0

      ' The suggested file name starts with the employer number, and its suffix depends on the
      ' menu. Menu "66" and any unlisted value fall through to "PLO.pdf".
      If instellingen.keuzeMenu = "61" Then
        ErBnaam = WgNr & "PloAgrarisch.PDF"
      ElseIf instellingen.keuzeMenu = "62" Then
        ErBnaam = WgNr & "PloVlees.PDF"
      ElseIf instellingen.keuzeMenu = "63" Then
        ErBnaam = WgNr & "PloTabak.PDF"
      ElseIf instellingen.keuzeMenu = "65" Then
        ErBnaam = WgNr & "PloRecreatie.PDF"
      ElseIf instellingen.keuzeMenu = "67" Then
        ErBnaam = WgNr & "PloSchilder.PDF"
      Else
        ErBnaam = WgNr & "PLO.pdf"
      End If
      GeneralFunctions.Fase = 3
      SaveFileDialog1.AddExtension = True
      SaveFileDialog1.DefaultExt = "PDF"
      SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
      SaveFileDialog1.FileName = ErBnaam
      GeneralFunctions.Fase = 4
      ' The dialog opens in the folder from employer entry 36 when that folder exists, and
      ' otherwise in C:\.
      If IO.Directory.Exists(WG(36)) Then
        SaveFileDialog1.InitialDirectory = WG(36)
      Else
        SaveFileDialog1.InitialDirectory = "C:\"
      End If
      GeneralFunctions.Fase = 5
      If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
        GeneralFunctions.Fase = 7
        ' Apostrophes are removed from the chosen path before export. Cancelling the dialog
        ' exports nothing.
        ErBnaam = SaveFileDialog1.FileName.Replace("'", "")
        GeneralFunctions.Fase = 9
        CP.Export(ErBnaam)
      End If
    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - CmdPDF_Click"
      GeneralFunctions.ErPres()
    End Try
  End Sub
  ''' <summary>
  ''' Closing via this button ends the whole application, not just this form.
  ''' </summary>
  Private Sub CmdEinde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEinde.Click
    QuitApplication()
  End Sub

  Private Sub StippPrint()
    Try
      Dim U As Integer
      Dim s8 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + 3mm"}
      With s8
        .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
        .X = "20mm" : .Style.FontBold = False
        ' The summary lines come from values already held in PloBas, such as the period number,
        ' file name, employee count, pension total and check number. None of them are read from
        ' the file.
        .Text = "StiPP periodenummer = " & PloBas.StipluPerNr
      End With
      CP.Body.Children.Add(s8)
      Dim s9 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + 3mm"}
      With s9
        .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
        .X = "20mm" : .Style.FontBold = False
        .Text = "Bestandsnaam " & PloBas.DoelPadNaam
      End With
      CP.Body.Children.Add(s9)
      Dim s10 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + 3mm"}
      With s10
        .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
        .X = "20mm" : .Style.FontBold = False
        .Text = "Werkgever = " & GeneralFunctions.WG(1)
      End With
      CP.Body.Children.Add(s10)
      Dim s11 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + 3mm"}
      With s11
        .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
        .X = "20mm" : .Style.FontBold = False
        .Text = "Aantal Werknemerrecords = " & PloBas.ERlaatste.ToString
      End With
      CP.Body.Children.Add(s11)
      Dim s12 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + 3mm"}
      With s12
        .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
        .X = "20mm" : .Style.FontBold = False
        .Text = "Totaal pensioengevend loon " & PloBas.TotaalPensLoon.ToString
      End With
      CP.Body.Children.Add(s12)
      Dim s13 As New C1.C1Preview.RenderText(CP) With {.Y = "prev.bottom + 3mm"}
      With s13
        .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
        .X = "20mm" : .Style.FontBold = False
        .Text = "Controlegetal = " & PloBas.ControleGetal.ToString
      End With
      CP.Body.Children.Add(s13)
      Dim s14 As New C1.C1Preview.RenderTable(CP)
      ' Row 0 holds the headers and rows 1 to ERlaatste hold employees. If ERlaatste is 0, the
      ' table has only the header row.
      Dim RegelMax As Integer = PloBas.ERlaatste
      Dim KolomMax As Integer = 3
      Dim Reg, Kol As Integer
      Dim Tabel(RegelMax, KolomMax) As String
      Tabel(0, 0) = "Naam"
      Tabel(0, 1) = "Contract"
      Tabel(0, 2) = "Duur"
      Tabel(0, 3) = "Pensioengrondslag"
      For U = 1 To PloBas.ERlaatste
        ' PrGeg columns are reordered for printing. Column 0 becomes Naam, 3 becomes Contract, 1
        ' becomes Duur and 2 becomes Pensioengrondslag.
        Tabel(U, 0) = PloBas.PrGeg(U, 0)
        Tabel(U, 1) = PloBas.PrGeg(U, 3)
        Tabel(U, 2) = PloBas.PrGeg(U, 1)
        Tabel(U, 3) = PloBas.PrGeg(U, 2)
      Next
      With s14
        .BreakAfter = BreakEnum.RowGroup
        .X = "20mm"
        .Y = "prev.bottom + 7mm"
        .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
        .Style.TextAlignVert = AlignVertEnum.Center
        .Style.TextAlignHorz = AlignHorzEnum.Right
        .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left           ' Nr
        .CellStyle.Padding.All = "1mm"
        .RowSizingMode = TableSizingModeEnum.AutoSize
        .Width = Unit.Auto
        .Cols(0).Width = "40mm"
        .Cols(1).Width = "25mm"
        .Cols(2).Width = "25mm"
        .Cols(3).Width = "25mm"
        .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
        ' Row 0 is marked as a page header, so the column titles repeat at the top of every page
        ' the table continues onto.
        .RowGroups(0, 1).Header = TableHeaderEnum.Page     ' Print Kopregel op elke volgende pagina.
        For Reg = 0 To RegelMax
          For Kol = 0 To KolomMax
            .Cells(Reg, Kol).Text = Tabel(Reg, Kol)                 ' eerst de kop
          Next
        Next
      End With
      CP.Body.Children.Add(s14)
    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - StippPrint"
      GeneralFunctions.ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Returns the index of the first line in GeneralFunctions.Ber, from Vanaf to Tot, that contains
  ''' Veld. It returns 0 when no line matches or on an error, so a match at index 0 cannot be told
  ''' apart from no match. On a hit it also sets P1 and P2 around the element text.
  ''' </summary>
  Function ZoekInX(ByVal Veld As String, ByVal Vanaf As Integer, ByVal Tot As Integer) As Integer
    Dim Index, Teller, Gevonden As Integer
    Try
      Index = 0
      For Teller = Vanaf To Tot
        If InStr(GeneralFunctions.Ber(Teller), Veld) > 0 Then
          Gevonden = Teller
          Exit For
        End If
      Next
      If Gevonden <> 0 Then
        ' P1 is the position after the first ">" and P2 is the next "<" after it, so the value is
        ' Mid(line, P1, P2 − P1). For "<Naam>Jan</Naam>", P1 = 7 and P2 = 10, which gives "Jan".
        P1 = InStr(GeneralFunctions.Ber(Gevonden), ">") + 1
        P2 = InStr(P1, GeneralFunctions.Ber(Gevonden), "<")
      End If
      Index = Gevonden
    Catch ex As Exception
      Index = 0
    End Try
    Return Index
  End Function
  ''' <summary>
  ''' Loads the named file into GeneralFunctions.Ber starting at index 1, one cleaned line per
  ''' entry, and sets BerLaatste to the number of lines read. An empty file leaves BerLaatste at 0.
  ''' This is the input that ZoekInX searches.
  ''' </summary>
  Private Sub LeesXML(ByVal XmlBnaam As String)
    Try
      Dim Teller As Integer
      Dim LuRegel As String
      GeneralFunctions.Fase = 301 : GeneralFunctions.ErBnaam = XmlBnaam
      GeneralFunctions.Fase = 302
      Using DocReader As New StreamReader(GeneralFunctions.ErBnaam)
        Do Until DocReader.EndOfStream
          ' Fase holds the current line number, so an error report shows which line failed.
          Teller += 1 : GeneralFunctions.Fase = Teller
          LuRegel = DocReader.ReadLine
          ' Double quotes are removed first and leading indentation second, so each stored line
          ' starts at its tag.
          GeneralFunctions.Ber(Teller) = TabsWeg(AanhalingstekensWeg(LuRegel))
        Loop
      End Using
      GeneralFunctions.Fase = 411
      GeneralFunctions.BerLaatste = Teller
    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - LeesXML"
      GeneralFunctions.ErPres()
    End Try
  End Sub
  ''' <summary>
  ''' Strips leading tabs and spaces one character at a time. Trailing whitespace is kept, and an
  ''' empty string returns empty because Left then yields "".
  ''' </summary>
  Function TabsWeg(ByVal xmlInvoer As String) As String

    Try
      Dim xmlRegel As String = xmlInvoer
      While (Strings.Left(xmlRegel, 1) = vbTab Or Strings.Left(xmlRegel, 1) = " ")
        xmlRegel = Strings.Right(xmlRegel, xmlRegel.Length - 1)
      End While
      Return xmlRegel
    Catch ex As Exception
      GeneralFunctions.ErModule = "PloDiv(dn) - FrmGeleideprint - Function TabsWeg"
      GeneralFunctions.ErPres()
      Return xmlInvoer
    End Try

  End Function
  Function AanhalingstekensWeg(ByVal Ruw As String) As String
    Try
      Dim NwW As String
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      NwW = ""
      GeneralFunctions.Fase = 41
      ' Builds a copy without any character with code 34, the double quote. On an error the input
      ' is returned unchanged.
      For Ind = 0 To Ruw.Length - 1
        If Asc(Ruw.Chars(Ind)) <> 34 Then
          NwW = NwW & Ruw.Chars(Ind)
        End If
      Next
      Return NwW
    Catch ex As Exception
      Return Ruw
    End Try
  End Function

  Private Sub cmdSetup_ControlAdded(sender As Object, e As ControlEventArgs) Handles cmdSetup.ControlAdded

  End Sub
End Class
