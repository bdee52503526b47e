' Fills one objGrondSlagen record from the SL row at index teller: employee number and name, a
' description, sometimes a cost price, and up to nine base amounts grondSlag1 to grondSlag9. The
' routines for the 200, 300, 700 and 800 ranges work the same way. The code in SL column 1, minus
' the range start, picks a label from WG, and SL column 3 gives the amount. The first nine
' characters of SL column 5 then decide, base by base, whether that amount goes in whole, goes in
' at half, or is left out. The 950 routine decides through ResStam and LK instead. Every routine
' clears the shared Fase and ErBnaam first, and on any exception it sets ErModule and calls ErPres
' instead of rethrowing, so the caller gets back whatever fields were filled before the failure.
Imports C1.C1Excel
Imports C1.C1Report
Imports LogiSalClasses
Imports SelnoDor

Partial Public Class frm_03KeuzePeriode
    Inherits System.Windows.Forms.Form

#Region " Routines - aanmaak van en tuigvoer naar ExcelBestand - Saldo's "

#Region " Toewijzen grondsalgen aan kas- en beleidsvelden "

    ''' <summary>
    ''' Builds the record for an SL row in the 200 range, labelled as the employee part of ordinary
    ''' pay. It writes no kostPrijs, so that field keeps whatever value the caller passed in.
    ''' </summary>
    Private Sub GetGrondSlagen200to300(ByRef loonStaatGrondSlagen As objGrondSlagen, teller As Integer)
        Try
            ' The shared error-tracking fields are cleared on entry so that a later error report
            ' does not carry the phase or name left behind by an earlier routine.
            Fase = 0
            ErBnaam = ""

            loonStaatGrondSlagen.Emp = EmpNr
            ' The name has all commas removed and its first five characters dropped, e.g.
            ' "12345Jansen, P" becomes "Jansen P". A name shorter than five characters throws and
            ' lands in the catch block before any label or base is set.
            loonStaatGrondSlagen.Naam = EmpNaam.Replace(",", "").Substring(5)

            Dim wgColomPos As Integer
            ' SL column 1 is converted to an integer, and the offset from 200 selects a WG slot.
            ' Slots lie 30 elements apart, starting at 20, so code 203 gives offset 3 and reads
            ' WG(110).
            Dim wgColom As Integer = ConvertToInt32(SL(teller, 1))
            wgColomPos = wgColom - 200
            Dim wnVanMee As String = WG(20 + wgColomPos * 30).Trim

            loonStaatGrondSlagen.omschrijving = wnVanMee & " (wn-deel gewoon loon)"
            ' One amount feeds every base below. Each base receives either this amount, half of
            ' it, or nothing at all.
            Dim enkelbedrag As Double = ConvertToDouble(SL(teller, 3))
            ' Each character of the SL column 5 flag string controls one base: "1" assigns the
            ' full amount, "5" assigns half, and any other character leaves that grondSlag field
            ' unchanged. For example, with flags "150000001" and an amount of 100, base 1 gets
            ' 100, base 2 gets 50, base 9 gets 100, and the rest are not touched.
            If SL(teller, 5).Substring(0, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag1 = enkelbedrag
            Else
                If SL(teller, 5).Substring(0, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag1 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(1, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag2 = enkelbedrag
            Else
                If SL(teller, 5).Substring(1, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag2 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(2, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag3 = enkelbedrag
            Else
                If SL(teller, 5).Substring(2, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag3 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(3, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag4 = enkelbedrag
            Else
                If SL(teller, 5).Substring(3, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag4 = enkelbedrag * 0.5
                End If
            End If

            ' The flags are read by position, so the string must have at least nine characters. A
            ' shorter string throws at the first missing position, and the bases already assigned
            ' stay set.
            If SL(teller, 5).Substring(4, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag5 = enkelbedrag
            Else
                If SL(teller, 5).Substring(4, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag5 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(5, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag6 = enkelbedrag
            Else
                If SL(teller, 5).Substring(5, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag6 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(6, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag7 = enkelbedrag
            Else
                If SL(teller, 5).Substring(6, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag7 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(7, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag8 = enkelbedrag
            Else
                If SL(teller, 5).Substring(7, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag8 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(8, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag9 = enkelbedrag
            Else
                If SL(teller, 5).Substring(8, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag9 = enkelbedrag * 0.5
                End If
            End If

        Catch ex As Exception
            ' The module name identifies this routine to ErPres. The exception is not rethrown, so
            ' the caller cannot tell a failed row from a complete one.
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetGrondSlagen200to300"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same procedure as the 200 routine, but for codes from 300 upward, labelled as the employee
    ''' part of special pay. It also sets no kostPrijs.
    ''' </summary>
    Private Sub GetGrondSlagen300to400(ByRef loonStaatGrondSlagen As objGrondSlagen, teller As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            loonStaatGrondSlagen.Emp = EmpNr
            loonStaatGrondSlagen.Naam = EmpNaam.Replace(",", "").Substring(5)

            Dim wgColomPos As Integer

            Dim wgColom As Integer = ConvertToInt32(SL(teller, 1))
            ' Example: code 305 gives offset 5, which reads WG(20 + 150) = WG(170), the same slot
            ' layout used by the 200 routine.
            wgColomPos = wgColom - 300
            Dim wnVanMee As String = WG(20 + wgColomPos * 30).Trim

            loonStaatGrondSlagen.omschrijving = wnVanMee & " (wn-deel byz loon)"
            Dim enkelbedrag As Double = ConvertToDouble(SL(teller, 3))
            If SL(teller, 5).Substring(0, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag1 = enkelbedrag
            Else
                If SL(teller, 5).Substring(0, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag1 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(1, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag2 = enkelbedrag
            Else
                If SL(teller, 5).Substring(1, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag2 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(2, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag3 = enkelbedrag
            Else
                If SL(teller, 5).Substring(2, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag3 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(3, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag4 = enkelbedrag
            Else
                If SL(teller, 5).Substring(3, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag4 = enkelbedrag * 0.5
                End If
            End If

            If SL(teller, 5).Substring(4, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag5 = enkelbedrag
            Else
                If SL(teller, 5).Substring(4, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag5 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(5, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag6 = enkelbedrag
            Else
                If SL(teller, 5).Substring(5, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag6 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(6, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag7 = enkelbedrag
            Else
                If SL(teller, 5).Substring(6, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag7 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(7, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag8 = enkelbedrag
            Else
                If SL(teller, 5).Substring(7, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag8 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(8, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag9 = enkelbedrag
            Else
                If SL(teller, 5).Substring(8, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag9 = enkelbedrag * 0.5
                End If
            End If

        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetGrondSlagen300to400"
            ErPres()
        End Try
    End Sub

    ' de wn rows storten we niet in kas en beleidsvelden, dan wordt alles te groot
    Private Sub GetGrondSlagen700to800(ByRef loonStaatGrondSlagen As objGrondSlagen, teller As Integer)
        ' Handles codes from 700 upward, labelled as the employer part of ordinary pay. Unlike the
        ' employee routines, it also stores the amount as kostPrijs, and it can add a second
        ' amount before any base is filled.
        Try
            Fase = 0
            ErBnaam = ""

            loonStaatGrondSlagen.Emp = EmpNr
            loonStaatGrondSlagen.Naam = EmpNaam.Replace(",", "").Substring(5)

            Dim wgColomPos As Integer
            Dim wgColom As Integer = ConvertToInt32(SL(teller, 1))
            ' The offset from 700 uses the same WG slot layout as the other ranges, so codes 203
            ' and 703 read the same label.
            wgColomPos = wgColom - 700
            Dim wnVanMee As String = WG(20 + wgColomPos * 30).Trim

            loonStaatGrondSlagen.omschrijving = wnVanMee & " (wg-deel gewoon loon)"
            Dim enkelbedrag As Double = ConvertToDouble(SL(teller, 3))
            ' The check is case-insensitive and matches the marker anywhere in SL column 5. When
            ' it matches, the value in SL column 14 is added before kostPrijs and the bases are
            ' set. For example, an amount of 200 with column 14 holding 50 gives 250 throughout.
            If SL(teller, 5).ToLower.Contains("wnswaobasis*") Then
                ' optelen wnSwaoBasis met wg deel
                Dim wnSwaoBasisVal As Double = ConvertToDouble(SL(teller, 14))
                enkelbedrag += wnSwaoBasisVal
            End If
            ' kostPrijs is assigned before the flag loop, so it always holds the full combined
            ' amount, even for bases that the flags halve.
            loonStaatGrondSlagen.kostPrijs = enkelbedrag
            ' The first nine characters are read as the same "1"/"5" flags as in the other ranges.
            ' A column that also holds the marker text still has its leading nine characters
            ' checked.
            If SL(teller, 5).Substring(0, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag1 = enkelbedrag
            Else
                If SL(teller, 5).Substring(0, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag1 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(1, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag2 = enkelbedrag
            Else
                If SL(teller, 5).Substring(1, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag2 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(2, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag3 = enkelbedrag
            Else
                If SL(teller, 5).Substring(2, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag3 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(3, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag4 = enkelbedrag
            Else
                If SL(teller, 5).Substring(3, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag4 = enkelbedrag * 0.5
                End If
            End If

            If SL(teller, 5).Substring(4, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag5 = enkelbedrag
            Else
                If SL(teller, 5).Substring(4, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag5 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(5, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag6 = enkelbedrag
            Else
                If SL(teller, 5).Substring(5, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag6 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(6, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag7 = enkelbedrag
            Else
                If SL(teller, 5).Substring(6, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag7 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(7, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag8 = enkelbedrag
            Else
                If SL(teller, 5).Substring(7, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag8 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(8, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag9 = enkelbedrag
            Else
                If SL(teller, 5).Substring(8, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag9 = enkelbedrag * 0.5
                End If
            End If

        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetGrondSlagen700to800"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Handles codes from 800 upward, labelled as the employer part of special pay. It behaves like
    ''' the 700 routine except that there is no marker check, so kostPrijs and the bases come from
    ''' SL column 3 alone.
    ''' </summary>
    Private Sub GetGrondSlagen800to900(ByRef loonStaatGrondSlagen As objGrondSlagen, teller As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            loonStaatGrondSlagen.Emp = EmpNr
            loonStaatGrondSlagen.Naam = EmpNaam.Replace(",", "").Substring(5)

            Dim wgColomPos As Integer
            Dim wgColom As Integer = ConvertToInt32(SL(teller, 1))
            wgColomPos = wgColom - 800
            Dim wnVanMee As String = WG(20 + wgColomPos * 30).Trim

            loonStaatGrondSlagen.omschrijving = wnVanMee & " (wg-deel byz loon)"
            Dim enkelbedrag As Double = ConvertToDouble(SL(teller, 3))
            ' Example: an amount of 80 with flags "5" at position 0 and "1" at position 3 gives
            ' kostPrijs 80, grondSlag1 40 and grondSlag4 80.
            loonStaatGrondSlagen.kostPrijs = enkelbedrag
            If SL(teller, 5).Substring(0, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag1 = enkelbedrag
            Else
                If SL(teller, 5).Substring(0, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag1 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(1, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag2 = enkelbedrag
            Else
                If SL(teller, 5).Substring(1, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag2 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(2, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag3 = enkelbedrag
            Else
                If SL(teller, 5).Substring(2, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag3 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(3, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag4 = enkelbedrag
            Else
                If SL(teller, 5).Substring(3, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag4 = enkelbedrag * 0.5
                End If
            End If

            If SL(teller, 5).Substring(4, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag5 = enkelbedrag
            Else
                If SL(teller, 5).Substring(4, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag5 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(5, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag6 = enkelbedrag
            Else
                If SL(teller, 5).Substring(5, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag6 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(6, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag7 = enkelbedrag
            Else
                If SL(teller, 5).Substring(6, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag7 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(7, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag8 = enkelbedrag
            Else
                If SL(teller, 5).Substring(7, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag8 = enkelbedrag * 0.5
                End If
            End If
            If SL(teller, 5).Substring(8, 1) = "1" Then
                loonStaatGrondSlagen.grondSlag9 = enkelbedrag
            Else
                If SL(teller, 5).Substring(8, 1) = "5" Then
                    loonStaatGrondSlagen.grondSlag9 = enkelbedrag * 0.5
                End If
            End If

        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetGrondSlagen800to900"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Handles codes from 950 upward. Here the offset indexes ResStam rows, and LK flags decide
    ''' which bases get the amount. Fase is raised step by step and ErBnaam records the index and
    ''' amount, so the shared error state shows how far the routine got when the catch block runs.
    ''' </summary>
    Private Sub GetGrondSlagen950to960(ByRef loonStaatGrondSlagen As objGrondSlagen, teller As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            Fase = 1
            loonStaatGrondSlagen.Emp = EmpNr
            loonStaatGrondSlagen.Naam = EmpNaam.Replace(",", "").Substring(5)

            Fase = 3
            ' Example: code 953 selects ResStam row 3. The amount is SL column 3, taken in full,
            ' because this range has no half rule.
            Dim resStamIndex As Integer = ConvertToInt32(SL(teller, 1)) - 950
            Dim bedrag As Double = ConvertToDouble(SL(teller, 3))
            ErBnaam = resStamIndex.ToString() & " - " & bedrag.ToString()

            Fase = 5
            ' Only rows whose ResStam column 9 converts to a value below 16 are processed. For any
            ' other row, only Emp and Naam are set, and the description stays as the caller left
            ' it.
            If ConvertToInt32(ResStam(resStamIndex, 9)) < 16 Then
                Fase = 6
                loonStaatGrondSlagen.omschrijving = ResStam(resStamIndex, 2)

                Fase = 7
                ' ResStam column 13 selects the treatment. "W" stores the amount as kostPrijs
                ' only, "E" spreads it over the bases, and any other value sets neither.
                If ResStam(resStamIndex, 13) = "W" Then
                    Fase = 8
                    loonStaatGrondSlagen.kostPrijs = bedrag
                Else
                    If ResStam(resStamIndex, 13) = "E" Then
                        Fase = 9
                        ' For "E" rows, ResStam column 14 holds an index from which 100 is
                        ' subtracted to reach the LK entry. ErBnaam is updated so that an error
                        ' report shows the description and index involved.
                        Dim lkvIndex As Integer = ConvertToInt32(ResStam(resStamIndex, 14))
                        ErBnaam = ResStam(resStamIndex, 2) & " - " & lkvIndex.ToString() & " - " & bedrag.ToString()
                        Fase = 10
                        ' Each of the first nine characters of LK(4, index - 100) that equals "J"
                        ' gives the full amount to the matching base. There is no half case here.
                        ' For example, index 104 reads LK(4, 4), and a value starting "JNJ" fills
                        ' grondSlag1 and grondSlag3. A value shorter than nine characters throws
                        ' partway through, leaving the earlier bases set.
                        If LK(4, lkvIndex - 100).Substring(0, 1) = "J" Then
                            loonStaatGrondSlagen.grondSlag1 = bedrag
                        End If
                        If LK(4, lkvIndex - 100).Substring(1, 1) = "J" Then
                            loonStaatGrondSlagen.grondSlag2 = bedrag
                        End If
                        If LK(4, lkvIndex - 100).Substring(2, 1) = "J" Then
                            loonStaatGrondSlagen.grondSlag3 = bedrag
                        End If
                        If LK(4, lkvIndex - 100).Substring(3, 1) = "J" Then
                            loonStaatGrondSlagen.grondSlag4 = bedrag
                        End If
                        If LK(4, lkvIndex - 100).Substring(4, 1) = "J" Then
                            loonStaatGrondSlagen.grondSlag5 = bedrag
                        End If
                        If LK(4, lkvIndex - 100).Substring(5, 1) = "J" Then
                            loonStaatGrondSlagen.grondSlag6 = bedrag
                        End If
                        If LK(4, lkvIndex - 100).Substring(6, 1) = "J" Then
                            loonStaatGrondSlagen.grondSlag7 = bedrag
                        End If
                        If LK(4, lkvIndex - 100).Substring(7, 1) = "J" Then
                            loonStaatGrondSlagen.grondSlag8 = bedrag
                        End If
                        If LK(4, lkvIndex - 100).Substring(8, 1) = "J" Then
                            loonStaatGrondSlagen.grondSlag9 = bedrag
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetGrondSlagen950to960"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Public entry that fills a record labelled LKV with a cost price taken from a fixed SL
    ''' position, regardless of which row is being processed.
    ''' </summary>
    Public Sub GetKostprijsSubsidies(ByRef loonStaatGrondSlagen As objGrondSlagen, teller As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            loonStaatGrondSlagen.Emp = EmpNr
            loonStaatGrondSlagen.Naam = EmpNaam.Replace(",", "").Substring(5)
            loonStaatGrondSlagen.omschrijving = "LKV"

            ' Row 12, columns 6 through 9 of SL are summed with Val, which reads a leading number
            ' and yields 0 for text that does not start with one. For example, "10", "2.5", "abc"
            ' and "0" sum to 12.5.
            Dim bedrag As Double = Val(SL(12, 6)) + Val(SL(12, 7)) + Val(SL(12, 8)) + Val(SL(12, 9))
            loonStaatGrondSlagen.kostPrijs = bedrag * -1
            loonStaatGrondSlagen.kostPrijs = bedrag

        Catch ex As Exception
            ' As in the other routines, the error is reported through ErPres and not rethrown, so
            ' a failure leaves the record with only the fields set up to that point.
            ErModule = "LoonStaat - frm_03KeuzePeriode - GetKostprijsSubsidies"
            ErPres()
        End Try
    End Sub

#End Region

#End Region

End Class
