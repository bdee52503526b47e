Public Class DebugTests
    <Fact>
    Public Sub Slip()
        Dim t As New PrintTests
        Using m As New MeldingenSluiter
            ErModule = ""
            Try
                t.SlipPreview_ShowsTheSlipLinesOfTheSpecification()
            Catch ex As Exception
            End Try
            Assert.True(False, String.Join("|", m.Titels) & " / " & ErModule & " / " & Fase & " / " & ErBnaam & " / " & Err.Description)
        End Using
    End Sub
    <Fact>
    Public Sub Layout()
        Dim t As New PrintTests
        Using m As New MeldingenSluiter
            ErModule = ""
            Try
                t.LayoutOptions_WriteLayoutKopThatReadsBack()
            Catch ex As Exception
            End Try
            Assert.True(False, String.Join("|", m.Titels) & " / " & ErModule & " / " & Fase & " / " & ErBnaam & " / " & Err.Description)
        End Using
    End Sub
    <Fact>
    Public Sub Norr()
        Dim t As New PrintTests
        Using m As New MeldingenSluiter
            ErModule = ""
            Try
                t.NorratecUpload_PostsTheSlipPdfWithItsDataAndLogsTheResult()
            Catch ex As Exception
            End Try
            Assert.True(False, String.Join("|", m.Titels) & " / " & ErModule & " / " & Fase & " / " & ErBnaam & " / " & Err.Description)
        End Using
    End Sub
End Class
