' Renders two summary tables into the C1 print preview document CP and saves the generated XML
' wage return to disk. The table routines read shared state: withdrawals are scanned from the Ber
' lines between two bounds, and the final-levy totals are filled by EindhTellen before the table
' is sized. Saving starts from cmdCentraal_Click, which passes the configured folder to
' XmlOpslaanOpSchijf. That routine settles the file name, asks for a location, has XLHmaken keep a
' working copy and then copies tempxml.tmp to the chosen file. Each routine reports exceptions by
' setting ErModule and calling ErPres.
Imports System.IO
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form


#Region "TABELLEN MAKEN"


    ''' <summary>
    ''' Lists every withdrawn income relationship found in Ber between lines XrB and Xre as a
    ''' two-column table of PersNr and NumIV, preceded by a bold title. Nothing is added to CP when
    ''' no withdrawal block is found.
    ''' </summary>
    Private Sub PrintTabelIntrekkingen(ByVal XrB As Integer, ByVal Xre As Integer)

        Try

            ' When JopBel is set, neither the title nor the table is produced.
            If JopBel Then Exit Sub
            ' The counter is reset on each call, so withdrawals from an earlier call are
            ' overwritten rather than added to.
            IntrekTeller(0) = 0
            ' Co2 is the shared end bound for the searches and is not declared locally here.
            Co2 = Xre

            Dim ZoekStart As Integer = XrB
            Do

                ' Each pass finds the next opening tag from ZoekStart and its closing tag after
                ' it, so ZoekInX confines the PersNr and NumIV lookups to a single block.
                Z1 = ZoekInX("<InkomstenverhoudingIntrekking>", ZoekStart, Co2)
                Z2 = ZoekInX("</InkomstenverhoudingIntrekking>", Z1, Co2)

                If Z1 > 0 And Z2 > 0 Then

                    Fase = 710
                    Z3 = ZoekInX("<PersNr>", Z1, Z2)
                    If Z3 > 0 Then
                        IntrekTeller(0) += 1
                        ' Relies on P1 and P2 marking the value's bounds within line Ber(Z3) after
                        ' the preceding ZoekInX call.
                        IntrekP(0, IntrekTeller(0)) = Mid(Ber(Z3), P1, (P2 - P1))
                    End If

                    Z3 = ZoekInX("<NumIV>", Z1, Z2)
                    If Z3 > 0 Then
                        ' NumIV is stored under the current counter, so it pairs with the PersNr
                        ' of the same block in one table row.
                        IntrekN(0, IntrekTeller(0)) = Mid(Ber(Z3), P1, (P2 - P1))
                    End If
                End If

                ' Resumes the search just past the closing tag; the loop ends once no further
                ' opening tag is found.
                ZoekStart = Z2 + 1

            Loop While Z1 > 0



            If IntrekTeller(0) > 0 Then

                'TITEL MAKEN
                Dim txt2 As New C1.C1Preview.RenderText(CP)
                ' Positions the title 10mm below whatever object was added to CP before it.
                txt2.Y = "prev.bottom + 10mm"
                With txt2
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .X = "20mm"
                    .Style.FontBold = True
                    .Text = "Intrekkingen in dit (correctie)tijdvak:"
                End With
                CP.Body.Children.Add(txt2)


                Dim Tabel As New C1.C1Preview.RenderTable(CP)
                Dim TbData As Integer = IntrekTeller(0)
                Dim TbText As Integer = 1
                Dim NrRow As Integer
                Dim NrCol As Integer
                ' Row 0 holds the headers and rows 1 to n hold the data. For example, three
                ' withdrawals give a 4 by 2 array.
                Dim MyCIT1(TbData, TbText) As String

                MyCIT1(0, 0) = "PersNr"
                MyCIT1(0, 1) = "NumIV"

                For RowCounter As Integer = 1 To IntrekTeller(0)

                    MyCIT1(RowCounter, 0) = IntrekP(0, RowCounter)
                    MyCIT1(RowCounter, 1) = IntrekN(0, RowCounter)

                Next RowCounter

                With Tabel
                    .BreakAfter = C1.C1Preview.BreakEnum.None
                    .X = "20mm"
                    .Y = "prev.bottom + 1mm"
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                    .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left

                    'LIGHTGRAY voor eerste regel
                    '=============================
                    If Mid(WG(40), 17, 1) <> "1" Then
                        ' The 17th character of WG(40) acts as a switch; only when it is "1" does
                        ' the header row stay unshaded.
                        .Rows(0).Style.BackColor = Color.LightGray
                    End If

                    .CellStyle.Padding.All = "1mm"
                    .RowSizingMode = C1.C1Preview.TableSizingModeEnum.GrowSelfOnly
                    .Width = C1.C1Preview.Unit.Auto
                    .Cols(0).Width = "30mm"
                    .Cols(1).Width = "30mm"
                    .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)

                    'HEADERROW(s) BEPALEN
                    .RowGroups(0, 1).Header =
                        C1.C1Preview.TableHeaderEnum.Top

                    For NrRow = 0 To TbData
                        For NrCol = 0 To TbText
                            .Cells(NrRow, NrCol).Text = MyCIT1(NrRow, NrCol)
                        Next
                    Next

                End With

                ' The table follows the title because its Y is relative to the previous object in
                ' CP.Body.
                CP.Body.Children.Add(Tabel)

            End If

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelIntrekkingen"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Adds a table of the non-zero final-levy and remittance-reduction totals for the range XrB to
    ''' XrE. Zero totals get no row, and no table is added when all totals are zero.
    ''' </summary>
    Private Sub PrintTabelEindHefAfdVerm(ByVal XrB As Integer, ByVal XrE As Integer)

        Try

            'EINDHEFFING
            TA1 = XrB
            TA2 = XrE
            ' Fills the totals arrays read below; it must run before TbData is counted.
            EindhTellen(TA1, TA2, 0)
            Dim Tabel As New C1.C1Preview.RenderTable(CP)

            Fase = 26

            Dim TbData As Integer = 0

            ' Counts the non-zero totals to size the array. The checks use the same order as the
            ' fill below, so TbData equals the last NrRow. For example, if only EHVUT and AVZeev
            ' are non-zero, TbData is 2 and rows 1 and 2 become "Eindh VUT" and "Afdrachtverm
            ' Zeevaart".
            If EHPublUitk(0, 0) <> 0# Then TbData += 1
            If EHVUT(0, 0) <> 0# Then TbData += 1
            If EHwerk(0, 0) <> 0# Then TbData += 1
            If EHGebrAuto(0, 0) <> 0# Then TbData += 1
            If AVZeev(0, 0) <> 0# Then TbData += 1
            If VrlAVSO(0, 0) <> 0# Then TbData += 1

            Dim TbText As Integer = 1
            ' Exits before anything is added to CP when every total is zero.
            If TbData = 0 Then Exit Sub

            Dim NrRow As Integer
            Dim NrCol As Integer
            Dim MyCIT(TbData, TbText) As String

            MyCIT(0, 0) = "Eindheffing en Afdrachtvermindering"
            MyCIT(0, 1) = "Euro"

            NrRow = 0

            ' Each non-zero total takes the next free row, so rows stay contiguous whichever
            ' totals are zero.
            If EHPublUitk(0, 0) <> 0# Then
                NrRow += 1
                MyCIT(NrRow, 0) = "Eindh Publ Uitk"
                MyCIT(NrRow, 1) = DoubleToString(EHPublUitk(0, 0))
            End If

            If EHVUT(0, 0) <> 0# Then
                NrRow += 1
                MyCIT(NrRow, 0) = "Eindh VUT"
                MyCIT(NrRow, 1) = DoubleToString(EHVUT(0, 0))
            End If

            If EHwerk(0, 0) <> 0# Then
                NrRow += 1
                MyCIT(NrRow, 0) = "Eindh WKR"
                MyCIT(NrRow, 1) = DoubleToString(EHwerk(0, 0))
            End If

            If EHGebrAuto(0, 0) <> 0# Then
                NrRow += 1
                MyCIT(NrRow, 0) = "Eindh Prive Gebr Auto"
                MyCIT(NrRow, 1) = DoubleToString(EHGebrAuto(0, 0))
            End If

            If AVZeev(0, 0) <> 0# Then
                NrRow += 1
                MyCIT(NrRow, 0) = "Afdrachtverm Zeevaart"
                MyCIT(NrRow, 1) = DoubleToString(AVZeev(0, 0))
            End If

            If VrlAVSO(0, 0) <> 0# Then
                NrRow += 1
                MyCIT(NrRow, 0) = "Afdrachtverm SenO"
                MyCIT(NrRow, 1) = DoubleToString(VrlAVSO(0, 0))
            End If

            With Tabel
                .BreakAfter = C1.C1Preview.BreakEnum.None
                .X = "20mm"
                ' Places the table 7mm below the preceding object in CP.
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                ' Amounts are right-aligned so their digits line up.
                .Cols(1).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                .CellStyle.Padding.All = "1mm"

                'LIGHTGRAY voor eerste regel
                '=============================
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If

                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.GrowSelfOnly
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "60mm"
                .Cols(1).Width = "20mm"
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)

                'HEADERROW(s) BEPALEN
                .RowGroups(0, 1).Header =
                    C1.C1Preview.TableHeaderEnum.Top

                For NrRow = 0 To TbData
                    For NrCol = 0 To TbText
                        .Cells(NrRow, NrCol).Text = MyCIT(NrRow, NrCol)
                    Next
                Next

            End With

            CP.Body.Children.Add(Tabel)

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub PrintTabelEindHefAfdVerm"
            ErPres()
        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Saves the XML return into the folder held in LicGeg(18).
    ''' </summary>
    Private Sub cmdCentraal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCentraal.Click

        Try
            XmlOpslaanOpSchijf(LicGeg(18))
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - cmdCentraal_Click"
            ErPres()
        End Try

    End Sub


    ''' <summary>
    ''' Handles three cases. In history mode (VanHist) it copies an existing return file to a chosen
    ''' location. For JopBel it writes without a dialog. Otherwise it asks for a file name and
    ''' repeats the question until the name is allowed.
    ''' </summary>
    Public Sub XmlOpslaanOpSchijf(ByVal XmlOpslagPlaats As String)

        Try

            ' A folder that does not exist falls back to the root of drive C.
            If Directory.Exists(XmlOpslagPlaats) = False Then
                XmlOpslagPlaats = "C:\"
            End If

            ' Declared locally, so the shared Co2 used by PrintTabelIntrekkingen is not changed by
            ' the name parsing below.
            Dim Co1, Co2 As Integer

            If VanHist Then
                Oude = AangifteZien
                Co1 = 0
                Co2 = 0
                ' Finds the last backslash. Co2 ends one past it: for "D:\a\ABC.xml" the
                ' backslashes sit at 3 and 5, so Co2 ends at 6, Right keeps "ABC.xml" and Left
                ' drops ".xml" to give "ABC".
                Do
                    Co2 = Co1 + 1
                    Co1 = InStr(Co2, Oude, "\", CompareMethod.Binary)
                Loop While Co1 > 0
                Oude = Microsoft.VisualBasic.Right(Oude, Len(Oude) - Co2 + 1)
                Oude = Microsoft.VisualBasic.Left(Oude, Len(Oude) - 4)
                XKenmerk = Oude
            End If

            ' Demo and NUL versions stop here, before the buttons are hidden, so nothing needs
            ' restoring.
            If DemoVersie Or NULversie Then
                Oude = "U kunt met de demoversie loonaangiften niet echt indienen."
                MessKop = "SelnoDor Loonaangifte"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop,
                                          MessageBoxButtons.OK,
                                          MessageBoxIcon.Information)
                Exit Sub
            End If

            'vraag bij vermoeden fout bestand
            If VermoedFout Then
                ' The flag is cleared before asking, so the question is asked only once per
                ' detected problem; answering No aborts the save.
                VermoedFout = False
                Oude = "Weet u zeker dat u de fouten niet wilt herstellen" &
                        " en de loonaangifte zo wilt maken?"
                MessKop = "SelnoDor LA"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop,
                                           MessageBoxButtons.YesNo,
                                           MessageBoxIcon.Question)
                'DialogResult.Yes(6) of DialogResult.No(7)
                If Antw = DialogResult.No Then Exit Sub
            End If

            ' Buttons are hidden from here on; the exit paths below call KnoppenZien to restore
            ' them, except when the form is closed.
            KnoppenNietZichtbaar()
            Fase = 956

            ' Both paths must end in a backslash so that names can be appended to them directly.
            If Microsoft.VisualBasic.Right(Xom, 1) <> "\" Then Xom += "\"
            If Microsoft.VisualBasic.Right(XmlOpslagPlaats, 1) <> "\" Then XmlOpslagPlaats += "\"
            Fase = 958

            ' InStr is 1-based and Substring is 0-based. For "ABLAXY", PosLA is 3, Substring(0, 2)
            ' gives "AB" and Substring(4) gives "XY", so choice 72 yields "AB" & "TKPREC" & WgNr &
            ' "XY". Any other choice leaves XKenmerk unchanged.
            Dim PosLA As Integer = InStr(XKenmerk, "LA", CompareMethod.Binary)
            If PosLA > 0 Then
                If LaPaKeuze = "72" Then
                    XKenmerk = XKenmerk.Substring(0, PosLA - 1) &
                          "TKPREC" & WgNr & XKenmerk.Substring(PosLA + 1)
                ElseIf LaPaKeuze = "73" Then
                    XKenmerk = XKenmerk.Substring(0, PosLA - 1) &
                               "TKPBAK" & WgNr & XKenmerk.Substring(PosLA + 1)
                End If
            End If
            Fase = 959
            SaveFileDialog1.Title = "XML-loonaangifte opslaan als"
            SaveFileDialog1.InitialDirectory = XmlOpslagPlaats
            SaveFileDialog1.FileName = XKenmerk
            SaveFileDialog1.Filter = "XML bestanden (*.xml)|*.xml"
            SaveFileDialog1.FilterIndex = 1
            If VanHist Then
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    ' Apostrophes are stripped from the chosen path before it is used.
                    XMLopslag = SaveFileDialog1.FileName.Replace("'", "")
                    ErBnaam = "Kopieer " & AangifteZien & " naar " & XMLopslag
                    ' Overwrites any existing file. When the dialog is cancelled, nothing is
                    ' copied and no message appears.
                    FileIO.FileSystem.CopyFile(AangifteZien, XMLopslag, True)
                    MessKop = "Loonaangifte"
                    MessBody = "Loonaangifte is opgeslagen :" & XMLopslag
                    Antw = MessageBox.Show(MessBody, MessKop,
                                              MessageBoxButtons.OK,
                                              MessageBoxIcon.Information)
                End If
                KnoppenZien()
                Exit Sub
            Else
                If JopBel Then
                    ' JopBel saves straight to the start folder under the XKenmerk name, without a
                    ' dialog.
                    XMLopslag = XmlOpslagPlaats & "\" & XKenmerk & ".xml"
                Else
                    Do
                        ' Fout is reset on each pass and only set to 1 by a rejected name, which
                        ' repeats the dialog.
                        Fout = 0
                        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                            'naam van bestand trekken
                            Oude = SaveFileDialog1.FileName
                            Co1 = 0
                            Do
                                Co2 = Co1 + 1
                                Co1 = InStr(Co2, Oude, "\", CompareMethod.Binary)
                            Loop While Co1 > 0
                            ' Reduces the chosen path to its bare file name, using the same
                            ' last-backslash scan as above.
                            Oude = Microsoft.VisualBasic.Right(Oude, Len(Oude) - Co2 + 1)

                            'naam mag niet lijken op een ander (ingediend) kenmerk
                            '=====================================================
                            If Oude <> XKenmerk & ".XML" Then
                                ' A name exactly equal to XKenmerk & ".XML" is always accepted.
                                ' Other names over 22 characters that start with "LOGI" (in any
                                ' case) are checked against the kenmerk.
                                If Len(Oude) > 22 Then
                                    If UCase(Microsoft.VisualBasic.Left(Oude, 4)) = "LOGI" Then
                                        ' Names of 32 or more characters pass only when their
                                        ' first 32 characters equal XKenmerk. Shorter ones are
                                        ' rejected when their first 18 characters match the first
                                        ' 18 of XKenmerk & ".XML".
                                        If Len(Oude) >= 32 Then
                                            If Microsoft.VisualBasic.Left(Oude, 32) = XKenmerk Then
                                                Fout = 0
                                            Else
                                                Fout = 1
                                            End If
                                        Else
                                            If Microsoft.VisualBasic.Left(Oude, 18) = Microsoft.VisualBasic.Left(XKenmerk & ".XML",
                                                                  18) Then Fout = 1
                                        End If
                                        If Fout = 1 Then
                                            Oude = "Deze naam lijkt te veel op een" &
                                                    " bestandsnaam van een reeds ingediende" &
                                                    " aangifte en wordt niet toegestaan"
                                            MessKop = "Bestandsnaam niet goed"
                                            MessBody = Oude
                                            Antw = MessageBox.Show(MessBody, MessKop,
                                                                   MessageBoxButtons.OK,
                                                                   MessageBoxIcon.Information)
                                            ' Reopens the dialog in the folder just chosen;
                                            ' Left(FileName, Co2 - 1) keeps the path up to and
                                            ' including its last backslash, and the name is reset
                                            ' to XKenmerk.
                                            SaveFileDialog1.InitialDirectory = Microsoft.VisualBasic.Left(SaveFileDialog1.FileName, Co2 - 1)
                                            SaveFileDialog1.FileName = XKenmerk
                                        End If
                                    End If
                                End If
                            End If

                            ' Assigned even for a rejected name, but the loop runs again, so only
                            ' an accepted name or a cancel ends it.
                            XMLopslag = SaveFileDialog1.FileName.Replace("'", "")

                        Else
                            ' A cancel empties XMLopslag with Fout at 0, so the loop ends and the
                            ' "not saved" message follows.
                            XMLopslag = ""
                        End If
                    Loop While Fout <> 0
                End If
            End If

            'XML opslaan
            Fase = 959
            If XMLopslag <> "" Then
                Fase = 958
                ' Always true at this point, because the history path has already exited; the
                ' working .XLH copy is made before the export.
                If VanHist = False Then
                    XLHmaken()
                    Pause(1)
                End If
                ' ErBnaam describes the pending copy for error reporting and is cleared once the
                ' copy succeeds.
                ErBnaam = "Kopieer " & Pad & WgNr & "\tempxml.tmp" &
                    " naar " & XMLopslag
                FileIO.FileSystem.CopyFile(Pad & WgNr & "\tempxml.tmp", XMLopslag, True)
                ErBnaam = ""
                Fase = 961

                If JopBel Then
                    ' For the last employer the message is shown, then the code continues to the
                    ' general confirmation below. For any other employer the form closes without
                    ' further messages.
                    If JopWgLaatste = 1 Then
                        MessageBox.Show("De jaarloonopgaaf is opgeslagen: " & XMLopslag)
                        KnoppenZien()
                    Else
                        Me.Close()
                        Exit Sub
                    End If
                End If

                Oude = "Loonaangifte is opgeslagen :" & XMLopslag
                Oude &= vbCr & "U zorgt zelf voor indiening."
                MessKop = "Loonaangifte"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop,
                                          MessageBoxButtons.OK,
                                          MessageBoxIcon.Information)
            Else
                MessKop = "Loonaangifte"
                MessBody = "Loonaangifte is NIET opgeslagen."
                Antw = MessageBox.Show(MessBody, MessKop,
                                         MessageBoxButtons.OK,
                                         MessageBoxIcon.Information)
            End If
            ' Restores the buttons after either message.
            KnoppenZien()

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - XmlOpslaanOpSchijf"
            ErPres()
        End Try

    End Sub


    ''' <summary>
    ''' Keeps the generated tempxml.tmp in the employer folder Pad &amp; WgNr as an .XLH file. For a
    ''' year correction it also stores the correction temp file as LACorr&lt;period&gt;.DAT. Copies
    ''' overwrite existing files.
    ''' </summary>
    Public Sub XLHmaken()

        Try

            ErBnaam = ""
            Fase = 0
            ' History mode stores nothing, and LaXmlGemaakt is left unchanged.
            If VanHist Then Exit Sub

            Fase = 577
            ' A normal return is named after XKenmerk; a year correction uses XJaarCorrKenmerk
            ' instead.
            If JaarCorr = False Then
                ErBnaam = "Kopieer " & Pad & WgNr & "\tempxml.tmp" &
                    " naar " & Pad & WgNr & "\" & XKenmerk & ".XLH"
                FileIO.FileSystem.CopyFile(Pad & WgNr & "\tempxml.tmp",
                                           Pad & WgNr & "\" & XKenmerk & ".XLH", True)
            Else
                ErBnaam = "Kopieer " & Pad & WgNr & "\tempxml.tmp" &
                    " naar " & Pad & WgNr & "\" & XJaarCorrKenmerk & ".XLH"
                FileIO.FileSystem.CopyFile(Pad & WgNr & "\tempxml.tmp",
                                           Pad & WgNr & "\" & XJaarCorrKenmerk & ".XLH", True)
                Pause(2)
                ' Source and target share the XmlAangTijdvakCorr suffix, so each correction period
                ' keeps its own .DAT file.
                ErBnaam = "Kopieer " & Pad & WgNr & "\tempcorr" & XmlAangTijdvakCorr & ".tmp" &
                    " naar " & Pad & WgNr & "\LACorr" & XmlAangTijdvakCorr & ".DAT"
                FileIO.FileSystem.CopyFile(Pad & WgNr & "\tempcorr" & XmlAangTijdvakCorr & ".tmp",
                                           Pad & WgNr & "\LACorr" & XmlAangTijdvakCorr & ".DAT", True)
            End If
            ' Set only when every copy has succeeded, since an exception jumps to the handler
            ' first.
            LaXmlGemaakt = True

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrLa - Sub XLHmaken"
            ErPres()
        End Try

    End Sub

End Class
