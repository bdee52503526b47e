''' <summary>
''' Links employer records to fund settings: cmd_Start_Click walks the employer index and, for each
''' employer, runs LeesWgStam, then Koppelgegevens, then SchrijfWgStam, so Koppelgegevens edits the
''' shared WG array between the read and the write. Koppelgegevens copies columns of the lvp6 row
''' for each linked fund into fixed slots of WG, using three helpers that build fixed-width code
''' strings. The form load must run first, because it calls LeesFondsen and fills boekJaar, which
''' the date checks use. Every method resets Fase and ErBnaam, sets ErModule in its Catch and calls
''' ErPres, with Fase advanced during the copy for error context.
''' </summary>
Public Class frm_JaarBestand
    ''' <summary>
    ''' Booking year from GetBoekJaar, set in Load; it is appended as "/" + boekJaar to the first
    ''' five characters of a date-like column before IsDate is applied, so it is empty until Load
    ''' has run.
    ''' </summary>
    Dim boekJaar As String

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' Application.Exit closes every open form of the application, including a print form
            ' opened from this one.
            Windows.Forms.Application.Exit()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_Jaarbestand - cmd_Einde_Click"
            SelnoDor.GeneralFunctions.ErPres()
        Finally

        End Try
    End Sub

    Private Sub frm_JaarBestand_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Enter behaves like Tab: SendKeys moves focus to the next control and Handled stops
            ' the key from reaching the focused control; this only works because Load sets
            ' KeyPreview.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' F1 and F2 both open the same help page.
                Help.ShowHelp(Me, "https://support.example/kennisbank/fondsenlijst")
                e.Handled = True

            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub frm_JaarBestand_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            Application.EnableVisualStyles()
            ' Without KeyPreview the form's KeyDown handler would not see keys pressed in its
            ' child controls.
            KeyPreview = True

            ' The fund data must be loaded before cmd_Start_Click, because Koppelgegevens reads
            ' lvp6 rows by fund number.
            InstellingenAlgemeen.LeesFondsen()
            boekJaar = InstellingenAlgemeen.GetBoekJaar()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_Jaarbestand - frm_JaarBestand_Load"
            SelnoDor.GeneralFunctions.ErPres()

        Finally

        End Try
    End Sub

    Private Sub cmd_Start_Click(sender As Object, e As EventArgs) Handles cmd_Start.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' Fills WGdex, which the loops below read from index 1 up to WGDexlaatste.
            SelnoDor.GeneralFunctions.LeesWgDex()

            ' The list is narrowed only when multiUser equals this exact value and
            ' alleenToegangTot is exactly three characters with a numeric value from 1 to 999,
            ' e.g. "007" (Val 7, length 3) qualifies but "7" fails the length test and "000" fails
            ' the range.
            If SelnoDor.GeneralFunctions.instellingen.multiUser = "199959" AndAlso (Val(SelnoDor.GeneralFunctions.gebruiker.alleenToegangTot) > 0 And Val(SelnoDor.GeneralFunctions.gebruiker.alleenToegangTot) < 1000) AndAlso Len(SelnoDor.GeneralFunctions.gebruiker.alleenToegangTot) = 3 Then
                SelnoDor.GeneralFunctions.Oude = ""
                ' Takes the first index entry whose first three characters equal the access code;
                ' later duplicates are ignored.
                For i As Integer = 1 To SelnoDor.GeneralFunctions.WGDexlaatste
                    If SelnoDor.GeneralFunctions.WGdex(i).Substring(0, 3) = SelnoDor.GeneralFunctions.gebruiker.alleenToegangTot Then
                        SelnoDor.GeneralFunctions.Oude = SelnoDor.GeneralFunctions.WGdex(i)
                        Exit For
                    End If
                Next
                ' On a match the list collapses to that one entry in slot 1; with no match the
                ' full list is kept and every employer is processed.
                If SelnoDor.GeneralFunctions.Oude <> "" Then
                    SelnoDor.GeneralFunctions.WGdex(1) = SelnoDor.GeneralFunctions.Oude
                    SelnoDor.GeneralFunctions.WGDexlaatste = 1
                End If
            End If

            ' The order matters: WgNr must be set before LeesWgStam, and SchrijfWgStam must follow
            ' Koppelgegevens so the linked values are saved.
            For i As Integer = 1 To SelnoDor.GeneralFunctions.WGDexlaatste
                lst_DoorBerekeningen.Items.Add(SelnoDor.GeneralFunctions.WGdex(i))
                ' The first three characters of an index entry are the employer number, so each
                ' entry must be at least three characters long or Substring throws.
                SelnoDor.GeneralFunctions.WgNr = SelnoDor.GeneralFunctions.WGdex(i).Substring(0, 3)
                SelnoDor.GeneralFunctions.LeesWgStam()
                Koppelgegevens()
                SelnoDor.GeneralFunctions.SchrijfWgStam()
            Next
            lst_DoorBerekeningen.Items.Add("Klaar")
            System.Windows.Forms.MessageBox.Show("Koppelen alle werkgevers gedaan.", SelnoDor.GeneralFunctions.applicationTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_Jaarbestand - cmd_Start_Click"
            SelnoDor.GeneralFunctions.ErPres()

        Finally

        End Try
    End Sub

    Private Sub Koppelgegevens()
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            Dim i_bnaam As Integer
            Dim pad As Integer
            Dim j As Integer

            ' WG holds 30 blocks of 30 slots; block pad uses WG(pad * 30 + offset), e.g. the fund
            ' number for block 1 is WG(73) and for block 30 is WG(943).
            For pad = 1 To 30

                ' A zero fund number means the block is unused and is skipped entirely.
                i_bnaam = SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.WG(pad * 30 + 43))
                If i_bnaam <> 0 Then

                    ' Fase records how far the copy got, so an error reported through ErPres shows
                    ' the step that failed.
                    SelnoDor.GeneralFunctions.Fase = 10
                    SelnoDor.GeneralFunctions.WG(pad * 30 + 23) = GetFranchiseRegel(i_bnaam)
                    SelnoDor.GeneralFunctions.WG(pad * 30 + 24) = GetMaxDagLoonRegel(i_bnaam)
                    SelnoDor.GeneralFunctions.WG(pad * 30 + 36) = GetMinLoonRegel(i_bnaam)

                    SelnoDor.GeneralFunctions.Fase = 20
                    SelnoDor.GeneralFunctions.WG(pad * 30 + 25) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 7)
                    SelnoDor.GeneralFunctions.WG(pad * 30 + 26) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 8)

                    SelnoDor.GeneralFunctions.Fase = 30
                    ' A "*" in a fund column means "not set" and leaves the WG slot unchanged.
                    If SelnoDor.GeneralFunctions.lvp6(i_bnaam, 10) <> "*" Then
                        ' Only the codes BD, BU1, BU2, BK and BJ go to offset 27; any other value
                        ' goes to offset 37 instead.
                        If SelnoDor.GeneralFunctions.lvp6(i_bnaam, 10) = "BD" Then
                            SelnoDor.GeneralFunctions.WG(pad * 30 + 27) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 10)
                        ElseIf SelnoDor.GeneralFunctions.lvp6(i_bnaam, 10) = "BU1" Then
                            SelnoDor.GeneralFunctions.WG(pad * 30 + 27) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 10)
                        ElseIf SelnoDor.GeneralFunctions.lvp6(i_bnaam, 10) = "BU2" Then
                            SelnoDor.GeneralFunctions.WG(pad * 30 + 27) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 10)
                        ElseIf SelnoDor.GeneralFunctions.lvp6(i_bnaam, 10) = "BK" Then
                            SelnoDor.GeneralFunctions.WG(pad * 30 + 27) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 10)
                        ElseIf SelnoDor.GeneralFunctions.lvp6(i_bnaam, 10) = "BJ" Then
                            SelnoDor.GeneralFunctions.WG(pad * 30 + 27) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 10)
                        Else
                            SelnoDor.GeneralFunctions.WG(pad * 30 + 37) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 10)
                        End If

                    End If

                    SelnoDor.GeneralFunctions.Fase = 9
                    If SelnoDor.GeneralFunctions.lvp6(i_bnaam, 11) <> "*" Then
                        ' Column 11 is split into its first ten and last ten characters, e.g. a
                        ' 20-character value gives two halves with no overlap; a value shorter
                        ' than ten characters throws, and Koppelgegevens' own Catch then skips the
                        ' remaining blocks while cmd_Start_Click still writes the record.
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 38) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 11).ToString().Substring(0, 10)
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 39) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 11).ToString().Substring(SelnoDor.GeneralFunctions.lvp6(i_bnaam, 11).ToString().Length - 10)
                    End If

                    SelnoDor.GeneralFunctions.Fase = 10
                    If SelnoDor.GeneralFunctions.lvp6(i_bnaam, 12) <> "*" Then
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 33) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 12)
                    End If
                    ' Unlike the other "*" checks, a "*" in column 19 clears offset 34 rather than
                    ' leaving it.
                    If SelnoDor.GeneralFunctions.lvp6(i_bnaam, 19) <> "*" Then
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 34) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 19)
                    Else
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 34) = ""
                    End If

                    SelnoDor.GeneralFunctions.Fase = 11
                    SelnoDor.GeneralFunctions.WG(pad * 30 + 35) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 13)

                    ' The fourth character of column 13 selects the type at offset 32: C or V
                    ' gives "C", D or P gives "P", M gives "M", and anything else leaves the slot
                    ' unchanged; a value shorter than four characters throws.
                    If SelnoDor.GeneralFunctions.lvp6(i_bnaam, 13).Substring(3, 1) = "C" Or SelnoDor.GeneralFunctions.lvp6(i_bnaam, 13).Substring(3, 1) = "V" Then
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 32) = "C"
                    ElseIf SelnoDor.GeneralFunctions.lvp6(i_bnaam, 13).Substring(3, 1) = "D" Then
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 32) = "P"
                    ElseIf SelnoDor.GeneralFunctions.lvp6(i_bnaam, 13).Substring(3, 1) = "P" Then
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 32) = "P"
                    ElseIf SelnoDor.GeneralFunctions.lvp6(i_bnaam, 13).Substring(3, 1) = "M" Then
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 32) = "M"
                    End If

                    SelnoDor.GeneralFunctions.Fase = 12
                    SelnoDor.GeneralFunctions.WG(pad * 30 + 31) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 14)

                    'Ophalen franchise
                    SelnoDor.GeneralFunctions.Fase = 13
                    SelnoDor.GeneralFunctions.WG(pad * 30 + 22) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 4)

                    'Ophalen Begindatum
                    SelnoDor.GeneralFunctions.Fase = 14
                    'begindatum wijziging sectoren/rilekenaars
                    If SelnoDor.GeneralFunctions.lvp6(i_bnaam, 17).ToString().Length >= 20 Then
                        ' A value of at least 20 characters is stored only if its first five
                        ' characters plus the booking year parse as a date; otherwise offset 46
                        ' keeps its previous content.
                        If IsDate((SelnoDor.GeneralFunctions.lvp6(i_bnaam, 17)).ToString().Substring(0, 5) + "/" + boekJaar) = True Then
                            SelnoDor.GeneralFunctions.WG(pad * 30 + 46) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 17)
                        End If
                    Else
                        ' Values shorter than 20 characters are replaced by an all-zero default
                        ' with the same layout.
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 46) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                    End If

                    SelnoDor.GeneralFunctions.Fase = 15
                    'begindatum wijziging procenten
                    If SelnoDor.GeneralFunctions.lvp6(i_bnaam, 18).ToString().Length >= 20 Then
                        ' Same rule as column 17, applied to column 18 and offset 47.
                        If IsDate((SelnoDor.GeneralFunctions.lvp6(i_bnaam, 18)).ToString().Substring(0, 5) + "/" + boekJaar) = True Then
                            SelnoDor.GeneralFunctions.WG(pad * 30 + 47) = SelnoDor.GeneralFunctions.lvp6(i_bnaam, 18)
                        End If
                    Else
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 47) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000" 'Zelfde code sectorwijziging
                    End If

                    SelnoDor.GeneralFunctions.Fase = 16
                    ' The first test reads offset 22, just filled from column 4; the other tests
                    ' read offset 42. The first match wins and overwrites offsets 23 and 24 set
                    ' earlier from the helpers, using the AP pairs 90/95, 120/125, 100/105 or
                    ' 110/115.
                    If SelnoDor.GeneralFunctions.WG(pad * 30 + 22).IndexOf("WNSWA*") <> -1 Then
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 23) = SelnoDor.GeneralFunctions.AP(90).ToString()
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 24) = SelnoDor.GeneralFunctions.AP(95).ToString()
                    ElseIf SelnoDor.GeneralFunctions.WG(pad * 30 + 42).IndexOf("WNSWAO*") <> -1 Then
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 23) = SelnoDor.GeneralFunctions.AP(120).ToString()
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 24) = SelnoDor.GeneralFunctions.AP(125).ToString()
                    ElseIf SelnoDor.GeneralFunctions.WG(pad * 30 + 42).IndexOf("WNSWAODIFF*") <> -1 Then
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 23) = SelnoDor.GeneralFunctions.AP(120).ToString()
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 24) = SelnoDor.GeneralFunctions.AP(125).ToString()
                    ElseIf SelnoDor.GeneralFunctions.WG(pad * 30 + 42).IndexOf("WNSWE*") <> -1 Then
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 23) = SelnoDor.GeneralFunctions.AP(100).ToString()
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 24) = SelnoDor.GeneralFunctions.AP(105).ToString()
                    ElseIf SelnoDor.GeneralFunctions.WG(pad * 30 + 42).IndexOf("WNSZVW*") <> -1 Then
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 23) = SelnoDor.GeneralFunctions.AP(110).ToString()
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 24) = SelnoDor.GeneralFunctions.AP(115).ToString()
                    ElseIf SelnoDor.GeneralFunctions.WG(pad * 30 + 42).IndexOf("WNSZVWV*") <> -1 Then
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 23) = SelnoDor.GeneralFunctions.AP(110).ToString()
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 24) = SelnoDor.GeneralFunctions.AP(115).ToString()
                    End If

                    'persoonsSR-codes in WG zetten vanuit bedragen
                    SelnoDor.GeneralFunctions.Fase = 17
                    ' Both lookups write the same slot. The second takes up to five characters
                    ' after "SR=" with Mid.
                    Dim p As Integer = InStr(UCase(SelnoDor.GeneralFunctions.lvp6(i_bnaam, 15)), "SR=")
                    If p > 0 Then
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 48) = "SRCODE=" + (Mid(SelnoDor.GeneralFunctions.lvp6(i_bnaam, 15), p + 3, 5))
                    End If
                    ' IndexOf is zero-based and InStr one-based, so j + 4 and p + 3 point at the
                    ' same place: for "XSR=12345", p is 2 and j is 1, and both Mid calls start at
                    ' 5 and give "12345".
                    j = (SelnoDor.GeneralFunctions.lvp6(i_bnaam, 15)).ToString().ToUpper().IndexOf("SR=")
                    If j <> -1 Then
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 48) = "SRCODE=" + Mid((SelnoDor.GeneralFunctions.lvp6(i_bnaam, 15)).ToString(), j + 4, 5)
                    End If

                    SelnoDor.GeneralFunctions.Fase = 18
                    ' "J" sets offset 41 to "1" and "N" to "0"; any other value leaves the slot
                    ' unchanged.
                    If SelnoDor.GeneralFunctions.lvp6(i_bnaam, 16) = "J" Then
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 41) = "1" 'Faillisementsturnus instellen JA
                    ElseIf SelnoDor.GeneralFunctions.lvp6(i_bnaam, 16) = "N" Then
                        SelnoDor.GeneralFunctions.WG(pad * 30 + 41) = "0" 'Faillisementsturnus instellen NEE
                    End If

                End If
            Next
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_Jaarbestand - Koppelgegevens"
            SelnoDor.GeneralFunctions.ErPres()
        Finally

        End Try
    End Sub

    Private Function GetFranchiseRegel(ByVal getal As Integer) As String
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            Dim Fran As String

            SelnoDor.GeneralFunctions.Fase = 6
            ' The two-character code is column 9 doubled when it is one character ("T" gives
            ' "TT"), taken as is when it is two, and "NN" otherwise; "*" is doubled to "**".
            If SelnoDor.GeneralFunctions.lvp6(getal, 9).ToString().Length = 1 Then
                Fran = SelnoDor.GeneralFunctions.lvp6(getal, 9) + SelnoDor.GeneralFunctions.lvp6(getal, 9)
            ElseIf SelnoDor.GeneralFunctions.lvp6(getal, 9).ToString().Length = 2 Then
                Fran = SelnoDor.GeneralFunctions.lvp6(getal, 9)
            Else
                Fran = "NN"
            End If

            SelnoDor.GeneralFunctions.Fase = 8
            If Fran = "MM" Then Fran = "TT"

            ' Val gives 0 for non-numeric text, so an empty or non-numeric column 5 produces the
            ' code plus twenty zeros, 22 characters in all.
            If Val(SelnoDor.GeneralFunctions.lvp6(getal, 5)) <= 0 Then
                Fran = Fran + "00000000000000000000"
            Else
                SelnoDor.GeneralFunctions.Fase = 10
                ' The amount from column 5 goes through AddCharToString with fill "0", width 10
                ' and StartPosition.Left.
                Fran = Fran + SelnoDor.GeneralFunctions.AddCharToString(SelnoDor.GeneralFunctions.lvp6(getal, 5), "0", 10, SelnoDor.GeneralFunctions.StartPosition.Left, 0)
                If SelnoDor.GeneralFunctions.lvp6(getal, 21) = "*" Then
                    Fran = Fran + "0000000000"
                Else
                    ' Column 21 is converted to an integer and multiplied by 100 before
                    ' formatting, e.g. 12 becomes "1200".
                    Fran = Fran + SelnoDor.GeneralFunctions.AddCharToString((SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.lvp6(getal, 21)) * 100).ToString(), "0", 10, SelnoDor.GeneralFunctions.StartPosition.Left, 0)
                End If
            End If

            SelnoDor.GeneralFunctions.Fase = 19
            GetFranchiseRegel = Fran

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_Jaarbestand - GetFranchiseRegel"
            SelnoDor.GeneralFunctions.ErPres()
            ' On error the result is "", so the WG slot it is assigned to becomes empty.
            Return ""
        Finally

        End Try
    End Function

    Private Function GetMaxDagLoonRegel(ByVal getal As Integer) As String
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            Dim regel As String = ""

            ' Same layout as GetFranchiseRegel, built from column 6 for the amount, column 20 for
            ' the code and column 22 for the second field.
            If Val(SelnoDor.GeneralFunctions.lvp6(getal, 6)) <= 0 Then
                regel = "NN00000000000000000000"
            Else
                ' Here "*" maps to "DD" instead of being doubled as in GetFranchiseRegel.
                If SelnoDor.GeneralFunctions.lvp6(getal, 20) = "*" Then
                    regel = "DD"
                ElseIf SelnoDor.GeneralFunctions.lvp6(getal, 20).ToString().Length = 1 Then
                    regel = SelnoDor.GeneralFunctions.lvp6(getal, 20) + SelnoDor.GeneralFunctions.lvp6(getal, 20)
                ElseIf SelnoDor.GeneralFunctions.lvp6(getal, 20).ToString().Length = 2 Then
                    regel = SelnoDor.GeneralFunctions.lvp6(getal, 20)
                Else
                    regel = "NN"
                End If

                If regel = "MM" Then regel = "TT"
                regel = regel + SelnoDor.GeneralFunctions.AddCharToString(SelnoDor.GeneralFunctions.lvp6(getal, 6), "0", 10, SelnoDor.GeneralFunctions.StartPosition.Left, 0)
                If SelnoDor.GeneralFunctions.lvp6(getal, 22) = "*" Then
                    regel = regel + "0000000000"
                Else
                    regel = regel + SelnoDor.GeneralFunctions.AddCharToString((SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.lvp6(getal, 22)) * 100).ToString(), "0", 10, SelnoDor.GeneralFunctions.StartPosition.Left, 0)
                End If
            End If
            GetMaxDagLoonRegel = regel

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_Jaarbestand - GetMaxDagLoonRegel"
            SelnoDor.GeneralFunctions.ErPres()
            ' Returns "" on error, so offset 24 of the block becomes empty.
            Return ""
        Finally

        End Try
    End Function

    Private Function GetMinLoonRegel(ByVal getal As Integer) As String
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            Dim regel As String = ""

            ' Column 23 is the amount and column 24 the code; the result has only the code and one
            ' formatted field, with no "MM" to "TT" mapping, e.g. a positive amount with code "*"
            ' gives "DD" followed by the formatted amount.
            If Val(SelnoDor.GeneralFunctions.lvp6(getal, 23)) <= 0 Then
                regel = "NN00000000000000000000"
            Else
                If SelnoDor.GeneralFunctions.lvp6(getal, 24) = "*" Then
                    regel = "DD"
                ElseIf SelnoDor.GeneralFunctions.lvp6(getal, 24).ToString().Length = 1 Then
                    regel = SelnoDor.GeneralFunctions.lvp6(getal, 24) + SelnoDor.GeneralFunctions.lvp6(getal, 24)
                ElseIf SelnoDor.GeneralFunctions.lvp6(getal, 24).ToString().Length = 2 Then
                    regel = SelnoDor.GeneralFunctions.lvp6(getal, 24)
                Else
                    regel = "NN"
                End If
                regel = regel + SelnoDor.GeneralFunctions.AddCharToString(SelnoDor.GeneralFunctions.lvp6(getal, 23), "0", 10, SelnoDor.GeneralFunctions.StartPosition.Left, 0)
            End If
            GetMinLoonRegel = regel

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_Jaarbestand - GetMinLoonRegel"
            SelnoDor.GeneralFunctions.ErPres()
            ' Returns "" on error, so offset 36 of the block becomes empty.
            Return ""
        Finally

        End Try
    End Function

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            Me.Cursor = Cursors.WaitCursor

            Dim frmJaarP As New frm_JaarBestandPrint

            ' The print data must be passed through SetPrintgegevens before Show; Show does not
            ' wait for the print form, so the cursor is reset right after it opens.
            frmJaarP.SetPrintgegevens = InstellingenAlgemeen.GetJaarBestandGegevens()
            frmJaarP.Show()

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Instellingen - frm_Jaarbestand - cmd_Print_Click"
            SelnoDor.GeneralFunctions.ErPres()
            ' Resets the cursor here too, because an exception skips the reset after Show.
            Me.Cursor = Cursors.Default
        Finally

        End Try
    End Sub
End Class
