Imports System.Net.Http
Imports Newtonsoft.Json

''' <summary>
''' The upload of one annual statement to the Medewerker App: the statement as PDF and its data as
''' JSON (field "essdata") in one multipart post to the address that the setting NorratecAdres gives.
''' </summary>
Public Module NorratecModule

    Public Function UploadNorratec(item As objJaarOpgave, report As C1.C1Preview.C1PrintDocument) As NorratecResponse
        Dim pdfFile As String = Path.GetTempFileName()
        report.Export(pdfFile)

        ' The BSN goes as the Base64 of its UTF-8 bytes, as in 004's e-mail update.
        Dim norratec As New Norratec With {
            .EmpEmail = item.EmpEmail, .EmpFirstName = item.EmpFirstName, .EmpLastName = item.EmpLastName,
            .EmpBirthDate = item.EmpBirthDate, .EmpHashedBsnNr = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(item.BsnNr)),
            .EmployerName = item.EmployerName, .EmployerLoonhefNr = item.EmployerLoonhefNr, .LogisalKlantNr = item.LogisalKlantNr,
            .DocPeriod = item.DocPeriod, .EmpEmployedSince = item.EmpEmployedSince, .DocDate = item.DocDate,
            .IsJaaropgave = item.IsJaaropgave, .SlipSerial = item.SlipSerial}

        Try
            Using formContent As New MultipartFormDataContent(), client As New HttpClient()
                formContent.Add(New StringContent(JsonConvert.SerializeObject(norratec)), "essdata")
                formContent.Add(New ByteArrayContent(File.ReadAllBytes(pdfFile)), "file", $"W{item.werkGeverNummer}E{item.werkNemerNummer}P{item.DocPeriod}.pdf")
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
