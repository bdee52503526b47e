''' <summary>
''' The header texts and rows of the funds list (frm_FondsenLijst), the branch-master funds list
''' (frm_BrancheMasterFondsen), the wage/pension return checklists (frm_CheckLoonAangiftes) and the
''' employee rows of the bookings checklist (frm_CheckBoekingen). All values are kept as text and
''' printed as given, except the booking counts.
''' </summary>
Public Class objFondsen
    Public reportTitel As String
    Public printDatum As String
    Public listFondsen As New List(Of objFondsGegevens)
End Class
Public Class objFondsGegevens
    Public naam As String
    Public sector As String
    Public franchise As String
    Public maximum As String
    Public percentageWerkGever As String
    Public percentageWerkNemer As String
    Public leeftijd As String
    Public jaar As String
    Public controle As String
End Class

Public Class objBrancheMasterFondsen
    Public reportTitel As String
    Public printDatum As String
    Public info As String
    Public listInhoudingen As New List(Of objBrancheMasterInhoudingen)
End Class
Public Class objBrancheMasterInhoudingen
    Public nummer As String
    Public naam As String
    Public koppelingMet As String
    Public fondsWerkGever As String
    Public fondsWerkNemer As String
    Public jaar As String
End Class

Public Class objChecklistPensioenLoon
    Public reportTitel As String
    Public printDatum As String
    Public listCheckListPeriode As New List(Of objChecklistPeriode)
    Public listCheckListOverig As New List(Of objCheckListOverig)
End Class
''' <summary>One employer row: the employer and a mark for each of periods 1 to 13 and corrections (14).</summary>
Public Class objChecklistPeriode
    Public werkGever As String
    Public periode1 As String
    Public periode2 As String
    Public periode3 As String
    Public periode4 As String
    Public periode5 As String
    Public periode6 As String
    Public periode7 As String
    Public periode8 As String
    Public periode9 As String
    Public periode10 As String
    Public periode11 As String
    Public periode12 As String
    Public periode13 As String
    Public periode14 As String
End Class
Public Class objCheckListOverig
    Public omschrijving As String
End Class

''' <summary>
''' The number of bookings of one employee per period, counted from the first period of the chosen
''' range, and the period in which the employee was created (0 when outside the range).
''' </summary>
Public Class objBoekingenPerWerknemer
    Public nummer As String
    Public naam As String
    Public periode1 As Integer
    Public periode2 As Integer
    Public periode3 As Integer
    Public periode4 As Integer
    Public periode5 As Integer
    Public periode6 As Integer
    Public periode7 As Integer
    Public periode8 As Integer
    Public periode9 As Integer
    Public periode10 As Integer
    Public periode11 As Integer
    Public periode12 As Integer
    Public periode13 As Integer
    Public periodeWerknemerAangemaakt As Integer
End Class
