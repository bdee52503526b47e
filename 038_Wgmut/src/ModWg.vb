' Holds the module-wide state and helper routines for the Wg part of the program, and works by
' reading and writing shared arrays and globals. StartDezeModule runs once and loads the fixed
' files into arrays: layouts, names, the CAO list, DAGEN.FIX, the funds with their pick list, and
' the packages. Other routines read one employer's files (grt, Grondslagen), write its department
' and package file, list and sort the .BRA files in Pad, and copy fund records from lvp6 into WG
' slots at a stride of 30 per entry. Errors are reported through the shared Fase, ErBnaam and
' ErModule globals and ErPres, so most routines reset Fase and ErBnaam on entry and update them as
' they go.
Option Strict Off
Option Explicit On
Imports System.Math
Imports System.IO


Module ModWg
	''' <summary>
	''' LeesGrootboek fills this array from index 1, one line per slot, and leaves index 0 unused.
	''' It does not clear slots past the last line it read, so they keep any earlier contents.
	''' </summary>
	Public grt(100) As String ' actuele screen

    Public VolgWg As String = ""

	Public OriWg(950) As String ' voor aanpassing / intrek, eerste dimensie nu het één na hoogst
	Public OriResStam(9, 30) As String ' voor aanpassing intrek
    Public OriAfd(100) As String
    Public OriBhp(50) As String


    Public BicLijst As New SelnoDor.objBicNummer


    Public SchermOorspr As String

    Public Rek As String
    Public Elf As String

    Public InhNr As Integer


    Public Bnaam2 As String
  
    Public BoekJaar As String ' gelijk aan de Platformvariabelen


    Public DoelPad As String


    Public Changed As Boolean

	''' <summary>
	''' Set to -1 before loading and raised once per line, so it ends as the index of the last
	''' package read. A bhp.fix with 3 lines leaves it at 2, stored in slots 0 to 2.
	''' </summary>
	Public BHaantal As Integer ' aantal BHpakketten in bhp.fix
	Public BHpakketten(50) As String ' aantal bhp.fix
    Public HelpNweWG As Integer

    ''' <summary>
    ''' Has 11 slots (0 to 10). LeesGrondSlagen fills them from index 1.
    ''' </summary>
    Public Grondslagen() As String = New String(10) {}

    Public LvpZien(2000, 1) As String ' 1 = WG, 2 = EM
    ''' <summary>
    ''' LeesWgNames fills this from index 1 with the quote-stripped lines of wgnames.fix.
    ''' </summary>
    Public WNams(115) As String ' wgnames
    Public InzenderRec As String

    Public CadansRlengte As Integer
	Public Code2222 As Boolean

    Public lk1(99) As String
    Public lk2(99) As String
    Public RT As Integer
    Public FF As Integer
    Public HsZvwBest As Integer
    Public HsZvwBrM As Integer
    Public ResNr As Integer
    Public VorigeResNr As Integer
    Public VanPag As Integer
    Public NaarPag As Integer
    Public Retval

    Public EMto As String
    Public EMonderwerp As String
    Public EmailBnaam As String
    Public EMstatus As String

    Public Boldie As Boolean
    Public SlipFileBestaat As Boolean
    Public TabNr As Integer ' aan te roepen table nummer bij "DoeLvpCode"
    Public TabNaam As String ' Tablenaam voor "DoeLvpCode"
    Public VanAdv As Boolean
    Public EersteLaad As Boolean ' frmNweWg
    Public SectorBouw As Boolean
    Public SectorArchitecten As Boolean
    Public TochAO As Boolean
    Public ZvwlaagAan As Boolean
    Public InhNrSectPr As Integer
    Public OpslNweWg As Boolean

    Public statusPDF As Boolean
    Public statusUWV As Boolean

    Public NieuweStop As Boolean
    Public LogoInfo As String


    Public myHelpProvider As New HelpProvider
    ''' <summary>
    ''' Number of .BRA files that Fase1 found. This is also the last used row of BraList.
    ''' </summary>
    Public Bralaatste As Integer
    Public BraNr As Integer
    ''' <summary>
    ''' Column 1 holds the .BRA file name and column 2 a sort key of the form "ddd name" that Fase1
    ''' builds. Rows 1 to Bralaatste are used, and row 0 and column 0 are not.
    ''' </summary>
    Public BraList(200, 2) As String
    ''' <summary>
    ''' Picks which key DoeSorteer sorts on next. DoeSorteer flips it after every sort, so
    ''' successive calls switch between the two orders.
    ''' </summary>
    Public Brasort As Boolean
	Public MessKop As String
	Public MessBody As String
	Public Antw As DialogResult
	Public InpBoxDefault As String
	Public InpBoxAntw As String
	Public NweWgNaamNogNaarIndex As Boolean

	Public PFZW As Boolean
	Public Fentavio As Boolean
	Public upaTKP As Boolean

	''' <summary>
	''' Runs once after StartAltijd: per-user settings, licence data, slip layouts, field names,
	''' CAO list, DAGEN.FIX, funds (lvp6) with their pick list LvpZien, and the packages of bhp.fix.
	''' </summary>
	Public Sub StartDezeModule()
		Try
			Fase = 0 : ErBnaam = ""
			' Only when multiUser holds exactly this code are the last-opened and order settings,
			' the main-menu buttons and the start-screen setting copied from gebruiker into
			' instellingen. Otherwise instellingen keeps the values it already has.
			If instellingen.multiUser = "199959" Then
				instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
				instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
				instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
				instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
				instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
				instellingen.StartSchermInstelling = gebruiker.startschermInstelling
			End If
			LeesLicentieGegevens()
			' KoppelLVP1 and KoppelLVPalles append BoekJaar to the day and month of a fund's cover
			' fields to test them with IsDatum, so it must be set before either runs.
			BoekJaar = ditJaar.ToString
			LeesLayouts()
			LeesWgNames()
			LeesCaoFix()
			LeesDagenFix()
			' The loop below reads lvp6 and LvpLaatste, so the funds have to be loaded first.
			LeesFondsen2006(False, "")
			' Column 0 is the fund number stored at WG(73 + InhNr * 30), column 1 the text shown.
			For T As Integer = 1 To LvpLaatste
				' If lvp6(T, 1) is "12" and lvp6(T, 2) is "Bouw", then column 0 gets "12" and
				' column 1 gets "12 = Bouw".
				LvpZien(T, 0) = lvp6(T, 1)
				LvpZien(T, 1) = lvp6(T, 1) & " = " & lvp6(T, 2)
			Next
			' Fase and ErBnaam tell ErPres which step and which file were being handled if the
			' read below fails.
			Fase = 9 : ErBnaam = Pad & "bhp.fix"
			' Starting at -1 makes the first increment store the first line at index 0.
			BHaantal = -1
			Using er As New StreamReader(ErBnaam)
				Do While Not er.EndOfStream
					BHaantal += 1
					' With more than 51 lines, the index passes the end of BHpakketten and the
					' exception ends the load in the Catch. The lines read up to that point stay
					' stored.
					BHpakketten(BHaantal) = AanhalingstekensWeg(er.ReadLine)
				Loop
			End Using
		Catch ex As Exception
			' ErModule is set before ErPres is called, so the report names this routine.
			ErModule = "Wg - ModWg - StartDezeModule"
			ErPres()
		End Try
	End Sub

	''' <summary>
	''' The AOF tariff counts as set once it is "Laag" or "Hoog"; frmAdvanced stores
	''' "Niet ingesteld" when neither is chosen.
	''' </summary>
	<System.Runtime.CompilerServices.Extension()>
	Public Function IsTariefChecked(ByVal aof As SelnoDor.Data.Aof) As Boolean
		' The comparison is case-sensitive and exact, so "laag", " Hoog" or an empty value all
		' count as not set.
		Return aof.HoogLaagTarief = "Laag" OrElse aof.HoogLaagTarief = "Hoog"
	End Function

	''' <summary>
	''' Reads exactly 6000 lines of layout.kop into LO(1) to LO(6000) and removes every double
	''' quote. If the file is shorter, ReadLine returns Nothing and the Replace call on it throws,
	''' so the load ends in the Catch with ErPres. Lines after the 6000th are ignored.
	''' </summary>
	Public Sub LeesLayouts()

		Try

			' The path is put in ErBnaam first, so an error report names the file that failed to
			' open or read.
			SelnoDor.GeneralFunctions.ErBnaam = SelnoDor.GeneralFunctions.Pad & "layout.kop"
            Using er As New StreamReader(SelnoDor.GeneralFunctions.ErBnaam)
                For T As Integer = 1 To 6000
                    SelnoDor.GeneralFunctions.LO(T) = er.ReadLine.Replace("""", "") 'vervang ieder " door lege string
				Next T
            End Using

        Catch ex As Exception
			SelnoDor.GeneralFunctions.ErModule = "Wg - ModWg - LeesLayouts"
			SelnoDor.GeneralFunctions.ErPres()
		End Try

	End Sub

	''' <summary>
	''' Returns TCInv trimmed and then cut or right-padded with spaces to exactly TClen characters,
	''' for fixed-width fields. For example, ("  abc ", 5) gives "abc  " and ("abcdefg", 3) gives
	''' "abc". Trim and Len treat Nothing as empty, so a Nothing input gives TClen spaces.
	''' </summary>
	Public Function TekstControle(ByVal TCInv As String, ByVal TClen As Integer) As String

		Try

			SelnoDor.GeneralFunctions.Fase = 0
			' The raw input is kept in ErBnaam, so a failure report shows the text being
			' formatted.
			SelnoDor.GeneralFunctions.ErBnaam = TCInv
			Dim StrWork As String = Trim(TCInv)
			If Len(StrWork) > TClen Then
				StrWork = Left(StrWork, TClen)
			ElseIf Len(StrWork) < TClen Then
				' The loop adds one space at a time until the length matches. It is only entered
				' when the string is shorter than TClen, so it always ends.
				Do Until Len(StrWork) = TClen
					StrWork = StrWork & " "
				Loop
			End If

			Return StrWork

		Catch ex As Exception
			' If anything fails, for example a negative TClen rejected by Left, the original text
			' is returned untrimmed and unpadded instead of a fixed-width value.
			Return TCInv
		End Try

    End Function


    ''' <summary>
    ''' Lists every .BRA file in Pad into BraList, builds a sort key for each from its first and
    ''' fourteenth lines, and then sorts the list by name through DoeSorteer.
    ''' </summary>
    Public Sub Fase1()

        Try

			SelnoDor.GeneralFunctions.Fase = 0
			SelnoDor.GeneralFunctions.ErBnaam = ""

			Dim bestand As String
			Dim Aant As Integer = 0
			' Dir with a path starts an enumeration, and each later Dir() with no argument returns
			' the next match. The loop depends on that shared enumeration, so no other Dir call
			' may run inside it.
			bestand = Dir(SelnoDor.GeneralFunctions.Pad, FileAttribute.Normal)
			Do Until bestand = "" 'hele loop voor precies één directory
				If bestand <> "." And bestand <> ".." Then
					' The test is on the last three characters in any case, so names such as
					' "x.bra" and "X.BRA" are both taken.
					If UCase(Right(bestand, 3)) = "BRA" Then
						Aant = Aant + 1
						BraList(Aant, 1) = bestand
					End If
				End If
				bestand = Dir()
			Loop
			Bralaatste = Aant

			For Aant = 1 To Bralaatste
				SelnoDor.GeneralFunctions.Fase = Aant
				SelnoDor.GeneralFunctions.ErBnaam = SelnoDor.GeneralFunctions.Pad & BraList(Aant, 1)
				Dim Brainh(15) As String
				Dim Tel As Integer = 0
				Using Leestekst As New StreamReader(SelnoDor.GeneralFunctions.ErBnaam)
					Do While Not Leestekst.EndOfStream
						Tel += 1
						Brainh(Tel) = Leestekst.ReadLine.Replace("""", "")
						If Tel > 14 Then Exit Do
					Loop
				End Using
				If Brainh(14).Length > 3 Then
					BraList(Aant, 2) = Brainh(14).Substring(0, 3) & " " & Brainh(1)
				Else
					BraList(Aant, 2) = "000" & " " & Brainh(1)
				End If
			Next
			' With Brasort True, DoeSorteer takes its second branch and sorts by the name part of
			' the key, so the list first appears in name order. DoeSorteer then sets Brasort to
			' False.
			Brasort = True
			DoeSorteer()
		Catch ex As Exception
			SelnoDor.GeneralFunctions.ErModule = "ModWg - FrmNweWg - SubFase1"
			SelnoDor.GeneralFunctions.ErPres()

		End Try

	End Sub
	''' <summary>
	''' Sorts rows 1 to Bralaatste of BraList in place and keeps each file name paired with its key.
	''' With Brasort False it sorts on the whole key, which is the three-digit prefix and then the
	''' name. With Brasort True it sorts on the name part only. After sorting it flips Brasort, so
	''' the next call uses the other order.
	''' </summary>
	Public Sub DoeSorteer()
		Try
			SelnoDor.GeneralFunctions.Fase = 0
			SelnoDor.GeneralFunctions.ErBnaam = ""
			Dim teller, teller2 As Integer
			If Brasort = False Then
				SelnoDor.GeneralFunctions.Fase = 4
				' Each row is compared with every later row, and the pair is swapped when the
				' later key is smaller, so the smallest remaining key moves to the current row.
				' With fewer than two rows the outer loop does not run.
				For teller = 1 To Bralaatste - 1
					For teller2 = teller To Bralaatste
						If BraList(teller2, 2) < BraList(teller, 2) Then
							' Oude is a shared global used here as the swap buffer, so any value
							' it held before is overwritten. Both columns are swapped, so each
							' file name stays with its key.
							SelnoDor.GeneralFunctions.Oude = BraList(teller, 2)
							BraList(teller, 2) = BraList(teller2, 2)
							BraList(teller2, 2) = SelnoDor.GeneralFunctions.Oude
							SelnoDor.GeneralFunctions.Oude = BraList(teller, 1)
							BraList(teller, 1) = BraList(teller2, 1)
							BraList(teller2, 1) = SelnoDor.GeneralFunctions.Oude
						End If
					Next teller2
				Next teller
				Brasort = True
			Else
				SelnoDor.GeneralFunctions.Fase = 8
				For teller = 1 To Bralaatste - 1
					For teller2 = teller To Bralaatste
						' Mid from position 5 skips the "ddd " prefix, so "123 Bouw" is compared
						' as "Bouw". The keys that Fase1 builds are always at least four
						' characters, which keeps the length argument from going negative.
						If Mid(BraList(teller2, 2), 5, Len(BraList(teller2, 2)) - 4) < Mid(BraList(teller, 2), 5, Len(BraList(teller, 2)) - 4) Then
							SelnoDor.GeneralFunctions.Oude = BraList(teller, 2)
							BraList(teller, 2) = BraList(teller2, 2)
							BraList(teller2, 2) = SelnoDor.GeneralFunctions.Oude
							SelnoDor.GeneralFunctions.Oude = BraList(teller, 1)
							BraList(teller, 1) = BraList(teller2, 1)
							BraList(teller2, 1) = SelnoDor.GeneralFunctions.Oude
						End If
					Next teller2
				Next teller
				Brasort = False
			End If
		Catch ex As Exception
			SelnoDor.GeneralFunctions.ErModule = "Wg(dn) - ModWg - DoeSorteer"
			SelnoDor.GeneralFunctions.ErPres()
		End Try

	End Sub

	''' <summary>
	''' For "MAS" it reads MASGRT.FIX in Pad. For any other number it reads Pad\nr\nrGRT.DAT, so
	''' "0042" gives Pad &amp; "0042\0042GRT.DAT". The quote-stripped lines go into grt starting at
	''' index 1.
	''' </summary>
	Public Sub LeesGrootboek(ByVal strLocWgNr As String)
		Dim teller As Integer
		Try

			SelnoDor.GeneralFunctions.Fase = 0 '!!oke
			SelnoDor.GeneralFunctions.ErBnaam = ""

			If strLocWgNr = "MAS" Then
				SelnoDor.GeneralFunctions.ErBnaam = SelnoDor.GeneralFunctions.Pad & "MASGRT.FIX"
			Else
                SelnoDor.GeneralFunctions.ErBnaam = SelnoDor.GeneralFunctions.Pad & strLocWgNr & "\" & strLocWgNr & "GRT.DAT"
            End If
			Using er As New StreamReader(SelnoDor.GeneralFunctions.ErBnaam)
				Do While Not er.EndOfStream
					teller += 1
					' A file with more than 100 lines passes the end of grt, and the exception
					' goes to the Catch with the earlier lines already stored.
					grt(teller) = AanhalingstekensWeg(er.ReadLine)
				Loop
			End Using
		Catch ex As Exception
			SelnoDor.GeneralFunctions.ErModule = "ModWg - LeesGrootboek"
			SelnoDor.GeneralFunctions.ErPres()
		End Try
	End Sub


	''' <summary>
	''' Builds a copy of Ruw with every character of code 34 (the double quote) removed, one
	''' character at a time. The text "ab" (with quotes around ab) becomes ab. If Ruw is Nothing,
	''' reading its Length throws, and the Catch returns Ruw, which is Nothing, unchanged.
	''' </summary>
	Public Function AanhalingstekensWeg(ByVal Ruw As String) As String

		Try

			' Fase and ErBnaam are reset on every call, so callers that use this inside a read
			' loop no longer hold the file name in ErBnaam after the call.
			SelnoDor.GeneralFunctions.Fase = 0
			SelnoDor.GeneralFunctions.ErBnaam = ""

			Dim Work As String = ""
			SelnoDor.GeneralFunctions.Fase = 41

			For i As Integer = 0 To Ruw.Length - 1
				If Asc(Ruw(i)) <> 34 Then
                    Work = Work & Ruw(i)
                End If
			Next

			Return Work

		Catch ex As Exception

			Return Ruw
		End Try

	End Function
    ''' <summary>
    ''' Works like LeesGrootboek but for the bases. "MAS" reads GRONDSLAGEN.FIX, and any other
    ''' number reads Pad\nr\nrGRSL.DAT, with lines stored in Grondslagen from index 1.
    ''' </summary>
    Public Sub LeesGrondSlagen(ByVal strLocWgNr As String)

        Try

            SelnoDor.GeneralFunctions.Fase = 0 '!!oke
            SelnoDor.GeneralFunctions.ErBnaam = ""

            If strLocWgNr = "MAS" Then
                SelnoDor.GeneralFunctions.ErBnaam = SelnoDor.GeneralFunctions.Pad & "GRONDSLAGEN.FIX"
            Else
                SelnoDor.GeneralFunctions.ErBnaam = SelnoDor.GeneralFunctions.Pad & strLocWgNr & "\" & strLocWgNr & "GRSL.DAT"

            End If

            Dim teller As Integer = 0

            Using er As New StreamReader(SelnoDor.GeneralFunctions.ErBnaam)

                Do While Not er.EndOfStream
                    teller += 1
                    Grondslagen(teller) = AanhalingstekensWeg(er.ReadLine)


                Loop
            End Using

        Catch ex As Exception

            SelnoDor.GeneralFunctions.ErModule = "ModWg - LeesGrootboek"
            ' This routine does not call ErPres. A failure only sets Fout to 8 and clears Err, so
            ' callers must check Fout to learn that the bases were not read.
            SelnoDor.GeneralFunctions.Fout = 8
            Err.Clear()

        End Try
    End Sub

    Public Sub SchrijfAfd()

        Try
			SelnoDor.GeneralFunctions.Fase = 0
			SelnoDor.GeneralFunctions.ErBnaam = ""

			SelnoDor.GeneralFunctions.ErBnaam = SelnoDor.GeneralFunctions.Pad & SelnoDor.GeneralFunctions.WgNr & "\" & SelnoDor.GeneralFunctions.WgNr & "afd.dat"
			SelnoDor.GeneralFunctions.Fase = 6

			Dim afdn As Integer

            Using schrijfafdbhp As New StreamWriter(SelnoDor.GeneralFunctions.ErBnaam)
                For afdn = 1 To 100
                    ' The quotes added here are the ones that AanhalingstekensWeg strips again
                    ' when such files are read.
                    schrijfafdbhp.Write("""" & SelnoDor.GeneralFunctions.Afd(afdn) & """" & System.Environment.NewLine)


                Next

                For afdn = 1 To 50
                    schrijfafdbhp.Write("""" & SelnoDor.GeneralFunctions.BHP(afdn) & """" & System.Environment.NewLine)
                Next
                schrijfafdbhp.Flush()
            End Using

        Catch ex As Exception
			SelnoDor.GeneralFunctions.ErModule = "ModWg(dn) - SchrijfAfd"
			SelnoDor.GeneralFunctions.ErPres()
		End Try

	End Sub


	''' <summary>
	''' Reads wgnames.fix into WNams from index 1 and strips the quotes from each line. A file
	''' longer than 115 lines ends in the Catch with the earlier names kept.
	''' </summary>
	Public Sub LeesWgNames()


		Try

			SelnoDor.GeneralFunctions.Fase = 0
			SelnoDor.GeneralFunctions.ErBnaam = ""
			Dim teller As Integer = 0

			SelnoDor.GeneralFunctions.ErBnaam = SelnoDor.GeneralFunctions.Pad & "wgnames.fix"
			SelnoDor.GeneralFunctions.Fase = 14

            Using er As New StreamReader(SelnoDor.GeneralFunctions.ErBnaam)
                Do While Not er.EndOfStream
                    teller += 1
                    WNams(teller) = AanhalingstekensWeg(er.ReadLine)
                Loop
            End Using


        Catch ex As Exception
			SelnoDor.GeneralFunctions.ErModule = "ModWg - LeesWgNames"
			SelnoDor.GeneralFunctions.ErPres()
		End Try
	End Sub


	''' <summary>
	''' Copies the fund record linked to entry InhNr into that entry's WG slots. The fund number
	''' sits at WG(InhNr * 30 + 43), and the target slots are at offsets 22 to 48 from InhNr * 30.
	''' For InhNr 2 the fund number is read from WG(103) and the employer code is written to WG(83).
	''' With fund number 0, only slots 22, 25 and 26 are reset.
	''' </summary>
	Public Sub KoppelLVP1()
		Try

			SelnoDor.GeneralFunctions.Fase = 0
			SelnoDor.GeneralFunctions.ErBnaam = ""


			Dim Wc, Pc, Vc As String


			' The current InhNr is captured once, so every slot written below belongs to the same
			' entry.
			Dim T1 As Integer = InhNr

			Dim LocLVP As Integer = SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.WG((T1 * 30) + 43))

			If LocLVP <> 0 Then
				SelnoDor.GeneralFunctions.Fase = 2

				SelnoDor.GeneralFunctions.Fase = 3

				' T1= teller loke,LocLVP= nummer lvp-->locwg?
				If Len(SelnoDor.GeneralFunctions.lvp6(LocLVP, 9)) = 1 Then
					Wc = SelnoDor.GeneralFunctions.lvp6(LocLVP, 9) + SelnoDor.GeneralFunctions.lvp6(LocLVP, 9)
				ElseIf Len(SelnoDor.GeneralFunctions.lvp6(LocLVP, 9)) = 2 Then
					Wc = SelnoDor.GeneralFunctions.lvp6(LocLVP, 9)
				Else
					Wc = "NN"
				End If

				' A zero, negative or non-numeric amount in column 5 gives the prefix plus 20
				' zeros. Otherwise the string is the prefix, column 5 left-padded with zeros to 10
				' characters, and column 21 times 100 padded the same way. For example, "A", "250"
				' and "1.5" give "AA00000002500000000150". Values that are already longer than 10
				' characters are kept whole, which makes the string longer.
				If Val(SelnoDor.GeneralFunctions.lvp6(LocLVP, 5)) <= 0 Then
					Wc = Wc + "00000000000000000000"
				Else
					SelnoDor.GeneralFunctions.Oude = SelnoDor.GeneralFunctions.lvp6(LocLVP, 5)
					Do While Len(SelnoDor.GeneralFunctions.Oude) < 10
						SelnoDor.GeneralFunctions.Oude = "0" & SelnoDor.GeneralFunctions.Oude
					Loop

					Wc = Wc + SelnoDor.GeneralFunctions.Oude
					If SelnoDor.GeneralFunctions.lvp6(LocLVP, 21) = "*" Then
						SelnoDor.GeneralFunctions.Oude = "0"
					Else
						' Val reads a dot as the decimal separator, and a "*" in column 21 stands
						' for a zero rate.
						SelnoDor.GeneralFunctions.Oude = CStr(Val(SelnoDor.GeneralFunctions.lvp6(LocLVP, 21)) * 100)
					End If
					Do While Len(SelnoDor.GeneralFunctions.Oude) < 10
						SelnoDor.GeneralFunctions.Oude = "0" & SelnoDor.GeneralFunctions.Oude
					Loop

					Wc = Wc + SelnoDor.GeneralFunctions.Oude
				End If

				SelnoDor.GeneralFunctions.WG((T1 * 30) + 23) = Wc


				SelnoDor.GeneralFunctions.Fase = 5

				' Uses the same layout as the employer code but with columns 6, 20 and 22. A "*"
				' in column 20 gives the prefix "DD".
				If Val(SelnoDor.GeneralFunctions.lvp6(LocLVP, 6)) <= 0 Then
					Pc = "NN00000000000000000000"
				Else

					If SelnoDor.GeneralFunctions.lvp6(LocLVP, 20) = "*" Then
						Pc = "DD"
					ElseIf Len(SelnoDor.GeneralFunctions.lvp6(LocLVP, 20)) = 1 Then
                        Pc = SelnoDor.GeneralFunctions.lvp6(LocLVP, 20) + SelnoDor.GeneralFunctions.lvp6(LocLVP, 20)
                    ElseIf Len(SelnoDor.GeneralFunctions.lvp6(LocLVP, 20)) = 2 Then
                        Pc = SelnoDor.GeneralFunctions.lvp6(LocLVP, 20)
                    Else
                        Pc = "NN"
                    End If
					SelnoDor.GeneralFunctions.Oude = SelnoDor.GeneralFunctions.lvp6(LocLVP, 6)
                    Do While Len(SelnoDor.GeneralFunctions.Oude) < 10
                        SelnoDor.GeneralFunctions.Oude = "0" & SelnoDor.GeneralFunctions.Oude
                    Loop

                    Pc = Pc + SelnoDor.GeneralFunctions.Oude
                    If SelnoDor.GeneralFunctions.lvp6(LocLVP, 22) = "*" Then
                        SelnoDor.GeneralFunctions.Oude = "0"
                    Else
                        SelnoDor.GeneralFunctions.Oude = CStr(Val(SelnoDor.GeneralFunctions.lvp6(LocLVP, 22)) * 100)
                    End If
                    Do While Len(SelnoDor.GeneralFunctions.Oude) < 10
                        SelnoDor.GeneralFunctions.Oude = "0" & SelnoDor.GeneralFunctions.Oude
                    Loop

                    Pc = Pc + SelnoDor.GeneralFunctions.Oude
                End If
                SelnoDor.GeneralFunctions.WG((T1 * 30) + 24) = Pc

                SelnoDor.GeneralFunctions.Fase = 51 ' verlof

                ' Uses columns 23 and 24 with the same prefix rules as above. The second ten-digit
                ' part is always zeros here.
                If Val(SelnoDor.GeneralFunctions.lvp6(LocLVP, 23)) <= 0 Then
                    Vc = "NN00000000000000000000"
                Else
                    If SelnoDor.GeneralFunctions.lvp6(LocLVP, 24) = "*" Then
                        Vc = "DD"
                    ElseIf Len(SelnoDor.GeneralFunctions.lvp6(LocLVP, 24)) = 1 Then
                        Vc = SelnoDor.GeneralFunctions.lvp6(LocLVP, 24) + SelnoDor.GeneralFunctions.lvp6(LocLVP, 24)
                    ElseIf Len(SelnoDor.GeneralFunctions.lvp6(LocLVP, 24)) = 2 Then
                        Vc = SelnoDor.GeneralFunctions.lvp6(LocLVP, 24)
                    Else
                        Vc = "NN"
                    End If
                    SelnoDor.GeneralFunctions.Oude = SelnoDor.GeneralFunctions.lvp6(LocLVP, 23)
                    Do While Len(SelnoDor.GeneralFunctions.Oude) < 10
                        SelnoDor.GeneralFunctions.Oude = "0" & SelnoDor.GeneralFunctions.Oude
                    Loop

                    Vc = Vc + SelnoDor.GeneralFunctions.Oude + "0000000000"
                End If

                SelnoDor.GeneralFunctions.WG((T1 * 30) + 36) = Vc

                SelnoDor.GeneralFunctions.Fase = 6
                SelnoDor.GeneralFunctions.WG((T1 * 30) + 25) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 7)
                SelnoDor.GeneralFunctions.Fase = 7
                SelnoDor.GeneralFunctions.WG((T1 * 30) + 26) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 8)

                SelnoDor.GeneralFunctions.Fase = 8 'bedrijfswagen?
                ' A "*" leaves both slots as they were. The five listed codes go to slot 27, and
                ' any other value goes to slot 37.
                If SelnoDor.GeneralFunctions.lvp6(LocLVP, 10) <> "*" Then
                    If SelnoDor.GeneralFunctions.lvp6(LocLVP, 10) = "BD" Then
                        SelnoDor.GeneralFunctions.WG((T1 * 30) + 27) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 10)
                    ElseIf SelnoDor.GeneralFunctions.lvp6(LocLVP, 10) = "BU1" Then
                        SelnoDor.GeneralFunctions.WG((T1 * 30) + 27) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 10)
                    ElseIf SelnoDor.GeneralFunctions.lvp6(LocLVP, 10) = "BU2" Then
                        SelnoDor.GeneralFunctions.WG((T1 * 30) + 27) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 10)
                    ElseIf SelnoDor.GeneralFunctions.lvp6(LocLVP, 10) = "BK" Then
                        SelnoDor.GeneralFunctions.WG((T1 * 30) + 27) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 10)
                    ElseIf SelnoDor.GeneralFunctions.lvp6(LocLVP, 10) = "BJ" Then
                        SelnoDor.GeneralFunctions.WG((T1 * 30) + 27) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 10)
                    Else
                        SelnoDor.GeneralFunctions.WG((T1 * 30) + 37) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 10) 'bedrijfswagen occasion
                    End If
                End If

                SelnoDor.GeneralFunctions.Fase = 9 'gepoold?
                If SelnoDor.GeneralFunctions.lvp6(LocLVP, 11) <> "*" Then
                    ' The first and last 10 characters of column 11 go to separate slots. If the
                    ' value is 10 characters or shorter, Left and Right both return all of it, so
                    ' both slots get the same text.
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 38) = Left(SelnoDor.GeneralFunctions.lvp6(LocLVP, 11), 10)
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 39) = Right(SelnoDor.GeneralFunctions.lvp6(LocLVP, 11), 10)
                End If

                SelnoDor.GeneralFunctions.Fase = 10 'relatiecode?
                If SelnoDor.GeneralFunctions.lvp6(LocLVP, 12) <> "*" Then
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 33) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 12)
                End If
                If SelnoDor.GeneralFunctions.lvp6(LocLVP, 19) <> "*" Then
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 34) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 19)
                Else
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 34) = ""
                End If
                SelnoDor.GeneralFunctions.Fase = 11 'loontijdvak
                SelnoDor.GeneralFunctions.WG((T1 * 30) + 35) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 13)
                ' The fourth character of column 13 sets slot 32 (&H20): C or V gives "C", D or P
                ' gives "P", and M gives "M". Any other character leaves slot 32 unchanged. If
                ' column 13 is shorter than four characters, Substring throws and the rest of the
                ' routine is skipped through the Catch.
                If SelnoDor.GeneralFunctions.lvp6(LocLVP, 13).Substring(3, 1) = "C" Or SelnoDor.GeneralFunctions.lvp6(LocLVP, 13).Substring(3, 1) = "V" Then
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + &H20) = "C"
                ElseIf SelnoDor.GeneralFunctions.lvp6(LocLVP, 13).Substring(3, 1) = "D" Then
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + &H20) = "P"
                ElseIf SelnoDor.GeneralFunctions.lvp6(LocLVP, 13).Substring(3, 1) = "P" Then
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + &H20) = "P"
                ElseIf SelnoDor.GeneralFunctions.lvp6(LocLVP, 13).Substring(3, 1) = "M" Then
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + &H20) = "M"
                End If

                SelnoDor.GeneralFunctions.Fase = 12 'Opzegtermijn
                SelnoDor.GeneralFunctions.WG((T1 * 30) + &H1F) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 14)

                SelnoDor.GeneralFunctions.Fase = 13 'Dag-en-uurloon uit forfait BU(1)jaar/152
                SelnoDor.GeneralFunctions.WG((T1 * 30) + 22) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 4)


                SelnoDor.GeneralFunctions.Fase = 14 ' Overlijden dekking
                ' A value of at least 20 characters is copied only if its first five characters,
                ' plus a slash and BoekJaar, form a valid date. If it fails that test, the slot
                ' keeps its old value. A shorter value resets the slot to the zero template.
                If Len(SelnoDor.GeneralFunctions.lvp6(LocLVP, 17)) >= 20 Then
                    If SelnoDor.GeneralFunctions.IsDatum(Left(SelnoDor.GeneralFunctions.lvp6(LocLVP, 17), 5) & "/" & BoekJaar) = True Then
                        SelnoDor.GeneralFunctions.WG((T1 * 30) + 46) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 17)
                    End If
                Else
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 46) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                End If



                SelnoDor.GeneralFunctions.Fase = 15 'WAO WGA WIA etc
                If Len(SelnoDor.GeneralFunctions.lvp6(LocLVP, 18)) >= 20 Then
                    If SelnoDor.GeneralFunctions.IsDatum(Left(SelnoDor.GeneralFunctions.lvp6(LocLVP, 18), 5) & "/" & BoekJaar) = True Then
                        SelnoDor.GeneralFunctions.WG((T1 * 30) + 47) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 18)
                    End If
                Else
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 47) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                End If

                SelnoDor.GeneralFunctions.Fase = 16 'BUF WUF FPB LBP etc
                If Left(SelnoDor.GeneralFunctions.WG((T1 * 30) + 42) & "              ", 5) = "WNSWAO*" Then
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 23) = "0"
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 24) = SelnoDor.GeneralFunctions.DoubleToString(SelnoDor.GeneralFunctions.AfrondXDec(SelnoDor.GeneralFunctions.AP(80) / 260, 2))
                ElseIf Left(SelnoDor.GeneralFunctions.WG((T1 * 30) + 42) & "               ", 5) = "WNSWHK*" Then
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 23) = "0"
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 24) = SelnoDor.GeneralFunctions.DoubleToString(SelnoDor.GeneralFunctions.AfrondXDec(SelnoDor.GeneralFunctions.AP(80) / 260, 2))
                ElseIf Left(SelnoDor.GeneralFunctions.WG((T1 * 30) + 42) & "               ", 5) = "WNSWE*" Then
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 23) = SelnoDor.GeneralFunctions.DoubleToString(SelnoDor.GeneralFunctions.AfrondXDec(SelnoDor.GeneralFunctions.AP(82) / 260, 2))
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 24) = SelnoDor.GeneralFunctions.DoubleToString(SelnoDor.GeneralFunctions.AfrondXDec(SelnoDor.GeneralFunctions.AP(80) / 260, 2))
                ElseIf Left(SelnoDor.GeneralFunctions.WG((T1 * 30) + 42) & "               ", 5) = "WNSZVW*" Then
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 23) = "0"
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 24) = SelnoDor.GeneralFunctions.DoubleToString(SelnoDor.GeneralFunctions.AfrondXDec(SelnoDor.GeneralFunctions.AP(81) / 260, 2))
                ElseIf Left(SelnoDor.GeneralFunctions.WG((T1 * 30) + 42) & "               ", 5) = "WNSZVWV*" Then
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 23) = "0"
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 24) = SelnoDor.GeneralFunctions.DoubleToString(SelnoDor.GeneralFunctions.AfrondXDec(SelnoDor.GeneralFunctions.AP(81) / 260, 2))
                End If

                SelnoDor.GeneralFunctions.Fase = 17 ' SR=
                ' The search for "SR=" ignores case, but the five characters after it are taken
                ' from the original text. For "abc sr=12345x", p is 5 and slot 48 becomes
                ' "SRCODE=12345". Without "SR=", slot 48 is left unchanged.
                Dim p As Integer = InStr(UCase(SelnoDor.GeneralFunctions.lvp6(LocLVP, 15)), "SR=")
                If p > 0 Then
                    SelnoDor.GeneralFunctions.WG((T1 * 30) + 48) = "SRCODE=" & Mid(SelnoDor.GeneralFunctions.lvp6(LocLVP, 15), p + 3, 5)
                End If

            Else
                ' With no fund linked, only slots 25, 26 and 22 are reset, and every other fund
                ' slot keeps its earlier value.
                SelnoDor.GeneralFunctions.Fase = 606
                SelnoDor.GeneralFunctions.WG((T1 * 30) + 25) = "0.0000"
                SelnoDor.GeneralFunctions.Fase = 607
                SelnoDor.GeneralFunctions.WG((T1 * 30) + 26) = "0.0000"
                SelnoDor.GeneralFunctions.Fase = 608
                SelnoDor.GeneralFunctions.WG((T1 * 30) + 22) = "" ' Dag-en-uurloon
            End If

            SelnoDor.GeneralFunctions.Fase = 618
            ' These flag checks come after the If, so they also run when LocLVP is 0 and then read
            ' row 0 of lvp6. A "J" or "N" in the first character sets slot 41 to "1" or "0", the
            ' second character does the same for slot 40, and any other character leaves the slot
            ' unchanged.
            If Left(SelnoDor.GeneralFunctions.lvp6(LocLVP, 16), 1) = "J" Then
                SelnoDor.GeneralFunctions.WG((T1 * 30) + 41) = "1"
            ElseIf Left(SelnoDor.GeneralFunctions.lvp6(LocLVP, 16), 1) = "N" Then
                SelnoDor.GeneralFunctions.WG((T1 * 30) + 41) = "0"
            End If

            If Mid(SelnoDor.GeneralFunctions.lvp6(LocLVP, 16), 2, 1) = "J" Then
                SelnoDor.GeneralFunctions.WG((T1 * 30) + 40) = "1"
            ElseIf Mid(SelnoDor.GeneralFunctions.lvp6(LocLVP, 16), 2, 1) = "N" Then
                SelnoDor.GeneralFunctions.WG((T1 * 30) + 40) = "0"
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - ModWg - Sub KoppelLVP1"
            SelnoDor.GeneralFunctions.ErPres()


        End Try
    End Sub
    ''' <summary>
    ''' Does the work of KoppelLVP1 for entries 1 to 30 in one pass, with three differences. A code
    ''' "MM" is turned into "TT" in the employer and employee prefixes. Entries with fund number 0
    ''' are skipped entirely, with no reset of slots 22, 25 and 26. The J/N flags are only set for
    ''' entries that have a fund.
    ''' </summary>
    Public Sub KoppelLVPalles()

		Try

			SelnoDor.GeneralFunctions.Fase = 0
			SelnoDor.GeneralFunctions.ErBnaam = ""


			Dim Wc, Pc, Vc As String
			SelnoDor.GeneralFunctions.Fase = 1

			For I As Integer = 1 To 30

				Dim LocLVP As Integer = SelnoDor.GeneralFunctions.ConvertToInt32(SelnoDor.GeneralFunctions.WG((I * 30) + 43))

				If LocLVP <> 0 Then

					If Len(SelnoDor.GeneralFunctions.lvp6(LocLVP, 9)) = 1 Then
                        Wc = SelnoDor.GeneralFunctions.lvp6(LocLVP, 9) + SelnoDor.GeneralFunctions.lvp6(LocLVP, 9)
                    ElseIf Len(SelnoDor.GeneralFunctions.lvp6(LocLVP, 9)) = 2 Then
                        Wc = SelnoDor.GeneralFunctions.lvp6(LocLVP, 9)
                    Else
                        Wc = "NN"
                    End If
					' This replacement comes before the amount check, so the prefix is "TT" even
					' when the amount is zero and 20 zeros follow.
					If Wc = "MM" Then Wc = "TT"
					If Val(SelnoDor.GeneralFunctions.lvp6(LocLVP, 5)) <= 0 Then
						Wc = Wc + "00000000000000000000"
					Else
						' TTTTTTTTTTUUUUUUUUUUVVVVVVVVVV
						SelnoDor.GeneralFunctions.ErBnaam = LocLVP.ToString
						SelnoDor.GeneralFunctions.Oude = SelnoDor.GeneralFunctions.lvp6(LocLVP, 5)
						Do While Len(SelnoDor.GeneralFunctions.Oude) < 10
							SelnoDor.GeneralFunctions.Oude = "0" + SelnoDor.GeneralFunctions.Oude
						Loop
						Wc = Wc + SelnoDor.GeneralFunctions.Oude
						If SelnoDor.GeneralFunctions.lvp6(LocLVP, 21) = "*" Then
							SelnoDor.GeneralFunctions.Oude = "0"
						Else
							SelnoDor.GeneralFunctions.Oude = CStr(Val(SelnoDor.GeneralFunctions.lvp6(LocLVP, 21)) * 100)
						End If
						Do While Len(SelnoDor.GeneralFunctions.Oude) < 10
							SelnoDor.GeneralFunctions.Oude = "0" + SelnoDor.GeneralFunctions.Oude
						Loop

						Wc = Wc + SelnoDor.GeneralFunctions.Oude
					End If

					SelnoDor.GeneralFunctions.WG((I * 30) + 23) = Wc
					' Slot 36 is cleared first and then always rewritten below. An exception
					' between the two steps leaves it empty.
					SelnoDor.GeneralFunctions.WG((I * 30) + 36) = ""

					If Val(SelnoDor.GeneralFunctions.lvp6(LocLVP, 6)) <= 0 Then
						Pc = "NN00000000000000000000"
					Else
                        If SelnoDor.GeneralFunctions.lvp6(LocLVP, 20) = "*" Then
                            Pc = "DD"
                        ElseIf Len(SelnoDor.GeneralFunctions.lvp6(LocLVP, 20)) = 1 Then
                            Pc = SelnoDor.GeneralFunctions.lvp6(LocLVP, 20) + SelnoDor.GeneralFunctions.lvp6(LocLVP, 20)
                        ElseIf Len(SelnoDor.GeneralFunctions.lvp6(LocLVP, 20)) = 2 Then
                            Pc = SelnoDor.GeneralFunctions.lvp6(LocLVP, 20)
                        Else
                            Pc = "NN"
                        End If
						' Unlike the employer prefix, this replacement only happens when column 6
						' holds a positive amount. A zero amount always gives "NN" and 20 zeros.
						If Pc = "MM" Then Pc = "TT"

						SelnoDor.GeneralFunctions.Oude = SelnoDor.GeneralFunctions.lvp6(LocLVP, 6)
                        Do While Len(SelnoDor.GeneralFunctions.Oude) < 10
                            SelnoDor.GeneralFunctions.Oude = "0" + SelnoDor.GeneralFunctions.Oude
                        Loop
                        Pc = Pc + SelnoDor.GeneralFunctions.Oude
                        If SelnoDor.GeneralFunctions.lvp6(LocLVP, 22) = "*" Then
                            SelnoDor.GeneralFunctions.Oude = "0"
                        Else
                            SelnoDor.GeneralFunctions.Oude = CStr(Val(SelnoDor.GeneralFunctions.lvp6(LocLVP, 22)) * 100)
                        End If
                        Do While Len(SelnoDor.GeneralFunctions.Oude) < 10
                            SelnoDor.GeneralFunctions.Oude = "0" + SelnoDor.GeneralFunctions.Oude
                        Loop

                        Pc = Pc + SelnoDor.GeneralFunctions.Oude
                    End If
                    SelnoDor.GeneralFunctions.WG((I * 30) + 24) = Pc

                    If Val(SelnoDor.GeneralFunctions.lvp6(LocLVP, 23)) <= 0 Then
                        Vc = "NN00000000000000000000"
                    Else
                        If SelnoDor.GeneralFunctions.lvp6(LocLVP, 24) = "*" Then
                            Vc = "DD"
                        ElseIf Len(SelnoDor.GeneralFunctions.lvp6(LocLVP, 24)) = 1 Then
                            Vc = SelnoDor.GeneralFunctions.lvp6(LocLVP, 24) + SelnoDor.GeneralFunctions.lvp6(LocLVP, 24)
                        ElseIf Len(SelnoDor.GeneralFunctions.lvp6(LocLVP, 24)) = 2 Then
                            Vc = SelnoDor.GeneralFunctions.lvp6(LocLVP, 24)
                        Else
                            Vc = "NN"
                        End If
                        SelnoDor.GeneralFunctions.Oude = SelnoDor.GeneralFunctions.lvp6(LocLVP, 23)
                        Do While Len(SelnoDor.GeneralFunctions.Oude) < 10
                            SelnoDor.GeneralFunctions.Oude = "0" + SelnoDor.GeneralFunctions.Oude
                        Loop
                        Vc = Vc + SelnoDor.GeneralFunctions.Oude + "0000000000"
                    End If

                    SelnoDor.GeneralFunctions.WG((I * 30) + 36) = Vc

                    SelnoDor.GeneralFunctions.Fase = 6
                    SelnoDor.GeneralFunctions.WG((I * 30) + 25) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 7)
                    SelnoDor.GeneralFunctions.Fase = 7
                    SelnoDor.GeneralFunctions.WG((I * 30) + 26) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 8)

                    SelnoDor.GeneralFunctions.Fase = 8
                    If SelnoDor.GeneralFunctions.lvp6(LocLVP, 10) <> "*" Then
                        If SelnoDor.GeneralFunctions.lvp6(LocLVP, 10) = "BD" Then
                            SelnoDor.GeneralFunctions.WG((I * 30) + 27) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 10)
                        ElseIf SelnoDor.GeneralFunctions.lvp6(LocLVP, 10) = "BU1" Then
                            SelnoDor.GeneralFunctions.WG((I * 30) + 27) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 10)
                        ElseIf SelnoDor.GeneralFunctions.lvp6(LocLVP, 10) = "BU2" Then
                            SelnoDor.GeneralFunctions.WG((I * 30) + 27) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 10)
                        ElseIf SelnoDor.GeneralFunctions.lvp6(LocLVP, 10) = "BK" Then
                            SelnoDor.GeneralFunctions.WG((I * 30) + 27) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 10)
                        ElseIf SelnoDor.GeneralFunctions.lvp6(LocLVP, 10) = "BJ" Then
                            SelnoDor.GeneralFunctions.WG((I * 30) + 27) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 10)
                        Else
                            SelnoDor.GeneralFunctions.WG((I * 30) + 37) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 10) 'bedrijfswagen occasion
                        End If
                    End If

                    SelnoDor.GeneralFunctions.Fase = 9
                    If SelnoDor.GeneralFunctions.lvp6(LocLVP, 11) <> "*" Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + 38) = Left(SelnoDor.GeneralFunctions.lvp6(LocLVP, 11), 10)
                        SelnoDor.GeneralFunctions.WG((I * 30) + 39) = Right(SelnoDor.GeneralFunctions.lvp6(LocLVP, 11), 10)
                    End If

                    SelnoDor.GeneralFunctions.Fase = 10
                    If SelnoDor.GeneralFunctions.lvp6(LocLVP, 12) <> "*" Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + 33) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 12)
                    End If
                    If SelnoDor.GeneralFunctions.lvp6(LocLVP, 19) <> "*" Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + 34) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 19)
                    Else
                        SelnoDor.GeneralFunctions.WG((I * 30) + 34) = ""
                    End If
                    SelnoDor.GeneralFunctions.Fase = 11
                    SelnoDor.GeneralFunctions.WG((I * 30) + 35) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 13)
                    ' Same mapping as in KoppelLVP1: the fourth character of column 13 sets slot
                    ' 32, and a value shorter than four characters ends the whole loop in the
                    ' Catch. Entries later than the failing one are then not processed.
                    If SelnoDor.GeneralFunctions.lvp6(LocLVP, 13).Substring(3, 1) = "C" Or SelnoDor.GeneralFunctions.lvp6(LocLVP, 13).Substring(3, 1) = "V" Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + &H20) = "C"
                    ElseIf SelnoDor.GeneralFunctions.lvp6(LocLVP, 13).Substring(3, 1) = "D" Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + &H20) = "P"
                    ElseIf SelnoDor.GeneralFunctions.lvp6(LocLVP, 13).Substring(3, 1) = "P" Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + &H20) = "P"
                    ElseIf SelnoDor.GeneralFunctions.lvp6(LocLVP, 13).Substring(3, 1) = "M" Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + &H20) = "M"
                    End If
                    SelnoDor.GeneralFunctions.Fase = 12
                    SelnoDor.GeneralFunctions.WG((I * 30) + &H1F) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 14)
					SelnoDor.GeneralFunctions.Fase = 13
					SelnoDor.GeneralFunctions.WG((I * 30) + 22) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 4)

					SelnoDor.GeneralFunctions.Fase = 14
					If Len(SelnoDor.GeneralFunctions.lvp6(LocLVP, 17)) >= 20 Then 
                        If SelnoDor.GeneralFunctions.IsDatum(Left(SelnoDor.GeneralFunctions.lvp6(LocLVP, 17), 5) + "/" + BoekJaar) = True Then
                            SelnoDor.GeneralFunctions.WG((I * 30) + 46) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 17)
                        End If
                    Else
                        SelnoDor.GeneralFunctions.WG((I * 30) + 46) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                    End If


                    SelnoDor.GeneralFunctions.Fase = 15
                    If Len(SelnoDor.GeneralFunctions.lvp6(LocLVP, 18)) >= 20 Then
                        If SelnoDor.GeneralFunctions.IsDatum(Left(SelnoDor.GeneralFunctions.lvp6(LocLVP, 18), 5) + "/" + BoekJaar) = True Then
                            SelnoDor.GeneralFunctions.WG((I * 30) + 47) = SelnoDor.GeneralFunctions.lvp6(LocLVP, 18)
                        End If
                    Else
                        SelnoDor.GeneralFunctions.WG((I * 30) + 47) = "00/00=WG00.0000=EM00.0000=cpmWG00.0000=cpmEM00.0000"
                    End If

                    SelnoDor.GeneralFunctions.Fase = 16


                    If Left(SelnoDor.GeneralFunctions.WG((I * 30) + 42) & "              ", 5) = "WNSWAO*" Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + 23) = "0"
                        SelnoDor.GeneralFunctions.WG((I * 30) + 24) = SelnoDor.GeneralFunctions.DoubleToString(SelnoDor.GeneralFunctions.AfrondXDec(SelnoDor.GeneralFunctions.AP(80) / 260, 2))
                    ElseIf Left(SelnoDor.GeneralFunctions.WG((I * 30) + 42) & "               ", 5) = "WNSWHK*" Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + 23) = "0"
                        SelnoDor.GeneralFunctions.WG((I * 30) + 24) = SelnoDor.GeneralFunctions.DoubleToString(SelnoDor.GeneralFunctions.AfrondXDec(SelnoDor.GeneralFunctions.AP(80) / 260, 2))
                    ElseIf Left(SelnoDor.GeneralFunctions.WG((I * 30) + 42) & "               ", 5) = "WNSWE*" Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + 23) = SelnoDor.GeneralFunctions.DoubleToString(SelnoDor.GeneralFunctions.AfrondXDec(SelnoDor.GeneralFunctions.AP(82) / 260, 2))
                        SelnoDor.GeneralFunctions.WG((I * 30) + 24) = SelnoDor.GeneralFunctions.DoubleToString(SelnoDor.GeneralFunctions.AfrondXDec(SelnoDor.GeneralFunctions.AP(80) / 260, 2))
                    ElseIf Left(SelnoDor.GeneralFunctions.WG((I * 30) + 42) & "               ", 5) = "WNSZVW*" Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + 23) = "0"
                        SelnoDor.GeneralFunctions.WG((I * 30) + 24) = SelnoDor.GeneralFunctions.DoubleToString(SelnoDor.GeneralFunctions.AfrondXDec(SelnoDor.GeneralFunctions.AP(81) / 260, 2))
                    ElseIf Left(SelnoDor.GeneralFunctions.WG((I * 30) + 42) & "               ", 5) = "WNSZVWV*" Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + 23) = "0"
                        SelnoDor.GeneralFunctions.WG((I * 30) + 24) = SelnoDor.GeneralFunctions.DoubleToString(SelnoDor.GeneralFunctions.AfrondXDec(SelnoDor.GeneralFunctions.AP(81) / 260, 2))
                    End If

                    SelnoDor.GeneralFunctions.Fase = 17 ' SR=
                    Dim p As Integer = InStr(UCase(SelnoDor.GeneralFunctions.lvp6(LocLVP, 15)), "SR=")
                    If p > 0 Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + 48) = "SRCODE=" & Mid(SelnoDor.GeneralFunctions.lvp6(LocLVP, 15), p + 3, 5)
                    End If

                    SelnoDor.GeneralFunctions.Fase = 18
                    ' Here the J/N flags sit inside the If, so entries without a fund keep their
                    ' flag slots as they were.
                    If Left(SelnoDor.GeneralFunctions.lvp6(LocLVP, 16), 1) = "J" Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + 41) = "1"
                    ElseIf Left(SelnoDor.GeneralFunctions.lvp6(LocLVP, 16), 1) = "N" Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + 41) = "0"
                    End If
                    If Mid(SelnoDor.GeneralFunctions.lvp6(LocLVP, 16), 2, 1) = "J" Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + 40) = "1"
                    ElseIf Mid(SelnoDor.GeneralFunctions.lvp6(LocLVP, 16), 2, 1) = "N" Then
                        SelnoDor.GeneralFunctions.WG((I * 30) + 40) = "0"
                    End If

                End If

            Next I 'loke


        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - ModWg - Sub KoppelLVPAlles"
            SelnoDor.GeneralFunctions.ErPres()


        End Try

    End Sub

	''' <summary>
	''' Turns True into "1" and False into "0", the form these flags take in WG slots such as 40 and
	''' 41. CijferNaarBool does the reverse.
	''' </summary>
	Public Function BoolNaarCijfer(ByVal Invoer As Boolean) As String
		Try

			SelnoDor.GeneralFunctions.Fase = 0
			SelnoDor.GeneralFunctions.ErBnaam = ""

			If Invoer Then
				BoolNaarCijfer = "1"
			Else
				BoolNaarCijfer = "0"
			End If

		Catch ex As Exception

			BoolNaarCijfer = "0"
			SelnoDor.GeneralFunctions.ErModule = "ModWg - Function BoolNaarCijfer"
			SelnoDor.GeneralFunctions.ErPres()

		End Try
	End Function


	Public Function CijferNaarBool(ByVal Invoer As String) As Boolean

		Try

			SelnoDor.GeneralFunctions.Fase = 0
			SelnoDor.GeneralFunctions.ErBnaam = ""

			' Val reads the leading number, so "1", " 1", "1.0" and "1abc" all give True. "2", "",
			' "0" and "ja" give False.
			If Val(Invoer) = 1 Then
				CijferNaarBool = True
			Else
				CijferNaarBool = False
			End If

		Catch ex As Exception

			CijferNaarBool = False
			SelnoDor.GeneralFunctions.ErModule = "ModWG - Function CijferNaarBool"
			SelnoDor.GeneralFunctions.ErPres()

		End Try
	End Function


	''' <summary>
	''' Removes "Werkgever" from the module list and then saves the user and the settings. Both
	''' steps share one Try, so if the first call fails the save is skipped and ErPres reports the
	''' error.
	''' </summary>
	Public Sub SluitWerkGever()
		Try

			SelnoDor.GeneralFunctions.Fase = 0
			SelnoDor.GeneralFunctions.ErBnaam = ""

			SelnoDor.GeneralFunctions.ModuleUitLijst("Werkgever")

            SelnoDor.GeneralFunctions.lcSchrijfGebruikerEnInstellingen()


        Catch ex As Exception

			SelnoDor.GeneralFunctions.ErModule = "ModWG - Function SluitWerkGever"
			SelnoDor.GeneralFunctions.ErPres()
		End Try
	End Sub

End Module
