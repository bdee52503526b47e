' Reads tagged values for one employee and period out of the text lines in Ber and stores them in
' per-employee, per-period arrays. It also handles this form's exit, back and first-show events.
' Histtellen and IntrekRubs both search Ber between Z1 and Z2 with ZoekInX, then cut the value out
' of the found line using P1 and P2 as they stand after the search, so Z1, Z2, EmpX and PerX must
' be set before calling them. IntrekTellen zeroes, for a chosen period, the same row-0 fields that
' Histtellen fills. The Shown handler runs Log2Actief once and then either blocks or continues
' depending on FataalFout.
Imports SelnoDor.GeneralFunctions
Partial Public Class Frm3Log2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores three text values for the current entry of period PerX, using IntrekTeller(PerX) as
    ''' the slot index. The counter is not changed here, so the caller must set it first. Only tags
    ''' found between Z1 and Z2 overwrite their slot; a missing tag leaves the earlier text in
    ''' place.
    ''' </summary>
    Private Sub IntrekRubs()
        Try
            ' The counter is copied into ErBnaam as text before the lookups, so it is already set
            ' if the handler runs.
            ErBnaam = CStr(IntrekTeller(PerX))
            Z3 = ZoekInX("<NumIV>", Z1, Z2)
            If Z3 > 0 Then
                ' Mid takes P2 - P1 characters starting at P1, that is, the text from P1 up to
                ' just before P2; for example, P1 = 10 and P2 = 15 give five characters.
                IntrekN(PerX, IntrekTeller(PerX)) = Mid(Ber(Z3), P1, (P2 - P1))
            End If
            Z3 = ZoekInX("<SofiNr>", Z1, Z2)
            If Z3 > 0 Then
                IntrekS(PerX, IntrekTeller(PerX)) = Mid(Ber(Z3), P1, (P2 - P1))
            End If
            Z3 = ZoekInX("<PersNr>", Z1, Z2)
            If Z3 > 0 Then
                IntrekP(PerX, IntrekTeller(PerX)) = Mid(Ber(Z3), P1, (P2 - P1))
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - SubIntrekRubs"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills row 0 of each amount array, plus the date fields, for employee EmpX and period PerX.
    ''' Numbers are parsed with Val, which reads a leading number and gives 0 for text that has
    ''' none. Most fields keep their earlier value when their tag is absent, so calling IntrekTellen
    ''' first gives zeros there instead.
    ''' </summary>
    Public Sub Histtellen()
        Try
            ' Fase is moved forward as the steps pass, so its value shows how far the routine got
            ' when an exception reaches the handler.
            Fase = 1245
            ' Because the flag is set here, the EmpAgg part of the test further down is always
            ' true in this routine.
            EmpAgg(EmpX, PerX) = True
            Fase = 1
            Z3 = ZoekInX("<Gebdat>", Z1, Z2)
            If EmpX = 101 Then Fase = 123
            ' Dates are passed through ConvDdNaarDdMmJjjj and stored as strings.
            If Z3 <> 0 Then GebdatAgg(EmpX, PerX) = ConvDdNaarDdMmJjjj(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 11
            Z3 = ZoekInX("<DatAanv>", Z1, Z2)
            If Z3 <> 0 Then DIDAgg(EmpX, PerX) = ConvDdNaarDdMmJjjj(Mid(Ber(Z3), P1, (P2 - P1)))
            ' The end date is searched only in the five lines from Z1 to Z1 + 4, not up to Z2.
            Fase = 12 : Z3 = ZoekInX("<DatEind>", Z1, (Z1 + 4))
            ' Unlike most fields, a missing end date clears the stored one to an empty string.
            If Z3 <> 0 Then DUDAgg(EmpX, PerX) = ConvDdNaarDdMmJjjj(Mid(Ber(Z3), P1, (P2 - P1))) Else DUDAgg(EmpX, PerX) = ""
            Fase = 2
            Z3 = ZoekInX("<LnLbPh>", Z1, Z2)
            If Z3 <> 0 Then LnLbPh(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 4
            Z3 = ZoekInX("<LnSV>", Z1, Z2)
            If Z3 <> 0 Then
                LnSV(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
                ' LTe gets the text only when LaSerie is False.
                If LaSerie = False Then LTe = "LoonSV " & DoubleToString(LnSV(0, EmpX, PerX))
            End If
            Fase = 6
            Z3 = ZoekInX("<LnTabBB>", Z1, Z2)
            If Z3 <> 0 Then
                LnTabBB(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            End If
            Fase = 8
            Z3 = ZoekInX("<VakBsl>", Z1, Z2)
            If Z3 <> 0 Then VakBsl(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 10
            Z3 = ZoekInX("<OpgRchtVakBsl>", Z1, Z2)
            If Z3 <> 0 Then OpgRchtVakbsl(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 10
            Z3 = ZoekInX("<OpnAvwb>", Z1, Z2)
            If Z3 <> 0 Then OpnAvwb(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Z3 = ZoekInX("<OpbAvwb>", Z1, Z2)
            If Z3 <> 0 Then OpbAvwb(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 16
            Z3 = ZoekInX("<LnInGld>", Z1, Z2)
            If Z3 <> 0 Then LnInGld(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 18
            Z3 = ZoekInX("<WrdLn>", Z1, Z2)
            If Z3 <> 0 Then WrdLn(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 20
            Z3 = ZoekInX("<LnOwrk>", Z1, Z2)
            If Z3 <> 0 Then LnOwrk(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 20
            Z3 = ZoekInX("<VerstrAanv>", Z1, Z2)
            If Z3 <> 0 Then VerstrAanv(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 22
            Z3 = ZoekInX("<IngLbPh>", Z1, Z2)
            If Z3 <> 0 Then IngLbPh(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 23
            Z3 = ZoekInX("<WrdPrGebrAut>", Z1, Z2)
            If Z3 <> 0 Then PrGebrAut(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 24
            Z3 = ZoekInX("<PrAofLg>", Z1, Z2)
            If Z3 <> 0 Then PrAofLg(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Z3 = ZoekInX("<PrAofHg>", Z1, Z2)
            If Z3 <> 0 Then PrAofHg(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Z3 = ZoekInX("<PrAofUit>", Z1, Z2)
            If Z3 <> 0 Then PrAofUit(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Z3 = ZoekInX("<OpslWko>", Z1, Z2)
            If Z3 <> 0 Then OpslWko(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 26
            Z3 = ZoekInX("<PrGediffWhk>", Z1, Z2)
            ' The PrGediffWhk tag is stored in PrWgaWhk.
            If Z3 <> 0 Then PrWgaWhk(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 28
            Z3 = ZoekInX("<PrAwfLg>", Z1, Z2)
            ' The four PrAwf fields are set to 0 when their tag is missing, so a value from an
            ' earlier pass never remains in them.
            If Z3 <> 0 Then PrAwfLg(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1))) Else PrAwfLg(0, EmpX, PerX) = 0
            Fase = 281
            Z3 = ZoekInX("<PrAwfHg>", Z1, Z2)
            If Z3 <> 0 Then PrAwfHg(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1))) Else PrAwfHg(0, EmpX, PerX) = 0
            Fase = 282
            Z3 = ZoekInX("<PrAwfHz>", Z1, Z2)
            If Z3 <> 0 Then PrAWfHz(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1))) Else PrAWfHz(0, EmpX, PerX) = 0
            Fase = 283
            Z3 = ZoekInX("<PrAwfUit>", Z1, Z2)
            If Z3 <> 0 Then PrAwfUit(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1))) Else PrAwfUit(0, EmpX, PerX) = 0
            Fase = 30
            Z3 = ZoekInX("<BijdrZvw>", Z1, Z2)
            If Z3 <> 0 Then BijdrZvw(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 32
            Z3 = ZoekInX("<WghZvw>", Z1, Z2)
            If Z3 <> 0 Then WghZvw(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 34
            Z3 = ZoekInX("<Reisk>", Z1, Z2)
            If Z3 <> 0 Then Reisk(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 36
            Z3 = ZoekInX("<VerrArbKrt>", Z1, Z2)
            If Z3 <> 0 Then VerrArbKrt(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 40
            Z3 = ZoekInX("<AantVerlU>", Z1, Z2)
            If Z3 <> 0 Then AantVerlU(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 411
            Z3 = ZoekInX("<Ctrctln>", Z1, Z2)
            If Z3 <> 0 Then CtrctLn(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 412
            Fase = 416
            ' Since EmpAgg was set True above, the choice rests on ErIsBoeking alone. When it is
            ' True, the weekly contract hours go to row 0; otherwise they go to row 1, which
            ' IntrekTellen does not reset.
            If ErIsBoeking(EmpX, PerX) = True And EmpAgg(EmpX, PerX) = True Then
                Z3 = ZoekInX("<AantCtrcturenPWk>", Z1, Z2)
                If Z3 <> 0 Then AantCuWk(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Else
                Z3 = ZoekInX("<AantCtrcturenPWk>", Z1, Z2)
                If Z3 <> 0 Then AantCuWk(1, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            End If
            Fase = 413
            Z3 = ZoekInX("<BedrRntKstvPersl>", Z1, Z2)
            If Z3 <> 0 Then BedrRntKstvPersl(0, EmpX, PerX) = Val(Mid(Ber(Z3), P1, (P2 - P1)))
            Fase = 42
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - Sub HistTellen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Resets row 0 of every field Histtellen fills, for employee EmpX and the given period, to 0
    ''' or to an empty string. AantCuWk row 1 and EmpAgg are left untouched.
    ''' </summary>
    Public Sub IntrekTellen(ffIP As Integer)
        Try
            With Me
                Dim IP As Integer = ffIP
                AantCuWk(0, EmpX, IP) = 0
                AantVerlU(0, EmpX, IP) = 0
                BedrRntKstvPersl(0, EmpX, IP) = 0
                BijdrZvw(0, EmpX, IP) = 0
                CtrctLn(0, EmpX, IP) = 0
                DIDAgg(EmpX, IP) = ""
                DUDAgg(EmpX, IP) = ""
                GebdatAgg(EmpX, IP) = ""
                IngLbPh(0, EmpX, IP) = 0
                LnInGld(0, EmpX, IP) = 0
                LnLbPh(0, EmpX, IP) = 0
                LnOwrk(0, EmpX, IP) = 0
                LnSV(0, EmpX, IP) = 0
                LnTabBB(0, EmpX, IP) = 0
                OpbAvwb(0, EmpX, IP) = 0
                OpgRchtVakbsl(0, EmpX, IP) = 0
                OpnAvwb(0, EmpX, IP) = 0
                OpslWko(0, EmpX, IP) = 0
                PrAofHg(0, EmpX, IP) = 0
                PrAofLg(0, EmpX, IP) = 0
                PrAofUit(0, EmpX, IP) = 0
                PrAwfHg(0, EmpX, IP) = 0
                PrAWfHz(0, EmpX, IP) = 0
                PrAwfLg(0, EmpX, IP) = 0
                PrAwfUit(0, EmpX, IP) = 0
                PrGebrAut(0, EmpX, IP) = 0
                PrWgaWhk(0, EmpX, IP) = 0
                Reisk(0, EmpX, IP) = 0
                VakBsl(0, EmpX, IP) = 0
                VerrArbKrt(0, EmpX, IP) = 0
                VerstrAanv(0, EmpX, IP) = 0
                WghZvw(0, EmpX, IP) = 0
                WrdLn(0, EmpX, IP) = 0
            End With
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - Sub Intrektellen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clears Fase and ErBnaam, then calls SchrijfOpenModuleFix with False and a key built from
    ''' "LoonAangifte" plus the login name, before QuitApplication.
    ''' </summary>
    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmdX.Click
        Try
            Fase = 0
            ErBnaam = ""
            SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - CmdX_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' AlleVarLeeg runs before the choice form is shown, and this form closes only after showing
    ''' it.
    ''' </summary>
    Private Sub CmdTerug_Click(sender As Object, e As EventArgs) Handles CmdTerug.Click
        Try
            Fase = 0
            ErBnaam = ""
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - CmdTerug_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Act2Gedaan is set before Log2Actief runs, so the body runs only while the flag is False.
    ''' </summary>
    Private Sub Frm3Log2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If Act2Gedaan = False Then
                Act2Gedaan = True
                Log2Actief()
                Fase = 100
                ' With fatal errors, cmdOK is disabled and a message points to the log. Otherwise
                ' cmdOK is enabled and, when AllTheWay is True, cmdOK_Click is called directly
                ' with this event's sender and arguments.
                If FataalFout = True Then
                    Me.cmdOK.Enabled = False
                    MessKop = "Loonaangifte stopt"
                    MessBody = "Er zijn fatale fouten. U mag niet verder. Kijk in het logboek hieronder."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    cmdOK.Enabled = True
                    If AllTheWay = True Then cmdOK_Click(sender, e)
                End If
                ' cmdX is enabled in both cases.
                Me.cmdX.Enabled = True
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog2 - FrmLog2_Shown"
            ErPres()
        End Try
    End Sub

End Class
