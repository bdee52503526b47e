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

''' <summary>Makes a program that waits and then copies one file over another, as a child program that writes its result when it is done.</summary>
Public Module LokaleProgrammas
    Public Function MaakKopieerProgramma(map As String, naam As String, wachtMs As Integer, bron As String, doel As String) As String
        Dim ab As AssemblyBuilder = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName(Path.GetFileNameWithoutExtension(naam)), AssemblyBuilderAccess.Save, map)
        Dim tb As TypeBuilder = ab.DefineDynamicModule(naam, naam).DefineType("Kopie", TypeAttributes.Public)
        Dim main As MethodBuilder = tb.DefineMethod("Main", MethodAttributes.Public Or MethodAttributes.Static, GetType(Void), {GetType(String())})
        Dim il As ILGenerator = main.GetILGenerator()
        il.Emit(OpCodes.Ldc_I4, wachtMs)
        il.Emit(OpCodes.Call, GetType(Threading.Thread).GetMethod("Sleep", {GetType(Integer)}))
        il.Emit(OpCodes.Ldstr, bron)
        il.Emit(OpCodes.Ldstr, doel)
        il.Emit(OpCodes.Ldc_I4_1)
        il.Emit(OpCodes.Call, GetType(File).GetMethod("Copy", {GetType(String), GetType(String), GetType(Boolean)}))
        il.Emit(OpCodes.Ret)
        tb.CreateType()
        ab.SetEntryPoint(main)
        ab.Save(naam)
        Return Path.Combine(map, naam)
    End Function
End Module
