' Writes the XML fragments of a payroll and pension declaration to the shared Writer: the employee
' wage figures, the withdrawn income periods, the natural-person block with name, birth,
' nationality and address, and the collective pension totals per product. Every sub works on
' class-level state rather than parameters, chiefly the Writer, the Emp field array, the HI table
' and the totals arrays, with Oude, Oude2, X and GvdzInt reused as scratch. Each sub sets Fase
' before its steps and, on an exception, records ErModule and calls ErPres instead of rethrowing.
' Rubriek15 and Rubriek16 both route to RenlavioTotalenNaarBestand, which may clear
' ErZijnAspiranten and so decide whether a zero placeholder block follows.
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the two wage amounts for the period Gtv, read from LnLbPh and LnSV at index 1 and EN,
    ''' each formatted through Mooigetal.
    ''' </summary>
    Sub RenlavioRubriek9Werknemergegevens(ByVal Gtv As Integer)

        Try

            ' The exit comes before the opening tag, so in menu 81 no element is written at all,
            ' not even an empty one.
            If instellingen.keuzeMenu = "81" Then Exit Sub ' Aag14 en IKS kennen dan ook geen kwartaalopgave
            Writer.WriteLine(Tabs(5) & "<werknemergegevens>")
            Fase = 91

            ' For sector "018" only loonSV is written, so the element then has one child instead
            ' of two.
            If SectorID <> "018" Then    ' UWV geeft dit niet op
                Writer.WriteLine(Tabs(6) & "<loonLB_LH>{0}</loonLB_LH>", Mooigetal(LnLbPh(1, EN, Gtv)))
            End If

            Fase = 92
            Writer.WriteLine(Tabs(6) & "<loonSV>{0}</loonSV>", Mooigetal(LnSV(1, EN, Gtv)))
            Writer.WriteLine(Tabs(5) & "</werknemergegevens>")

        Catch ex As Exception
            ' Exceptions are not rethrown, so the caller carries on with whatever lines were
            ' already written; Fase holds the last step number reached.
            ErModule = "APGolp - FrmLog3 - Sub RenlavioRubriek9Werknemergegevens"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Writes one withdrawal block per row 1 to HIteller of HI, whose columns 0 to 3 are written
    ''' as-is into personeelsnummer, nummer, start date and bsn; each row is also listed in LL by
    ''' its personnel number.
    ''' </summary>
    Sub RenlavioRubriek8Intrekkingen()

        Try


            ' A zero count writes nothing and adds nothing to LL.
            If HIteller = 0 Then Exit Sub
            Fase = 1

            For IntAant = 1 To HIteller

                Writer.WriteLine(Tabs(3) & "<inkomstenperiodeIntrekking>")
                Writer.WriteLine(Tabs(4) & "<personeelsnummer>{0}</personeelsnummer>", HI(IntAant, 0))
                Writer.WriteLine(Tabs(4) & "<nummer>{0}</nummer>", HI(IntAant, 1))
                Writer.WriteLine(Tabs(4) & "<datumAanvangInkomstenperiode>{0}</datumAanvangInkomstenperiode>", HI(IntAant, 2))
                Writer.WriteLine(Tabs(4) & "<bsn>{0}</bsn>", HI(IntAant, 3))
                Writer.WriteLine(Tabs(3) & "</inkomstenperiodeIntrekking>")
                LL.Items.Add("Intrekking " & HI(IntAant, 0))

            Next

        Catch ex As Exception
            ErModule = "RENLAVIO - FrmLog3 - RenlavioRubriek8Intrekkingen"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Emp is read as fixed slots: 1 and 39 the surname sources, 2 initials, 3 to 7 street, house
    ''' number, postcode, place and country, 9 bsn, 10 birth date, 11 packed codes, 16 account
    ''' number.
    ''' </summary>
    Sub RenlavioRubriek12NatuurlijkPersoon()

        Try


            Writer.WriteLine(Tabs(4) & "<natuurlijkPersoon>")
            Writer.WriteLine(Tabs(5) & "<personeelsnummer>{0}</personeelsnummer>", EmpNr)
            Writer.WriteLine(Tabs(5) & "<bsn>{0}</bsn>", PuntenWeg(Emp(9)))

            Fase = 1208
            Oude = ""

            ' The surname is taken from the first 25 characters of Emp(39) when they hold anything
            ' but spaces, otherwise from Emp(1), then capped at 35 characters; for example an
            ' empty Emp(39) is padded to 25 spaces, trims to "", and Emp(1) is used.
            If Len(Emp(39)) < 25 Then Emp(39) = Strings.Left(Emp(39) & Space(25), 25)

            If Trim(Strings.Left(Emp(39), 25)) <> "" Then
                Oude = Trim(Strings.Left(Emp(39), 25))
            Else
                Oude = Trim(Emp(1))
            End If

            If Len(Oude) > 35 Then Oude = Strings.Left(Oude, 35)
            Oude = TekenCheck(Oude, 200)
            Writer.WriteLine(Tabs(5) & "<significantDeelAchternaam>{0}</significantDeelAchternaam>", Oude)

            Fase = 1212
            ' Initials come from the first 10 characters of Emp(2), after PuntenWeg and with
            ' spaces and hyphens removed, capped at 6; for example "A B-C" becomes "AB-C" and then
            ' "ABC".
            Oude = Emp(2)
            Do While Len(Oude) < 10 : Oude = Oude & " " : Loop
            Oude = Strings.Left(Oude, 10)
            Oude = PuntenWeg(Oude)
            Oude = Trim(Oude)

            Oude2 = ""

            For GvdzInt = 1 To Len(Oude)
                If Mid(Oude, GvdzInt, 1) <> " " Then Oude2 = Oude2 & Mid(Oude, GvdzInt, 1)
            Next

            Oude = Oude2
            Oude2 = ""

            For GvdzInt = 1 To Len(Oude)
                If Mid(Oude, GvdzInt, 1) <> "-" Then Oude2 = Oude2 & Mid(Oude, GvdzInt, 1)
            Next

            If Len(Oude2) > 6 Then Oude2 = Strings.Left(Oude2, 6)
            Writer.WriteLine(Tabs(5) & "<voorletters>{0}</voorletters>", Oude2)

            ' Expects day in characters 1 to 2, month in 4 to 5 and year in the last four, so
            ' "31-12-1980" becomes "1980-12-31".
            Dim AndersDatum As String = Strings.Right(Emp(10), 4) & "-" & Mid(Emp(10), 4, 2) & "-" & Strings.Left(Emp(10), 2)
            Writer.WriteLine(Tabs(5) & "<geboortedatum>{0}</geboortedatum>", AndersDatum)

            ' Emp(11) packs several codes: character 1 is the marital code, character 2 the gender
            ' and characters 3 to 6 the nationality. A value of 6 characters or fewer gives "1";
            ' otherwise a zero or non-numeric slice gives "0000", and "GM0001X" gives "0001".
            Fase = 1216
            ' Nationaliteit
            If Len(Emp(11)) > 6 Then
                Oude = Mid(Emp(11), 3, 4)
                If Val(Oude) = 0 Then Oude = "0000"
            Else
                Oude = "1"
            End If

            Writer.WriteLine(Tabs(5) & "<nationaliteit>{0}</nationaliteit>", Oude)

            ' V gives 2, M gives 1 and any other letter gives 0, case-insensitive; an Emp(11) of
            ' one character or none gives 9.
            Fase = 1218
            If Len(Emp(11)) > 1 Then
                Oude = Mid(Emp(11), 2, 1)
                If UCase(Oude) = "V" Then Oude = "2" Else If UCase(Oude) = "M" Then Oude = "1" Else Oude = "0"
            Else
                Oude = "9"
            End If

            Writer.WriteLine(Tabs(5) & "<geslacht>{0}</geslacht>", Oude)

            Fase = 1221
            ' The address counts as domestic when Emp(7) contains "NEDERLAND" or "NL -" in any
            ' case; the same test picks the address block further down.
            If InStr(UCase(Emp(7)), "NEDERLAND") > 0 Or InStr(UCase(Emp(7)), "NL -") > 0 Then
                Oude = "niet bekend"
                If Oude = "wel bekend" Then Writer.WriteLine(Tabs(5) & "<datumOverlijden>{0}</datumOverlijden>", Oude)
                ' The marital code is the first character of Emp(11), written without a check.
                Writer.WriteLine(Tabs(5) & "<codeBurgerlijkeStaat>{0}</codeBurgerlijkeStaat>", Strings.Left(Emp(11), 1))

                Fase = 1228
                Oude = "niet bekend"
                If Oude = "wel bekend" Then Writer.WriteLine(Tabs(5) & "<datumIngangBurgerlijkeStaat>{0}</datumIngangBurgerlijkeStaat>", Oude)
            End If

            ' SL(10,14) is tested first, so when both flags are 1 only G is written; with neither
            ' flag the element is left out.
            Fase = 1232
            ' ---------------- ONTHEFFINGEN ---------------------------------------------------------------------
            If Val(SL(10, 14)) = 1 Then
                Writer.WriteLine(Tabs(5) & "<individueleOntheffing>G</individueleOntheffing>")
            ElseIf Val(SL(10, 15)) = 1 Then
                Writer.WriteLine(Tabs(5) & "<individueleOntheffing>V</individueleOntheffing>")
            End If

            ' The account number is written only when the first 18 characters of Emp(16), trimmed,
            ' are longer than 10.
            Fase = 1235
            ' Bankrekening
            If Strings.Left(Emp(16), 18).Trim.Length > 10 Then Writer.WriteLine(Tabs(5) & "<rekeningnummer>{0}</rekeningnummer>", Strings.Left(Emp(16), 18).Trim)
            If InStr(UCase(Emp(7)), "NEDERLAND") > 0 Or InStr(UCase(Emp(7)), "NL -") > 0 Then

                ' --------------------------- ADRES ------------------------------------------------------
                Writer.WriteLine(Tabs(5) & "<adresBinnenland>")
                Writer.WriteLine(Tabs(6) & "<straatnaam>{0}</straatnaam>", TekenCheck(Emp(3), 24))

                Fase = 1241
                ' Trimming writes back into the shared Emp(4). The split point is the first "-",
                ' else the first space, else the first "/"; a separator at position 1 counts as
                ' none.
                Emp(4) = Trim(Emp(4))
                Dim Kast As Integer = InStr(Emp(4), "-")
                If Kast < 1 Then
                    Kast = InStr(Emp(4), " ")
                    If Kast < 1 Then Kast = InStr(Emp(4), "/")
                End If
                Oude = Emp(4)
                Oude2 = ""
                If Kast > 1 Then Oude = Strings.Left(Emp(4), Kast - 1) : Oude2 = Strings.Right(Emp(4), Len(Emp(4)) - Kast)
                Dim Cijfertjes As String = "", Letters As String = ""
                ' The number part is then split into digits and other characters; the digits
                ' become the house number, and the other characters become the addition only when
                ' the separator gave none. "12A" gives 12 and "A", "12-3" gives 12 and "3", "12
                ' bis" gives 12 and "bis".
                For GvdzInt = 1 To Len(Oude)
                    If Asc(Mid(Oude, GvdzInt, 1)) >= 48 And Asc(Mid(Oude, GvdzInt, 1)) <= 57 Then
                        Cijfertjes = Cijfertjes & Mid(Oude, GvdzInt, 1)
                    Else
                        Letters = Letters & Mid(Oude, GvdzInt, 1)
                    End If
                Next
                Oude = Cijfertjes : If Oude2 = "" Then Oude2 = Letters

                Fase = 30
                ' The house number is cut to 5 digits and the addition to 4 characters; an empty
                ' addition is left out.
                If Len(Oude) > 5 Then Oude = Strings.Left(Oude, 5)
                Writer.WriteLine(Tabs(6) & "<huisnummer>{0}</huisnummer>", Oude)
                If Len(Oude2) > 4 Then Oude2 = Strings.Left(Oude2, 4)
                If Len(Oude2) > 0 Then Writer.WriteLine(Tabs(6) & "<huisnummertoevoeging>{0}</huisnummertoevoeging>", TekenCheck(Oude2, 4))

                Fase = 1241
                ' All spaces are removed from Emp(5), then it is padded or cut to exactly 6
                ' characters, so "1234 AB" becomes "1234AB".
                Oude2 = ""
                For GvdzInt = 1 To Len(Emp(5))
                    If Mid(Emp(5), GvdzInt, 1) <> " " Then Oude2 = Oude2 & Mid(Emp(5), GvdzInt, 1)
                Next

                Oude2 = Oude2 & "      " : Oude2 = Strings.Left(Oude2, 6)
                Writer.WriteLine(Tabs(6) & "<postcode>{0}</postcode>", Oude2)
                Writer.WriteLine(Tabs(6) & "<woonplaats>{0}</woonplaats>", TekenCheck(Emp(6).Trim, 24))
                Writer.WriteLine(Tabs(5) & "</adresBinnenland>")
            Else

                Writer.WriteLine(Tabs(5) & "<adresBuitenland>")
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                Oude = Emp(3)
                If Len(Oude) > 24 Then Oude = Strings.Left(Oude, 24)
                Writer.WriteLine(Tabs(6) & "<straatnaam>{0}</straatnaam>", TekenCheck(Emp(3), 24))
                Writer.WriteLine(Tabs(6) & "<huisnummer>{0}</huisnummer>", TekenCheck(Emp(4), 9))
                Writer.WriteLine(Tabs(6) & "<postcode>{0}</postcode>", TekenCheck(Emp(5), 9))
                Writer.WriteLine(Tabs(7) & "<woonplaats>{0}</woonplaats>", TekenCheck(Emp(6), 24))
                ' Padding with two spaces keeps Substring from failing on a short Emp(7); the
                ' first two characters are the country code, with "AN" replaced by "BQ".
                Oude = Emp(7) & "  " : Oude = Oude.Substring(0, 2)
                If Oude = "AN" Then Oude = "BQ"  'TM 4500
                Writer.WriteLine(Tabs(7) & "<ISOLandcode>{0}</ISOLandcode>", Oude)
                Writer.WriteLine(Tabs(6) & "</adresBuitenland>")
            End If

            Writer.WriteLine(Tabs(4) & "</natuurlijkPersoon>")

        Catch ex As Exception
            ErModule = "APGolp - FrmLog3 - Sub RenlavioRubriek12NatuurlijkPersoon"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Writes the totals in the levering layout.
    ''' </summary>
    Sub RenlavioRubriek15CollectieveAangifteLevering()

        Try


            ' RenlavioTabs 1 selects the levering element names and indentation.
            RenlavioTotalenNaarBestand(1)

        Catch ex As Exception
            ErModule = "APGolp - FrmLog3 - Sub RenlavioRubriek15CollectieveAangifteLevering"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Writes the totals in the aansluiting layout.
    ''' </summary>
    Sub RenlavioRubriek16CollectieveAangifteAansluiting()

        Try

            ' RenlavioTabs 2 selects the aansluiting element names and indentation.
            RenlavioTotalenNaarBestand(2)

        Catch ex As Exception
            ErModule = "APGolp - FrmLog3 - Sub RenlavioRubriek16CollectieveAangifteAansluiting"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' For each product 1 to PCodelaatste whose premium PA(PCode,1,0,AangifteTijdvak) or product
    ''' wage total is nonzero, writes one block of productkeuze, an optional productvariant,
    ''' productLoon, premiegrondslag and premie. A selector of 2 gives the aansluiting element at
    ''' Tabs(3), any other value the levering element at Tabs(2). CheckIso8859 is called after each
    ''' child line but not after the opening or closing tags.
    ''' </summary>
    Sub RenlavioTotalenNaarBestand(ByVal RenlavioTabs As Integer)

        Try


            For PCode = 1 To PCodelaatste
                If PA(PCode, 1, 0, AangifteTijdvak) <> 0 Or PaProdloonTot(PCode) <> 0 Then
                    If RenlavioTabs = 2 Then
                        Writer.WriteLine(Tabs(3) & "<collectieveAangiftePensioenVerzekeringAansluiting>")
                    Else
                        Writer.WriteLine(Tabs(2) & "<collectievePensioenVerzekeringsgegevensLevering>")
                    End If
                    Fase = 206
                    ' With two hyphens, productkeuze is the text between them: "P-ABC-A" has
                    ' hyphens at 2 and 6, giving Mid(code, 3, 3) = "ABC". With one hyphen it is
                    ' everything after it, "P-ABC" giving "ABC"; with none, KastAchter1 is 0 and
                    ' the whole code is used.
                    Dim KastAchter1 As Integer = InStr(ProductCode(PCode), "-")
                    Dim KastAchter2 As Integer = InStr(KastAchter1 + 1, ProductCode(PCode), "-")
                    X = ""
                    ' The indent is RenlavioTabs + 2 tabs: 3 for RenlavioTabs 1 and 4 for RenlavioTabs 2.
                    For GvdzInt = 0 To RenlavioTabs + 1 : X = X & vbTab : Next
                    If KastAchter2 > 0 Then
                        X = X & "<productkeuze>" & Mid(ProductCode(PCode), KastAchter1 + 1, KastAchter2 - KastAchter1 - 1) & "</productkeuze>"
                    Else
                        X = X & "<productkeuze>" & ProductCode(PCode).Substring(KastAchter1) & "</productkeuze>"
                    End If
                    Writer.WriteLine(X)
                    CheckIso8859()

                    Fase = 209
                    ' A variant is written only for codes with a second hyphen: the last two
                    ' characters, less a leading hyphen, so "P-ABC-A" gives "A" and "P-ABC-12"
                    ' gives "12".
                    If KastAchter2 > 0 Then
                        X = ""
                        For GvdzInt = 0 To RenlavioTabs + 1 : X = X & vbTab : Next
                        Oude = Strings.Right(ProductCode(PCode), 2)

                        If Oude.Substring(0, 1) = "-" And Oude.Length >= 2 Then Oude = Oude.Substring(1)
                        X = X & "<productvariant>" & Oude & "</productvariant>"
                        Writer.WriteLine(X)
                        CheckIso8859()
                        ' Variant A in menu 81 clears ErZijnAspiranten, which leaves out the
                        ' placeholder block after the loop.
                        If Oude = "A" And instellingen.keuzeMenu = "81" Then
                            ErZijnAspiranten = False
                        End If
                    End If

                    X = ""
                    For GvdzInt = 0 To RenlavioTabs + 1 : X = X & vbTab : Next
                    X = X & "<productLoon>" & Mooigetal(PaProdloonTot(PCode)) & "</productLoon>"
                    Writer.WriteLine(X)
                    CheckIso8859()

                    X = ""
                    For GvdzInt = 0 To RenlavioTabs + 1 : X = X & vbTab : Next
                    ' Only the premium base is rounded to 2 decimals by AfrondXDec before
                    ' formatting; the other amounts go to Mooigetal unrounded.
                    X = X & "<premiegrondslag>" & Mooigetal(AfrondXDec(PaGrondslagTot(PCode), 2)) & "</premiegrondslag>"
                    Writer.WriteLine(X)
                    CheckIso8859()

                    X = ""
                    For GvdzInt = 0 To RenlavioTabs + 1 : X = X & vbTab : Next
                    X = X & "<premie>" & Mooigetal(PA(PCode, 1, 0, AangifteTijdvak)) & "</premie>"
                    Writer.WriteLine(X)
                    CheckIso8859()

                    If RenlavioTabs = 2 Then
                        Writer.WriteLine(Tabs(3) & "</collectieveAangiftePensioenVerzekeringAansluiting>")
                    Else
                        Writer.WriteLine(Tabs(2) & "</collectievePensioenVerzekeringsgegevensLevering>")
                    End If

                End If
            Next
            ' ------------------------------------------------------------------------
            ' Er moet een verplicht veld <collectieveAangiftePensioenVerzekeringAansluiting> zitten als er geen pensioenverzekeringen zijn
            ' Swm20150412.0002  4325
            If ErZijnAspiranten Then
                ' While ErZijnAspiranten is still set, a block with fixed product PPA, variant A
                ' and zero amounts is added in the same layout and indentation as the loop's
                ' blocks, whether or not the loop wrote any.
                If RenlavioTabs = 2 Then
                    Writer.WriteLine(Tabs(3) & "<collectieveAangiftePensioenVerzekeringAansluiting>")
                Else
                    Writer.WriteLine(Tabs(2) & "<collectievePensioenVerzekeringsgegevensLevering>")
                End If

                Fase = 206
                X = ""
                For GvdzInt = 0 To RenlavioTabs + 1 : X = X & vbTab : Next
                X = X & "<productkeuze>PPA</productkeuze>"
                Writer.WriteLine(X)
                CheckIso8859()

                X = ""
                For GvdzInt = 0 To RenlavioTabs + 1 : X = X & vbTab : Next
                X = X & "<productvariant>A</productvariant>"
                Writer.WriteLine(X)
                CheckIso8859()

                X = ""
                For GvdzInt = 0 To RenlavioTabs + 1 : X = X & vbTab : Next
                X = X & "<productLoon>0.00</productLoon>"
                Writer.WriteLine(X)
                CheckIso8859()

                X = ""
                For GvdzInt = 0 To RenlavioTabs + 1 : X = X & vbTab : Next
                X = X & "<premiegrondslag>0.00</premiegrondslag>"
                Writer.WriteLine(X)
                CheckIso8859()

                X = ""
                For GvdzInt = 0 To RenlavioTabs + 1 : X = X & vbTab : Next
                X = X & "<premie>0.00</premie>"
                Writer.WriteLine(X)
                CheckIso8859()

                If RenlavioTabs = 2 Then
                    Writer.WriteLine(Tabs(3) & "</collectieveAangiftePensioenVerzekeringAansluiting>")
                Else
                    Writer.WriteLine(Tabs(2) & "</collectievePensioenVerzekeringsgegevensLevering>")
                End If

            End If


            X = ""
            For GvdzInt = 0 To RenlavioTabs : X = X & vbTab : Next

        Catch ex As Exception
            ErModule = "APGolp - FrmLog3 - Sub RenlavioTotalenNaarBestand"
            ErPres()
        End Try

    End Sub

End Class
