Imports System.Net
Imports System.Reflection
Imports System.Reflection.Emit

''' <summary>Answers OK to every message box the code shows.</summary>
Public Class MeldingenSluiter
    Implements IDisposable
    Private WithEvents klok As New Timer With {.Interval = 200, .Enabled = True}

    Private Sub klok_Tick(sender As Object, e As EventArgs) Handles klok.Tick
        For Each melding As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            melding.DialogResult = DialogResult.OK
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        klok.Dispose()
    End Sub
End Class
