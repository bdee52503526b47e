' Appends a summary row to each per-period payroll list of one employee by adding up the numeric
' fields of every row already in that list, and labels it "Totaal". Each block runs only when its
' LoonStaatGeneral switch is on and its list has rows. The reservations block goes further: it
' totals both the build-up and release lists, then reads the two totals back as the last elements
' to form a combined "Tot2" row. All changes are made in place on the lists of the passed
' employee. Errors are reported through SelnoDor.GeneralFunctions and are not rethrown.
Partial Public Class frm_03KeuzePeriode
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the employee ByRef but never assigns the parameter; only the lists it holds are
    ''' changed. Every list named in a block condition must be non-Nothing, because the Count in
    ''' that condition is read whatever the switches say.
    ''' </summary>
    Private Sub GetCumulatievenEind(ByRef LoonStaatWerkNemer As objWerkNemer)
        Try
            ' Resets the shared phase marker and name field before any work, so the values present
            ' after this point come from this method and not from earlier code.
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            ' Either of the two switches enables this block. VB's And and Or evaluate both
            ' operands, so Count is read even when both switches are off. With a switch on but an
            ' empty list, no Totaal row is added and the list stays empty.
            If (LoonStaatGeneral.blokLoonStaatWettelijk Or LoonStaatGeneral.blokLoonStaatSelnoDor) And LoonStaatWerkNemer.listWettelijkeLoonStaat.Count <> 0 Then
                ' A fresh object is the accumulator, so a total over one row equals that row. For
                ' numeric fields, loonInGeld of 1000 and 1250 in two period rows gives 2250 in the
                ' Totaal row.
                Dim objTotal As New objWettelijkeLoonStaat
                objTotal.periode = "Totaal"
                ' The loop only reads the list. The total is added after Next because changing a
                ' collection while it is being enumerated breaks the For Each.
                For Each objTotaalTmp In LoonStaatWerkNemer.listWettelijkeLoonStaat
                    objTotal.loonInGeld += objTotaalTmp.loonInGeld
                    objTotal.loonAnders += objTotaalTmp.loonAnders
                    objTotal.loonGewoon += objTotaalTmp.loonGewoon
                    objTotal.loonBijzonder += objTotaalTmp.loonBijzonder
                    objTotal.aftrekPosten += objTotaalTmp.aftrekPosten
                    objTotal.svwLoon += objTotaalTmp.svwLoon
                    objTotal.zvwLoon += objTotaalTmp.zvwLoon
                    objTotal.lhLoon += objTotaalTmp.lhLoon
                    objTotal.loonHeffing += objTotaalTmp.loonHeffing
                    objTotal.bijdrageZvw += objTotaalTmp.bijdrageZvw
                    objTotal.betaald += objTotaalTmp.betaald
                    objTotal.netto += objTotaalTmp.netto
                    objTotal.arbeidsKorting += objTotaalTmp.arbeidsKorting
                    objTotal.llVerlofKorting += objTotaalTmp.llVerlofKorting
                    objTotal.tijdelijkeLoonHeffingsKorting += objTotaalTmp.tijdelijkeLoonHeffingsKorting
                    objTotal.werkBonus += objTotaalTmp.werkBonus
                    objTotal.dagen += objTotaalTmp.dagen
                    objTotal.grondSlagLoon += objTotaalTmp.grondSlagLoon
                    objTotal.overig += objTotaalTmp.overig
                    objTotal.inhouding += objTotaalTmp.inhouding
                Next

                ' Appended last, so the total follows the period rows. A second call would include
                ' this row in the loop and double every sum, so the method should run once per
                ' employee after the period rows are filled.
                LoonStaatWerkNemer.listWettelijkeLoonStaat.Add(objTotal)
            End If

            ' Same pattern for the thirty inhoudingNWg columns, each summed one by one into a
            ' Totaal row.
            If LoonStaatGeneral.blokInhoudingenWg And LoonStaatWerkNemer.listInhoudingenWg.Count <> 0 Then
                Dim objTotal As New objInhoudingenWg
                objTotal.periode = "Totaal"
                For Each objTotaalTmp In LoonStaatWerkNemer.listInhoudingenWg
                    objTotal.inhouding1Wg += objTotaalTmp.inhouding1Wg
                    objTotal.inhouding2Wg += objTotaalTmp.inhouding2Wg
                    objTotal.inhouding3Wg += objTotaalTmp.inhouding3Wg
                    objTotal.inhouding4Wg += objTotaalTmp.inhouding4Wg
                    objTotal.inhouding5Wg += objTotaalTmp.inhouding5Wg
                    objTotal.inhouding6Wg += objTotaalTmp.inhouding6Wg
                    objTotal.inhouding7Wg += objTotaalTmp.inhouding7Wg
                    objTotal.inhouding8Wg += objTotaalTmp.inhouding8Wg
                    objTotal.inhouding9Wg += objTotaalTmp.inhouding9Wg
                    objTotal.inhouding10Wg += objTotaalTmp.inhouding10Wg
                    objTotal.inhouding11Wg += objTotaalTmp.inhouding11Wg
                    objTotal.inhouding12Wg += objTotaalTmp.inhouding12Wg
                    objTotal.inhouding13Wg += objTotaalTmp.inhouding13Wg
                    objTotal.inhouding14Wg += objTotaalTmp.inhouding14Wg
                    objTotal.inhouding15Wg += objTotaalTmp.inhouding15Wg
                    objTotal.inhouding16Wg += objTotaalTmp.inhouding16Wg
                    objTotal.inhouding17Wg += objTotaalTmp.inhouding17Wg
                    objTotal.inhouding18Wg += objTotaalTmp.inhouding18Wg
                    objTotal.inhouding19Wg += objTotaalTmp.inhouding19Wg
                    objTotal.inhouding20Wg += objTotaalTmp.inhouding20Wg
                    objTotal.inhouding21Wg += objTotaalTmp.inhouding21Wg
                    objTotal.inhouding22Wg += objTotaalTmp.inhouding22Wg
                    objTotal.inhouding23Wg += objTotaalTmp.inhouding23Wg
                    objTotal.inhouding24Wg += objTotaalTmp.inhouding24Wg
                    objTotal.inhouding25Wg += objTotaalTmp.inhouding25Wg
                    objTotal.inhouding26Wg += objTotaalTmp.inhouding26Wg
                    objTotal.inhouding27Wg += objTotaalTmp.inhouding27Wg
                    objTotal.inhouding28Wg += objTotaalTmp.inhouding28Wg
                    objTotal.inhouding29Wg += objTotaalTmp.inhouding29Wg
                    objTotal.inhouding30Wg += objTotaalTmp.inhouding30Wg
                Next

                ' Added after the loop for the same reason as the statutory total.
                LoonStaatWerkNemer.listInhoudingenWg.Add(objTotal)
            End If

            ' Mirrors the Wg block for the thirty Wn columns. A column added to objInhoudingenWn
            ' must also be added here, or its Totaal keeps the new object's starting value.
            If LoonStaatGeneral.blokInhoudingenWn And LoonStaatWerkNemer.listInhoudingenWn.Count <> 0 Then
                Dim objTotal As New objInhoudingenWn
                objTotal.periode = "Totaal"
                For Each objTotaalTmp In LoonStaatWerkNemer.listInhoudingenWn
                    objTotal.inhouding1Wn += objTotaalTmp.inhouding1Wn
                    objTotal.inhouding2Wn += objTotaalTmp.inhouding2Wn
                    objTotal.inhouding3Wn += objTotaalTmp.inhouding3Wn
                    objTotal.inhouding4Wn += objTotaalTmp.inhouding4Wn
                    objTotal.inhouding5Wn += objTotaalTmp.inhouding5Wn
                    objTotal.inhouding6Wn += objTotaalTmp.inhouding6Wn
                    objTotal.inhouding7Wn += objTotaalTmp.inhouding7Wn
                    objTotal.inhouding8Wn += objTotaalTmp.inhouding8Wn
                    objTotal.inhouding9Wn += objTotaalTmp.inhouding9Wn
                    objTotal.inhouding10Wn += objTotaalTmp.inhouding10Wn
                    objTotal.inhouding11Wn += objTotaalTmp.inhouding11Wn
                    objTotal.inhouding12Wn += objTotaalTmp.inhouding12Wn
                    objTotal.inhouding13Wn += objTotaalTmp.inhouding13Wn
                    objTotal.inhouding14Wn += objTotaalTmp.inhouding14Wn
                    objTotal.inhouding15Wn += objTotaalTmp.inhouding15Wn
                    objTotal.inhouding16Wn += objTotaalTmp.inhouding16Wn
                    objTotal.inhouding17Wn += objTotaalTmp.inhouding17Wn
                    objTotal.inhouding18Wn += objTotaalTmp.inhouding18Wn
                    objTotal.inhouding19Wn += objTotaalTmp.inhouding19Wn
                    objTotal.inhouding20Wn += objTotaalTmp.inhouding20Wn
                    objTotal.inhouding21Wn += objTotaalTmp.inhouding21Wn
                    objTotal.inhouding22Wn += objTotaalTmp.inhouding22Wn
                    objTotal.inhouding23Wn += objTotaalTmp.inhouding23Wn
                    objTotal.inhouding24Wn += objTotaalTmp.inhouding24Wn
                    objTotal.inhouding25Wn += objTotaalTmp.inhouding25Wn
                    objTotal.inhouding26Wn += objTotaalTmp.inhouding26Wn
                    objTotal.inhouding27Wn += objTotaalTmp.inhouding27Wn
                    objTotal.inhouding28Wn += objTotaalTmp.inhouding28Wn
                    objTotal.inhouding29Wn += objTotaalTmp.inhouding29Wn
                    objTotal.inhouding30Wn += objTotaalTmp.inhouding30Wn
                Next

                LoonStaatWerkNemer.listInhoudingenWn.Add(objTotal)
            End If

            ' Only six fields of a Diversen row are accumulated. Any other field in the Totaal row
            ' keeps whatever a new objLoonStaatDiversen starts with.
            If LoonStaatGeneral.blokDiversen And LoonStaatWerkNemer.listDiversen.Count <> 0 Then
                Dim objTotal As New objLoonStaatDiversen
                objTotal.periode = "Totaal"
                For Each objTotaalTmp In LoonStaatWerkNemer.listDiversen
                    objTotal.ziekteDagen += objTotaalTmp.ziekteDagen
                    objTotal.kostPrijs += objTotaalTmp.kostPrijs
                    objTotal.uren += objTotaalTmp.uren
                    objTotal.normUren += objTotaalTmp.normUren
                    objTotal.overUren += objTotaalTmp.overUren
                    objTotal.llverlofKorting += objTotaalTmp.llverlofKorting
                Next

                LoonStaatWerkNemer.listDiversen.Add(objTotal)
            End If

            ' For each row, the ten code amounts are summed first and then the ten matching lcAant
            ' count fields.
            If LoonStaatGeneral.blokLoonCodes And LoonStaatWerkNemer.listLoonCodes.Count <> 0 Then
                Dim objTotal As New obj10LoonCodes
                objTotal.periode = "Totaal"
                For Each objTotaalTmp In LoonStaatWerkNemer.listLoonCodes
                    objTotal.loonCode1 += objTotaalTmp.loonCode1
                    objTotal.loonCode2 += objTotaalTmp.loonCode2
                    objTotal.loonCode3 += objTotaalTmp.loonCode3
                    objTotal.loonCode4 += objTotaalTmp.loonCode4
                    objTotal.loonCode5 += objTotaalTmp.loonCode5
                    objTotal.loonCode6 += objTotaalTmp.loonCode6
                    objTotal.loonCode7 += objTotaalTmp.loonCode7
                    objTotal.loonCode8 += objTotaalTmp.loonCode8
                    objTotal.loonCode9 += objTotaalTmp.loonCode9
                    objTotal.loonCode10 += objTotaalTmp.loonCode10

                    ' Set on every pass once a row's code amounts are added. From the first row
                    ' onward Fase stays 671 for the rest of the method, including the reservation
                    ' block, so only a failure in the first row's code amounts leaves it at 0.
                    SelnoDor.GeneralFunctions.Fase = 671
                    objTotal.lcAant1 += objTotaalTmp.lcAant1
                    objTotal.lcAant2 += objTotaalTmp.lcAant2
                    objTotal.lcAant3 += objTotaalTmp.lcAant3
                    objTotal.lcAant4 += objTotaalTmp.lcAant4
                    objTotal.lcAant5 += objTotaalTmp.lcAant5
                    objTotal.lcAant6 += objTotaalTmp.lcAant6
                    objTotal.lcAant7 += objTotaalTmp.lcAant7
                    objTotal.lcAant8 += objTotaalTmp.lcAant8
                    objTotal.lcAant9 += objTotaalTmp.lcAant9
                    objTotal.lcAant10 += objTotaalTmp.lcAant10
                Next

                LoonStaatWerkNemer.listLoonCodes.Add(objTotal)
            End If

            ' Only the build-up list's Count is checked. The release list is totalled even when it
            ' is empty, which gives a Tot1 row holding the new object's starting values.
            If LoonStaatGeneral.blokReserveringen And LoonStaatWerkNemer.listReserveringenOpbouw.Count <> 0 Then
                Dim ObjTotalO As New objReserveringenOpbouw
                ObjTotalO.periode = "Totaal"
                For Each objTotaalTmp In LoonStaatWerkNemer.listReserveringenOpbouw
                    ObjTotalO.ReserveringOpbouw1 += objTotaalTmp.ReserveringOpbouw1
                    ObjTotalO.ReserveringOpbouw2 += objTotaalTmp.ReserveringOpbouw2
                    ObjTotalO.ReserveringOpbouw3 += objTotaalTmp.ReserveringOpbouw3
                    ObjTotalO.ReserveringOpbouw4 += objTotaalTmp.ReserveringOpbouw4
                    ObjTotalO.ReserveringOpbouw5 += objTotaalTmp.ReserveringOpbouw5
                    ObjTotalO.ReserveringOpbouw6 += objTotaalTmp.ReserveringOpbouw6
                    ObjTotalO.ReserveringOpbouw7 += objTotaalTmp.ReserveringOpbouw7
                    ObjTotalO.ReserveringOpbouw8 += objTotaalTmp.ReserveringOpbouw8
                    ObjTotalO.ReserveringOpbouw9 += objTotaalTmp.ReserveringOpbouw9
                Next
                ' The build-up total is now the last element of its list, which iObjOpbouw relies
                ' on below.
                LoonStaatWerkNemer.listReserveringenOpbouw.Add(ObjTotalO)

                Dim ObjTotalV As New objReserveringenVrijval
                ' Labelled Tot1 to tell it apart from the Tot2 row that is appended to the same
                ' list after it.
                ObjTotalV.periode = "Tot1"
                For Each objTotaalTmp In LoonStaatWerkNemer.listReserveringenVrijval
                    ObjTotalV.ReserveringVrijval1 += objTotaalTmp.ReserveringVrijval1
                    ObjTotalV.ReserveringVrijval2 += objTotaalTmp.ReserveringVrijval2
                    ObjTotalV.ReserveringVrijval3 += objTotaalTmp.ReserveringVrijval3
                    ObjTotalV.ReserveringVrijval4 += objTotaalTmp.ReserveringVrijval4
                    ObjTotalV.ReserveringVrijval5 += objTotaalTmp.ReserveringVrijval5
                    ObjTotalV.ReserveringVrijval6 += objTotaalTmp.ReserveringVrijval6
                    ObjTotalV.ReserveringVrijval7 += objTotaalTmp.ReserveringVrijval7
                    ObjTotalV.ReserveringVrijval8 += objTotaalTmp.ReserveringVrijval8
                    ObjTotalV.ReserveringVrijval9 += objTotaalTmp.ReserveringVrijval9
                Next
                LoonStaatWerkNemer.listReserveringenVrijval.Add(ObjTotalV)

                ' Count - 1 is the last element, so these indexes point at the rows just appended:
                ' the build-up Totaal and the release Tot1. Both lists hold at least one row here
                ' because of those Add calls. Moving the Adds below this line would make the
                ' indexes pick a period row instead.
                Dim iObjOpbouw As Integer = LoonStaatWerkNemer.listReserveringenOpbouw.Count - 1
                Dim iOBjvrijval As Integer = LoonStaatWerkNemer.listReserveringenVrijval.Count - 1

                ' Tot2 is a release-type row that holds, for each reservation slot, the build-up
                ' total plus the release total. For example, build-up rows of 100 and 50 give 150
                ' and a release row of 40 gives Tot1 40, so ReserveringVrijval1 of Tot2 becomes
                ' 190.
                Dim ObjTotalN = New objReserveringenVrijval
                ObjTotalN.periode = "Tot2"
                ' All nine assignments follow one pattern: slot n of the build-up total is added
                ' to slot n of Tot1. A tenth slot would need its own line here as well as in both
                ' loops above.
                ObjTotalN.ReserveringVrijval1 = LoonStaatWerkNemer.listReserveringenOpbouw.Item(iObjOpbouw) _
                                                                .ReserveringOpbouw1 + LoonStaatWerkNemer.listReserveringenVrijval.Item(iOBjvrijval) _
                                                                .ReserveringVrijval1
                ObjTotalN.ReserveringVrijval2 = LoonStaatWerkNemer.listReserveringenOpbouw.Item(iObjOpbouw) _
                                                                .ReserveringOpbouw2 + LoonStaatWerkNemer.listReserveringenVrijval.Item(iOBjvrijval) _
                                                                .ReserveringVrijval2
                ObjTotalN.ReserveringVrijval3 = LoonStaatWerkNemer.listReserveringenOpbouw.Item(iObjOpbouw) _
                                                                .ReserveringOpbouw3 + LoonStaatWerkNemer.listReserveringenVrijval.Item(iOBjvrijval) _
                                                                .ReserveringVrijval3
                ObjTotalN.ReserveringVrijval4 = LoonStaatWerkNemer.listReserveringenOpbouw.Item(iObjOpbouw) _
                                                                .ReserveringOpbouw4 + LoonStaatWerkNemer.listReserveringenVrijval.Item(iOBjvrijval) _
                                                                .ReserveringVrijval4
                ObjTotalN.ReserveringVrijval5 = LoonStaatWerkNemer.listReserveringenOpbouw.Item(iObjOpbouw) _
                                                                .ReserveringOpbouw5 + LoonStaatWerkNemer.listReserveringenVrijval.Item(iOBjvrijval) _
                                                                .ReserveringVrijval5
                ObjTotalN.ReserveringVrijval6 = LoonStaatWerkNemer.listReserveringenOpbouw.Item(iObjOpbouw) _
                                                                .ReserveringOpbouw6 + LoonStaatWerkNemer.listReserveringenVrijval.Item(iOBjvrijval) _
                                                                .ReserveringVrijval6
                ObjTotalN.ReserveringVrijval7 = LoonStaatWerkNemer.listReserveringenOpbouw.Item(iObjOpbouw) _
                                                                .ReserveringOpbouw7 + LoonStaatWerkNemer.listReserveringenVrijval.Item(iOBjvrijval) _
                                                                .ReserveringVrijval7
                ObjTotalN.ReserveringVrijval8 = LoonStaatWerkNemer.listReserveringenOpbouw.Item(iObjOpbouw) _
                                                                .ReserveringOpbouw8 + LoonStaatWerkNemer.listReserveringenVrijval.Item(iOBjvrijval) _
                                                                .ReserveringVrijval8
                ObjTotalN.ReserveringVrijval9 = LoonStaatWerkNemer.listReserveringenOpbouw.Item(iObjOpbouw) _
                                                                .ReserveringOpbouw9 + LoonStaatWerkNemer.listReserveringenVrijval.Item(iOBjvrijval) _
                                                                .ReserveringVrijval9

                ' The release list now ends with Tot1 followed by Tot2, while the build-up list
                ' ends with one Totaal. Code reading these lists afterwards must allow for the
                ' different number of summary rows.
                LoonStaatWerkNemer.listReserveringenVrijval.Add(ObjTotalN)
            End If

        Catch ex As Exception
            ' Records this method's name in ErModule before ErPres runs. The exception is not
            ' rethrown, so blocks completed before the failure keep their total rows and later
            ' blocks get none.
            SelnoDor.GeneralFunctions.ErModule = "LoonStaat - frm_03KeuzePeriode - GetCumulatievenEind"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

End Class
