' Prepares and drives the wage calculation: the helper routines read the booked wage-code rows in
' Wlk against the flag strings in LK, and A1VoorBereekSchema decides how many times A2Bereekschema
' runs and with which settings. Between passes it saves and restores rows of Wlk and SL, so that a
' second pass recomputes while chosen results of the first pass survive. The module-level fields
' carry this state between the routines of ModBereek. TelNettoBrutoLK has to run before the branch
' choice because its total NW(0) decides one branch. After the calculation, AWf and WAO lines in
' SL get labels, and the WAO premium is added to the total held in SL(4,1).
Option Strict Off
Option Explicit On

Imports SelnoDor.GeneralFunctions

Partial Module ModBereek
	
	'--------------------------------------------------------------------------
	' ModBereek (initieel geknipt uit modPelsalixBew.bas)
	'--------------------------------------------------------------------------
	
	Public NormUren As Double 'Ophalen uit tabel Salaris
	Public InhX As Integer
	Public Grondslag As Double
	Public wgGrondslag As Double
	Public GrondslagPemp As Double
	Public GrondslagPwg As Double
	Public ByzGrSlag As Double
	Public wgByzGrslag As Double
	Public WgDeel As Double
	Public WGByz As Double
	Public EmpDeel As Double
	Public EmpByz As Double
	Public WgPercDP As Double
	Public EmpPercDP As Double
	Public Perc1Wg As Double
	Public Perc1Em As Double
	Public VcrMaxDg As Double
	Public VcrMaxWk As Double
	Public VcrMaxVier As Double
	Public VcrMaxMnd As Double
	Public VcrMaxKw As Double
	Public VcrFrDg As Double
	Public VcrFrWk As Double
	Public VcrFrVier As Double
	Public VcrFrMnd As Double
	Public VcrFrKw As Double
	Public VcrMaxJaar As Double
	Public VcrFrJaar As Double
	Public VcrDagen As Integer
	Public MaxGrSl As Double
	Public Fran As Double
	Public MaxGrSlVT As Double
	Public FranVT As Double
	'Uitgekeerd in logstand-kalenderjaar
	Public QxCum As Double
	'Af te dragen in logstand-kalenderjaar
	Public XFcum As Double
	Public TmWe As Double
	Public TmWa As Double
	Public TmZvw As Double
	Public TmZvwV As Double
	Public TmAof As Double
	Public TmAok As Double
	Public TmUfo As Double
	Public SalSplitLknr As Integer
	'voeg toe 22 08 2017
	Public SubXfactor As Double
	
	Dim InhFondsnr As Integer
	Dim InhUren As Double
	Dim InhVTUren As Double
	Dim InhDagen As Double
	Dim InhDdAanvang As String
	Dim InhDdEind As String
	Dim InhGrondslagVoor As Double
	Dim InhGrondslagNa As Double
	Dim InhProdCode As String
	Dim InhFran As Double
	
	Dim DmPi As Integer ' PI = Parttime index
	
	'----------------------
	'TABELLEN
	
	Public AfdrVermUren As Double
	Public Xfact(99) As Double
	Public SK(200) As String
	Public DS(100, 100) As String
	Public SKteller As Integer
	Public DSteller As Integer
	Private volloonGedaan As Boolean = False
	Public SerieWijzKomtVan As Integer
	
	''' <summary>
	''' Copies of the SL rows with codes 201, 701 and 721, taken between the two passes for sick pay
	''' in cleaning work; columns 1 to 15 are used, and columns 3 and 9 are scaled by the sickness
	''' factor.
	''' </summary>
	Private Schoon201(15) As String
	Private Schoon701(15) As String
	Private Schoon721(15) As String
	Private VOLloon As Double
	
	Public VTparam As Integer = 2
	Public SysteemPT As Integer = 2
	Private RekenSoort As String = ""
	Private Deeltijdsysteem As String = ""
	Private SysteemPt012 As Integer = 0
	Private SysteemBreukIU As String = ""
	Public PsHUvt As Double
	Public PsHUpt As Double
	Public DemoStop As Boolean
	Public OntdubbelVraag As Boolean
	Public OntdubbelVast As Boolean
	Public CheckVVAAisAan As Boolean
	
	Public Emp92wasnul As Boolean
	Public MinimumUurloon As Double
	Public AfwijkendBrutoUurloon As Double
	Public CumTvFact As Double
	Public NettoVolNaarVcr As Boolean
	Public AfwPerBeginDD As Boolean
	Public AwfJongere As Boolean
	Public AwfJongOnderGrens As Boolean

    Private isQuiting As Boolean = False

    Private Jaardagen As Integer = 999
    Private Jaaruren As Double = 9999
    Private VcrMaxGrsl As Double = 0
    Private VcrMinGrsl As Double = 0
    Private VcrFran As Double = 0

    Private PtObvContracturen As Boolean = False


    ''' <summary>
    ''' isUitkering and tariefNaam pick the label written on the WAO base line at the end of
    ''' A1VoorBereekSchema.
    ''' </summary>
    Private isUitkering As Boolean = False
    Private tariefNaam As String = ""

	Public Sub TelNettoBrutoLK()
		Try
			Fase = 249
			' Slots 0 to 30 are cleared; slot 0 gets the total and slot n mirrors Wlk row n.
			For teller As Integer = 0 To 30
				JalleToBas.NW(teller) = 0
				JalleToBas.UW(teller) = 0
			Next
			For regel As Integer = 1 To WlkLaatste
				Fase = 269
				' ErBnaam names the row and its LK description for the error report. LK is indexed
				' by wage code minus 100, so code 105 reads LK column 5.
				ErBnaam = regel.ToString() & " - " & LK(4, ConvertToInt32(Wlk(1, regel)) - 100)
				' Mid is 1-based, so this tests flag positions 13, 14 or 16. Wlk column 2 is
				' copied and summed into NW(0); column 3 is only copied.
				If Mid(LK(4, ConvertToInt32(Wlk(1, regel)) - 100), 13, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, regel)) - 100), 14, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, regel)) - 100), 16, 1) = "J" Then
					JalleToBas.NW(regel) = Val(Wlk(2, regel))
					JalleToBas.UW(regel) = Val(Wlk(3, regel))
					JalleToBas.NW(0) = JalleToBas.NW(0) + Val(Wlk(2, regel))
				End If
			Next
		Catch ex As Exception
			ErModule = "JalleToN - ModBereek - TelNettoBrutoLK"
			ErPres()
		End Try
	End Sub

	Public Function BepaalOfErBrutoLoonIs() As Boolean
		Dim erIsBrutoLoon As Boolean = False
		Try
			For regel As Integer = 1 To WlkLaatste
				Fase = 267
				' A row qualifies on flag positions 11, 12, 15 or 17, or when LK column 3 is "08".
				' Exit For stops at the first match. On an exception the value found so far is
				' returned, so an error before any match gives False.
				If Mid(LK(4, ConvertToInt32(Wlk(1, regel)) - 100), 11, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, regel)) - 100), 12, 1) = "J" Or Mid(LK(4, ConvertToInt32(Wlk(1, regel)) - 100), 15, 1) = "J" Or LK(3, ConvertToInt32(Wlk(1, regel)) - 100) = "08" Or Mid(LK(4, ConvertToInt32(Wlk(1, regel)) - 100), 17, 1) = "J" Then
					erIsBrutoLoon = True
					Exit For
				End If
			Next
		Catch ex As Exception
			ErModule = "JalleToN - ModBereek - Function BepaalOfErBrutoLoonIs"
			ErPres()
		End Try
		Return erIsBrutoLoon
	End Function

	Public Sub A1VoorBereekSchema()
		Dim isCumulatief, heeftLkSoort1, schoonmaakZiekte As Boolean
		Dim bewaarWlk() As String
		Dim ziekRegel As Integer
		Dim ziekFactor As Double
		Try
			Fase = 3
			isCumulatief = False
			' Checks WG at 62, 92 … 332 (every 30th position, ten entries); a "C" at any of them
			' makes the run cumulative.
			For wgIndex As Integer = 50 To 320 Step 30
				If WG(wgIndex + 12) = "C" Then
					isCumulatief = True
					Exit For
				End If
			Next
			Fase = 5
			heeftLkSoort1 = False
			If isCumulatief Then
				For regel As Integer = 1 To WlkLaatste
					' Only codes 100 to 199 count, and an LK flag string ending in "1" marks the
					' code as kind 1.
					If Val(Wlk(1, regel)) > 99 And Val(Wlk(1, regel)) < 200 AndAlso Right(LK(4, ConvertToInt32(Wlk(1, regel)) - 100), 1) = "1" Then
						heeftLkSoort1 = True
						Exit For
					End If
				Next
			End If
			Fase = 5891
			' This also runs when the run is not cumulative, so heeftLkSoort1 can be set from
			' ResStam alone; it only matters in the cumulative branch.
			If Not heeftLkSoort1 Then
				For resIndex As Integer = 1 To 9
					' An active ResStam row (column 1 "J", column 9 below 16) counts when its
					' period in column 23 equals the current one or VrijValAlles is set. Column 15
					' then holds the wage code that is checked against LK.
					If ResStam(resIndex, 1) = "J" AndAlso ConvertToInt32(ResStam(resIndex, 9)) < 16 Then
						Fase = 69
						If Val(ResStam(resIndex, 23)) = Val(JalleToBas.Periode) Or JalleToBas.VrijValAlles(resIndex) Then
							Fase = 68
							ErBnaam = resIndex.ToString()
							If ConvertToInt32(ResStam(resIndex, 15)) > 100 AndAlso Right(LK(4, ConvertToInt32(ResStam(resIndex, 15)) - 100), 1) = "1" Then
								Fase = 67
								heeftLkSoort1 = True
								Exit For
							End If
							Fase = 66
						End If
					End If
				Next
			End If
			Fase = 5892
			Oude = Wlk(1, 1)
			' NW(0) must be current before the branch choice below.
			TelNettoBrutoLK()
			Fase = 5893
			schoonmaakZiekte = False
			bewaarWlk = New String(4) {}
			Fase = 3461
			If JalleToBas.SectorSchoonmaak AndAlso (olpInformatie.verbijzonderingIkvCode = "ZKG" Or sociaalInformatie.codeLagerLoon = 3) Then
				For regel As Integer = 1 To WlkLaatste
					' Substring is 0-based, so 14 and 15 are flag positions 15 and 16 in Mid
					' terms. The LK column 7 factor must be positive and not 1, the description
					' must contain ZIEK, and flag position 30 must not be "3".
					If Val(Wlk(1, regel)) >= 100 And Val(Wlk(1, regel)) < 200 AndAlso (LK(4, ConvertToInt32(Wlk(1, regel)) - 100).Substring(14, 1) = "J" Or LK(4, ConvertToInt32(Wlk(1, regel)) - 100).Substring(15, 1) = "J") AndAlso (Val(LK(7, ConvertToInt32(Wlk(1, regel)) - 100)) > 0 And Not (Val(LK(7, ConvertToInt32(Wlk(1, regel)) - 100)) = 1)) AndAlso InStr(LK(2, ConvertToInt32(Wlk(1, regel)) - 100).ToUpper(), "ZIEK") > 0 AndAlso Mid(LK(4, ConvertToInt32(Wlk(1, regel)) - 100), 30, 1) <> "3" Then
						ziekFactor = Val(LK(7, ConvertToInt32(Wlk(1, regel)) - 100))
						If ziekFactor <> 1 Then
							ziekRegel = regel
							schoonmaakZiekte = True
							' With ZKG the factor is kept, so 0.7 scales the saved lines to 70%.
							' Otherwise it becomes 1, and the saved lines are plain copies.
							If olpInformatie.verbijzonderingIkvCode = "ZKG" Then
								Exit For
							End If
							ziekFactor = 1
							Exit For
						End If
					End If
				Next
			End If
			Fase = 5893
			If schoonmaakZiekte Then
				Dim bewaarSl() As String
				Dim spawwNummer As Integer
				Dim spawwGevonden As Boolean
				For kolom As Integer = 1 To 4
					bewaarWlk(kolom) = Wlk(kolom, ziekRegel)
				Next
				' The first pass uses the unreduced amount, column 3 times column 4, for example 8
				' × 12.50 = 100.00.
				Wlk(2, ziekRegel) = DoubleToDecs(Val(Wlk(3, ziekRegel)) * Val(Wlk(4, ziekRegel)), 2)
				A2Bereekschema()
				bewaarSl = New String(4) {}
				spawwNummer = 0
				spawwGevonden = False
				' Scans WG at 52, 82 … 622 for an enabled SPAWW entry, which has "J" one position
				' before it. spawwNummer is its 1-based position, so the fourth entry gives SL
				' code 204.
				For wgIndex As Integer = 52 To 622 Step 30
					spawwNummer += 1
					If WG(wgIndex) = "SPAWW" And WG(wgIndex - 1) = "J" Then
						spawwGevonden = True
						Exit For
					End If
				Next
				If spawwNummer > 0 And spawwGevonden Then
					For slRegel As Integer = 20 To SlLaatste
						If Val(SL(slRegel, 1)) = 200 + spawwNummer Then
							bewaarSl(1) = SL(slRegel, 1)
							bewaarSl(2) = SL(slRegel, 2)
							bewaarSl(3) = SL(slRegel, 3)
							bewaarSl(4) = SL(slRegel, 4)
						End If
					Next
				End If
				' Copies the first-pass SL rows 201, 701 and 721 and scales columns 3 and 9 by
				' ziekFactor, for example 250.00 × 0.7 = 175.00.
				For slRegel As Integer = 20 To SlLaatste
					If Val(SL(slRegel, 1)) = 201 Then
						For kolom As Integer = 1 To 15
							Schoon201(kolom) = SL(slRegel, kolom)
						Next
						Schoon201(9) = DoubleToDecs(Val(SL(slRegel, 9)) * ziekFactor, 2)
						Schoon201(3) = DoubleToDecs(Val(SL(slRegel, 3)) * ziekFactor, 2)
					End If
					If Val(SL(slRegel, 1)) = 701 Then
						For kolom As Integer = 1 To 15
							Schoon701(kolom) = SL(slRegel, kolom)
						Next
						Schoon701(9) = DoubleToDecs(Val(SL(slRegel, 9)) * ziekFactor, 2)
						Schoon701(3) = DoubleToDecs(Val(SL(slRegel, 3)) * ziekFactor, 2)
					End If
					If Val(SL(slRegel, 1)) = 721 Then
						For kolom As Integer = 1 To 15
							Schoon721(kolom) = SL(slRegel, kolom)
						Next
						Schoon721(9) = DoubleToDecs(Val(SL(slRegel, 9)) * ziekFactor, 2)
						Schoon721(3) = DoubleToDecs(Val(SL(slRegel, 3)) * ziekFactor, 2)
					End If
				Next
				For kolom As Integer = 1 To 4
					Wlk(kolom, ziekRegel) = bewaarWlk(kolom)
				Next
				' The second pass runs with the restored row. Afterwards the SPAWW line gets back
				' columns 2 to 4 from the first pass, matched by its code in column 1.
				A2Bereekschema()
				If spawwGevonden Then
					For slRegel As Integer = 20 To SlLaatste
						If SL(slRegel, 1) = bewaarSl(1) And bewaarSl(1) <> "" Then
							SL(slRegel, 2) = bewaarSl(2)
							SL(slRegel, 3) = bewaarSl(3)
							SL(slRegel, 4) = bewaarSl(4)
						End If
					Next
				End If
			ElseIf JalleToBas.sectorDetailhandel And isCumulatief And JalleToBas.Dmid Then
				JalleToBas.CumWordtPeriodeBereken = True
				A2Bereekschema()
			ElseIf isCumulatief And heeftLkSoort1 And JalleToBas.NW(0) = 0 Then
				Fase = 5894
				JalleToBas.CumWordtPeriodeBereken = True
				A2Bereekschema()
				For slRegel As Integer = 20 To SlLaatste
					' SL codes 201 to 210 map to slots 1 to 10 with the sign of column 3 reversed,
					' so -125.40 becomes 125.40. The second pass then runs with the flag cleared.
					If Val(SL(slRegel, 1)) > 200 And Val(SL(slRegel, 1)) < 211 Then
						JalleToBas.EmpPremNormLoon(ConvertToInt32(SL(slRegel, 1)) - 200) = Val(SL(slRegel, 3)) * -1
					End If
				Next
				JalleToBas.CumWordtPeriodeBereken = False
				A2Bereekschema()
			Else
				Fase = 5895
				JalleToBas.CumWordtPeriodeBereken = False
				A2Bereekschema()
			End If
			If JalleToBas.WasAwfHerzien Then
				For slRegel As Integer = 20 To SlLaatste
					If SL(slRegel, 15) = "WNSWE*" Then
						' A difference below three cents keeps the AWf-herzien label; for example,
						' 1500.00 against 1500.02 gives 2, which is less than 3.
						If Math.Abs(Val(SL(slRegel, 2)) - JalleToBas.AwfHerzienGrondslag) * 100 < 3 Then
							SL(slRegel, 12) = "AWFHerzien"
						Else
							SL(slRegel, 12) = "AWfFlex"
							JalleToBas.MessBody = "Een boeking met AWf-herzien waarvan de grondslag wijzigt dient u te verwijderen en opnieuw te boeken. Dan moeten ook de parameters bij Werknemer tab Sociaal goed staan. "
							JalleToBas.MessKop = "AWf herzien"
							JalleToBas.Antw = MessageBox.Show(JalleToBas.MessBody, JalleToBas.MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
							Fase = 695
							' Restores the original file from its copy with overwrite, deletes
							' both copies and sets Oude to "leaveBereken" before leaving, so the
							' WAO step below does not run.
							FileIO.FileSystem.CopyFile(JalleToBas.BWkopi, JalleToBas.BWOrig, True)
							JalleToBas.BoekWyzSlipfile = False
							Fase = 801
							Kill(JalleToBas.BWkopi)
							Fase = 806
							Kill(JalleToBas.BWkopi2)
							Fase = 700
							Oude = "leaveBereken"
							Exit Sub
						End If
					End If
				Next
			End If
			For slRegel As Integer = 20 To SlLaatste
				If SL(slRegel, 15) = "WNSWAOBASIS*" Then
					If isUitkering Then
						SL(slRegel, 12) = "WAO Uitkering"
					Else
						SL(slRegel, 12) = tariefNaam
					End If
					' AP(43) is a percentage, so 6.75 on a base of 2000.00 gives 135.00.
					' Math.Round rounds halves to even, and the amount is also added to the total
					' in SL(4,1).
					Dim premiePerc As Double = AP(43) / 100
					Dim premieGrondslag As Double = Val(SL(slRegel, 2))
					Dim premieBedrag As Double = premiePerc * premieGrondslag
					premieBedrag = Math.Round(premieBedrag, 2)
					SL(slRegel, 14) = DoubleToDecs(premieBedrag, 2)
					Dim totaalPremie As Double = ConvertToDouble(SL(4, 1))
					totaalPremie += premieBedrag
					SL(4, 1) = DoubleToDecs(totaalPremie, 2)
				End If
			Next
		Catch ex As Exception
			' Fase shows how far the routine got when ErPres reports the error.
			ErModule = "JalleToN - FrmEmolModBereek - A1voorBereekSchema"
			ErPres()
		End Try
	End Sub
End Module
