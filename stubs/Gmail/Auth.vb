' Stand-in for Google's OAuth sign-in (Google.Apis.Auth.OAuth2, Google.Apis.Util.Store,
' Google.Apis.Services), which no registry serves here: only the members SyteRex (006) calls. There
' is no Google sign-in: AuthorizeAsync stores the user's token file in the data store folder, where
' the real library keeps it after the user's consent, and hands back the credential.
Namespace Google.Apis.Auth.OAuth2
    Public Class ClientSecrets
    End Class

    Public Class UserCredential
    End Class

    Public Class GoogleWebAuthorizationBroker
        Public Shared Property Folder As String = "Google.Apis.Auth"

        Public Shared Function AuthorizeAsync(clientSecrets As ClientSecrets, scopes As IEnumerable(Of String), user As String,
                                              taskCancellationToken As CancellationToken, dataStore As Util.Store.FileDataStore) As Task(Of UserCredential)
            File.WriteAllText(Path.Combine(dataStore.FolderPath, "Google.Apis.Auth.OAuth2.Responses.TokenResponse-" & user), "{""scope"":""" & String.Join(" ", scopes) & """}")
            Return Task.FromResult(New UserCredential)
        End Function
    End Class
End Namespace

Namespace Google.Apis.Util.Store
    Public Class FileDataStore
        Public ReadOnly Property FolderPath As String

        Public Sub New(folder As String, Optional fullPath As Boolean = False)
            FolderPath = If(fullPath, folder, Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), folder))
            Directory.CreateDirectory(FolderPath)
        End Sub
    End Class
End Namespace

Namespace Google.Apis.Services
    Public Class BaseClientService
        Public Class Initializer
            Public Property HttpClientInitializer As Object
            Public Property ApplicationName As String
        End Class
    End Class
End Namespace
