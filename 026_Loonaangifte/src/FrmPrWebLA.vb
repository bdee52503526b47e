' Shows a print preview of a loonaangifte (payroll tax return) specification and lets the user
' print it, set up the printer, export it to PDF or send it by e-mail. On load, the form styles
' its buttons and the Prev preview, clears the ModLA totals, calls ModLA.LeesXML for the return
' named by AangifteZien, and then runs PrintDoc1. PrintDoc1 builds the document on CP from the
' lines in Ber: a header block, seven tables for each Inkomstenverhouding element, and a closing
' employer table. The table methods do not take parameters and do not return values; they share
' the line bounds Z1, Z2, Z3, TA1, TA2 and D1–D4, the text buffer Oude, and the key arrays A–G.
' PrintDoc1 must therefore fill the key arrays and set the bounds before it calls any table
' method. The key and mouse-wheel handlers scroll and zoom Prev.
Imports C1.C1Zip
Imports C1.C1Preview
Imports System.IO
Imports SelnoDor


Public Class FrmPrWebLA


    ''' <summary>
    ''' True while the Ctrl key is held down. KeyDown sets it and KeyUp clears it. MouseWheel zooms
    ''' only while it is True, so Ctrl plus the wheel zooms and the wheel alone does nothing here.
    ''' </summary>
    Private CtrlIsIn As Boolean
    ''' <summary>
    ''' Load replaces this value with ReportFunctions.GetReportDefaultItems(). The same items then
    ''' feed SetReportMargins in Load and SetHeaderFooter in PrintDoc1, so both the margins and the
    ''' header/footer come from one set of defaults.
    ''' </summary>
    Private reportItems As New SelnoDor.ReportLayOutItems
    Dim ReportFunctions As New SelnoDor.ReportFunctions

    Private Lhnrtje As String
    Private Trijen As Integer
    Private Effe As String
    Private SectT As Double
    Private Meeprinten As Boolean
    Private ValtErIn As Boolean
    Private Aangeven As Boolean

    ''' <summary>
    ''' D1–D4 are line indexes into Ber. D1 and D2 bound a CollectieveAangifte or
    ''' SaldoCorrectiesVoorgaandTijdvak block, and D3 and D4 bound a Wgf block inside it. PrintDoc1
    ''' and PrintTabelwerkgever both overwrite them, so their values are only meaningful inside the
    ''' method that last set them.
    ''' </summary>
    Dim D1 As Integer
    Dim D2 As Integer
    Dim D3 As Integer
    Dim D4 As Integer

    Dim CodeVerz As String
    ''' <summary>
    ''' Each key array (A here, and B–G below) is declared with bounds (20, 1), which gives 21 rows
    ''' and 2 columns. Column 0 holds the tag text that ZoekInX searches for, and column 1 holds the
    ''' Dutch label that is printed. Only rows 1 to the matching Aantal count are filled, so a
    ''' section can hold at most 20 entries.
    ''' </summary>
    Dim A(20, 1) As String
    Dim AantalA As Integer
    Dim B(20, 1) As String
    Dim AantalB As Integer

    Dim C(20, 1) As String
    Dim AantalC As Integer
    Dim D(20, 1) As String
    Dim AantalD As Integer

    Dim E(20, 1) As String
    Dim AantalE As Integer
    Dim F(20, 1) As String
    Dim AantalF As Integer

    Dim G(20, 1) As String
    Dim AantalG As Integer

    ''' <summary>
    ''' Set by PrintTabelPersoonsgegevens to the &lt;NumIV&gt; value of the current
    ''' Inkomstenverhouding. It is "" when that tag is not present in the range Z1..Z2.
    ''' </summary>
    Dim FigID As String
    ''' <summary>
    ''' Counts the Wgf blocks (up to three) and the SaldoCorrectiesVoorgaandTijdvak blocks that
    ''' PrintDoc1 finds after its main loop. PrintTabelwerkgever uses it for its initial row count,
    ''' then replaces that count with the number of rows it actually fills.
    ''' </summary>
    Dim STel As Integer

    ''' <summary>
    ''' Column width string that every table uses for both of its columns. PrintDoc1 sets it to
    ''' "60mm" before any table is built.
    ''' </summary>
    Dim KolomBreedte As String


    ''' <summary>
    ''' Whenever the form is activated, this handler resets the error context (Fase, ErBnaam) and
    ''' restores the default cursor. If anything throws, ErModule is set to this method's label and
    ''' ErPres is called, the same pattern every handler in this form follows.
    ''' </summary>
    Private Sub FrmPrWebLA_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Try
            Fase = 0 : ErBnaam = ""
            Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - FrmPrWebLA_Activated" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the focused control sees the key, because Load sets KeyPreview to True. Keys
    ''' that are handled here set SuppressKeyPress so the control does not also act on them.
    ''' </summary>
    Private Sub FrmPrWebLA_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""

            ' Enter is sent on as a Tab so that it moves focus to the next control instead of
            ' being processed by the current one.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, ModLA.Helplink)

            ElseIf e.KeyCode = Keys.ControlKey Then
                ' Only records that Ctrl is down. The zoom itself happens in MouseWheel, and KeyUp
                ' clears the flag again.
                CtrlIsIn = True : e.SuppressKeyPress = True


            ElseIf e.KeyCode = Keys.PageDown Then
                ' One Page Down press performs 113 single scroll-down steps on the preview pane;
                ' Page Up mirrors this with 113 scroll-up steps.
                For i = 1 To 113 : Prev.PreviewPane.DoScrollDown() : Next
                e.SuppressKeyPress = True

            ElseIf e.KeyCode = Keys.PageUp Then
                For i = 1 To 113 : Prev.PreviewPane.DoScrollUp() : Next
                e.SuppressKeyPress = True

            ElseIf e.KeyCode = Keys.Add Then
                ' Keys.Add and Keys.Subtract are the numeric-keypad plus and minus keys; they zoom
                ' the preview in and out one step per press.
                Prev.PreviewPane.DoZoomIn()

            ElseIf e.KeyCode = Keys.Subtract Then
                Prev.PreviewPane.DoZoomOut()

            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - Frm_KeyDown" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clears CtrlIsIn when Ctrl is released. Without this, every later wheel movement would zoom
    ''' instead of doing nothing.
    ''' </summary>
    Private Sub FrmPrWebLA_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.ControlKey Then CtrlIsIn = False
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - FrmPrWebLA_KeyUp" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the form in a fixed order: preview buttons and position, report defaults and
    ''' margins, button colours, white backgrounds, document settings, cleared ModLA totals, reading
    ''' the XML, and finally building the document with PrintDoc1. PrintDoc1 must come after
    ''' LeesXML, because every value it prints is looked up with ZoekInX.
    ''' </summary>
    Private Sub FrmPrWebLA_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ErBnaam = "" : Fase = 0
            ' Makes the form receive key events before its child controls do, which KeyDown relies
            ' on to handle Enter, F1/F2, paging and zoom keys.
            KeyPreview = True


            ReportFunctions.SetPreviewControlButtons(Prev)

            ' Passes the form itself to GetReportPosition.
            GetReportPosition(Me)

            reportItems = ReportFunctions.GetReportDefaultItems()
            ' Applies the margins from the default items to CP before any content is added.
            ReportFunctions.SetReportMargins(CP, reportItems)


            Dim knopKleur As Integer

            ' The button colour is read from the KnoppenHoofdmenu settings string. The number
            ' after "/KNO" runs up to the next "/". For example, if s = "/KNO255/…", InStr returns
            ' 1, so Z1 = 4, and Substring(4) starts at the "2". Z2 is the 1-based position of the
            ' next "/", which is 8, so the length is 8 − 4 − 1 = 3 and the result is "255".
            Fase = 123
            Dim s As String = GeneralFunctions.instellingen.KnoppenHoofdmenu
            Dim Z1 As Integer = InStr(s, "/KNO", CompareMethod.Binary) + 3
            Dim Z2 As Integer = InStr(Z1 + 1, s, "/", CompareMethod.Binary)
            knopKleur = ConvertToInt32(s.Substring(Z1, Z2 - Z1 - 1))
            ' When the /KNO value equals 123456, the number after "/LOA" is used instead, parsed
            ' the same way.
            If knopKleur = 123456 Then
                Z1 = InStr(s, "/LOA", CompareMethod.Binary) + 3
                Z2 = InStr(Z1 + 1, s, "/", CompareMethod.Binary)
                knopKleur = ConvertToInt32(s.Substring(Z1, Z2 - Z1 - 1))
            End If

            ' FromOle reads the integer as an OLE colour value. All six buttons get the same
            ' colour.
            cmdPrint.BackColor = System.Drawing.ColorTranslator.FromOle(knopKleur)
            cmdSetup.BackColor = System.Drawing.ColorTranslator.FromOle(knopKleur)
            cmdPDF.BackColor = System.Drawing.ColorTranslator.FromOle(knopKleur)
            cmdEmail.BackColor = System.Drawing.ColorTranslator.FromOle(knopKleur)
            cmdTerug.BackColor = System.Drawing.ColorTranslator.FromOle(knopKleur)
            CmdEinde.BackColor = System.Drawing.ColorTranslator.FromOle(knopKleur)


            Fase = 129
            ' Sets the form and every preview panel and toolbar to white, so the preview shows no
            ' differently coloured areas around the page.
            BackColor = Color.White
            Prev.LeftToolStripPanel.BackColor = Color.White
            Prev.PreviewNavigationPanel.BackColor = Color.White
            Prev.PreviewOutlineView.BackColor = Color.White
            Prev.PreviewPane.BackColor = Color.White
            Prev.PreviewStatusText.BackColor = Color.White
            Prev.PreviewStatusBar.BackColor = Color.White
            Prev.PreviewTextSearchPanel.BackColor = Color.White
            Prev.PreviewThumbnailView.BackColor = Color.White
            Prev.RightToolStripPanel.BackColor = Color.White
            Prev.TopToolStripPanel.BackColor = Color.White

            Prev.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            Prev.ToolBars.File.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Page.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Text.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Zoom.ToolStrip.BackColor = Color.White


            Prev.BottomToolStripPanel.BackColor = Color.White
            Prev.ContentPanel.BackColor = Color.White

            Fase = 711

            ' Sets the title and subject in CP.DocumentInfo.
            CP.DocumentInfo.Title = "LogiSal "
            CP.DocumentInfo.Subject = "Loonaangifte voor handaangifte"
            ' When printing from the preview, pages are shrunk to the custom printable area
            ' instead of being printed at their original size.
            Prev.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.ShrinkToCustomArea

            ' Portrait A4 is set before PrintDoc1 lays out content, so all positions in mm are
            ' laid out on that page size.
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4

            ' The window caption shows the year held in Jaar.
            Me.Text = "Web-Loonaangifte " & Jaar

            Fase = 10
            ' All ET… and Wg… totals in ModLA are set to zero before LeesXML is called.
            ModLA.ETIngLbPh = 0
            ModLA.ETPrWaoAof = 0
            ModLA.ETPrWgaWhk = 0
            ModLA.ETPrAwfV = 0
            ModLA.ETPrAwfFl = 0
            ModLA.ETPrAwfHz = 0
            ModLA.ETPrAwfUit = 0
            ModLA.ETPrWgf = 0
            ModLA.ETBijdrZvw = 0

            ModLA.WgIngLbPh = 0
            ModLA.WgPrWaoAof = 0
            ModLA.WgPrWgaWhk = 0
            ModLA.WgPrAwfV = 0
            ModLA.WgPrAwfFl = 0
            ModLA.WgPrAwfHz = 0
            ModLA.WgPrWgf = 0

            ModLA.ETBijdrZvw = 0
            ModLA.WgWghZvw = 0
            ModLA.WgBijdrZvw = 0
            ModLA.WgPrWko = 0
            ModLA.ETPrWko = 0

            ' ErBnaam is set to AangifteZien, so it serves both as the file name passed to LeesXML
            ' and as the context ErPres has if that call fails.
            Fase = 106 : ErBnaam = AangifteZien : ModLA.LeesXML(ErBnaam, False)
            Fase = 110

            ' Builds the whole document. Any failure inside it is handled by PrintDoc1's own catch
            ' block, not by this one.
            Fase = 212 : PrintDoc1()

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - FrmPrWebLA-Load" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Zooms only while CtrlIsIn is True. A negative Delta (wheel turned towards the user) zooms
    ''' out, and zero or a positive Delta zooms in.
    ''' </summary>
    Private Sub FrmPrWebLA_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Try
            Fase = 0 : ErBnaam = ""
            If CtrlIsIn Then
                If e.Delta < 0 Then
                    Prev.PreviewPane.DoZoomOut()
                Else
                    Prev.PreviewPane.DoZoomIn()
                End If
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - FrmPrWebLA_MouseWheel" : ErPres()
        End Try
    End Sub

    Private Sub FrmPrWebLA_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        Try
            Fase = 0 : ErBnaam = ""
            ' Resizes the preview to fit the form every time the form's size changes.
            ReportFunctions.SetPreviewControlSize(Prev, Me)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - FrmPrWebLA_Resize" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Exports the generated document to a PDF file chosen by the user. The proposed name is
    ''' "Loonaangifte" followed by ModLA.XmlAangTijdvak and ".pdf".
    ''' </summary>
    Private Sub cmdPDF_Click(sender As System.Object, e As System.EventArgs) Handles cmdPDF.Click
        Try
            Fase = 0 : ErBnaam = "Loonaangifte" & ModLA.XmlAangTijdvak & ".pdf"

            Fase = 3

            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "pdf"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = ErBnaam

            Fase = 4
            ' Opens the dialog in the folder named by WG(36) when that folder exists; otherwise it
            ' starts at C:\.
            If IO.Directory.Exists(WG(36)) Then
                SaveFileDialog1.InitialDirectory = WG(36)
            Else : SaveFileDialog1.InitialDirectory = "C:\"
            End If

            Fase = 5
            ' The export runs only when the user confirms with OK. Cancelling writes nothing.
            ' ErBnaam holds the chosen path, so an export failure reports that file.
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Fase = 7 : ErBnaam = SaveFileDialog1.FileName

                Fase = 9
                CP.Export(ErBnaam)
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - CmdPDF_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the whole document on CP. It first fills the key arrays A–G and their counts, then
    ''' adds the header texts, then loops over each Inkomstenverhouding in TijdvakAangifte and calls
    ''' the seven table methods with Z1..Z2 set to that element. It then counts blocks into STel,
    ''' adds the employer table, and calls CP.Generate. Every lookup uses ZoekInX; a result of 0 is
    ''' treated as "not found", and a found line's value is taken as Mid(Ber(line), P1, P2 − P1).
    ''' </summary>
    Private Sub PrintDoc1()
        Try
            ErBnaam = "" : Fase = 0

            ' Both columns of every table get this width, so each table is 120mm wide.
            KolomBreedte = "60mm"
            ' Section A: personal data of the employee. Each tag in column 0 is searched within
            ' the current Z1..Z2 range, and the label in column 1 is printed beside the value
            ' found.
            A(1, 0) = "<Voorl>" : A(1, 1) = "Voorletters"
            A(2, 0) = "<Voorv>" : A(2, 1) = "Tussenvoegsels"
            A(3, 0) = "<SignNm>" : A(3, 1) = "Achternaam"
            A(4, 0) = "<Gesl>" : A(4, 1) = "Geslacht 1=M 2=V"
            A(5, 0) = "<Gebdat>" : A(5, 1) = "Geboortedatum"
            A(6, 0) = "<SofiNr>" : A(6, 1) = "BSN"
            A(7, 0) = "<PersNr>" : A(7, 1) = "Personeelsnummer"
            A(8, 0) = "<Nat>" : A(8, 1) = "Nationaliteit"
            A(9, 0) = "<NumIV>" : A(9, 1) = "Nummer Inkomstenverhouding"
            AantalA = 9
            ' Section B: the employee's address.
            B(1, 0) = "<Str>" : B(1, 1) = "Straat"
            B(2, 0) = "<HuisNr>" : B(2, 1) = "Huisnummer"
            B(3, 0) = "<HuisNrToev>" : B(3, 1) = "Toevoeging huisnr"
            B(4, 0) = "<Pc>" : B(4, 1) = "Postcode"
            B(5, 0) = "<Woonpl>" : B(5, 1) = "Woonplaats"
            AantalB = 5

            ' Section C: the first half of the employment data. The <DatEind> row gets a narrowed
            ' search in PrintTabelDienstbetrekking1.
            C(1, 0) = "<DatAanv>" : C(1, 1) = "Begindatum Inkomstenverhouding"
            C(2, 0) = "<DatEind>" : C(2, 1) = "Einddatum Inkomstenverhouding"
            C(3, 0) = "<SrtIV>" : C(3, 1) = "Soort inkomstenverhouding "
            C(4, 0) = "<CdAard>" : C(4, 1) = "Code dienstbetrekking (aard)"
            C(5, 0) = "<CAO>" : C(5, 1) = "Cao"
            C(6, 0) = "<IndWAO>" : C(6, 1) = "Indicatie verzekerd Wao"
            C(7, 0) = "<IndWW>" : C(7, 1) = "Indicatie verzekerd WW"
            C(8, 0) = "<IndZW>" : C(8, 1) = "Indicatie verzekerd ZW"

            C(9, 0) = "<CdZvw>" : C(9, 1) = "Code Zorgverzekeringswet"
            C(10, 0) = "<LbTab>" : C(10, 1) = "Code loonbelastingtabel"
            C(11, 0) = "<AantVerlU>" : C(11, 1) = "Aantal verloonde uren"

            C(12, 0) = "<Ctrctln>" : C(12, 1) = "Contractloon"
            C(13, 0) = "<AantCtrcturenPWk>" : C(13, 1) = "Contract uren per week"
            AantalC = 13
            ' Section D: the second half of the employment data. The tags <IndWAO>, <IndWW> and
            ' <IndZW> also appear in C, so the same values are printed in both tables under
            ' different labels.
            D(1, 0) = "<IndSA03>" : D(1, 1) = "Indicatie vervoer door werkgever"
            D(2, 0) = "<IndLhKort>" : D(2, 1) = "Indicatie Loonheffingkorting"
            D(3, 0) = "<IndWAO>" : D(3, 1) = "Verzekerd WAO"
            D(4, 0) = "<IndWW>" : D(4, 1) = "Verzekerd WW"
            D(5, 0) = "<IndZW>" : D(5, 1) = "Verzekerd ZW"
            D(6, 0) = "<IndVakBn>" : D(6, 1) = "Ind. vakantiebon"

            D(7, 0) = "<IndSA71>" : D(7, 1) = "Inbegrepen AOW alleenst."
            D(8, 0) = "<IndSA72>" : D(8, 1) = "Inbegrepen Wajong uitk."

            D(9, 0) = "<CdIncInkVerm>" : D(9, 1) = "Code incidentele ink. vermindering"
            AantalD = 9

            ' Section E: wage components, printed right-aligned by PrintTabelLoon.
            E(1, 0) = "<LnInGld>" : E(1, 1) = "Loon in geld"
            E(2, 0) = "<LnOwrk>" : E(2, 1) = "Loon uit overwerk"
            E(3, 0) = "<LnTabBB>" : E(3, 1) = "Loon bijzondere tabel"
            E(4, 0) = "<WrdLn>" : E(4, 1) = "Waarde loon niet in geld (natura)"
            E(5, 0) = "<OpgRchtVakBsl>" : E(5, 1) = "Vakantiegeld reservering"
            E(6, 0) = "<VakBsl>" : E(6, 1) = "Vakantiegeld"
            E(7, 0) = "<OpgRchtExtrSal>" : E(7, 1) = "Extra salaris reservering"
            E(8, 0) = "<ExtrSal>" : E(8, 1) = "Extra Salaris"
            E(9, 0) = "<Reisk>" : E(9, 1) = "Reiskosten"
            E(10, 0) = "<LvLpReg>" : E(10, 1) = "Levensloop premie"

            E(11, 0) = "<WrdPrGebrAut>" : E(11, 1) = "Waarde Prive gebruik auto"
            E(12, 0) = "<WrknBijdrAut>" : E(12, 1) = "Eigen bijdrage auto"
            E(13, 0) = "<CdRdnGnBijt>" : E(13, 1) = "Code reden geen bijt. auto"
            E(14, 0) = "<VerstrAanv>" : E(14, 1) = "Aanvulling arbeidsongeschiktheid"
            AantalE = 14

            ' Section F: social insurance wage, premiums, Zvw, and wage tax figures.
            F(1, 0) = "<LnSV>" : F(1, 1) = "SVW-loon"
            F(2, 0) = "<PrWAOAof>" : F(2, 1) = "Premie WaoAof Basis"
            F(3, 0) = "<PrGediffWhk>" : F(3, 1) = "Premie Whk"
            F(4, 0) = "<BijdrZvw>" : F(4, 1) = "Bijdrage Zvw"
            F(5, 0) = "<WghZvw>" : F(5, 1) = "Werkgeververg. Zvw"

            F(6, 0) = "<LnLbPh>" : F(6, 1) = "Loon voor de Loonheffing"
            F(7, 0) = "<IngLbPh>" : F(7, 1) = "Ingehouden Loonheffing"

            F(8, 0) = "<VerrArbKrt>" : F(8, 1) = "Arbeidskorting"

            AantalF = 8


            ' Section G: AO indications and the premium wage and premium pairs, printed by
            ' PrintTabelAwf.
            G(1, 0) = "<IndArbovOnbepTd>" : G(1, 1) = "Indicatie AO onbepaalde tijd"
            G(2, 0) = "<IndSchriftArbov>" : G(2, 1) = "Indicatie AO schriftelijk"
            G(3, 0) = "<IndOprov>" : G(3, 1) = "Indicatie AO oproep"
            G(4, 0) = "<IndJrurennrm>" : G(4, 1) = "Indicatie jaarurennorm"

            G(5, 0) = "<PrlnAwfAnwLg>" : G(5, 1) = "Premieloon AWf laag"
            G(6, 0) = "<PrAwfLg>" : G(6, 1) = "Premie AWf laag"

            G(7, 0) = "<PrlnAwfAnwHg>" : G(7, 1) = "Premieloon AWf hoog"
            G(8, 0) = "<PrAwfHg>" : G(8, 1) = "Premie AWf hoog"

            G(9, 0) = "<PrlnAwfAnwHz>" : G(9, 1) = "Premieloon AWf herzien"
            G(10, 0) = "<PrAwfHz>" : G(10, 1) = "Premie AWf herzien"

            G(11, 0) = "<PrlnAwfAnwUit>" : G(11, 1) = "Premieloon AWf uitkering"
            G(12, 0) = "<PrAwfUit>" : G(12, 1) = "Premie AWf uitkering"

            G(13, 0) = "<PrLnUfo>" : G(13, 1) = "Premieloon UFO"
            G(14, 0) = "<PrUFO>" : G(14, 1) = "Premie UFO"


            AantalG = 14

            Fase = 8

            Fase = 10 : Oude = "Geen LH nummer aangetroffen in bestand"
            Dim Z As Integer = ZoekInX("<LhNr>", 1, BerLaatste)
            If Z > 0 Then Oude = Mid(Ber(Z), P1, P2 - P1)

            CP.DefaultUnit = UnitTypeEnum.Inch

            ' TA1 and TA2 mark the opening and closing TijdvakAangifte lines. The closing tag is
            ' searched from TA1 onward, so it is never found before the opening one.
            Fase = 5 : TA1 = ZoekInX("<TijdvakAangifte>", 1, BerLaatste)
            TA2 = ZoekInX("</TijdvakAangifte>", TA1, BerLaatste)

            ' Kop is passed first to GetHeaderFooterGegevens and then to SetHeaderFooter, which
            ' applies it to CP together with reportItems.
            Fase = 7 : Call GetHeaderFooterGegevens(Kop, False)

            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop, Nothing)

            ' The title is placed at an absolute position of 30mm from the top. Each later block
            ' uses "prev.bottom + n", so it is placed n below whatever was added to CP.Body before
            ' it.
            Dim txtTitel As New RenderText(CP)
            txtTitel.Y = "30mm"
            With txtTitel
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Specificatie loonaangifte"
            End With
            CP.Body.Children.Add(txtTitel)

            Dim txtWerkgever As New RenderText(CP)
            txtWerkgever.Y = "prev.bottom + 4mm"
            With txtWerkgever
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                ' The employer line combines WgNr, WG(1) and, after "Lbnr:", WG(12).
                .Text = "Werkgever " & WgNr & " " & WG(1) & "  Lbnr: " & WG(12)
            End With
            CP.Body.Children.Add(txtWerkgever)

            ' TA1 and TA2 are searched again before the period lookup. If either one is 0, a
            ' message box reports that no TijdvakAangifte element was found.
            Fase = 13 : TA1 = ZoekInX("<TijdvakAangifte>", 1, BerLaatste)
            TA2 = ZoekInX("</TijdvakAangifte>", TA1, BerLaatste)
            If TA1 = 0 Or TA2 = 0 Then
                Fase = 15 : MsgBox("GEEN ELEMENT TIJDVAKAANGIFTE GEVONDEN.") : Fase = 801
            End If

            ' The period is searched only between TA1 and TA2. For example, if <DatAanvTv> holds
            ' "2020-01-01" and <DatEindTv> holds "2020-01-31", the text becomes "Tijdvak
            ' :2020-01-01 tm 2020-01-31". If either tag is missing, the text is "Geen tijdvak
            ' gevonden."
            Fase = 17 : Z1 = ZoekInX("<DatAanvTv>", TA1, TA2)
            Z2 = ZoekInX("<DatEindTv>", TA1, TA2)
            Oude = "Geen tijdvak gevonden."
            If Z1 > 0 And Z2 > 0 Then Oude = "Tijdvak :" &
                Mid(Ber(Z1), P1, P2 - P1) & " tm " & Mid(Ber(Z2), P1, P2 - P1)

            Dim txtTijdvak As New RenderText(CP)
            txtTijdvak.Y = "prev.bottom + 2mm"
            With txtTijdvak
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = False
                .Text = Oude
            End With
            CP.Body.Children.Add(txtTijdvak)


            ' The contact person and telephone lines are added only when both the opening and the
            ' closing Bericht tags are found. Otherwise the document has neither line.
            Fase = 19 : TA1 = ZoekInX("<Bericht>", 1, BerLaatste)
            TA2 = ZoekInX("</Bericht>", TA1, BerLaatste)
            If TA1 <> 0 And TA2 <> 0 Then
                Fase = 31 : Z1 = ZoekInX("<ContPers>", TA1, TA2)
                Oude = "Geen contactpersoon gevonden."
                If Z1 > 0 Then Oude = "Contactpersoon :" & Mid(Ber(Z1), P1, P2 - P1)

                Dim txtContact As New RenderText(CP)
                txtContact.Y = "prev.bottom + 2mm"
                With txtContact
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .X = "20mm"
                    .Style.FontBold = False
                    .Text = Oude
                End With
                CP.Body.Children.Add(txtContact)

                ' The telephone lookup uses the same Bericht bounds TA1..TA2. If the tag is
                ' missing, the fallback text is printed instead.
                Z1 = ZoekInX("<TelNr>", TA1, TA2)
                Oude = "Geen telnr gevonden."
                If Z1 > 0 Then Oude = "Telnr :" & Mid(Ber(Z1), P1, P2 - P1)

                Dim txtTelnr As New RenderText(CP)
                txtTelnr.Y = "prev.bottom + 2mm"
                With txtTelnr
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .X = "20mm"
                    .Style.FontBold = False
                    .Text = Oude
                End With
                CP.Body.Children.Add(txtTelnr)


            End If

            Fase = 41 : TA1 = ZoekInX("<TijdvakAangifte>", 1, BerLaatste)
            TA2 = ZoekInX("</TijdvakAangifte>", TA1, BerLaatste)
            Z2 = TA1 - 1
            Z1 = 0
            Do While Z1 < TA2
                ' Z1 and Z2 are not local variables. The table methods read them as the search
                ' range for the current element, so they must hold this element's bounds before
                ' the seven calls below.
                Z1 = ZoekInX("<Inkomstenverhouding", Z2 + 1, TA2)
                Z2 = ZoekInX("</Inkomstenverhouding", Z1, TA2)
                ' Stops when either tag is not found, so an opening tag without a matching closing
                ' tag ends the walk.
                If Z1 = 0 Or Z2 = 0 Then Exit Do

                ' The call order fixes the page order. Each table is placed 7mm below the previous
                ' one and forces a page break after itself, so each element produces seven
                ' consecutive tables, each followed by a page break.
                Call PrintTabelPersoonsgegevens()
                Call PrintTabelAdresgegevens()
                Call PrintTabelDienstbetrekking1()
                Call PrintTabelDienstbetrekking2()
                Call PrintTabelLoon()
                Call PrintTabelPremies()
                Call PrintTabelAwf()
            Loop

            ' STel is reset and then counts up to three Wgf blocks inside the CollectieveAangifte
            ' found between Z1 and Z2. Each next Wgf search starts at the previous D4.
            STel = 0
            D1 = ZoekInX("<CollectieveAangifte", Z1, Z2)
            D2 = ZoekInX("</CollectieveAangifte", Z1, Z2)
            D3 = ZoekInX("<Wgf>", D1, D2)
            D4 = ZoekInX("</Wgf>", D1, D2)
            If D3 <> 0 And D4 <> 0 Then STel = STel + 1

            D3 = ZoekInX("<Wgf>", D4, D2)
            D4 = ZoekInX("</Wgf>", D4, D2)
            If D3 <> 0 And D4 <> 0 Then STel = STel + 1

            D3 = ZoekInX("<Wgf>", D4, D2)
            D4 = ZoekInX("</Wgf>", D4, D2)
            If D3 <> 0 And D4 <> 0 Then STel = STel + 1

            D2 = TA1
            Do
                D1 = ZoekInX("<SaldoCorrectiesVoorgaandTijdvak>", D2, TA2)
                D2 = ZoekInX("</SaldoCorrectiesVoorgaandTijdvak>", D2 + 1, TA2)
                If D1 = 0 Or D2 = 0 Then Exit Do

                STel = STel + 1
            Loop

            ' The employer table comes after all per-employee tables and computes its own bounds
            ' from TA1 and TA2.
            Call PrintTabelwerkgever()


            ' Generate runs only after every text and table has been added to CP.Body, so the
            ' preview shows the complete document.
            CP.Generate()


        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - MaakDoc1" : ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Adds the personal data table for the Inkomstenverhouding spanning Z1..Z2. It also stores the
    ''' &lt;NumIV&gt; value in FigID. Like the other table methods, it depends on PrintDoc1 having
    ''' filled A and AantalA and set Z1 and Z2.
    ''' </summary>
    Public Sub PrintTabelPersoonsgegevens()
        Try
            Fase = 0 : ErBnaam = EmpNr

            Z3 = ZoekInX("<NumIV>", Z1, Z2) : FigID = ""
            If Z3 <> 0 Then FigID = Mid(Ber(Z3), P1, P2 - P1)

            Dim t As New RenderTable(CP)
            Dim Rijen As Integer = AantalA
            Dim Kol1 As Integer = 1
            Dim i As Integer
            Dim j As Integer

            ' New String(Rijen, Kol1) gives bounds 0..Rijen and 0..Kol1. With AantalA = 9 that is
            ' 10 rows × 2 columns: row 0 is the heading and rows 1–9 hold the data.
            Dim tabel As String(,) = New String(Rijen, Kol1) {}

            tabel(0, 0) = "PERSOONSGEGEVENS WERKNEMER"
            tabel(0, 1) = ""

            For i = 1 To AantalA
                ' Each tag is searched only within the current element. A missing tag prints "*",
                ' so the row is still shown and the table keeps a fixed number of rows.
                Z3 = ZoekInX(A(i, 0), Z1, Z2) : Oude = "*"
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

                tabel(i, 0) = A(i, 1) : tabel(i, 1) = Oude
            Next

            With t
                ' Every per-employee table forces a page break after itself.
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"

                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)

                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Left
                ' The heading row is shaded light gray unless the 17th character of WG(40) is "1".
                ' The same test appears in every table method.
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If

                .CellStyle.Padding.All = "0.5mm"
                ' GrowOnly lets rows grow taller to fit long values but never shrink them.
                .RowSizingMode = TableSizingModeEnum.GrowOnly
                .Width = Unit.Auto

                .Cols(0).Width = KolomBreedte : .Cols(1).Width = KolomBreedte

                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                ' Row 0 is marked as a page header, so if the table spans pages, the heading
                ' repeats at the top of each page.
                .RowGroups(0, 1).Header = TableHeaderEnum.Page

                For i = 0 To Rijen
                    For j = 0 To Kol1
                        .Cells(i, j).Text = tabel(i, j)
                    Next
                Next
            End With


            CP.Body.Children.Add(t)


        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - PrintTabelPersoonsgegevens" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the address table for the current Z1..Z2 range, using B and AantalB. It is built the
    ''' same way as the personal data table.
    ''' </summary>
    Public Sub PrintTabelAdresgegevens()
        Try
            Fase = 0 : ErBnaam = EmpNr

            Dim t As New RenderTable(CP)
            Dim Rijen As Integer = AantalB
            Dim Kol1 As Integer = 1
            Dim i As Integer
            Dim j As Integer

            Dim tabel As String(,) = New String(Rijen, Kol1) {}

            tabel(0, 0) = "ADRESGEGEVENS WERKNEMER"
            tabel(0, 1) = ""

            For i = 1 To AantalB
                Z3 = ZoekInX(B(i, 0), Z1, Z2) : Oude = "*"
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

                tabel(i, 0) = B(i, 1) : tabel(i, 1) = Oude
            Next

            With t
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"

                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)

                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Left
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray

                .CellStyle.Padding.All = "0.5mm"
                .RowSizingMode = TableSizingModeEnum.GrowOnly
                .Width = Unit.Auto

                .Cols(0).Width = KolomBreedte : .Cols(1).Width = KolomBreedte

                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = TableHeaderEnum.Page

                For i = 0 To Rijen
                    For j = 0 To Kol1
                        .Cells(i, j).Text = tabel(i, j)
                    Next
                Next
            End With

            CP.Body.Children.Add(t)


        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - PrintTabelAdresgegevens" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the first employment table from C and AantalC. &lt;DatEind&gt; is looked up in a
    ''' narrowed range.
    ''' </summary>
    Public Sub PrintTabelDienstbetrekking1()
        Try
            Fase = 0 : ErBnaam = EmpNr

            Dim t As New RenderTable(CP)
            Dim Rijen As Integer = AantalC
            Dim Kol1 As Integer = 1
            Dim i As Integer
            Dim j As Integer

            Dim tabel As String(,) = New String(Rijen, Kol1) {}

            tabel(0, 0) = "DIENSTBETREKKING 1/2"
            tabel(0, 1) = ""

            For i = 1 To AantalC
                If C(i, 0) = "<DatEind>" Then
                    Z3 = ZoekInX(C(i, 0), Z1, Z3 + 5)
                Else : Z3 = ZoekInX(C(i, 0), Z1, Z2)
                End If
                Oude = "*"
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

                tabel(i, 0) = C(i, 1) : tabel(i, 1) = Oude
            Next

            With t
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"

                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)

                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Left
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray

                .CellStyle.Padding.All = "0.5mm"
                .RowSizingMode = TableSizingModeEnum.GrowOnly
                .Width = Unit.Auto

                .Cols(0).Width = KolomBreedte : .Cols(1).Width = KolomBreedte

                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = TableHeaderEnum.Page

                For i = 0 To Rijen
                    For j = 0 To Kol1
                        .Cells(i, j).Text = tabel(i, j)
                    Next
                Next
            End With

            CP.Body.Children.Add(t)


        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - PrintTabelDienstbetrekking1" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the second employment table from D and AantalD, using the same lookup rules as
    ''' PrintTabelDienstbetrekking1.
    ''' </summary>
    Public Sub PrintTabelDienstbetrekking2()
        Try
            Fase = 0 : ErBnaam = EmpNr

            Dim t As New RenderTable(CP)
            Dim Rijen As Integer = AantalD
            Dim Kol1 As Integer = 1
            Dim i As Integer
            Dim j As Integer

            Dim tabel As String(,) = New String(Rijen, Kol1) {}

            tabel(0, 0) = "DIENSTBETREKKING 2/2"
            tabel(0, 1) = ""

            For i = 1 To AantalD
                If D(i, 0) = "<DatEind>" Then
                    Z3 = ZoekInX(D(i, 0), Z1, Z3 + 5)
                Else : Z3 = ZoekInX(D(i, 0), Z1, Z2)
                End If
                Oude = "*"
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

                tabel(i, 0) = D(i, 1) : tabel(i, 1) = Oude
            Next

            With t
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"

                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)

                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Left
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray

                .CellStyle.Padding.All = "0.5mm"
                .RowSizingMode = TableSizingModeEnum.GrowOnly
                .Width = Unit.Auto

                .Cols(0).Width = KolomBreedte : .Cols(1).Width = KolomBreedte

                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = TableHeaderEnum.Page

                For i = 0 To Rijen
                    For j = 0 To Kol1
                        .Cells(i, j).Text = tabel(i, j)
                    Next
                Next
            End With

            CP.Body.Children.Add(t)


        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - PrintTabelDienstbetrekking2" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the wage table from E and AantalE. Unlike the first four tables, it aligns the text of
    ''' both columns to the right.
    ''' </summary>
    Public Sub PrintTabelLoon()
        Try
            Fase = 0 : ErBnaam = EmpNr

            Dim t As New RenderTable(CP)
            Dim Rijen As Integer = AantalE
            Dim Kol1 As Integer = 1
            Dim i As Integer
            Dim j As Integer

            Dim tabel As String(,) = New String(Rijen, Kol1) {}

            tabel(0, 0) = "LOON"
            tabel(0, 1) = ""

            For i = 1 To AantalE
                Z3 = ZoekInX(E(i, 0), Z1, Z2) : Oude = "*"
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

                tabel(i, 0) = E(i, 1) : tabel(i, 1) = Oude
            Next

            With t
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"

                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)

                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right

                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray

                .CellStyle.Padding.All = "0.5mm"
                .RowSizingMode = TableSizingModeEnum.GrowOnly
                .Width = Unit.Auto

                .Cols(0).Width = KolomBreedte : .Cols(1).Width = KolomBreedte

                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = TableHeaderEnum.Page

                For i = 0 To Rijen
                    For j = 0 To Kol1
                        .Cells(i, j).Text = tabel(i, j)
                    Next
                Next
            End With

            CP.Body.Children.Add(t)


        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - PrintTabelLoon" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the premiums table from F and AantalF, with both columns right-aligned.
    ''' </summary>
    Public Sub PrintTabelPremies()
        Try
            Fase = 0 : ErBnaam = EmpNr

            Dim t As New RenderTable(CP)
            Dim Rijen As Integer = AantalF
            Dim Kol1 As Integer = 1
            Dim i As Integer
            Dim j As Integer

            Dim tabel As String(,) = New String(Rijen, Kol1) {}

            tabel(0, 0) = "PREMIES"
            tabel(0, 1) = ""

            For i = 1 To AantalF
                Z3 = ZoekInX(F(i, 0), Z1, Z2) : Oude = "*"
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

                tabel(i, 0) = F(i, 1) : tabel(i, 1) = Oude
            Next

            With t
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"

                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)

                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right

                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray

                .CellStyle.Padding.All = "0.5mm"
                .RowSizingMode = TableSizingModeEnum.GrowOnly
                .Width = Unit.Auto

                .Cols(0).Width = KolomBreedte : .Cols(1).Width = KolomBreedte

                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = TableHeaderEnum.Page

                For i = 0 To Rijen
                    For j = 0 To Kol1
                        .Cells(i, j).Text = tabel(i, j)
                    Next
                Next
            End With

            CP.Body.Children.Add(t)


        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - PrintTabelPremies" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the AWf table from G and AantalG, with both columns right-aligned. It is the last table
    ''' in each Inkomstenverhouding.
    ''' </summary>
    Public Sub PrintTabelAwf()
        Try
            Fase = 0 : ErBnaam = EmpNr

            Dim t As New RenderTable(CP)
            Dim Rijen As Integer = AantalG
            Dim Kol1 As Integer = 1
            Dim i As Integer
            Dim j As Integer

            Dim tabel As String(,) = New String(Rijen, Kol1) {}

            tabel(0, 0) = "AWf"
            tabel(0, 1) = ""

            For i = 1 To AantalG
                Z3 = ZoekInX(G(i, 0), Z1, Z2) : Oude = "*"
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

                tabel(i, 0) = G(i, 1) : tabel(i, 1) = Oude
            Next

            With t
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"

                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)

                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Right

                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray

                .CellStyle.Padding.All = "0.5mm"
                .RowSizingMode = TableSizingModeEnum.GrowOnly
                .Width = Unit.Auto

                .Cols(0).Width = KolomBreedte : .Cols(1).Width = KolomBreedte

                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = TableHeaderEnum.Page

                For i = 0 To Rijen
                    For j = 0 To Kol1
                        .Cells(i, j).Text = tabel(i, j)
                    Next
                Next
            End With

            CP.Body.Children.Add(t)


        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - PrintTabelAWf" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the employer summary table. Its rows are not fixed: the code fills a working array
    ''' row by row, counting with teller, and at the end Rijen becomes teller and row 0 receives the
    ''' heading. The values come from the CollectieveAangifte block between TA1 and TA2, from up to
    ''' four Wgf blocks, and from each SaldoCorrectiesVoorgaandTijdvak block. &lt;TotGen&gt; is read
    ''' last.
    ''' </summary>
    Public Sub PrintTabelwerkgever()
        Try
            Fase = 0 : ErBnaam = EmpNr

            Dim t As New RenderTable(CP)

            Dim Kol1 As Integer
            Dim i As Integer
            Dim j As Integer
            Dim Rijen As Integer = 38 + STel

            ' The working array has fixed bounds 0..1000 by 0..2. Only columns 0 and 1, and rows
            ' 0..teller, are copied into the table.
            Dim tabel(1000, 2) As String
            Dim teller As Integer = 0

            ' D1 and D2 are recomputed here within TA1..TA2, replacing whatever PrintDoc1 left in
            ' them.
            D1 = ZoekInX("<CollectieveAangifte", TA1, TA2)
            D2 = ZoekInX("</CollectieveAangifte", TA1, TA2)
            ' The total rows always appear. A missing tag prints "*".
            Z3 = ZoekInX("<TotLnSV>", D1, D2) : Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

            teller = teller + 1
            tabel(teller, 0) = "Totaal SVW-loon" : tabel(teller, 1) = Oude

            Z3 = ZoekInX("<TotLnLbPh>", D1, D2) : Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

            teller = teller + 1
            tabel(teller, 0) = "Totaal loon voor de loonheffing" : tabel(teller, 1) = Oude

            Z3 = ZoekInX("<PrLnUFO>", D1, D2) : Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

            teller = teller + 1
            tabel(teller, 0) = "Totaal premieloon Ufo" : tabel(teller, 1) = Oude


            Z3 = ZoekInX("<TotWghZvw>", D1, D2) : Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

            teller = teller + 1
            tabel(teller, 0) = "Totaal werkgeversverg. Zvw" : tabel(teller, 1) = Oude

            ' The first Wgf block adds its Risicopremiegroep, premium wage and sector premium rows
            ' only for tags that are present. An absent tag adds no row at all, rather than a "*".
            D3 = ZoekInX("<Wgf>", D1, D2)
            D4 = ZoekInX("</Wgf>", D1, D2)
            If D3 <> 0 And D4 <> 0 Then
                Z3 = ZoekInX("<RisGrp>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)

                    teller = teller + 1
                    tabel(teller, 0) = "Risicopremiegroep" : tabel(teller, 1) = Oude
                End If

                Z3 = ZoekInX("<PrLnWgf>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)

                    teller = teller + 1
                    tabel(teller, 0) = "Premieloon Sectorpr" : tabel(teller, 1) = Oude
                End If

                Z3 = ZoekInX("<PrWgf>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)

                    teller = teller + 1
                    tabel(teller, 0) = "Sectorpremie" : tabel(teller, 1) = Oude
                End If

            End If

            ' Each further Wgf block is searched from the previous D4. D4 is updated only when a
            ' new opening tag is found, so if there is no next block, D3 is 0 and the block is
            ' skipped.
            D3 = ZoekInX("<Wgf>", D4, D2)
            If D3 <> 0 Then D4 = ZoekInX("</Wgf>", D3, D2)
            If D3 <> 0 And D4 <> 0 Then
                Z3 = ZoekInX("<RisGrp>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)

                    teller = teller + 1
                    tabel(teller, 0) = "Risicopremiegroep" : tabel(teller, 1) = Oude
                End If

                Z3 = ZoekInX("<PrLnWgf>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)

                    teller = teller + 1
                    tabel(teller, 0) = "Premieloon Sectorpr" : tabel(teller, 1) = Oude
                End If

                Z3 = ZoekInX("<PrWgf>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)

                    teller = teller + 1
                    tabel(teller, 0) = "Sectorpremie" : tabel(teller, 1) = Oude
                End If

            End If

            D3 = ZoekInX("<Wgf>", D4, D2)
            If D3 <> 0 Then D4 = ZoekInX("</Wgf>", D3, D2)
            If D3 <> 0 And D4 <> 0 Then
                Z3 = ZoekInX("<RisGrp>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)

                    teller = teller + 1
                    tabel(teller, 0) = "Risicopremiegroep" : tabel(teller, 1) = Oude
                End If

                Z3 = ZoekInX("<PrLnWgf>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)

                    teller = teller + 1
                    tabel(teller, 0) = "Premieloon Sectorpr" : tabel(teller, 1) = Oude
                End If

                Z3 = ZoekInX("<PrWgf>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)

                    teller = teller + 1
                    tabel(teller, 0) = "Sectorpremie" : tabel(teller, 1) = Oude
                End If

            End If

            D3 = ZoekInX("<Wgf>", D4, D2)
            If D3 <> 0 Then D4 = ZoekInX("</Wgf>", D3, D2)
            If D3 <> 0 And D4 <> 0 Then
                Z3 = ZoekInX("<RisGrp>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)

                    teller = teller + 1
                    tabel(teller, 0) = "Risicopremiegroep" : tabel(teller, 1) = Oude
                End If

                Z3 = ZoekInX("<PrLnWgf>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)

                    teller = teller + 1
                    tabel(teller, 0) = "Premieloon Sectorpr" : tabel(teller, 1) = Oude
                End If

                Z3 = ZoekInX("<PrWgf>", D3, D4)
                If Z3 <> 0 Then
                    Oude = Mid(Ber(Z3), P1, P2 - P1)

                    teller = teller + 1
                    tabel(teller, 0) = "Sectorpremie" : tabel(teller, 1) = Oude
                End If

            End If

            ' The collective totals again always get a row, with "*" when their tag is missing.
            Z3 = ZoekInX("<PrAWF>", D1, D2) : Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

            teller = teller + 1
            tabel(teller, 0) = "Totaal premie WW-Awf" : tabel(teller, 1) = Oude

            Z3 = ZoekInX("<PrWAOAof>", D1, D2) : Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

            teller = teller + 1
            tabel(teller, 0) = "Totaal basispremie WAO" : tabel(teller, 1) = Oude

            Z3 = ZoekInX("<TotPrGediffWhk>", D1, D2) : Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

            teller = teller + 1
            tabel(teller, 0) = "Totaal Whk" : tabel(teller, 1) = Oude

            ' Rows with a single space in both columns act as blank separators between groups.
            teller = teller + 1
            tabel(teller, 0) = " " : tabel(teller, 1) = " "

            Z3 = ZoekInX("<EHPubUitk>", D1, D2) : Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

            teller = teller + 1
            tabel(teller, 0) = "Eindh Publ uitkeringen" : tabel(teller, 1) = Oude

            Z3 = ZoekInX("<EHVUT>", D1, D2) : Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

            teller = teller + 1
            tabel(teller, 0) = "Eindh Vut en pensioen" : tabel(teller, 1) = Oude

            Z3 = ZoekInX("<EhOvsFrfWrkkstrg>", D1, D2) : Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

            teller = teller + 1
            tabel(teller, 0) = "Eindh Werkkostenreg" : tabel(teller, 1) = Oude

            Z3 = ZoekInX("<EHGebrAuto>", D1, D2) : Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

            teller = teller + 1
            tabel(teller, 0) = "Eindh Bestelauto" : tabel(teller, 1) = Oude

            teller = teller + 1
            tabel(teller, 0) = " " : tabel(teller, 1) = " "

            Z3 = ZoekInX("<AVZeev>", D1, D2) : Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

            teller = teller + 1
            tabel(teller, 0) = "Afdrachtverm Zeevaart" : tabel(teller, 1) = Oude

            Z3 = ZoekInX("<VrlAVSO>", D1, D2) : Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

            teller = teller + 1
            tabel(teller, 0) = "Afdrachtverm Speur en Ontw." : tabel(teller, 1) = Oude

            teller = teller + 1
            tabel(teller, 0) = " " : tabel(teller, 1) = " "

            Z3 = ZoekInX("<IngLbPh>", D1, D2) : Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

            teller = teller + 1
            tabel(teller, 0) = "Ingehouden loonheffing" : tabel(teller, 1) = Oude

            teller = teller + 1
            tabel(teller, 0) = " " : tabel(teller, 1) = " "

            Z3 = ZoekInX("<TotTeBet>", D1, D2) : Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

            teller = teller + 1
            tabel(teller, 0) = "Totaal te betalen" : tabel(teller, 1) = Oude

            teller = teller + 1
            tabel(teller, 0) = " " : tabel(teller, 1) = " "

            ' Adds one row per correction block, moving through the blocks the same way PrintDoc1
            ' counts them.
            D2 = TA1

            Do
                D1 = ZoekInX("<SaldoCorrectiesVoorgaandTijdvak>", D2, TA2)
                D2 = ZoekInX("</SaldoCorrectiesVoorgaandTijdvak>", D2 + 1, TA2)

                If D1 = 0 Or D2 = 0 Then Exit Do

                Oude = ""
                Z3 = ZoekInX("<DatAanvTv>", D1, D2)
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

                Z3 = ZoekInX("<DatEindTv>", D1, D2)
                ' The label is built from the block's own period. For example, start "2020-01-01"
                ' and end "2020-01-31" give "Corr 2020-01-01 tm 2020-01-31". Without <DatEindTv>,
                ' the label is the bare start date.
                If Z3 <> 0 Then Oude = "Corr " & Oude & " tm " & Mid(Ber(Z3), P1, P2 - P1)

                teller = teller + 1
                tabel(teller, 0) = Oude

                Z3 = ZoekInX("<Saldo>", D1, D2)
                If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)
                tabel(teller, 1) = Oude
            Loop

            teller = teller + 1
            tabel(teller, 0) = " " : tabel(teller, 1) = " "

            ' <TotGen> is searched in the whole TijdvakAangifte (TA1..TA2), not only in the
            ' CollectieveAangifte block.
            Z3 = ZoekInX("<TotGen>", TA1, TA2) : Oude = "*"
            If Z3 <> 0 Then Oude = Mid(Ber(Z3), P1, P2 - P1)

            teller = teller + 1
            tabel(teller, 0) = "Totaal generaal" : tabel(teller, 1) = Oude

            ' The table gets rows 0..teller. Row 0 is written only now because its index was kept
            ' free while the rows were counted.
            Rijen = teller
            Kol1 = 1

            tabel(0, 0) = "WERKGEVER"
            tabel(0, 1) = ""

            With t
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = AlignVertEnum.Center
                ' Labels are left-aligned and amounts right-aligned. This table has no BreakAfter,
                ' so nothing forces a page break after it.
                .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
                .Cols(1).Style.TextAlignHorz = AlignHorzEnum.Right
                If Mid(WG(40), 17, 1) <> "1" Then .Rows(0).Style.BackColor = Color.LightGray
                .CellStyle.Padding.All = "0.5mm"
                .RowSizingMode = TableSizingModeEnum.GrowOnly
                .Width = Unit.Auto
                .Cols(0).Width = KolomBreedte : .Cols(1).Width = KolomBreedte
                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = TableHeaderEnum.Page

                ' Copies rows 0..Rijen and columns 0..1 of the working array into the table cells.
                For j = 0 To Rijen
                    For i = 0 To Kol1
                        .Cells(j, i).Text = tabel(j, i)
                    Next
                Next

            End With
            CP.Body.Children.Add(t)


        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - PrintTabelWerkgever" : ErPres()
        End Try
    End Sub

    Private Sub cmdTerug_Click(sender As System.Object, e As System.EventArgs) Handles cmdTerug.Click
        Try
            ' Closes the form. The generated document is not printed or exported.
            Fase = 0 : ErBnaam = "" : Me.Close()

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa - cmdTerug_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Exports the document to a PDF in the employer's folder, writes a mail request with that PDF
    ''' attached and addressed to WG(10), and starts SyteRex.exe with the login name.
    ''' </summary>
    Private Sub cmdEmail_Click(sender As System.Object, e As System.EventArgs) Handles cmdEmail.Click
        Try
            Fase = 0 : ErBnaam = ""


            Dim BestandsNaam As String
            Dim mailLijst As New List(Of SelnoDor.objMailGegevens)
            Dim mail As New SelnoDor.objMailGegevens

            Fase = 10

            ' The file name is built from Pad and WgNr. For example, with Pad "D:\Data\" and WgNr
            ' "12", the PDF is written to "D:\Data\12\LMail12WebLA.pdf".
            BestandsNaam = Pad & WgNr & "\LMail" & WgNr & "WebLA.pdf"
            CP.Export(BestandsNaam, True)

            mail.Email = WG(10)
            mail.Onderwerp = "Details webloonaangifte"
            ' The body text is "Bijgaand uw " followed by the subject in lower case.
            mail.BodyTekst = "Bijgaand uw " & mail.Onderwerp.ToLower
            mail.listAttachments.Add(BestandsNaam)
            mail.CheckBijlages()
            mailLijst.Add(mail)
            ' The mail list is written before SyteRex.exe is started, so the program finds the
            ' request and attachment when it runs. Both use the same login name.
            mail.WriteFile(mailLijst, SelnoDor.objMailGegevens.eOptie.MetBijlage, gebruiker.loginNaam)

            Fase = 30
            ErBnaam = Pad & "SyteRex.exe"
            ' The process is started with gebruiker.loginNaam as its argument, the same name under
            ' which WriteFile stored the request.
            Process.Start(ErBnaam, gebruiker.loginNaam)


        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrWebLa-cmd_Email_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmdPrint_Click(sender As Object, e As System.EventArgs) Handles cmdPrint.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Shows the wait cursor and disables the button. Refresh repaints the form before the
            ' blocking CP.Print call, so the user sees both changes and cannot start a second
            ' print.
            Cursor = Cursors.WaitCursor
            cmdPrint.Enabled = False
            Refresh()

            CP.Print()
            Cursor = Cursors.Default
            cmdPrint.Enabled = True


        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrwebLa - CmdPrint_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmdSetup_Click(sender As System.Object, e As System.EventArgs) Handles cmdSetup.Click
        Try
            ' Same pattern as cmdPrint: wait cursor, disabled button and a repaint around the
            ' blocking CP.PrintDialog call, restored when it returns.
            Cursor = Cursors.WaitCursor
            cmdSetup.Enabled = False
            Refresh()
            CP.PrintDialog()
            Cursor = Cursors.Default
            cmdSetup.Enabled = True

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPrwebLa - CmdSetup_Click" : ErPres()
        End Try
    End Sub

    Private Sub CmdEinde_Click(sender As System.Object, e As System.EventArgs) Handles CmdEinde.Click
    End Sub
End Class
