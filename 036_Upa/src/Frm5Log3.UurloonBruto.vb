' Runs the third processing step once when the form first appears, reports completion in the list
' and progress bar, and warns with a message box when fatal or suspected errors were flagged.
' BepaalUurloonBruto derives an hourly gross amount from the Wlk lines, read against the LK code
' table, with Emp and WG values as fallback and divisor. CheckJaarloon matches code substrings in
' a characteristic string. The methods share module-level state such as Fase, Oude and the error
' flags, and Fase is set before each stage.
Imports System.Windows.Forms

Imports SelnoDor
Imports SelnoDor.GeneralFunctions


Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Guards the Shown handler so its work runs only the first time.
    ''' </summary>
    Dim Act2Gedaan As Boolean


    Private Sub Frm5Log3_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Try
            If Not Act2Gedaan Then
                Act2Gedaan = True

                Log3Actief()

                Fase = 512

                LTe = "Klaar. Klik op volgende voor een print op scherm."
                LL.Items.Add(LTe)
                ' Selecting the last item keeps the newest message in view.
                LL.SelectedIndex = LL.Items.Count - 1

                PB1.Value = PB1.Maximum

                cmdOK.Enabled = True
                cmdX.Enabled = True
                ' Repaints the finished state before a modal message box can block the form.
                Refresh()

                ' Fatal errors are tested first, so the suspected-error warning appears only when
                ' there is no fatal error.
                If FataalFout Then
                    Oude = "Er zijn fatale fouten geconstateerd. Het xml-bestand kan NIET worden gemaakt."
                    Oude = Oude & vbCr
                    Oude = Oude & "Klik op volgende en u ziet wel de print met daaronder de foutmeldingen."
                    Oude = Oude & vbCr
                    Oude = Oude & "Verbeter de fouten en doe de UPA nogmaals."
                    MessKop = "UPA niet goed"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                ElseIf VermoedFout Then
                    Oude = "Er zijn vermoedelijke fouten geconstateerd."
                    Oude = Oude & vbCr
                    Oude = Oude & "Klik op volgende en u ziet de print met daarop de foutmeldingen."
                    Oude = Oude & vbCr
                    Oude = Oude & "U kunt daar wel op VOLGENDE klikken en dan het bestand maken."
                    Oude = Oude & vbCr
                    Oude = Oude & "Advies is evenwel: fouten verbeteren en overdoen."
                    MessKop = "UPA vermoedelijk niet goed"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                End If

                ' With AllTheWay set, the form continues as if OK were clicked, after any warning
                ' has been dismissed.
                If AllTheWay Then cmdOK_Click(sender, e)

            End If

        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - FrmLog3_Shown"
            ErPres()
        End Try
    End Sub


    Public Function BepaalUurloonBruto() As Double
        ' Any exception leaves this default, so callers get 0 on failure.
        BepaalUurloonBruto = 0

        Dim UurloonBruto As Double

        Try

            Fase = 0
            ErBnaam = ""

            Fase = 2
            Oude = WgNr
            Oude = EmpNr

            ' The loops below read Wlk up to WlkLaatste.
            LeesEmployeeLoonCodes()  ' volgorde gewijzigd

            ' The LK row is the code in Wlk(1, i) minus 100, so code 105 reads LK(4, 5). The first
            ' line with "J" at character 12 or 14 is taken directly as the hourly amount.
            For i = 1 To WlkLaatste
                If Mid$(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 12, 1) = "J" Or _
                    Mid$(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 14, 1) = "J" Then
                    UurloonBruto = Val(Wlk(2, i))
                    Exit For
                End If
            Next

            Fase = 11
            ' The fallback runs when no line was flagged, or when the flagged line's value was 0.
            If UurloonBruto = 0 Then
                Dim Maandloon As Double = 0
                For i = 1 To WlkLaatste
                    ' Only entries starting with "1" count. Lines flagged at 12 or 14 are skipped,
                    ' and the rest are summed when characters 11 to 14 hold a "J".
                    If Strings.Left(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 1) = "1" Then
                        If Mid$(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 12, 1) = "J" Or _
                            Mid$(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 14, 1) = "J" Then

                        Else
                            Fase = 10
                            Oude = Mid$(LK(4, ConvertToInt32(Wlk(1, i)) - 100), 11, 4)
                            If InStr(Oude, "J") <> 0 Then
                                Maandloon = Maandloon + Val(Wlk(2, i))
                            End If
                        End If
                    End If
                Next

                Fase = 15
                ' Emp(91) is used only when the lines summed to nothing.
                If Maandloon = 0 And Val(Emp(91)) > 0 Then
                    Maandloon = Val(Emp(91))
                End If

                Fase = 25
                If Maandloon <> 0 Then

                    ' Emp(90) selects the conversion. For value 0, 2600 becomes 2600 * 12 / 260 *
                    ' 5 = 600. Values 2, 3 and 4 use the other formulas, and any other value
                    ' leaves the amount unchanged.
                    If Val(Emp(90)) = 0 Then
                        Maandloon = (Maandloon * 12 / 260) * 5
                    ElseIf Val(Emp(90)) = 2 Then
                        Maandloon = Maandloon / 4
                    ElseIf Val(Emp(90)) = 3 Then
                        Maandloon = (Maandloon * 4 / 260) * 5
                    ElseIf Val(Emp(90)) = 4 Then
                        Maandloon = Maandloon * 5
                    End If

                    Maandloon = AfrondXDec(Maandloon, 4)

                    Fase = 32
                    ' WG(18) is the divisor, so 600 / 40 gives 15. A zero divisor yields 0 instead
                    ' of dividing.
                    If Val(WG(18)) <> 0 Then
                        UurloonBruto = AfrondXDec(Maandloon / Val(WG(18)), 2)
                    Else
                        UurloonBruto = 0
                    End If

                End If
            End If

            Fase = 98
            BepaalUurloonBruto = UurloonBruto

        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - BepaalUurloonBruto"
            ErPres()

        End Try
    End Function

    ''' <summary>
    ''' Returns True when any listed code appears anywhere in the string. InStr matches substrings,
    ''' so a code embedded in longer text also counts.
    ''' </summary>
    Private Function CheckJaarloon(ByVal ffKenmerk As String) As Boolean
        '2009 Table 11 Schedules 1-11 invulinstructies voor de jaaraangifte loonheffingen

        CheckJaarloon = False

        Try

            ' Each test can only set True and none resets it, so the order of the tests does not
            ' matter.
            If InStr(ffKenmerk, "U0140") > 0 Then CheckJaarloon = True
            If InStr(ffKenmerk, "U0108") > 0 Then CheckJaarloon = True
            If InStr(ffKenmerk, "U0757") > 0 Then CheckJaarloon = True

            ' U0557 counts only together with one of these subcodes.
            If InStr(ffKenmerk, "U0557") > 0 Then
                If InStr(ffKenmerk, "VDVP") > 0 Or _
                    InStr(ffKenmerk, "VDVW") > 0 Or _
                    InStr(ffKenmerk, "DBP") > 0 Or _
                    InStr(ffKenmerk, "AVP") > 0 Or _
                    InStr(ffKenmerk, "AVW") > 0 _
                    Then CheckJaarloon = True

                If InStr(ffKenmerk, "AEX") > 0 Or _
                    InStr(ffKenmerk, "GFVP") > 0 Or _
                    InStr(ffKenmerk, "GFVW") > 0 Or _
                    InStr(ffKenmerk, "GFEX") > 0 Or _
                    InStr(ffKenmerk, "KAVP") > 0 _
                    Then CheckJaarloon = True

                If InStr(ffKenmerk, "KAVW") > 0 Or _
                    InStr(ffKenmerk, "KAEX") > 0 Or _
                    InStr(ffKenmerk, "EIVP") > 0 Or _
                    InStr(ffKenmerk, "EIVW") > 0 Or _
                    InStr(ffKenmerk, "EIEX") > 0 _
                    Then CheckJaarloon = True

                If InStr(ffKenmerk, "RWVP") > 0 Or _
                    InStr(ffKenmerk, "RWVW") > 0 Or _
                    InStr(ffKenmerk, "RWEX") > 0 _
                    Then CheckJaarloon = True
            End If

            ' S0557 likewise needs RWSF.
            If InStr(ffKenmerk, "S0557") > 0 Then
                If InStr(ffKenmerk, "RWSF") > 0 Then CheckJaarloon = True
            End If

        Catch ex As Exception
            ' The error is discarded, and the result stays as set before the exception.
            Err.Clear()
        End Try

    End Function

End Class
