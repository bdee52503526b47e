Imports System.Net.Http
Imports Newtonsoft.Json

''' <summary>
''' The upload of one salary specification to the Medewerker App: the slip as PDF and its data as
''' JSON (field "essdata", as 004 posts a changed e-mail address) in one multipart post to the
''' address that the setting NorratecAdres gives.
''' </summary>
Public Module NorratecModule

    Public Function UploadNorratec(spec As objSalarisSpecificatie) As NorratecResponse
        Dim report As New C1.C1Preview.C1PrintDocument
        Dim reportItems As SelnoDor.ReportLayOutItems = New SelnoDor.ReportFunctions().GetReportDefaultItems
        PrintenSlipsGeneral.SetGeneralSettingReport(report, reportItems)
        PrintenSlipsGeneral.CreatePdfSlipFile(report, reportItems, spec)
        Dim pdfFile As String = Path.GetTempFileName()
        report.Export(pdfFile)

        ' The BSN goes as the Base64 of its UTF-8 bytes, as in 004's e-mail update.
        Dim norratec As New Norratec With {
            .EmpEmail = spec.EmpEmail, .EmpFirstName = spec.EmpFirstName, .EmpLastName = spec.EmpLastName,
            .EmpBirthDate = spec.EmpBirthDate, .EmpHashedBsnNr = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(spec.BsnNr)),
            .EmployerName = spec.EmployerName, .EmployerLoonhefNr = spec.EmployerLoonhefNr, .SelnodorKlantNr = spec.SelnodorKlantNr,
            .DocPeriod = spec.DocPeriod, .EmpEmployedSince = spec.EmpEmployedSince, .DocDate = spec.DocDate,
            .IsJaaropgave = spec.IsJaaropgave, .SlipSerial = spec.SlipSerial}

        Try
            Using formContent As New MultipartFormDataContent(), client As New HttpClient()
                formContent.Add(New StringContent(JsonConvert.SerializeObject(norratec)), "essdata")
                formContent.Add(New ByteArrayContent(File.ReadAllBytes(pdfFile)), "file", $"W{spec.werkGeverNummer}E{spec.werkNemerNummer}P{spec.DocPeriod}.pdf")
                Dim answer As HttpResponseMessage = client.PostAsync(My.Settings.NorratecAdres & "api/file/upload", formContent).Result
                ' A refusal names, per field, the server's messages.
                Dim body As String = answer.Content.ReadAsStringAsync().Result
                Dim response As NorratecResponse = If(body.TrimStart.StartsWith("{"), JsonConvert.DeserializeObject(Of NorratecResponse)(body), Nothing)
                response = If(response, New NorratecResponse)
                response.IsSuccess = answer.IsSuccessStatusCode
                Return response
            End Using
        Finally
            File.Delete(pdfFile)
        End Try
    End Function
End Module
