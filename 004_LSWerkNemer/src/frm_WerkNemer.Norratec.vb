' Handles events on the employee form for the end-of-employment reason, the insurance-obligation
' choice and several inputs that rerun AwfKeuze, and changes an employee's e-mail address in a
' remote employee app. Choosing index 3 or 1 in cbo_InvloedVerzekeringsPlicht rewrites the
' 30-character flag strings Emp(94) and Emp(95) from WG slot codes. Index 3 can also set a flag in
' the employer master and save it. The e-mail change passes from BtnUpdateNorratec_Click through
' ValidateAndConfirmChangeNorratecEmail to NorratecModule, which posts JSON in a multipart form
' and maps the HTTP reply to UpdateEmailResponse.
Imports System.ComponentModel
Imports System.Windows
Imports SelnoDor.GeneralFunctions

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

#Region " Other validate routines "

    Private Sub cboRedenEindeIkv_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRedenEindeIkv.Enter
        Try
            Fase = 0
            ErBnaam = ""

            ' SelectAll is queued through BeginInvoke so it runs after the focus change has
            ' finished. Called directly inside Enter, the mouse click that gave focus could reset
            ' the selection.
            BeginInvoke(New Action(Sub() cboRedenEindeIkv.SelectAll()))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cboRedenEindeIkv_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub cboRedenEindeIkv_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles cboRedenEindeIkv.Validating
        Try
            Fase = 0
            ErBnaam = ""

            ' An empty or blank entry passes, so the reason may be left unset. Any other text must
            ' match a list item (FindStringExact ignores case). If it doesn't, focus stays in the
            ' box and the text is reset to the given item.
            If cboRedenEindeIkv.Text.Trim().Length = 0 Then Exit Sub
            If cboRedenEindeIkv.FindStringExact(cboRedenEindeIkv.Text) = -1 Then
                MessageBox.Show("Geen geldige invoer. Kies een optie uit de lijst.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True

                cboRedenEindeIkv.Text = "04 Opzegging werknemer"
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - cboRedenEindeIkv_Validating"
            ErPres()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Acts only when the new index differs from the stored sociaalInformatie value. Index 3 asks
    ''' the user first and, on Yes, sets income code 17. Index 1 changes no income code and only
    ''' informs the user.
    ''' </summary>
    Private Sub cbo_InvloedVerzekeringsPlicht_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_InvloedVerzekeringsPlicht.SelectedIndexChanged
        Dim NewZvw As String = ""
        Dim NewUvwZvw As String = ""
        Dim ZvwAantal As Integer = 0

        Try
            ErBnaam = ""
            Fase = 0
            ' While the form fills its controls, FormLoad skips the whole handler, AwfKeuze
            ' included.
            If FormLoad Then Exit Sub

            If cbo_InvloedVerzekeringsPlicht.SelectedIndex <> sociaalInformatie.invloedVerzekeringsPlicht Then

                Fase = 555
                If cbo_InvloedVerzekeringsPlicht.SelectedIndex = 3 Then
                    Fase = 653

                    ' Answering No leaves Emp untouched and also skips AwfKeuze at the end.
                    If MessageBox.Show("U heeft deze werknemer DGA gemaakt." & Environment.NewLine &
                                       "Voor een DGA die statutair bestuurder is, is de Zvw-bijdrage van toepassing." & Environment.NewLine & "Wilt u dat LogiSal nu de Zvw-bijdrage activeert en de Zvw-wg uitzet?" & Environment.NewLine &
                                       "Dan wordt ook de inkomenscode bij Fiscaal > Fiscale vragen op 17 gezet." & Environment.NewLine &
                                       "Lees meer over het instellen van Zvw-bijdrage: Druk op F2.", "DGA en Zvw", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then Exit Sub

                    Fase = 657

                    Emp(70) = "17" ' DGA is inkomenscode 17
                    cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))

                    ' Builds new 30-character strings position by position. Positions 0-9 and
                    ' 20-29 copy Emp(94) and Emp(95). Positions 10-19 become 1 when the code of WG
                    ' slot i+1 is WNSZVWV*, and 0 otherwise. For i = 10 the code read is WG(52 +
                    ' 300) = WG(352), which is slot 11 at 11*30+22. Emp(94) and Emp(95) must hold
                    ' at least 30 characters, or Substring throws and ErPres reports it.
                    For i = 0 To 29
                        If i >= 10 And i <= 19 Then
                            If WG(52 + (i * 30)) = "WNSZVWV*" Then
                                NewZvw = NewZvw & "1"
                                NewUvwZvw = NewUvwZvw & "1"
                            Else
                                NewZvw = NewZvw & "0"
                                NewUvwZvw = NewUvwZvw & "0"
                            End If

                        Else
                            NewZvw = NewZvw & Emp(94).Substring(i, 1)
                            NewUvwZvw = NewUvwZvw & Emp(95).Substring(i, 1)
                        End If
                    Next

                    Emp(94) = NewZvw
                    Emp(95) = NewUvwZvw

                    ' Takes the first slot from 1 to 20 whose code at slot*30+22 is WNSZVWV*.
                    ' ZvwAantal stays 0 when none matches, and then nothing changes. The slot's
                    ' flag at slot*30+21 is switched to J, and SchrijfWgStam writes the employer
                    ' master, only when that flag was N.
                    Fase = 271
                    'Zoek de het overeenkomende Wg nummer
                    For i = 1 To 20
                        'Zoek naar
                        If WG(i * 30 + 22) = "WNSZVWV*" Then
                            ZvwAantal = i
                            Exit For
                        End If
                    Next

                    Fase = 272
                    If ZvwAantal <> 0 Then
                        If WG(ZvwAantal * 30 + 21) = "N" Then
                            WG(ZvwAantal * 30 + 21) = "J"
                            SchrijfWgStam()
                        End If
                    End If

                    SetTabInstelling()
                    chk_ZwVerzekerd.Checked = False

                ElseIf cbo_InvloedVerzekeringsPlicht.SelectedIndex = 1 Then

                    ' Unlike the DGA case, positions 10-19 keep their current bit only where the
                    ' slot code is WNSZVWV* or WNSZVW*. Any other slot is forced to 0, and no bit
                    ' is switched on. Example: if slot 12 holds another code, position 11 becomes
                    ' 0 in both strings.
                    For i = 0 To 29
                        If i >= 10 And i <= 19 Then
                            If WG(52 + (i * 30)) = "WNSZVWV*" Or WG(52 + (i * 30)) = "WNSZVW*" Then
                                NewZvw = NewZvw & Emp(94).Substring(i, 1)
                                NewUvwZvw = NewUvwZvw & Emp(95).Substring(i, 1)
                            Else
                                NewZvw = NewZvw & "0"
                                NewUvwZvw = NewUvwZvw & "0"
                            End If

                        Else
                            NewZvw = NewZvw & Emp(94).Substring(i, 1)
                            NewUvwZvw = NewUvwZvw & Emp(95).Substring(i, 1)
                        End If
                    Next

                    Emp(94) = NewZvw
                    Emp(95) = NewUvwZvw
                    SetTabInstelling()

                    Fase = 657

                    ' Emp(70) is not changed here; the combobox is only re-synced with the stored
                    ' code.
                    cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))
                    MessageBox.Show("U heeft deze werknemer familie van DGA gemaakt." & Environment.NewLine &
                                    "U dient te bepalen of Zvw-Wg of Zvw-Bijdrage van toepassing is." & Environment.NewLine &
                                    "U regelt dat op de tab Instelling." & Environment.NewLine &
                                    "U leest meer over het instellen van Zvw op F2." & Environment.NewLine &
                                    "Als dit een fictieve dienstbetrekking is stelt u dat in op tab Sociaal Aard arbeidsverhouding." & Environment.NewLine &
                                    "Controleer ook  de inkomenskode bij Fiscaal > Fiscale vragen.", "Familie van eigenaar")

                End If

                Fase = 700

                ' Indexes 1, 2 and 3 keep income code 17. Any other choice, for example 0, turns a
                ' 17 back into 15 and updates the combobox.
                If Not cbo_InvloedVerzekeringsPlicht.SelectedIndex = 1 And Not cbo_InvloedVerzekeringsPlicht.SelectedIndex = 2 _
                   And Not cbo_InvloedVerzekeringsPlicht.SelectedIndex = 3 Then
                    If Emp(70) = "17" Then
                        Emp(70) = "15" 'Standaard loon 
                        cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))
                    End If
                End If
            End If

            AwfKeuze()
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - cbo_InvloedVerzekeringsPlicht_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' This handler and the ones for cboContractDuur, chkUrenGrensAwf and chkJongereHoog rerun
    ''' AwfKeuze on each change. Unlike chkWgBetaling, they have no FormLoad guard.
    ''' </summary>
    Private Sub chkJaarurennorm_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkJaarurennorm.CheckedChanged
        AwfKeuze()
    End Sub

    Private Sub cboContractDuur_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboContractDuur.SelectedIndexChanged
        AwfKeuze()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            ' Opens the help page with the default handler; any exception is cleared and ignored.
            Process.Start("https://support.payroll-help.example/kennisbank/awf-en-wab")
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    Private Sub chkWgBetaling_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWgBetaling.CheckedChanged
        Try
            If FormLoad Then Exit Sub

            ' The note appears only when the box becomes checked after loading. AwfKeuze runs on
            ' both check and uncheck.
            If chkWgBetaling.Checked Then
                MessageBox.Show("Deze inkomstenverhouding wordt uitsluitend gebruikt voor de betaling vanwege een WW-, ZW-, WIA-, WAO- of WAZO-uitkering namens UWV of de uitkering wordt betaald als eigenrisicodrager.", "Werkgeversbetaling")
            End If

            AwfKeuze()
        Catch ex As Exception
            ErModule = "Emp - frm_WerkNemer - chkWgBetaling_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub chkUrenGrensAwf_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkUrenGrensAwf.CheckedChanged
        AwfKeuze()
    End Sub

    Private Sub chkJongereHoog_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkJongereHoog.CheckedChanged
        AwfKeuze()
    End Sub

    Private Sub BtnHelpDisabledColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnHelpDisabledColor.Click
        MessageBox.Show(
            "" &
            "U kunt de tabelkleur niet wijzigen omdat er boekingen zijn gemaakt." & vbCrLf &
            "U mag één kleur per inkomstenverhouding toepassen." & vbCrLf &
            "Een werknemer/inkomstenverhouding kunt u kopiëren via Werknemer > Kopiëren.",
            "Werknemer tabelkleur",
            MessageBoxButtons.OK,
            MessageBoxIcon.Information
        )
    End Sub

    ''' <summary>
    ''' Members take the implicit values 0 to 7 in declared order, so inserting one shifts the
    ''' values of all those after it.
    ''' </summary>
    Private Enum eSector
        sectorBouw
        sectorSchoonmaak
        sectorDetailHandel
        sectorAgrarisch
        sectorUitzend
        sectorOverig
        sectorBouwAfbouw
        sectorArchitect
    End Enum

    Private Enum loonCodeActies
        toevoegen
        bewerken
    End Enum

    ''' <summary>
    ''' WG(44) must read exactly "SendSlipMethod=&lt;value&gt;". For example
    ''' "SendSlipMethod=NorratecAndEmail" gives True, while a second "=", another key or an empty value
    ''' gives False. The comparison is case-sensitive.
    ''' </summary>
    Private Function IsWgNorratecActivated() As Boolean
        Dim array As String()
        Dim value As String

        array = WG(44).Split("=")

        ' A value without any = splits into one element with UBound 0, so it returns False.
        If UBound(array) <> 1 Then Return False

        ' Tested before on UBound between array index 0 And 1
        If array(0) <> "SendSlipMethod" Then Return False

        value = array(1)

        If value = "" Then Return False

        Select Case value
            Case "NorratecOnly", "NorratecAndEmail", "NorratecAndEmailWithPdf"
                Return True
            Case Else
                Return False
        End Select
    End Function


    Private Sub BtnUpdateNorratec_Click(sender As Object, e As EventArgs) Handles BtnUpdateNorratec.Click
        ' The address is trimmed and lowercased in the textbox itself before validation, so the
        ' text that is checked, sent and shown is the same.
        txt_Email.Text = txt_Email.Text.Trim.ToLower

        If ValidateAndConfirmChangeNorratecEmail("Update e-mailadres in de Logisal Medewerker App") Then
            ' The BSN sent comes from BsnNummerAsForFile, while validation checked
            ' lgs_BsnNummer.Text.
            Dim bsn As String = lgs_BsnNummer.BsnNummerAsForFile
            Dim newEmail As String = txt_Email.Text

            ' The call blocks the UI thread until the POST finishes, and the wait cursor covers
            ' that time.
            Cursor = Cursors.WaitCursor
            Dim response As UpdateEmailResponse = NorratecModule.UpdateEmailAdressInNorratec(LogiKlantnr, bsn, newEmail)
            Cursor = Cursors.Default

            ' Nothing means the POST threw and ErPres has already reported it, so no further
            ' message is shown.
            If response Is Nothing Then Exit Sub

            If Not response.IsSuccess Then
                MessageBox.Show("Er is iets fout gegaan bij het updaten van het e-mailadres in de Medewerker app." & vbCrLf & vbCrLf & response.Message, "Update e-mailadres in de Logisal Medewerker App", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            MessageBox.Show("De Medewerker App is bijgewerkt en er is een activatie-mail gestuurd naar het opgegeven e-mailadres.", "Update e-mailadres in de Logisal Medewerker App", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only after the e-mail and the BSN both pass their checks and the user picks OK
    ''' in the warning. Each failed check shows its own message and returns False, whatever button
    ''' is clicked.
    ''' </summary>
    Private Function ValidateAndConfirmChangeNorratecEmail(msgCaption As String) As Boolean
        If Not CheckEmail(txt_Email.Text, False) Then
            MessageBox.Show("We hebben hiervoor een kloppend e-mailadres van de werknemer nodig.", msgCaption, MessageBoxButtons.OKCancel, MessageBoxIcon.Error)
            Return False
        End If

        If Not CheckBSNNummer(lgs_BsnNummer.Text, False) Then
            MessageBox.Show("We hebben hiervoor een kloppend Bsn nodig.", msgCaption, MessageBoxButtons.OKCancel, MessageBoxIcon.Error)
            Return False
        End If

        Dim confirmResult As DialogResult
        confirmResult = MessageBox.Show("U wijzigt hiermee direct het e-mailadres en de inlognaam die uw werknemer gebruikt in de Logisal Medewerker App. Uw medewerker zal een activatie-mail ontvangen." & vbCrLf & vbCrLf & "Weet u dit zeker?", msgCaption, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)

        If confirmResult <> vbOK Or confirmResult = vbYes Then Return False

        Return True
    End Function

    Private Sub ChkIsUitzendbeding_CheckedChanged(sender As Object, e As EventArgs) Handles ChkIsUitzendbeding.CheckedChanged
        SetBblLabelText()
    End Sub


End Class

''' <summary>
''' Newtonsoft.Json serializes this class with these property names as JSON keys. EmpHashedBsnNr
''' receives the Base64 text of the BSN.
''' </summary>
Public Class UpdateEmail
    Public Property EmpEmail As String
    Public Property EmpHashedBsnNr As String
    Public Property LogisalKlantNr As String
End Class

''' <summary>
''' IsSuccess is True only for status 200. Message holds the response body, or a fixed explanation
''' when the status is 404.
''' </summary>
Public Class UpdateEmailResponse
    Public Property IsSuccess As Boolean
    Public Property Message As String
    Public Property HttpStatusCode As System.Net.HttpStatusCode
End Class

Public Module NorratecModule
    Private Const _updateEmailUri As String = "https://staffapp-service.example/api/file/changeemail"
    Private Const _requestTokenUri As String = "https://auth-service.example/api/auth/Token"

    ''' <summary>
    ''' On a developer machine under one specific Windows user, fixed test values replace the e-mail
    ''' and BSN before sending. Returns Nothing when the POST throws, and otherwise the mapped
    ''' response.
    ''' </summary>
    Public Function UpdateEmailAdressInNorratec(klantNr As String, bsn As String, newEmail As String) As UpdateEmailResponse
        ' Bsn en e-mailadres voor testdoeleinden toevoegen. Wordt alleen uitgevoerd als Debugger is gestart.
        Dim isTestUser As Boolean = Environment.UserName = "devtester" AndAlso SelnoDor.GeneralFunctions.IsDeveloper
        If isTestUser Then newEmail = "tester@mail.example"
        If isTestUser Then bsn = "101010101"

        ' The form content is disposed when the Using block ends, which is after PostNewEmail has
        ' sent it.
        Using httpFormContent = New Net.Http.MultipartFormDataContent()
            AddUpdateEmailToFormContent(klantNr, bsn, newEmail, httpFormContent)
            Dim reponse As UpdateEmailResponse = PostNewEmail(httpFormContent)

            ' A 404 body is replaced by a readable explanation, while other failures keep the
            ' server's body text.
            If reponse IsNot Nothing AndAlso reponse.HttpStatusCode = Net.HttpStatusCode.NotFound Then _
                reponse.Message = "Deze werknemer is niet gevonden in de Medewerker App. Er is nog geen loonstrook of jaaropgave geüpload voor deze werknemer. Er valt dus ook geen e-mailadres aan te passen."

            Return reponse
        End Using
    End Function

    ''' <summary>
    ''' The whole UpdateEmail object goes into the multipart body as one JSON string part named
    ''' essdata.
    ''' </summary>
    Private Sub AddUpdateEmailToFormContent(klantNr As String, bsn As String, newEmail As String, ByRef formContent As Net.Http.MultipartFormDataContent)
        Dim json As String
        Dim updatePlainBody As New UpdateEmail() With {
            .EmpEmail = newEmail,
            .EmpHashedBsnNr = Base64Encode(bsn),
            .LogisalKlantNr = klantNr
        }

        json = Newtonsoft.Json.JsonConvert.SerializeObject(updatePlainBody)
        formContent.Add(New Net.Http.StringContent(json), "essdata")
    End Sub

    Private Function PostNewEmail(formContent As Net.Http.MultipartFormDataContent) As UpdateEmailResponse
        ' TLS 1.1 and 1.2 are OR-ed into the process-wide protocol setting, keeping any protocols
        ' already enabled. The change applies to every later connection in the process.
        Net.ServicePointManager.SecurityProtocol = Net.ServicePointManager.SecurityProtocol Or Net.SecurityProtocolType.Tls11 Or Net.SecurityProtocolType.Tls12

        Try
            Using httpClient As New Net.Http.HttpClient()
                ' The URL is the NorratecAdres setting with api/file/changeemail appended
                ' directly, so the setting must end in a slash. Result blocks until the reply
                ' arrives, and the client is disposed after the response is converted.
                Return ConvertEmailReponseToObject(httpClient.PostAsync(My.Settings.NorratecAdres & "api/file/changeemail", formContent).Result)
            End Using
        Catch ex As Exception
            ' In developer mode the exception propagates to the caller. Otherwise ErPres reports
            ' it and Nothing is returned.
            If SelnoDor.GeneralFunctions.IsDeveloper Then Throw ex

            SelnoDor.GeneralFunctions.ErModule = "Werknemer - NorratecModule - PostNewEmail"
            SelnoDor.GeneralFunctions.ErPres()
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Any status other than 200 counts as failure, including 201 or 204. The body is read
    ''' synchronously as text.
    ''' </summary>
    Private Function ConvertEmailReponseToObject(httpResponseMessage As Net.Http.HttpResponseMessage) As UpdateEmailResponse
        Return New UpdateEmailResponse With {
            .HttpStatusCode = httpResponseMessage.StatusCode,
            .IsSuccess = httpResponseMessage.StatusCode = Net.HttpStatusCode.OK,
            .Message = httpResponseMessage.Content.ReadAsStringAsync().Result
        }
    End Function

    ''' <summary>
    ''' Encodes the UTF-8 bytes of the text as Base64; a 9-digit BSN gives 9 bytes and so 12
    ''' characters.
    ''' </summary>
    Private Function Base64Encode(plainText As String) As String
        Dim plainTextBytes = System.Text.Encoding.UTF8.GetBytes(plainText)

        Return Convert.ToBase64String(plainTextBytes)
    End Function
End Module
