Imports System.Net
Imports System.Reflection
Imports System.Reflection.Emit

''' <summary>
''' A web server on 127.0.0.1 for the update and upload addresses: it serves the files it is given
''' and keeps the body of every post; and a small program that notes how it was started.
''' </summary>
Public Class LokaleServer
    Implements IDisposable
    Public ReadOnly Bestanden As New Dictionary(Of String, Byte())
    Public ReadOnly Posts As New List(Of String)
    Public Antwoord As String = ""
    Public AntwoordCode As Integer = 200
    Public ReadOnly Adres As String
    Private ReadOnly listener As New HttpListener

    Public Sub New()
        Dim poort As Integer = New Random().Next(20000, 40000)
        Adres = $"http://127.0.0.1:{poort}/"
        listener.Prefixes.Add(Adres)
        listener.Start()
        listener.BeginGetContext(AddressOf Behandel, Nothing)
    End Sub

    Private Sub Behandel(resultaat As IAsyncResult)
        If Not listener.IsListening Then Return
        Dim context As HttpListenerContext = listener.EndGetContext(resultaat)
        listener.BeginGetContext(AddressOf Behandel, Nothing)
        Dim inhoud As Byte() = Nothing
        If context.Request.HttpMethod = "POST" Then
            Using lezer As New StreamReader(context.Request.InputStream, Text.Encoding.GetEncoding(28591))
                Posts.Add(lezer.ReadToEnd())
            End Using
            inhoud = Text.Encoding.UTF8.GetBytes(Antwoord)
            context.Response.StatusCode = AntwoordCode
        ElseIf Not Bestanden.TryGetValue(context.Request.Url.AbsolutePath.TrimStart("/"c), inhoud) Then
            context.Response.StatusCode = 404
        End If
        If inhoud IsNot Nothing Then context.Response.OutputStream.Write(inhoud, 0, inhoud.Length)
        context.Response.Close()
    End Sub

    ''' <summary>Writes map\naam: a program that adds its command line to map\gestart.txt.</summary>
    Public Shared Function MaakOpnameProgramma(map As String, naam As String) As String
        Dim ab As AssemblyBuilder = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName(Path.GetFileNameWithoutExtension(naam)), AssemblyBuilderAccess.Save, map)
        Dim tb As TypeBuilder = ab.DefineDynamicModule(naam, naam).DefineType("Opname", TypeAttributes.Public)
        Dim main As MethodBuilder = tb.DefineMethod("Main", MethodAttributes.Public Or MethodAttributes.Static, GetType(Void), {GetType(String())})
        Dim il As ILGenerator = main.GetILGenerator()
        il.Emit(OpCodes.Ldstr, Path.Combine(map, "gestart.txt"))
        il.Emit(OpCodes.Call, GetType(Environment).GetProperty("CommandLine").GetGetMethod())
        il.Emit(OpCodes.Ldstr, vbLf)
        il.Emit(OpCodes.Call, GetType(String).GetMethod("Concat", {GetType(String), GetType(String)}))
        il.Emit(OpCodes.Call, GetType(File).GetMethod("AppendAllText", {GetType(String), GetType(String)}))
        il.Emit(OpCodes.Ret)
        tb.CreateType()
        ab.SetEntryPoint(main)
        ab.Save(naam)
        Return Path.Combine(map, naam)
    End Function

    Public Shared Function Gestart(map As String) As String
        Dim bestand As String = Path.Combine(map, "gestart.txt")
        For i As Integer = 1 To 100
            ' The program may have made the file and not yet written its line.
            If File.Exists(bestand) AndAlso File.ReadAllText(bestand).EndsWith(vbLf) Then Return File.ReadAllText(bestand)
            Threading.Thread.Sleep(100)
        Next
        Return ""
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Close()
    End Sub
End Class
