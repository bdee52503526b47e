' Turns the form's checkbox and period choices into shared LoonStaatGeneral settings, validates
' them, and then gathers one employee's report data by walking that employee's slips.
' SetParameters copies the block checkboxes into LoonStaatGeneral and GetParameters copies them
' back, while PeriodeChecks validates and stores either a period-number range or a date range.
' GetGegevensEenWerkNemer adds an objWerkNemer to the print object. VoorElkeSlip then reads the
' slips one at a time, filters them with PeriodeCheck against the range PeriodeChecks stored, and
' calls one collector per enabled block. VerwijderLegeWerknemers can afterwards drop employees
' whose lists all stayed empty. Each method first resets GeneralFunctions.Fase and ErBnaam, and on
' an exception sets ErModule before calling ErPres.
Imports SelnoDor
Imports System.Data.OleDb
Imports C1.C1Report
Partial Public Class frm_03KeuzePeriode
   Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region

   ''' <summary>
   ''' Clicking the label toggles its paired checkbox, so the label text acts like part of the box.
   ''' </summary>
   Private Sub lbl_GrondslagenOpbouw_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Try
         GeneralFunctions.Fase = 0
         GeneralFunctions.ErBnaam = ""
         chk_GrondslagenOpbouw.Checked = Not chk_GrondslagenOpbouw.Checked
      Catch ex As Exception
         GeneralFunctions.ErModule = "LoonStaat-frm_03KeuzePeriode-lbl_GrondslagenOpbouw_Click"
         GeneralFunctions.ErPres()
      End Try
   End Sub

   ''' <summary>
   ''' Toggles chk_MutatieLijsten the same way the grondslagen label toggles its checkbox.
   ''' </summary>
   Private Sub lbl_MutatieLijsten_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Try
         GeneralFunctions.Fase = 0
         GeneralFunctions.ErBnaam = ""
         chk_MutatieLijsten.Checked = Not chk_MutatieLijsten.Checked
      Catch ex As Exception
         GeneralFunctions.ErModule = "LoonStaat-frm_03KeuzePeriode-lbl_MutatieLijsten_Click"
         GeneralFunctions.ErPres()
      End Try
   End Sub

   ''' <summary>
   ''' Stores the totals-only choice in LoonStaatGeneral right away instead of waiting for
   ''' SetParameters. SetMutatiesGrondslagenOnOf is called afterwards, so it already sees the new
   ''' flag.
   ''' </summary>
   Private Sub chk_TotaalLijst_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_TotaalLijst.CheckedChanged
      Try
         GeneralFunctions.Fase = 0
         GeneralFunctions.ErBnaam = ""
         LoonStaatGeneral.alleenTotalenWerkgever = chk_TotaalLijst.Checked
         SetMutatiesGrondslagenOnOf()
      Catch ex As Exception
         GeneralFunctions.ErModule = "LoonStaat-frm_03KeuzePeriode-chk_TotaalLijst_CheckedChanged"
         GeneralFunctions.ErPres()
      End Try
   End Sub

   ''' <summary>
   ''' Every block checkbox is copied into LoonStaatGeneral before any validation, so the flags stay
   ''' stored even when False is returned. With includeCheck True, at least one of the nine blocks
   ''' must be ticked. alleenTotalenWerkgever is not part of that test. An exception also yields
   ''' False.
   ''' </summary>
   Private Function SetParameters(ByVal includeCheck As Boolean) As Boolean
      Try
         GeneralFunctions.Fase = 0
         GeneralFunctions.ErBnaam = ""
         LoonStaatGeneral.blokLoonStaatWettelijk = chk_LoonstaatWettelijk.Checked
         LoonStaatGeneral.blokLoonStaatSelnoDor = chk_LoonstaatLogiSal.Checked
         LoonStaatGeneral.blokInhoudingenWn = chk_SpecificatieInhoudingen.Checked
         LoonStaatGeneral.blokInhoudingenWg = chk_SpecificatiePremiesWg.Checked
         LoonStaatGeneral.blokDiversen = chk_Diversen.Checked
         LoonStaatGeneral.blokLoonCodes = chk_LoonCodes.Checked
         LoonStaatGeneral.blokReserveringen = chk_Reserveringen.Checked
         LoonStaatGeneral.blokGrondSlagen = chk_GrondslagenOpbouw.Checked
         LoonStaatGeneral.blokMutaties = chk_MutatieLijsten.Checked
         LoonStaatGeneral.alleenTotalenWerkgever = chk_TotaalLijst.Checked
         If includeCheck Then
            ' Example: if only chk_TotaalLijst is ticked, all nine block flags are False, so the
            ' message is shown and False is returned.
            If Not LoonStaatGeneral.blokLoonStaatWettelijk And Not LoonStaatGeneral.blokLoonStaatSelnoDor And Not LoonStaatGeneral.blokInhoudingenWn And Not LoonStaatGeneral.blokInhoudingenWg And Not LoonStaatGeneral.blokDiversen And Not LoonStaatGeneral.blokLoonCodes And Not LoonStaatGeneral.blokReserveringen And Not LoonStaatGeneral.blokGrondSlagen And Not LoonStaatGeneral.blokMutaties Then
               MessageBox.Show("U dient minimaal 1 van de blokken te selecteren.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
               Return False
            End If
         End If
         Return True
      Catch ex As Exception
         GeneralFunctions.ErModule = "LoonStaat-frm_03KeuzePeriode-SetParameters"
         GeneralFunctions.ErPres()
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Validates whichever range the radio buttons select and writes it to LoonStaatGeneral only
   ''' when every check passes. The first failing field gets focus and False is returned. If neither
   ''' radio button is checked, nothing is validated or stored and the result is True.
   ''' </summary>
   Private Function PeriodeChecks() As Boolean
      Try
         GeneralFunctions.Fase = 0
         GeneralFunctions.ErBnaam = ""
         If rdb_Periode.Checked Then
            If lgs_PeriodeVan.IsEmpty Then
               MessageBox.Show("Veld 'Periode van' mag niet leeg zijn.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
               lgs_PeriodeVan.Focus()
               Return False
            End If
            If lgs_PeriodeTM.IsEmpty Then
               MessageBox.Show("Veld 'Periode t/m' mag niet leeg zijn.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
               lgs_PeriodeTM.Focus()
               Return False
            End If

            ' Compares the integer values, so van 5 with t/m 3 fails and clears the t/m field.
            ' Equal values such as 4 and 4 pass as a one-period range.
            If lgs_PeriodeVan.GetalAsInteger > lgs_PeriodeTM.GetalAsInteger Then
               MessageBox.Show("Veld 'Periode t/m' is kleiner dan veld 'Periode van'.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
               lgs_PeriodeTM.Reset()
               lgs_PeriodeTM.Focus()
               Return False
            End If

            LoonStaatGeneral.periodeVan = lgs_PeriodeVan.GetalAsInteger
            LoonStaatGeneral.periodeTM = lgs_PeriodeTM.GetalAsInteger
         ElseIf rdb_Tijdvak.Checked Then
            If lgs_TijdvakVan.IsEmpty Then
               MessageBox.Show("Veld 'Datum van' mag niet leeg zijn.", "LogiSal DN", MessageBoxButtons.OK, MessageBoxIcon.Information)
               lgs_TijdvakVan.Focus()
               Return False
            End If
            If lgs_TijdvakTM.IsEmpty Then
               MessageBox.Show("Veld 'Datum tot en met' mag niet leeg zijn.", "LogiSal DN", MessageBoxButtons.OK, MessageBoxIcon.Information)
               lgs_TijdvakTM.Focus()
               Return False
            End If

            ' A True result here is treated as the start date lying after the end date, and the
            ' end field is cleared.
            If lgs_TijdvakVan.ControleOpDatum(lgs_TijdvakTM.DatumAsDagMaand, SelnoDor.SelnoDorDateBox.CheckOpties.groterDan) Then
               MessageBox.Show("Veld 'Datum tot en met' is kleiner dan veld 'Datum van'.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
               lgs_TijdvakTM.Reset(False)
               lgs_TijdvakTM.Focus()
               Return False
            End If

            ' Both dates are built from day/month text plus GeneralFunctions.ditJaar, so the
            ' stored range always falls within that one year. ConvertToDate fills tijdvakVan and
            ' tijdvakTM, and its return value is not checked here.
            GeneralFunctions.ConvertToDate(lgs_TijdvakVan.DatumAsDagMaand & "/" & GeneralFunctions.ditJaar, LoonStaatGeneral.tijdvakVan, "00/00/0000", False, "")
            GeneralFunctions.ConvertToDate(lgs_TijdvakTM.DatumAsDagMaand & "/" & GeneralFunctions.ditJaar, LoonStaatGeneral.tijdvakTM, "00/00/0000", False, "")

         End If
         Return True
      Catch ex As Exception
         GeneralFunctions.ErModule = "LoonStaat-frm_03KeuzePeriode-PeriodeChecks"
         GeneralFunctions.ErPres()
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Does the reverse of SetParameters by restoring the checkboxes from LoonStaatGeneral. When any
   ''' of the five alleen* flags is set, it hides and unticks the block group and the totals and
   ''' ASCII options and shrinks the form to a height of 375. Otherwise those two options are
   ''' visible only when alleWerkNemers is set.
   ''' </summary>
   Private Sub GetParameters()
      Try
         GeneralFunctions.Fase = 0
         GeneralFunctions.ErBnaam = ""
         chk_LoonstaatWettelijk.Checked = LoonStaatGeneral.blokLoonStaatWettelijk
         chk_LoonstaatLogiSal.Checked = LoonStaatGeneral.blokLoonStaatSelnoDor
         chk_SpecificatieInhoudingen.Checked = LoonStaatGeneral.blokInhoudingenWn
         chk_SpecificatiePremiesWg.Checked = LoonStaatGeneral.blokInhoudingenWg
         chk_Diversen.Checked = LoonStaatGeneral.blokDiversen
         chk_LoonCodes.Checked = LoonStaatGeneral.blokLoonCodes
         chk_Reserveringen.Checked = LoonStaatGeneral.blokReserveringen
         chk_GrondslagenOpbouw.Checked = LoonStaatGeneral.blokGrondSlagen
         chk_MutatieLijsten.Checked = LoonStaatGeneral.blokMutaties
         ' When this value changes, it raises chk_TotaalLijst_CheckedChanged. That handler writes
         ' the same value back and calls SetMutatiesGrondslagenOnOf.
         chk_TotaalLijst.Checked = LoonStaatGeneral.alleenTotalenWerkgever

         If LoonStaatGeneral.alleenMutaties Or LoonStaatGeneral.alleenBoekingenPerLoonCode Or LoonStaatGeneral.alleenDiverseGegevens Or LoonStaatGeneral.alleenReserveringen Or LoonStaatGeneral.alleenTotalenAlleLooncodes Then
            chk_TotaalLijst.Visible = False
            chk_AsciiBestand.Visible = False
            ' Unticking the hidden options keeps them from taking effect. If chk_TotaalLijst was
            ' ticked, its handler also clears alleenTotalenWerkgever.
            chk_TotaalLijst.Checked = False
            chk_AsciiBestand.Checked = False

            grp_Blokken.Visible = False
            chk_TotaalLijst.Visible = False

            Me.Height = 375
         Else
            chk_TotaalLijst.Visible = LoonStaatGeneral.alleWerkNemers
            chk_AsciiBestand.Visible = LoonStaatGeneral.alleWerkNemers
         End If
      Catch ex As Exception
         GeneralFunctions.ErModule = "LoonStaat-frm_03KeuzePeriode-GetParameters"
         GeneralFunctions.ErPres()
      End Try
   End Sub

    ''' <summary>
    ''' Walks the list backwards so that RemoveAt(i) only shifts items already visited. A forward
    ''' loop would skip the element after each removal. An employee is removed only when all nine
    ''' lists are empty, so one with just a single reservation-release entry stays.
    ''' </summary>
    Private Sub VerwijderLegeWerknemers(ByRef loonStaatPrint As objLoonStaatPrint)
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            Dim i As Integer

            For i = loonStaatPrint.listLoonStaatWerknemer.Count - 1 To 0 Step -1
                If loonStaatPrint.listLoonStaatWerknemer(i).listWettelijkeLoonStaat.Count() = 0 And _
                    loonStaatPrint.listLoonStaatWerknemer(i).listInhoudingenWn.Count = 0 And _
                    loonStaatPrint.listLoonStaatWerknemer(i).listDiversen.Count = 0 And _
                    loonStaatPrint.listLoonStaatWerknemer(i).listLoonCodes.Count = 0 And _
                    loonStaatPrint.listLoonStaatWerknemer(i).listReserveringenOpbouw.Count = 0 And _
                    loonStaatPrint.listLoonStaatWerknemer(i).listReserveringenVrijval.Count = 0 And _
                    loonStaatPrint.listLoonStaatWerknemer(i).listGrondSlagen.Count = 0 And _
                    loonStaatPrint.listLoonStaatWerknemer(i).listMutaties.Count = 0 And _
                    loonStaatPrint.listLoonStaatWerknemer(i).listInhoudingenWg.Count = 0 Then

                    loonStaatPrint.listLoonStaatWerknemer.RemoveAt(i)
                End If
            Next
        Catch ex As Exception
            GeneralFunctions.ErModule = "LoonStaat-frm_03KeuzePeriode-VerwijderLegeWerknemers"
            GeneralFunctions.ErPres()
        End Try
    End Sub

   ''' <summary>
   ''' LeesEmpStam is relied on to load the current employee's data (EmpNr, EmpNaam, Emp) into
   ''' GeneralFunctions. The employee is added to the print list before the slips are read, so it
   ''' stays listed even without matching slips unless VerwijderLegeWerknemers removes it later.
   ''' </summary>
   Private Sub GetGegevensEenWerkNemer(ByRef loonStaatPrint As objLoonStaatPrint)
      Try
         GeneralFunctions.Fase = 0
         GeneralFunctions.ErBnaam = ""

         Call GeneralFunctions.LeesEmpStam()

         Dim loonStaatWerkNemer As New objWerkNemer

         loonStaatWerkNemer.nummer = GeneralFunctions.EmpNr
         loonStaatWerkNemer.volledigeNaam = GeneralFunctions.EmpNaam

         loonStaatWerkNemer.nummer = GeneralFunctions.EmpNr
         loonStaatWerkNemer.volledigeNaam = GeneralFunctions.EmpNaam

         ' The code is the literal prefix "NumIV " followed by the trimmed element 37 of
         ' GeneralFunctions.Emp.
         loonStaatWerkNemer.code = "NumIV " & GeneralFunctions.Emp(37).Trim()

         loonStaatPrint.listLoonStaatWerknemer.Add(loonStaatWerkNemer)

         VoorElkeSlip(loonStaatWerkNemer, loonStaatPrint.loonCodeHeaders)


      Catch ex As Exception
         GeneralFunctions.ErModule = "LoonStaat-frm_03KeuzePeriode-GetGegevensEenWerkNemers"
         GeneralFunctions.ErPres()
      End Try
   End Sub

   ''' <summary>
   ''' First decides whether opening cumulatives are needed, then loads the slip file and feeds each
   ''' in-range slip to the enabled block collectors, and finally adds closing cumulatives.
   ''' </summary>
   Private Sub VoorElkeSlip(ByRef loonStaatWerkNemer As objWerkNemer, ByVal loonCodeHeaders As obj10LoonCodesHeaders)
      'Zoek alle slips en kijk welke slips er in de gekozen periode voorkomen  (dag, periode, alles)

      Dim slipteller As Integer
      Dim SlipIsBinnenPeriode As Boolean
      Dim slipCounter As Integer = 1
      Try
         GeneralFunctions.Fase = 0
         GeneralFunctions.ErBnaam = ""
         ' Opening cumulatives are added when no period choice is active, or when the chosen range
         ' starts at the beginning of the year. That means a tijdvakVan zero days from 1 January
         ' of boekJaar, or a periodeVan of 0 or 1. Example: periodeVan 3 skips them.
         If Not LoonStaatGeneral.LSperiodeKeuze Then
            GetCumulatievenBegin(loonStaatWerkNemer)

         Else
            If rdb_Tijdvak.Checked Then
               If GeneralFunctions.DateDifference(LoonStaatGeneral.tijdvakVan.ToString, "01-01-" & GeneralFunctions.instellingen.boekJaar, GeneralFunctions.returnType.dagen) = 0 Then
                  GetCumulatievenBegin(loonStaatWerkNemer)
               End If
            Else
               If LoonStaatGeneral.periodeVan = 0 Or LoonStaatGeneral.periodeVan = 1 Then
                  GetCumulatievenBegin(loonStaatWerkNemer)
               End If
            End If
         End If

         ' Reset per employee because Loop Until tests the flag after the first pass. A flag left
         ' True from the previous employee would stop the loop after one record.
         GeneralFunctions.BoeknEind = False

         ' If no slip file can be read in a single-employee run (neither alleWerkNemers nor
         ' alleenReserveringen), the user is told, geenSlips is set and the sub exits without
         ' collecting closing cumulatives. In other runs the loop still executes.
         If Not GeneralFunctions.LeesSlipFile(GeneralFunctions.WgNr, GeneralFunctions.EmpNr) Then
            If Not LoonStaatGeneral.alleWerkNemers And Not LoonStaatGeneral.alleenReserveringen Then
               MessageBox.Show("Voor deze werknemer zijn geen slips.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
               LoonStaatGeneral.geenSlips = True
               Exit Sub
            End If
         End If

         ' The body always runs at least once. The loop ends on the first record whose SL(1,1) is
         ' "LEEG", and that record is not processed.
         Do
            slipteller += 1
            'Alle slips lezen...
            GeneralFunctions.LeesBoeking(slipteller)

            If GeneralFunctions.SL(1, 1) = "LEEG" Then GeneralFunctions.BoeknEind = True

            'Testen op periode
            If LoonStaatGeneral.LSperiodeKeuze Then
               SlipIsBinnenPeriode = PeriodeCheck()
            Else
               SlipIsBinnenPeriode = True
            End If

            ' Slips that pass the filter go to the collector for each enabled block. Both
            ' loonstaat flags share one collector, and reserveringen and grondslagen each call two
            ' collectors.
            If SlipIsBinnenPeriode And GeneralFunctions.SL(1, 1) <> "LEEG" Then

               slipCounter += 1

               If LoonStaatGeneral.blokLoonStaatWettelijk Or LoonStaatGeneral.blokLoonStaatSelnoDor Then
                  GetGegevensLoonStaatWettelijk(loonStaatWerkNemer)
               End If

               If LoonStaatGeneral.blokInhoudingenWn Then
                  GetGegevensInhoudingenWerkNemer(loonStaatWerkNemer)
               End If

               If LoonStaatGeneral.blokInhoudingenWg Then
                  GetGegevensInhoudingenWerkGever(loonStaatWerkNemer)
               End If

               If LoonStaatGeneral.blokDiversen Then
                  GetGegevensDiversen(loonStaatWerkNemer)
               End If

               If LoonStaatGeneral.blokLoonCodes Then
                  GetGegevensLoonCodes(loonStaatWerkNemer, loonCodeHeaders)
               End If

               If LoonStaatGeneral.blokReserveringen Then
                  GetGegevensReserveringenOpbouw(loonStaatWerkNemer)
                  GetGegevensReserveringenVrijval(loonStaatWerkNemer)
               End If


               If LoonStaatGeneral.blokGrondSlagen Then
                  GetGegevensGrondSlagen(loonStaatWerkNemer)

                  GetGegevensGrondSlagenTotalen(loonStaatWerkNemer)
               End If

               If LoonStaatGeneral.blokMutaties Then
                  GetGegevensMutaties(loonStaatWerkNemer)
               End If

            End If
         Loop Until GeneralFunctions.BoeknEind

         ' Closing cumulatives are added after all slips, whatever period choice was made.
         GetCumulatievenEind(loonStaatWerkNemer)

      Catch ex As Exception
         GeneralFunctions.ErModule = "LoonStaat-frm_03KeuzePeriode-VoorElkeSlipNew"
         GeneralFunctions.ErPres()
      End Try
   End Sub


   ''' <summary>
   ''' Tests the currently loaded slip against the stored range, with inclusive bounds. With
   ''' keuzePeriode set, Val of SL(1,2) must lie between periodeVan and periodeTM, so 3 within 1..3
   ''' gives True. Otherwise SL(1,3) is converted to a date and compared with tijdvakVan and
   ''' tijdvakTM. A date that cannot be converted gives False.
   ''' </summary>
   Private Function PeriodeCheck() As Boolean
      Try
         Dim tijdvak As Date
         GeneralFunctions.Fase = 0
         GeneralFunctions.ErBnaam = ""
         If LoonStaatGeneral.keuzePeriode Then
            If Val(GeneralFunctions.SL(1, 2)) >= LoonStaatGeneral.periodeVan And Val(GeneralFunctions.SL(1, 2)) <= LoonStaatGeneral.periodeTM Then
               Return True
            End If
         Else
            If GeneralFunctions.ConvertToDate(GeneralFunctions.SL(1, 3), tijdvak, "00/00/0000", False, "") Then
               If LoonStaatGeneral.tijdvakVan <= tijdvak And LoonStaatGeneral.tijdvakTM >= tijdvak Then
                  Return True
               End If
            End If
         End If
         Return False
      Catch ex As Exception
         GeneralFunctions.ErModule = "LoonStaat-frm_03KeuzePeriode-PeriodeCheck"
         GeneralFunctions.ErPres()
         Return False
      End Try
   End Function

End Class
