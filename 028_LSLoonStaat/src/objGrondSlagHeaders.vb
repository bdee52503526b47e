' Loads the ten grondslag header texts into numbered fields, using the same file lookup as
' LoonStaatGeneral.LeesGrondslagen: the employer's own file under Pad and WgNr first, then
' grondslagen.fix in Pad. The constructor resolves Pad through GetStartDirectory if needed and
' then calls ReadFile, so a new instance has already read the file. objLoonStaatPrint creates one
' as a field initializer, so this read happens each time a print object is built. If neither file
' exists, the user is told and QuitApplication is called after quitingApplication is set.
Imports System.IO
Imports SelnoDor.GeneralFunctions

Public Class objGrondSlagHeaders


	''' <summary>
	''' Pad is resolved before ReadFile because every path it opens starts with Pad.
	''' </summary>
	Public Sub New()
		Try
			Fase = 0
			ErBnaam = ""
			If Pad = Nothing Then
				GetStartDirectory()
			End If
            ReadFile()

        Catch ex As Exception
			ErModule = "LoonStaat - objLoonStaatGrondSlagHeaders - New"
			ErPres()
		End Try
	End Sub
	Public grondSlagHeader1 As String
	Public grondSlagHeader2 As String
	Public grondSlagHeader3 As String
	Public grondSlagHeader4 As String
	Public grondSlagHeader5 As String
	Public grondSlagHeader6 As String
	Public grondSlagHeader7 As String
	Public grondSlagHeader8 As String
	Public grondSlagHeader9 As String
	Public grondSlagHeader10 As String


	''' <summary>
	''' Can be called again on an existing instance; each call overwrites all ten header fields.
	''' </summary>
	Public Sub ReadFile()
		Try
			Fase = 0

			ErBnaam = Pad & WgNr & "\" & WgNr & "grsl.dat"
			If Not File.Exists(ErBnaam) Then
				ErBnaam = Pad & "grondslagen.fix"
			End If
            ' This second check covers the fallback file; quitingApplication is set first so that
            ' code testing the flag sees the quit request.
            If Not File.Exists(ErBnaam) Then
                MessageBox.Show("Bestand 'Grondslagen.fix' is niet gevonden. Neem contact op met SelnoDor. Het programma wordt afgesloten.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                quitingApplication = True
                QuitApplication()
            End If
            Using angelSR As New StreamReader(ErBnaam)

                ' Lines are read in order, and the Select maps loop count n to field n, so the
                ' third line of the file ends up in grondSlagHeader3. If the file has fewer than
                ' ten lines, ReadLine returns Nothing and Replace throws into the Catch, leaving
                ' the later fields Nothing.
                For myCount As Integer = 1 To 10
                    Select Case myCount
                        Case 1
                            grondSlagHeader1 = angelSR.ReadLine.Replace("""", "")
                        Case 2
                            grondSlagHeader2 = angelSR.ReadLine.Replace("""", "")
                        Case 3
                            grondSlagHeader3 = angelSR.ReadLine.Replace("""", "")
                        Case 4
                            grondSlagHeader4 = angelSR.ReadLine.Replace("""", "")
                        Case 5
                            grondSlagHeader5 = angelSR.ReadLine.Replace("""", "")
                        Case 6
                            grondSlagHeader6 = angelSR.ReadLine.Replace("""", "")
                        Case 7
                            grondSlagHeader7 = angelSR.ReadLine.Replace("""", "")
                        Case 8
                            grondSlagHeader8 = angelSR.ReadLine.Replace("""", "")
                        Case 9
                            grondSlagHeader9 = angelSR.ReadLine.Replace("""", "")
                        Case 10
                            grondSlagHeader10 = angelSR.ReadLine.Replace("""", "")
                    End Select
                Next myCount
            End Using
        Catch ex As Exception
            ErModule = "LoonStaat - objLoonStaatGrondSlagHeaders - New"
            ErPres()
        End Try
    End Sub
End Class
