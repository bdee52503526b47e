Imports System.IO
Imports SelnoDor.GeneralFunctions

Module LayOutGeneral
    Public VoorbeeldGekozen As Boolean

    ''' <summary>
    ''' Resets the shared error-tracking globals and flags, warns when the Layout module is already
    ''' marked open (ending the application if the user answers No), then reads the layout slips and
    ''' copies LO(95) into Oude.
    ''' </summary>
    Public Sub LayoutStart()
        Try
            Fase = 0 : ErBnaam = ""
            VoorbeeldGekozen = False
            quitingApplication = False

            'Check if Layout already open 
            If CheckModuleOpen("Layout") Then
                If MessageBox.Show("Deze module is al geopend. Wilt u toch doorgaan?", "SelnoDor Layout", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    QuitApplication()
                End If
            Else
                ' The open mark is written only when no earlier instance was found; continuing
                ' past the warning leaves the existing mark as it is.
                SchrijfOpenModuleFix(True, "Layout")
            End If

            LeesLayoutSlips()

            ' LO(95) is read only after LeesLayoutSlips has been called.
            Oude = LO(95)

            Oude = LO(95)

        Catch ex As Exception

            ErModule = "LS_LayoutOptions-LayOutgeneral-Starter" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes LO(1) through LO(6000) to Pad &amp; "Layout.kop", one value per line wrapped in
    ''' double quotes, so a value abc becomes the line "abc"; LO(0) is never written.
    ''' </summary>
    Public Sub SchrijfLayoutSlips()
        Try
            Fase = 0 : ErBnaam = ""

            ' The path is kept in ErBnaam before the file is opened, so the Catch handler reports
            ' which file failed.
            ErBnaam = Pad & "Layout" & ".kop"
            Fase = 5
            ' A new StreamWriter on an existing path replaces the file's contents.
            Using READER As New StreamWriter(ErBnaam)
                For Index As Integer = 1 To 6000
                    READER.WriteLine(Chr(34) & LO(Index) & Chr(34))
                Next
            End Using

        Catch ex As Exception
            ErModule = "ModAltijd - SchrijfLayoutSlips" : ErPres()
        End Try
    End Sub
End Module
