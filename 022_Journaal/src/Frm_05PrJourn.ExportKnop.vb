' Handles the journal form's export button. It checks that an accounting package is chosen, lets
' the user pick the export file starting from the path stored in BHP(2), and warns when a period
' already has a booked journal entry. It can also ask for a line description, then calls
' Vastleggen to record the booking and XBoekHoudPakketExport to write the file. State is shared
' through module-level values such as BHP, Fase, Oude, Keuze and the period bounds Pvan and Ptm.
' XXSyntess formats one comma-separated export line into ExpRegel from the totals in Aa, and
' SetToolTips fills in the button hints.
Imports System.IO
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

    Private Sub SetToolTips()
        Dim CallerToolTip As New ToolTip
        Try
            Fase = 0
            ErBnaam = ""
            ' In VB a Nothing string compares equal to an empty one, so the printer name is shown
            ' only when it is non-empty and not "0".
            If instellingen.printerNaam <> Nothing And instellingen.printerNaam <> "0" Then
                CallerToolTip.SetToolTip(cmd_Print, "Print naar " & instellingen.printerNaam)
            Else
                CallerToolTip.SetToolTip(cmd_Print, "Print")
            End If
            CallerToolTip.SetToolTip(cmd_Setup, "Printerkeuze en aantal")
            CallerToolTip.SetToolTip(cmd_PDF, "Maak pdf-bestand")
            CallerToolTip.SetToolTip(cmd_Email, "E-mail deze print als pdf-bijlage")
            CallerToolTip.SetToolTip(cmd_Terug, "Terug")
            CallerToolTip.SetToolTip(Cmd_Einde, "Einde")
            CallerToolTip.SetToolTip(CmdExport, "Exporteer boekingen naar boekhoudpakket: " & BHP(1))
            CallerToolTip.SetToolTip(CmdBoek, "Boeken: LogiSal onthoudt deze journaalpost zodat u later eventueel een aanvullende kunt maken.")
        Catch ex As Exception
            ErModule = "JournaaL(dn) - FrmPrJournaal - SetToolTips"
            ErPres()
        End Try
    End Sub
    Private Sub CmdExport_Click(sender As System.Object, e As System.EventArgs) Handles CmdExport.Click
        Try
            ErBnaam = ""
            Fase = 2
            ' Export stops here when no package is set, so nothing is recorded or written.
            If BHP(1) = "Geen" Then
                Oude = "U geeft aan te willen exporteren maar er is nog geen boekhoudpakket gekozen."
                Oude = Oude & Environment.NewLine
                Oude = Oude & "Sluit eerst deze module af."
                Oude = Oude & Environment.NewLine
                Oude = Oude & "Ga naar WERKGEVER, tab EXPORT en kies daar een boekhoudpakket."
                MessKop = "Export Boekhoudpakket niet mogelijk."
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Fase = 43
            Dim a As Integer
            Dim string1 As String = ""
            Dim string2 As String = ""
            string1 = BHP(2)
            ' Splits BHP(2) at its last backslash. For C:\exp\jp.csv the loop finds positions 3
            ' and 7, so string1 becomes C:\exp\ and string2 becomes jp.csv. If there is no
            ' backslash, string1 keeps the whole value and string2 stays empty.
            a = InStr(BHP(2), "\", CompareMethod.Binary)
            If a > 0 Then
                Dim apos As Integer
                apos = a
                Do
                    Dim nextpos As Integer
                    nextpos = InStr(a + 1, BHP(2), "\", CompareMethod.Binary)
                    If nextpos > apos Then
                        apos = nextpos
                    End If
                    a = nextpos
                Loop While a > 0
                string1 = Microsoft.VisualBasic.Left(string1, apos)
                string2 = Microsoft.VisualBasic.Right(BHP(2), Len(BHP(2)) - Len(string1))
            End If
            Fase = 801
            ' A missing folder is cleared so the dialog opens at its default location; the user is
            ' only informed, not stopped.
            If Directory.Exists(string1) = False Then
                string1 = ""
                Oude = "Pad fout: "
                Oude = Oude & Environment.NewLine & "Pad = " & BHP(2)
                Oude = Oude & Environment.NewLine & "U kunt zelf een opslaglocatie kiezen."
                System.Windows.Forms.MessageBox.Show((Oude))
            End If
            Fase = 802
            CD1.Title = "Journaalboeking opslaan als "
            CD1.InitialDirectory = string1
            CD1.FileName = string2
            ' The filter follows the extension of the stored path, so a package configured for XML
            ' or TXT only offers that file type.
            If UCase(Microsoft.VisualBasic.Right(BHP(2), 3)) = "XML" Then
                CD1.Filter = "XML bestanden (*.XML)|*.xml"
            ElseIf UCase(Microsoft.VisualBasic.Right(BHP(2), 3)) = "TXT" Then
                CD1.Filter = "TXT bestanden (*.TXT)|*.txt"
            Else
                CD1.Filter = "CSV bestanden (*.CSV)|*.csv| TXT bestanden (*.TXT)|*.txt | ASC bestanden (*.ASC)|*.asc"
            End If
            ' Cancelling leaves BHP(2) unchanged and records nothing.
            If CD1.ShowDialog() <> DialogResult.OK Then Exit Sub
            Fase = 803
            ' The chosen file replaces the stored path, so the next export starts from it.
            BHP(2) = (CD1.FileName)
            Fase = 5
            ' When Keuze is 1, only the current period is checked; otherwise the existing Pvan to
            ' Ptm range is used.
            If Keuze = 1 Then       '=1 is periode, =0 is tm datum
                Pvan = TijdVakPerNr
                Ptm = TijdVakPerNr
            End If
            Fase = 6
            Dim xPer As Integer
            For xPer = Pvan To Ptm
                Fase = xPer
                ' Supplementary journal entries skip the duplicate-period check.
                If Aanv = True Then GoTo Volgperiodeexp
                Fout = 0   'nu wordt gekeken of er al van deze periode een boeking heeft plaatsgevonden
                For i As Integer = 1 To JRNlaatste
                    ' Index entries hold the period number in characters 7 and 8, and shorter
                    ' entries are skipped. A non-numeric value there throws and ends in ErPres.
                    If Len(index(i)) <= 6 Then GoTo Volgex
                    If Convert.ToInt32(Microsoft.VisualBasic.Mid(index(i), 7, 2)) = xPer Then    'periode uit index-tag
                        Fout = 1
                        Exit For
                    End If
Volgex:
                Next i
                If Fout = 1 Then
                    Oude = "Er is al een geboekte jp van deze periode."
                    Oude = Oude & Environment.NewLine
                    Oude = Oude & "U heeft niet gekozen voor AANVULLENDE jp in het vorige scherm dus dit is jp van alle boekingen in deze periode."
                    Oude = Oude & Environment.NewLine
                    Oude = Oude & "Wij adviseren niet te boeken en een aanvullende jp te maken of eerst via Historie te kijken wat er al geboekt is."
                    Oude = Oude & Environment.NewLine
                    Oude = Oude & "U kunt ook kiezen voor WEL boeken en hierna via Historie de eerdere boeking(en) verwijderen."
                    Oude = Oude & Environment.NewLine
                    Oude = Oude & "Weet u zeker dat u wilt boeken?"
                    MessKop = "LogiSal Journaal"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    ' Answering No aborts the whole export before anything is recorded; Yes moves
                    ' on to the next period.
                    If Antw = DialogResult.No Then Exit Sub
                End If
Volgperiodeexp:
            Next xPer
            Fase = 71
            ' Mode 2 replaces BHP(6) with the typed text. An empty answer leaves it empty, which
            ' XXSyntess treats as a request for the automatic description. Bhp6Was2 records that
            ' the mode was switched.
            If Val(BHP(6)) = 2 Then       'er is voor ieder boekstuk een aparte omschrijving opgevraagd/gekozen
                Oude = "U heeft ervoor gekozen om de omschrijving van de boekregel in het exportbestand per keer op te geven."
                Oude = Oude & Environment.NewLine
                Oude = Oude & "Geef hieronder de omschrijving van de boekregel op:"
                MessBody = Oude
                MessKop = "LogiSal Omschrijving"
                InpBoxDefault = ""
                InpBoxAntw = Interaction.InputBox(MessBody, MessKop, InpBoxDefault)
                If InpBoxAntw = "" Then InpBoxAntw = InpBoxDefault
                BHP(6) = InpBoxAntw
                Bhp6Was2 = True
            End If
            If UCase(BHP(1)) = "YUKI" Then
                Yukikvk = WG(20)
            End If
            Fase = 75
            PerPr = xPer
            ' Recording happens before exporting, and if Vastleggen reports an error no file is
            ' written.
            Call Vastleggen()
            If VastleggenFout Then Exit Sub
            Fase = 73
            Call XBoekHoudPakketExport()

            Fase = 77
            Oude = "Export is gemaakt en journaal is geboekt. U kunt het journaal inzien/verwijderen via Historie."
            MessKop = "LogiSal Journaal"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' When BHP(7) equals 1, the form closes after a successful export.
            If Convert.ToInt32(BHP(7)) = 1 Then Close()
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - CmdExport_Click"
            ErPres()
        End Try
    End Sub
    Private Sub Frm_05PrJourn_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            ' Errors while bringing the form forward are ignored.
            Me.BringToFront()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds one comma-separated export line into ExpRegel for cost type xT, entry xY and period
    ''' xPerPr. The fields are code, xY, date, description, absolute amount and a C/D marker,
    ''' followed by a trailing comma.
    ''' </summary>
    Public Sub XXSyntess(xPerPr As Integer, xT As Integer, xY As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim s As String = ""
            ' The code taken from grt is cut to the length held in BHP(3).
            Fase = 6
            'Cijfercode-kostensoort to journaal
            s = s & Microsoft.VisualBasic.Left(grt(xT), Convert.ToInt32(BHP(3)))
            s = s & ","
            Fase = 8
            Oude = xY.ToString
            s = s & Oude & ","
            Fase = 10
            ' Keuze 0 uses the date listed for the period in PerList; any other value uses the
            ' chosen date DDtm.
            If Keuze = 0 Then
                Oude = ConvertDateToString(PerList(xPerPr), 2)
            Else
                Oude = ConvertDateToString(DDtm, 2)
            End If
            s = s & Oude & ","
            'Omschrijving
            Fase = 14
            ' BHP(6) selects the description. 0 or empty builds one from the cost type, 1 gives a
            ' fixed text, and anything else is used literally. Commas become spaces so the field
            ' count stays fixed.
            If BHP(6) = "0" Or BHP(6) = "" Then '=0 is de omschrijving wordt automatisch samengesteld
                Fase = 1025
                Oude = MaakOmschrijving(grt(xT))
            ElseIf BHP(6) = "1" Then
                Fase = 1030
                Oude = "Salaris LogiSal"
            Else
                Fase = 1031
                Oude = BHP(6)
            End If
            s = s & Oude.Replace(",", " ") & ","
            'Bedrag
            Fase = 16
            Getal = Aa(xY, xT, xPerPr)
            Oude = Bedrag(Getal)
            ' The sign moves to the next field. A formatted amount such as -125,50 becomes 125.50
            ' here and gets C, while a positive amount gets D.
            s = s & Oude.replace(",", ".").replace("-", "") & ","

            Fase = 18
            ' A zero amount counts as debit.
            If Aa(xY, xT, xPerPr) < 0 Then
                Oude = "C"
            Else
                Oude = "D"
            End If
            s = s & Oude & ","

            s = s & ""
            ExpRegel = s
            s = ""
            Fase = 99
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - XXSyntess"
            ErPres()
        End Try
    End Sub

End Class
