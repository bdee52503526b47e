' Works out the start dates used for an income-period return and finishes the log form once it is
' first shown. DatumAanvangInkomstenPeriode starts from the period's first day in LaTV. It may
' replace that with a date from SL, the day after the previous booking, or a later employment
' start, then prefers Did when it falls inside the period. It returns the result as yyyy-MM-dd and
' stores a day-first copy in DatEersteDag. The class-wide fields Oude and Getal are reused as
' scratch space across these methods, and Fase records how far the date logic has got.
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the start date as yyyy-MM-dd, or an empty string after any exception.
    ''' </summary>
    Public Function DatumAanvangInkomstenPeriode(ByVal daEN As Integer, ByVal daGTV As Integer) As String
        ' aangepast in 2023, verval uitzondering op de vorige maand sluitdatum
        Dim DaAIP As String = ""
        Try
            SelnoDor.GeneralFunctions.Fase = 701
            Dim DaAangekomen As Boolean = False
            Dim DaAGTV As String = ""
            If EmpNr = "0020" Then
                Oude = ""
            End If
            ' dDatAlid begins as the first day of period daGTV; LaTV(daGTV, 1) is later used as
            ' that period's last day.
            Dim dDatAlid As String = LaTV(daGTV, 0)
            ' Tijdvak codes 40 through 54 set Oude to "VWK", but a filled-in date in SL(11, 1)
            ' other than "04/01/2016" clears it again.
            If Val(TijdvakcodeDezeAangifte) > 39 And Val(TijdvakcodeDezeAangifte) < 55 Then
                Oude = "VWK"
                If SL(11, 1).Trim <> "" And IsDate(SL(11, 1)) Then
                    ' 04012016 geldt alleen voor 2016
                    If SL(11, 1) <> "04/01/2016" Then
                        Oude = ""
                    End If
                End If
            End If
            ' Unless that exception holds, the start is replaced by the first source available:
            ' the SL(11, 1) date, then the day after the previous booking, then the employment
            ' start if it is later.
            If Not (Oude = "VWK" And LaTV(daGTV, 0) = "01/01/" & ditJaar.ToString And dDatAlid = "01/01/2016") Then
                If SL(11, 1).Trim <> "" And IsDate(SL(11, 1)) Then
                    dDatAlid = SL(11, 1)
                ElseIf DatumEindVoorgaandeBoeking <> "" Then
                    dDatAlid = DatumEindVoorgaandeBoeking
                    Dim DenDag As Date = CDatum(dDatAlid, "00/00/0000")
                    DenDag = DenDag.AddDays(1)
                    ' Builds dd-MM-yyyy with zero padding, e.g. a previous end of 31/12/2022 gives
                    ' "01-01-2023", so the later slicing by character position still finds day,
                    ' month and year.
                    dDatAlid = DenDag.Day.ToString
                    If dDatAlid.Length = 1 Then dDatAlid = "0" & dDatAlid
                    If DenDag.Month.ToString.Length = 1 Then
                        dDatAlid = dDatAlid & "-" & "0" & DenDag.Month.ToString
                    Else
                        dDatAlid = dDatAlid & "-" & DenDag.Month.ToString
                    End If
                    dDatAlid = dDatAlid & "-" & DenDag.Year.ToString
                Else
                    Dim oDatIK As String = DatumAanvangInkVerhoudingEmp(daEN, daGTV)
                    ' Getal is negative when oDatIK lies after dDatAlid; oDatIK is read as
                    ' year-first, so "2023-03-15" becomes "15/03/2023".
                    Getal = DateDiff("d", CDatum(oDatIK, "00/00/0000"), dDatAlid)
                    If Getal < 0 Then
                        dDatAlid = oDatIK.Substring(8, 2) & "/" & oDatIK.Substring(5, 2) & "/" & oDatIK.Substring(0, 4)
                    End If
                End If
            End If
            DaAGTV = ""
            SelnoDor.GeneralFunctions.Fase = 702
            DaAangekomen = True
            ' Did(daEN, daGTV) is used only when it lies on or after dDatAlid and on or before
            ' LaTV(daGTV, 1); otherwise dDatAlid is used.
            Getal = DateDiff("d", CDatum(Did(daEN, daGTV), "00/00/0000"), CDatum(dDatAlid, "00/00/0000"))
            If Getal > 0 Then
                DaAangekomen = False
            End If
            SelnoDor.GeneralFunctions.Fase = 703
            If DaAangekomen Then
                Getal = DateDiff("d", CDatum(Did(daEN, daGTV), "00/00/0000"), CDatum(LaTV(daGTV, 1), "00/00/0000"))
                If Getal < 0 Then
                    DaAangekomen = False
                End If
            End If
            SelnoDor.GeneralFunctions.Fase = 705
            If DaAangekomen Then
                ' Turns a day-first date into year-first by position, e.g. "05/02/2023" becomes
                ' "2023-02-05"; DatEersteDag keeps the day-first form.
                DaAGTV = Strings.Right(Did(daEN, daGTV), 4) & "-" & Mid(Did(daEN, daGTV), 4, 2) & "-" & Strings.Left(Did(daEN, daGTV), 2)
                DatEersteDag = Did(daEN, daGTV)
            Else
                DaAGTV = Strings.Right(dDatAlid, 4) & "-" & Mid(dDatAlid, 4, 2) & "-" & Strings.Left(dDatAlid, 2)
                DatEersteDag = dDatAlid
            End If
            DaAIP = DaAGTV.Replace("/", "-")
        Catch ex As Exception
            ErModule = "APGolp - FrmLog3 - DatumAanvangInkomstenPeriode" : ErPres()
            DaAIP = ""
        End Try
        Return DaAIP
    End Function

    Private Sub Frm5Log3_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Act2Gedaan makes the body run only on the first Shown event.
            If Not Act2Gedaan Then
                Act2Gedaan = True

                Log3Actief()

                SelnoDor.GeneralFunctions.Fase = 512
                cmdOK.Enabled = True : CmdTerug.Enabled = True

                LTe = "Klaar. Klik op volgende voor een print op scherm." : LL.Items.Add(LTe) : LL.SelectedIndex = LL.Items.Count - 1
                PB1.Value = PB1.Maximum : Me.Refresh()
                cmdOK.Enabled = True : cmdX.Enabled = True
                ' With fatal errors the message depends on JopBel; suspected errors are only
                ' reported when JopBel is off.
                If FataalFout Then
                    If JopBel Then
                        ' Oude, also used in the date logic, serves here as the buffer for the
                        ' message text.
                        Oude = "Er zijn fatale fouten geconstateerd bij Werkgever " & WgNaam : Oude &= vbCr
                        Oude &= "Het bestand met de jaarloonopgaaf wordt NIET gemaakt." : Oude &= vbCr
                        Oude &= "Klik op VOLGENDE. Onderaan de print vindt u de foutmeldingen." : Oude &= vbCr
                        Oude &= "Sluit daarna met X het printscherm en LogiSal gaat verder met dit proces." : Oude &= vbCr
                        Oude &= "Als u op EINDE klikt wordt het proces afgebroken en worden eventuele volgende werkgevers niet meer gedaan."

                        MessKop = "Aangifte niet goed" : MessBody = Oude : Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        Oude = "Er zijn fatale fouten geconstateerd. Het xml-bestand kan NIET worden gemaakt." : Oude &= vbCr
                        Oude &= "Klik op volgende en u ziet wel de print met daaronder de foutmeldingen." : Oude &= vbCr
                        Oude &= "Verbeter de fouten en doe de RENLAVIO nogmaals."
                        MessKop = "RENLAVIO niet goed" : MessBody = Oude : Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                ElseIf VermoedFout And Not JopBel Then
                    Oude = "Er zijn vermoedelijke fouten geconstateerd." : Oude &= vbCr
                    Oude &= "Klik op volgende en u ziet de print met daarop de foutmeldingen." : Oude &= vbCr
                    Oude &= "U kunt daar wel op VOLGENDE klikken en dan het bestand maken." : Oude &= vbCr
                    Oude &= "Advies is evenwel: fouten verbeteren en overdoen."
                    MessKop = "RENLAVIO vermoedelijk niet goed" : MessBody = Oude : Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                ' With AllTheWay set, the form continues by itself as if OK had been clicked.
                If AllTheWay Then
                    cmdOK_Click(sender, e)
                End If

            End If
        Catch ex As Exception
            ErModule = "APGolp - FrmLog3 - FrmLog3_shown" : ErPres()
        End Try
    End Sub

    Private Function DatumVanIngangLeeftijd(ByVal gtv As Integer) As String
        Dim DatIngang As String = ""
        Try
            If WG(63).Length >= 4 Then
                ' Example: WG(63) "65.." with Emp(10) "15/07/1960" gives the first of that month,
                ' "01/07/2025".
                Dim ijJrn As Integer = ConvertToInt32(WG(63).Substring(0, 2))
                Dim Der As String = "01" & Emp(10).Substring(2)
                Dim ijJrg As Integer = ConvertToInt32(Emp(10).Substring(6))
                ijJrg = ijJrg + ijJrn
                Dim toDat As String = Der.Substring(0, 6) & ijJrg.ToString
                ' The date is returned only when it lies between LaTV(0, 0) and LaTV(gtv, 1)
                ' inclusive; otherwise the result stays empty.
                If CDatum(toDat, "00/00/0000") >= CDatum(LaTV(0, 0), "00/00/0000") And CDatum(toDat, "00/00/0000") <= CDatum(LaTV(gtv, 1), "00/00/0000") Then
                    DatIngang = toDat
                End If
            End If
        Catch ex As Exception
            ErModule = "APGolp - FrmLog3 - DatumVanIngangLeeftijd"
            ErPres()
        End Try
        Return DatIngang
    End Function
End Class
