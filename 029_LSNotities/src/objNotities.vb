''' <summary>
''' Holds one werkGever's notes and messages, plus a list of werkNemer note records that starts
''' empty.
''' </summary>
Public Class objNotities
   Public header As String
   Public werkGever As String
   Public meldingBereken As String
   Public meldingNieuweWerkNemer As String

   Public notitiesWerkGever As String
   Public notitiesWerkNemers As New List(Of objNotitiesWerkNemer)


End Class
