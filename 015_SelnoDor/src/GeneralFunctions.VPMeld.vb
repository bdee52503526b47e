' Builds one semicolon-separated employee record from the shared arrays Emp and WG and passes it
' to SchrijfVPMeld. The target is the first imp*.txt file that GetFiles returns for the folder in
' WG(45); a second block of employment terms can be appended. The file also sorts the shared
' employer and employee index arrays, formats numbers and date differences using the current
' culture, loads the slip layout into LO, and tracks open modules in an OPENMODU.FIX file under
' Pad. The methods share error state: Fase marks the step reached, and ErBnaam and ErModule label
' the input before ErPres reports a caught exception.
Imports System.IO

Partial Public Class GeneralFunctions

    ''' <summary>
    ''' Fields are appended in a fixed order and each ends with ';'. Text fields are wrapped in
    ''' double quotes, and '@' is written where a value is empty or absent. mSVMeenemen appends the
    ''' block that starts with _MD1.1, and vpReady only affects that block.
    ''' </summary>
    Public Shared Sub VPMeldSchrijven(mSVMeenemen As Boolean, vpReady As Boolean)

        Dim pad As String
        Dim vpBestand As String
        Dim vpMeld As String
        ' Both are filled at the house-number step. mBericht collects the leading digits and
        ' mDecimalen takes the remainder. They start empty because the loop appends to mBericht.
        Dim mBericht As String = ""
        Dim mDecimalen As String = ""
        Try

            ' Fase is updated before each step so that ErPres can report how far the record got
            ' when an exception occurred.
            Fase = 0
            ErBnaam = ""
            Fase = 2
            pad = WG(45)
            ' Adds a trailing backslash so the file name can be appended directly. An empty WG(45)
            ' makes Substring throw, which goes to the Catch, and no record is written.
            If pad.Substring(pad.Length - 1, 1) <> "\" Then pad &= "\"
            Fase = 3
            ' Uses the first match. When the folder has no imp*.txt file, the name IMP000001.txt
            ' in the same folder is used.
            Dim vpBestanden = GetFiles(pad, "imp*.txt")
            If vpBestanden.Length <> 0 Then
                vpBestand = vpBestanden(0)
            Else
                vpBestand = pad & "IMP000001.txt"
            End If

            Fase = 101
            vpMeld = """_PS1.1"";" '1
            Fase = 102
            ' Dots are removed. Unlike the next field, this value is written without quotes.
            vpMeld &= Emp(9).Replace(".", "") & ";" '2 emp.socialeverzerkeringsnr2()
            Fase = 103
            vpMeld &= """" & WG(12).Replace(".", "") & """;" '3
            Fase = 104
            Dim mNaam As String = Emp(1).Trim
            ' The name is cut to 25 characters.
            If mNaam.Length > 25 Then mNaam = mNaam.Substring(0, 25)
            vpMeld &= """" & mNaam & """;" '4
            Fase = 105
            ' The padded value is written back into Emp(2), so the shared employee
            ' fields change as a side effect. The first 10 characters hold the initials and the
            ' rest holds the prefix.
            If Emp(2).Length < 11 Then Emp(2) = AddCharToString(Emp(2), " ", Emp(2).Length + 10, StartPosition.ToEnd, 0)
            ' Characters from position 10 onward are the prefix. For an Emp(2) of "A.B.      van",
            ' the prefix is "van" and the initials below are "AB". An empty or blank value leaves
            ' nothing here, and it becomes "@".
            Dim mVoorv As String = Emp(2).Substring(10, Emp(2).Length - 10)
            If mVoorv = "" Then mVoorv = " "
            ' Only the first character is tested, so any prefix that begins with a space is
            ' written as "@".
            If mVoorv.Substring(0, 1) = " " Then mVoorv = "@"
            If mVoorv.Length > 10 Then mVoorv = mVoorv.Substring(0, 10)
            vpMeld &= """" & mVoorv & """;" '5
            Fase = 106
            vpMeld &= """@"";" '6 Geslacht V
            Fase = 107
            ' Emp(2) already went through this check above, so it only pads again if the value is
            ' still shorter than 11 characters.
            If Emp(2).Length < 11 Then Emp(2) = AddCharToString(Emp(2), " ", Emp(2).Length + 10, StartPosition.ToEnd, 0)
            ' The initials come from the first 10 characters, trimmed, with dots removed and
            ' capped at 6. For example, "A.B.C.D.E." becomes "ABCDE".
            Dim mInit As String = Emp(2).Substring(0, 10).Trim.Replace(".", "")
            If mInit.Length > 6 Then mInit = mInit.Substring(0, 6)
            vpMeld &= """" & mInit & """;" '7
            Fase = 108
            ' Emp(10) is read by position as dd?mm?yyyy and rearranged to yyyymmdd, so
            ' "05/03/1980" becomes "19800305". A value shorter than 10 characters throws.
            vpMeld &= Emp(10).Substring(6, 4) & Emp(10).Substring(3, 2) & Emp(10).Substring(0, 2) & ";" '8 dtmCHRNAISSANCE)
            Fase = 109
            ' Tests the second character of Emp(11): 'V' gives 2 and anything else gives 1. A
            ' value shorter than two characters throws.
            If Emp(11).Substring(1, 1).ToUpper = "V" Then vpMeld &= "2;" Else vpMeld &= "1;" '9 wnmSEXE() ,M F V K
            Fase = 110
            ' Val reads the leading number of the same Emp(11). Only a value of 2 gives "2", so
            ' fields 9 and 10 can differ for the same input.
            If Val(Emp(11)) = 2 Then vpMeld &= "2;" Else vpMeld &= "1;" '10 wni DONT "M" 1 "V" 2
            Fase = 111
            vpMeld &= "@;" '11 emp.sex4()
            Fase = 112
            Dim mNatNr As String = Emp(16).Trim
            If mNatNr = "" Then mNatNr = "@"
            ' A leading lowercase "p" is removed and the rest is trimmed before the cap of 10
            ' characters.
            If mNatNr.IndexOf("p") = 0 Then mNatNr = mNatNr.Substring(1).Trim
            If mNatNr.Length > 10 Then mNatNr = mNatNr.Substring(0, 10)
            vpMeld &= mNatNr & ";" '12 wnmNNAT()*
            Fase = 113
            vpMeld &= """@"";" '14
            Fase = 114
            vpMeld &= """@"";" '15 _emp.brxmemo(0)
            Fase = 115
            Dim mStraat As String = Emp(3).Trim
            If mStraat = "" Then mStraat = "@"
            If mStraat.Length > 24 Then mStraat = mStraat.Substring(0, 24)
            vpMeld &= """" & mStraat & """;" '16 emp.adres()
            Fase = 116
            Dim mNummer As String = Emp(4).Trim
            'hoofd en toevoeging scheiden (zeker bij 0000 AB XX of 0000 XX
            Fase = 1161
            ' Collects leading characters with codes 48 to 58, which covers the digits, and stops
            ' at the first other character. For "12A bus 3", mBericht becomes "12" and the
            ' remainder "A bus 3" goes to mDecimalen.
            For d As Integer = 0 To mNummer.Length - 1
                If Asc(mNummer.Substring(d, 1)) > 47 And Asc(mNummer.Substring(d, 1)) < 59 Then
                    mBericht &= mNummer.Substring(d, 1)
                Else
                    Exit For 'steek de alfa-karakters in de toevoeing
                End If
            Next
            Fase = 1162
            ' Everything after the collected digits becomes the suffix. It is cut to 4 characters
            ' below, so "A bus 3" is written as "A bu".
            If mBericht.Length < mNummer.Length Then mDecimalen = mNummer.Substring(mBericht.Length)
            Fase = 1163
            'mBericht of de toevoeing wel/niet invullen
            If mBericht.Length > 5 Then mBericht = mBericht.Substring(0, 5)
            ' Val of an empty string is 0, so a number with no leading digits, or one that is all
            ' zeros, is written as "@".
            If Val(mBericht) = 0 Then mBericht = "@"
            If mDecimalen = "" Then mDecimalen = "@"
            If mDecimalen.Length > 4 Then mDecimalen = mDecimalen.Substring(0, 4)
            ' The house number is written unquoted and the suffix is quoted.
            vpMeld &= mBericht & ";""" & mDecimalen & """;" '17 100; bus 1 = 100 a bus 1 '17 emp.adres2() BUS en nummer
            Fase = 118
            ' Spaces and underscores are removed. There is no length cap and no "@", so an empty
            ' postcode is written as two quotes.
            Dim mPostC As String = Emp(5).Replace(" ", "").Trim
            mPostC = mPostC.Replace("_", "")
            vpMeld &= """" & mPostC & """;" '18 emp.adres3()
            Fase = 119
            Dim mPlaats As String = Emp(6).Trim
            If mPlaats.Length > 24 Then mPlaats = mPlaats.Substring(0, 24)
            vpMeld &= """" & mPlaats & """;" '19 emp.adres4()
            Fase = 120
            Dim mTaalaard As String = Emp(7).Trim
            ' An empty value, or one starting with NL or NE in any case, becomes "@". A value of
            ' exactly one character makes Substring(0, 2) throw.
            If mTaalaard.Length = 0 Then
                mTaalaard = "@"
            ElseIf mTaalaard.Substring(0, 2).ToUpper = "NL" Or mTaalaard.Substring(0, 2).ToUpper = "NE" Then
                mTaalaard = "@"
            End If
            If mTaalaard.Length > 40 Then mTaalaard = mTaalaard.Substring(0, 40)
            vpMeld &= """" & mTaalaard & """;" '20 emp.taalaaard()
            Fase = 121
            vpMeld &= """@"";" ' 21 emp.tpost()
            Fase = 122
            Dim mTelefoon As String = Emp(8).Trim
            If mTelefoon.Length = 0 Then
                mTelefoon = "@"
            ElseIf mTelefoon.Length > 15 Then
                mTelefoon = mTelefoon.Substring(0, 15)
            End If
            vpMeld &= """" & mTelefoon & """;" '22 emp.tel()
            Fase = 23
            vpMeld &= """@"";" '23 emp.GSM()
            Fase = 24
            vpMeld &= """@"";" '24 postadres()
            Fase = 25
            vpMeld &= "@;" '25 emp.PostbusNr()
            Fase = 26
            vpMeld &= """@"";" '26 toevoeging postbus.
            Fase = 27
            ' Emp(31) is capped at 6 characters, and an empty value becomes "@".
            Dim mPostNr As String = Emp(31).Trim
            If mPostNr.Length = 0 Then
                mPostNr = "@"
            ElseIf mPostNr.Length > 6 Then
                mPostNr = mPostNr.Substring(0, 6)
            End If
            vpMeld &= """" & mPostNr & """;" '27 Post Nummer
            Fase = 28
            vpMeld &= """@"";" '28 postplaats
            Fase = 29
            ' Only a value that is exactly 10 characters long after trimming is rearranged to
            ' yyyymmdd and quoted. Any other length gives "@".
            If Emp(32).Trim.Length = 10 Then
                vpMeld &= """" & Emp(32).Substring(6, 4) & Emp(32).Substring(3, 2) & Emp(32).Substring(0, 2) & """;" '29 emp.vervallen()
            Else
                vpMeld &= """@"";"
            End If
            Fase = 30
            vpMeld &= "@;" '30 emp.mvervallen()
            Fase = 31
            If Emp(35).Trim.Length = 10 Then
                vpMeld &= """" & Emp(35).Substring(6, 4) & Emp(35).Substring(3, 2) & Emp(35).Substring(0, 2) & """;" '31 emp.vervallen()
            Else
                vpMeld &= """@"";"
            End If
            Fase = 32
            ' The last field of the first block has no trailing ';'. The optional block supplies
            ' its own leading ';' before _MD1.1.
            vpMeld &= "@" '32 geboorteplaats()

            If mSVMeenemen Then
                Fase = 1
                vpMeld &= ";""_MD1.1"";" 'bestandstructuur MD1.1
                Fase = 2
                Dim statusTewerkstelling As String = "4" 'uit dienst
                ' The status is "6" when vpReady is set and "4" otherwise.
                If vpReady Then statusTewerkstelling = "6" 'moet nog worden uitbetaald
                vpMeld &= statusTewerkstelling & ";" 'wnmForcedStatutEnd()
                vpMeld &= "9;" 'wniModeEtablissement() 1 winkel 3 Onderneming 5 stage ....
                Fase = 4
                Dim mAard As String = "1" 'In Dienst
                ' A non-zero VPCodeAard overrides everything else. Otherwise Emp(18) = 1 gives
                ' "3", an Emp(14) equal to Emp(19) gives "*", and anything else keeps "1".
                If Val(VPCodeAard) <> 0 Then
                    mAard = VPCodeAard.ToString
                Else
                    If Val(Emp(18)) = 1 Then
                        mAard = "3" 'Leerling
                    ElseIf Emp(14) = Emp(19) Then
                        mAard = "*" 'Stage
                    End If
                End If
                ' VPCodeAard is shared state, so it is cleared after use. A value set for one
                ' employee therefore does not carry into the next call.
                VPCodeAard = 0
                vpMeld &= mAard & ";" 'wniCodeStatutEnd()
                Fase = 5
                vpMeld &= "@;" 'wnbForcedStatutEndSent() Door de communicatiemodule in te vullen
                vpMeld &= """@"";" 'wnmJobExclusion() Door de communicatiemodule in te vullen
                vpMeld &= """@"";" 'Type va code
                vpMeld &= "@;" 'VarJobExclusionSentDate()
                vpMeld &= """@"";" 'Code Beheerder Hoofdaansluiting
                vpMeld &= """@"";" 'Detachering
                vpMeld &= """@"";" 'Matrix
                Fase = 12
                Dim ontslagReden As String = Emp(13).Trim
                ' An empty reason or ".." is written as "@".
                If ontslagReden.Length = 0 Or ontslagReden = ".." Then ontslagReden = "@"
                vpMeld &= """" & ontslagReden & """;" 'wnmReasonForStatutChange()
                Fase = 13
                ' Emp(14) is rearranged by position without any check, so it must be at least 10
                ' characters in dd?mm?yyyy form, or the call ends in the Catch.
                vpMeld &= Emp(14).Substring(6, 4) & Emp(14).Substring(3, 2) & Emp(14).Substring(0, 2) & ";" 'emp.datumindienst()) ' WNDDIENST
                Fase = 14
                ' Emp(19) is only rearranged when IsDate accepts it. Otherwise the field is "@".
                If IsDate(Emp(19)) Then
                    vpMeld &= Emp(19).Substring(6, 4) & Emp(19).Substring(3, 2) & Emp(19).Substring(0, 2) & ";" 'wnToDateExecution()
                Else
                    vpMeld &= "@;" 'wnToDateExecution()
                End If

                Fase = 15
                Dim mSchaal As String = Emp(40).Trim
                ' A value of 0 or a non-numeric value gives "@". A single character gets a leading
                ' zero, so "7" becomes "07", and longer values are kept as they are.
                If Val(mSchaal) = 0 Then
                    mSchaal = "@"
                ElseIf mSchaal.Length = 1 Then
                    mSchaal = "0" & mSchaal
                End If
                vpMeld &= mSchaal & ";" '15 emp.schaal()

                Fase = 16
                ' Fields 16, 17 and 18 each test one value of invloedVerzekeringsPlicht (1, 2 and
                ' 3). At most one of them can be "1", and the others are "8".
                If sociaalInformatie.invloedVerzekeringsPlicht = 1 Then '16 pfgn=staat voor gewone ploeg van werknemer op __emp.socir()
                    vpMeld &= "1;"
                Else
                    vpMeld &= "8;"
                End If

                Fase = 17
                If sociaalInformatie.invloedVerzekeringsPlicht = 2 Then '17 gedeeltelijke werkloosheid
                    vpMeld &= "1;"
                Else
                    vpMeld &= "8;"
                End If
                Fase = 18
                If sociaalInformatie.invloedVerzekeringsPlicht = 3 Then '18 vergoeding van kinderbijslag
                    vpMeld &= "1;"
                Else
                    vpMeld &= "8;"
                End If
                Fase = 19
                vpMeld &= "@;" '19 Volnummer
                Fase = 20
                ' Only arbeidsPatroon = 1 gives "1". Every other value gives "2".
                If sociaalInformatie.arbeidsPatroon = 1 Then '20 arbeidsregeling ( DAG=1 of SHIFT=2
                    vpMeld &= "1;"
                Else
                    vpMeld &= "2;"
                End If
                Fase = 21
                Dim mGlobalWeek As Integer
                If sociaalInformatie.arbeidsPatroon = 1 Then 'arbeidspatroon is Standaard
                    Fase = 211
                    ' Emp(92) is multiplied by 4 and rounded by Convert.ToInt16. For example, "20"
                    ' gives 80 and "38" gives 152. A result of 0 becomes 20, and a result above
                    ' the Int16 range throws.
                    mGlobalWeek = Convert.ToInt16(Val(Emp(92)) * 4) 'to monthly value
                    If mGlobalWeek = 0 Then mGlobalWeek = 20 'default value
                Else
                    Fase = 213
                    mGlobalWeek = 0
                End If
                Fase = 214
                ' Anything above two digits is written as "@", so "38" in Emp(92) produces "@".
                ' The non-standard pattern writes "0".
                If mGlobalWeek > 99 Then
                    vpMeld &= "@;"
                Else
                    vpMeld &= mGlobalWeek & ";"
                End If
                Fase = 22
                ' Only a one- or two-character value survives as whole hours: "8" becomes "08".
                ' Any other length becomes "00".
                Dim mDuur As String = Replace(Emp(93).Trim, ",", ".")
                If mDuur.Length = 1 Then mDuur = "0" & mDuur
                If mDuur.Length <> 2 Then mDuur = "00"
                Fase = 221
                ' The minutes come from the part of Emp(93) left over after the whole hours,
                ' multiplied by 60 and rounded. A result of one digit gets a leading zero, and
                ' more than two digits becomes "00". For example, "8" gives "0800".
                Dim a As Double = Val(Emp(93)) - Val(mDuur)
                Dim mMinuten As String
                If a > 0 Then
                    Fase = 222
                    Dim b As Integer = Convert.ToInt16(a * 60)
                    mMinuten = b.ToString
                    Fase = 223
                    If mMinuten.Length = 1 Then mMinuten = "0" & mMinuten
                    If mMinuten.Length > 2 Then mMinuten = "00"
                Else
                    mMinuten = "00"
                End If
                mDuur &= mMinuten
                vpMeld &= mDuur & ";" '22 EmploymentConditions()
                vpMeld &= "@;" '23 Transport
                Fase = 24
                'wnbFunded()
                Dim mSubsidie As String = Emp(45).Trim
                ' An empty value, a value starting with ".", or a value that is 0 gives "@".
                ' Otherwise the value is zero-filled at the start, and a value longer than four
                ' characters keeps only its last four.
                If mSubsidie.Length = 0 Or mSubsidie.IndexOf(".") = 0 Or Val(mSubsidie) = 0 Then
                    mSubsidie = "@"
                Else
                    mSubsidie = AddCharToString(mSubsidie, "0", 4, StartPosition.ToStart, 0)
                    If mSubsidie.Length > 4 Then mSubsidie = mSubsidie.Substring(mSubsidie.Length - 4)
                End If
                ' Checked again after the padding, so a result whose last four characters are all
                ' zeros still becomes "@".
                If Val(mSubsidie) = 0 Then mSubsidie = "@"
                vpMeld &= mSubsidie & ";" '24 wni%SU()
                Fase = 25
                Dim p As Integer = 0
                Dim Vakantie As String = "2"
                Fase = 251
                ' Scans the 20 WG slots at c*30+22 for a code starting with WNSWAO, and the last
                ' match wins. Appending "******" lets Substring work on short or empty entries.
                For c As Integer = 1 To 20
                    If (WG(c * 30 + 22) & "******").Substring(0, 6) = "WNSWAO" Then p = c
                Next
                ' Only slots 1 to 12 are used. A "1" at position p-1 of Emp(94) or Emp(95) gives
                ' "1", and the slot's flag at c*30+21 being "N" turns it into "0". Otherwise the
                ' default "2" stays.
                If p > 0 And p < 13 Then
                    If Emp(94).Substring(p - 1, 1) = "1" Or Emp(95).Substring(p - 1, 1) = "1" Then
                        Vakantie = "1" 'Half loon
                        If WG(p * 30 + 21) = "N" Then Vakantie = "0" 'enkel begin
                    End If
                End If
                vpMeld &= Vakantie & ";" 'wniOne%Day()
                Fase = 26
                Dim Pension As String = "2"
                Fase = 261
                p = 0
                ' The pension flag takes the last slot whose code starts with WNSWE.
                For c As Integer = 1 To 20
                    If (WG(c * 30 + 22) & "******").Substring(0, 5) = "WNSWE" Then p = c 'pensioen..
                Next
                Fase = 262
                If p > 0 And p < 13 Then ', behoeft beslist aanpassing for pensioensgerechtigde leeftijd since 1-1-2013
                    If Emp(94).Substring(p - 1, 1) = "1" Or Emp(95).Substring(p - 1, 1) = "1" Then
                        Pension = "1" 'Half loon
                        If WG(p * 30 + 21) = "N" Then Pension = "0" 'enkel begin
                    End If
                End If
                Fase = 263
                For c As Integer = 1 To 20
                    ' p is not reset before this scan, so without a WNSWA match the WNSWE slot is
                    ' tested again. Only five characters are compared, so a WNSWAO code also
                    ' matches here. This check can set Pension to "1" or "0" but never back to
                    ' "2".
                    If (WG(c * 30 + 22) & "******").Substring(0, 5) = "WNSWA" Then p = c 'Aanvullingsvergoeding
                Next
                Fase = 264
                If p > 0 And p < 13 Then
                    If Emp(94).Substring(p - 1, 1) = "1" Or Emp(95).Substring(p - 1, 1) = "1" Then
                        Pension = "1" 'Half loon
                        If WG(p * 30 + 21) = "N" Then Pension = "0" 'enkel begin
                    End If
                End If
                vpMeld &= Pension & ";" 'wniOnePension()
                Fase = 27
                Dim maandloon As String = "2"
                Fase = 271
                p = 0
                For c As Integer = 1 To 20
                    ' Same slot scan and flag rules as above, for codes starting with WNSZFW.
                    If (WG(c * 30 + 22) & "******").Substring(0, 6) = "WNSZFW" Then p = c
                Next
                Fase = 272
                If p > 0 And p < 13 Then
                    If Emp(94).Substring(p - 1, 1) = "1" Or Emp(95).Substring(p - 1, 1) = "1" Then
                        maandloon = "1" 'Half loon
                        If WG(p * 30 + 21) = "N" Then maandloon = "0" 'enkel begin
                    End If
                End If
                vpMeld &= maandloon & ";" 'wniOneSalary()
                Fase = 28
                vpMeld &= "@;" 'wnmOtherInformation()
                Fase = 29
                ' EmpNr needs at least four characters, because characters 2 to 4 are
                ' used.
                vpMeld &= """" & WgNr & "-" & EmpNr.Substring(1, 3) & """;" '30 wnmNoNiss()
                Fase = 30
                vpMeld &= "@;" '31 wnmNoNissBis()
                Fase = 31
                vpMeld &= "@;" '32 wnmNoNissConj()
                Fase = 32
                vpMeld &= "@;" '33 wniNoNoblemen()
                Fase = 33
                vpMeld &= "@;" '34 wnmCodeINS()
                Fase = 34
                ' The currency is always written as EUR.
                vpMeld &= """EUR"";" '35 wnmCurrencyType()
                Fase = 35
                vpMeld &= "1;" 'wniSustainedWage()0non 1 x oui
                Fase = 36
                ' Unlike the first block, the optional block ends with ';'.
                vpMeld &= """@"";"

            End If

            ' Only reached when every field was built without an exception. On any failure the
            ' Catch runs instead and nothing is passed to SchrijfVPMeld.
            SchrijfVPMeld(vpBestand, vpMeld)

        Catch ex As Exception
            ' The exception is not rethrown. ErPres reports it using this module name plus the
            ' Fase and ErBnaam set above, and the caller then carries on.
            ErModule = "GeneralFunctions - VpMeldSchrijven"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Sorts WGdex from 0 to WGDexlaatste. When not sorting by number, each entry from 1 onward is
    ''' assumed to start with a three-character number and a separator, so the name is moved to the
    ''' front before sorting.
    ''' </summary>
    Public Shared Sub WerkGeverSorteer(SorteerOpNummer As Boolean)

        Try

            Fase = 0
            ErBnaam = ""
            If SorteerOpNummer = True Then
                Array.Sort(WGdex, 0, WGDexlaatste + 1)
            Else
                For x As Integer = 1 To WGDexlaatste
                    ' The five spaces keep the Substring calls below in range for short entries.
                    WGdex(x) &= "     "
                Next
                For x As Integer = 1 To WGDexlaatste
                    ' For example, "123 Bakker" plus padding becomes "Bakker" followed by spaces,
                    ' a space and "123". The sort then orders the entries by name.
                    WGdex(x) = WGdex(x).Substring(4) & " " & WGdex(x).Substring(0, 3)
                Next
                Array.Sort(WGdex, 0, WGDexlaatste + 1)
                For x As Integer = 1 To WGDexlaatste
                    ' Moves the last three characters (the number) back to the front. It drops
                    ' those three characters, the separator and four of the five padding spaces.
                    WGdex(x) = WGdex(x).Substring(WGdex(x).Length - 3) & " " & WGdex(x).Substring(0, WGdex(x).Length - 8)
                Next
            End If

        Catch ex As Exception
            ErModule = "GeneralFunctions - WerkGeverSorteer"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sorts EmpDex from 0 to EmpLaatste. In name mode, each entry from 1 onward is assumed to hold
    ''' a four-character number followed by the name.
    ''' </summary>
    Public Shared Sub WerkNemerSorteer(sorteerOpNummer As Boolean)

        Try

            Fase = 0
            ErBnaam = ""

            Dim codeTijd As String = ""
            Dim healthDigits As String = ""
            If sorteerOpNummer = False Then
                'nummers overvoeren
                For w As Integer = 1 To EmpLaatste
                    codeTijd = EmpDex(w).Substring(0, 4)
                    healthDigits = EmpDex(w).Substring(4).Trim
                    ' For example, "0012 Jansen" becomes "Jansen 0012", so the sort orders the
                    ' entries by name.
                    EmpDex(w) = healthDigits & " " & codeTijd
                Next
                Array.Sort(EmpDex, 0, EmpLaatste + 1)
                'nummers terugnemen op plaats
                For w As Integer = 1 To EmpLaatste
                    ' Restores the original layout. The last four characters are the number and
                    ' the trimmed rest is the name, so "Jansen 0012" becomes "0012 Jansen" again.
                    codeTijd = EmpDex(w).Substring(EmpDex(w).Length - 4)
                    healthDigits = EmpDex(w).Substring(0, EmpDex(w).Length - 4).Trim
                    EmpDex(w) = codeTijd & " " & healthDigits
                Next
            Else
                Array.Sort(EmpDex, 0, EmpLaatste + 1)
            End If

        Catch ex As Exception
            ErModule = "GeneralFunctions - WerkNemerSorteer"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Formats value with the "n" format and numberOfDecimals decimals in the current culture. With
    ''' returnNothing, zero yields Nothing, so callers must handle that. On an exception the result
    ''' is also Nothing.
    ''' </summary>
    Public Shared Function FormatNumber(ByVal value As Double, ByVal numberOfDecimals As Integer, Optional ByVal returnNothing As Boolean = False, Optional ByVal noNumberGroupSeperator As Boolean = False, Optional verwijderLaatsteNullen As Boolean = False, Optional minimumDecimals As Integer = 0) As String

        Try

            ErBnaam = value.ToString
            'pleasebewarned met returnNothing in true mand aan nummer 0 wordt niks getoond
            If value = 0 And returnNothing = True Then Return Nothing

            Dim Standaardnotatie As String
            Dim nullenNotatie As String
            If noNumberGroupSeperator Then
                Dim nfi As System.Globalization.NumberFormatInfo
                ' The current culture's number format is cloned so that blanking the group
                ' separator affects only this call.
                nfi = CType(Application.CurrentCulture.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
                nfi.NumberGroupSeparator = ""
                Standaardnotatie = "{0:n" & numberOfDecimals.ToString & "}"
                nullenNotatie = String.Format(nfi, Standaardnotatie, value)
            Else
                Standaardnotatie = "{0:n" & numberOfDecimals.ToString & "}"
                nullenNotatie = String.Format(Standaardnotatie, value)
            End If

            If verwijderLaatsteNullen Then
                ' Strips at most numberOfDecimals - minimumDecimals trailing zeros, so zeros
                ' before the separator are never reached. For example, 100 with 2 decimals goes
                ' from "100.00" to "100." and then to "100". 12.5 with 3 decimals and
                ' minimumDecimals 2 becomes "12.50".
                For h As Integer = 0 To numberOfDecimals - (minimumDecimals + 1)
                    If nullenNotatie.Substring(nullenNotatie.Length - 1, 1) = "0" Then nullenNotatie = nullenNotatie.Substring(0, nullenNotatie.Length - 1)
                Next
                ' A separator left at the end after stripping is removed, whether it is "." or
                ' ",".
                If nullenNotatie.Substring(nullenNotatie.Length - 1, 1) = "." Then nullenNotatie = nullenNotatie.Substring(0, nullenNotatie.Length - 1)
                If nullenNotatie.Substring(nullenNotatie.Length - 1, 1) = "," Then nullenNotatie = nullenNotatie.Substring(0, nullenNotatie.Length - 1)
            End If

            Return nullenNotatie

        Catch ex As Exception
            ErModule = "GeneralFunctions - FormatNumber"
            ErPres()
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Formats a number given as text. The input is first normalised to the shared decimalSeperator
    ''' and then formatted like the Double overload.
    ''' </summary>
    Public Shared Function FormatNumber(ByVal value As String, ByVal numberOfDecimals As Integer, Optional ByVal returnNothing As Boolean = False, Optional ByVal noNumberGroupSeperator As Boolean = False, Optional verwijderLaatsteNullen As Boolean = False, Optional minimumDecimals As Integer = 0) As String

        Try

            Fase = 0
            ' In Visual Basic, an empty string also equals Nothing, so both an empty and a Nothing
            ' input return "".
            If value = Nothing Then
                ErBnaam = "Waarde is Nothing"
                Return ""
            Else
                ErBnaam = value
            End If

            ' Spaces are removed first, so an input of only spaces returns Nothing below.
            value = Trim(value.Replace(" ", ""))
            If value = Nothing Then Return Nothing
            If value.Length = 0 Then Return Nothing
            If value.Trim.Length = 0 Then Return Nothing
            ' Only the exact text "0" is suppressed. "0.00" is still formatted.
            If value = "0" And returnNothing = True Then Return Nothing

            ' A leading separator gets a zero, so ".5" becomes "0.5".
            If value.IndexOf(".") = 0 Then value = "0" & value
            ' A value containing both "." and "," is returned without formatting. With
            ' noNumberGroupSeperator, the separator that comes first is treated as grouping and
            ' removed, so "1.234,5" becomes "1234,5". Otherwise the value is returned unchanged.
            If value.IndexOf(".") <> -1 And value.IndexOf(",") <> -1 Then
                If noNumberGroupSeperator Then
                    If value.IndexOf(",") > value.IndexOf(".") Then
                        value = value.Replace(".", "")
                        Return value
                    Else
                        value = value.Replace(",", "")
                        Return value
                    End If
                Else
                    Return value
                End If
            End If

            ' Any separator is rewritten to the shared decimalSeperator before conversion, so
            ' "2,5" becomes "2.5" when decimalSeperator is ".".
            If decimalSeperator = "." Then value = value.Replace(",", ".")
            If decimalSeperator = "," Then value = value.Replace(".", ",")

            Dim Standaardnotatie As String
            If noNumberGroupSeperator Then
                Dim nfi As System.Globalization.NumberFormatInfo
                nfi = CType(Application.CurrentCulture.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
                nfi.NumberGroupSeparator = ""
                Standaardnotatie = "{0:n" & numberOfDecimals.ToString & "}"
                value = String.Format(nfi, Standaardnotatie, ConvertToDouble(value))
            Else
                Standaardnotatie = "{0:n" & numberOfDecimals.ToString & "}"
                value = String.Format(Standaardnotatie, Convert.ToDouble(value))
            End If

            If verwijderLaatsteNullen Then
                For h As Integer = 0 To numberOfDecimals - (minimumDecimals + 1)
                    If value.Substring(value.Length - 1, 1) = "0" Then value = value.Substring(0, value.Length - 1)
                Next
                If value.Substring(value.Length - 1, 1) = "." Then value = value.Substring(0, value.Length - 1)
                If value.Substring(value.Length - 1, 1) = "," Then value = value.Substring(0, value.Length - 1)
            End If

            Return value

        Catch ex As Exception
            ErModule = "GeneralFunctions - FormatNumber"
            ErPres()
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Expects both dates as dd?mm?yyyy by position and returns datum1 minus datum2 in the unit
    ''' chosen by returnType. A datum1 three days after datum2 gives 3 for dagen and 72 for uren. An
    ''' unknown returnType and an exception both give -1.
    ''' </summary>
    Public Shared Function DateDifference(datum1 As String, datum2 As String, returnType As returnType) As Double

        Dim dateTimeFormat As Globalization.DateTimeFormatInfo = Globalization.CultureInfo.CurrentCulture.DateTimeFormat
        Dim date1 As DateTime
        Dim date2 As DateTime

        Try

            Fase = 0
            ErBnaam = datum1 & " " & datum2
            ' A value that is not 10 characters long goes through FixDatum with the "00/00/0000"
            ' layout before the positional Substring calls below.
            If datum1.Length <> 10 Then FixDatum(datum1, "00/00/0000")
            If datum2.Length <> 10 Then FixDatum(datum2, "00/00/0000")

            ' The day, month and year parts are reordered to match the culture's short date
            ' pattern so that TryParse reads them correctly. Any pattern not listed is left in
            ' day-month-year order.
            Select Case dateTimeFormat.ShortDatePattern.ToUpper
                Case "M/D/YYYY", "M-D-YYYY", "MM/DD/YYYY", "MM-DD-YYYY"
                    datum1 = datum1.Substring(3, 2) & "/" & datum1.Substring(0, 2) & "/" & datum1.Substring(6, 4)
                    datum2 = datum2.Substring(3, 2) & "/" & datum2.Substring(0, 2) & "/" & datum2.Substring(6, 4)
                Case "YYYY/MM/DD", "YYYY-MM-DD"
                    datum1 = datum1.Substring(6, 4) & "/" & datum1.Substring(3, 2) & "/" & datum1.Substring(0, 2)
                    datum2 = datum2.Substring(6, 4) & "/" & datum2.Substring(3, 2) & "/" & datum2.Substring(0, 2)
                Case "YYYY/DD/MM", "YYYY-DD-MM"
                    datum1 = datum1.Substring(6, 4) & "/" & datum1.Substring(0, 2) & "/" & datum1.Substring(3, 2)
                    datum2 = datum2.Substring(6, 4) & "/" & datum2.Substring(0, 2) & "/" & datum2.Substring(3, 2)
            End Select

            ' The TryParse results are ignored. An unparsable date stays at the DateTime default,
            ' so the difference becomes very large rather than raising an error.
            Date.TryParse(datum1, date1)
            Date.TryParse(datum2, date2)
            Dim verschil As TimeSpan = date1.Subtract(date2)

            Select Case returnType
                Case GeneralFunctions.returnType.dagen
                    Return verschil.TotalDays
                Case GeneralFunctions.returnType.uren
                    Return verschil.TotalHours
                Case GeneralFunctions.returnType.minuten
                    Return verschil.TotalMinutes
                Case Else
                    Return -1
            End Select

        Catch ex As Exception
            ErModule = "GeneralFunctions - DateDifference"
            ErPres()
            Return -1
        End Try

    End Function

    Public Shared Sub LeesLayoutSlips()

        Try

            Fase = 203
            ' ErBnaam holds the file path so that an error report names the file.
            ErBnaam = Pad & "layout.kop"

            Using sr As New StreamReader(ErBnaam)
                ' Fills LO(1) to (5999), so the array needs at least 6000 slots, and
                ' index 0 is not filled. A shorter file makes ReadLine return Nothing and throw.
                ' The error handler then runs, and the lines already read are kept.
                For w As Integer = 1 To 5999
                    ' Double quotes are removed from each line.
                    LO(w) = sr.ReadLine.Replace(Chr(34), "")
                Next

            End Using

        Catch ex As Exception
            ErModule = "Kasstaat - GeneralFunctions - LeesLayoutSlips"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Reports whether moduleNaam appears as a line of OPENMODU.FIX under Pad. The comparison is
    ''' case-insensitive and ignores double quotes.
    ''' </summary>
    Public Shared Function CheckModuleOpen(moduleNaam As String) As Boolean

        Try

            Fase = 0
            ErBnaam = ""

            Using sr As New StreamReader(Pad & "OPENMODU.FIX")
                While sr.EndOfStream = False
                    If sr.ReadLine.Replace(Chr(34), "").ToUpper = moduleNaam.ToUpper Then Return True
                End While
            End Using

            Return False

        Catch ex As Exception
            ErModule = "GeneralFunctions - CheckModuleOpen"
            ErPres()
            ' Any exception, including a missing file, reports the module as open.
            Return True
        End Try

    End Function

    ''' <summary>
    ''' Adds moduleName to the open-module file or removes it. On a case-insensitive Windows file
    ''' system this is the same file that CheckModuleOpen reads. There is no Try block, so
    ''' exceptions reach the caller.
    ''' </summary>
    Public Shared Sub SchrijfOpenModuleFix(addToFile As Boolean, moduleName As String)

        Dim file As String = Pad & "OpenModu.Fix"
        ' Creates an empty file when none exists. The handle is disposed at once so that
        ' AddOpenModule or RemoveOpenModule can open the file.
        If IO.File.Exists(file) = False Then IO.File.Create(file).Dispose()

        If addToFile Then AddOpenModule(file, moduleName)
        If addToFile = False Then RemoveOpenModule(file, moduleName)

    End Sub

End Class
