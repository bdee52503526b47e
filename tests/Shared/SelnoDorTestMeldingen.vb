''' <summary>
''' Runs code that may show modal message boxes and closes each one as it opens, so a test does not
''' wait for a click; Gezien holds the text of every message that was closed. A quit message that an
''' earlier Application.Exit left on the queue is taken off first, else it would end the first
''' message box's loop at once.
''' </summary>
Public Module SelnoDorTestMeldingen
    Public ReadOnly Gezien As New List(Of String)

    Public Sub MetMeldingenDicht(ByVal actie As Action)
        Dim klok As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler klok.Tick, Sub()
                                  For Each venster As Form In Application.OpenForms.Cast(Of Form).ToList
                                      If venster.Modal Then
                                          Dim tekst = venster.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                          Gezien.Add(venster.Text & ": " & If(tekst?.GetValue(venster), ""))
                                          venster.Close()
                                      End If
                                  Next
                              End Sub
        Application.DoEvents()
        klok.Start()
        Try
            actie()
        Finally
            klok.Stop()
            klok.Dispose()
        End Try
    End Sub
End Module
