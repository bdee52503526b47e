Imports LogiSal.Data



''' <summary>
''' Algemene functies die geen LS-achtergrond hebben
''' </summary>
''' <remarks></remarks>
Public Class Methods

    ''' <summary>
    ''' Returns True when no AOF is set or it is inactive; otherwise only the tariff names "hoog" or
    ''' "laag", in any letter case, pass, and any other name shows a message and returns False.
    ''' </summary>
    Public Shared Function IsWaoTarifValidPlusMessage(pad As String, employer As SelnoDor.Data.Employer) As Boolean

        'helaas, employer.Aof gaat niet goed als de instelling alf leeg is. IsActive is True in dat geval.
        If employer.Aof Is Nothing Then
            Return True
        End If

        If employer.Aof.IsActive = False Then Return True

        '-------------------------------------------------------------
        'Controleer of de value van AofTarifName beschikbaar is
        '-------------------------------------------------------------

        Select Case employer.AofTarifName.ToLower
            Case "hoog", "laag"
                Return True



            Case Else
                Dim bericht As String = "", caption As String = "LogiSal Controle"
                bericht += "Deze berekening kan niet afgemaakt worden, omdat de AOF niet is ingesteld. Ga naar:" & vbCrLf
                bericht += "Werkgever -> tab Inhoudingen en dubbelklik op de AOF-regel" & vbCrLf
                bericht += "om het percentage in te stellen."
                MessageBox.Show(bericht, caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select
        Return False

    End Function

    Public Shared Function IsWaoBasisLine(wg() As String, rubriekIndex As Integer) As Boolean
        Return wg(rubriekIndex).Contains("WNSWAOBASIS*")
    End Function

    Public Shared Function IsEmpUitkering(emp() As String) As Boolean
        Return GetEmployeeSetting(emp, 23)
    End Function

    ''' <summary>
    ''' Bepaal de generatiepact-opties op basis van de werknemersinstelling
    ''' 23-5-2014: er is geen instelbaar generatiepact meer. 
    ''' </summary>
    ''' <param name="emp">werknemer-array</param>
    ''' <returns>percentages, bv "0-85-100"</returns>
    Public Shared Function GetGeneratiePact(emp() As String) As String
        ' Position 22 of emp(58) is zero-based, so a shorter string throws. Any value other than 1
        ' to 4 gives "0".
        Dim setting As String = emp(58).Substring(22, 1)

        Select Case setting
            Case "1" : Return "80-90-100"
            Case "2" : Return "70-85-100"
            Case "3" : Return "60-80-100"
            Case "4" : Return "80-85-100"
            Case Else : Return "0"
        End Select
    End Function


    ''' <summary>
    ''' Haal de generatiepact-optie uit de slip: slip(2,7). De Generatiepact-optie wordt geplaatst in de positie
    ''' 22: TTTTTTTTTTTTYYPPYN en kan 1, 2, 3 of 4 zijn. Na invoegen van 1 positie aan het begin is het 23.
    ''' </summary>
    ''' <param name="slip">uit gegenereerde berekening</param>
    ''' <returns>percentages, bv "0-85-100"</returns>
    ''' <remarks></remarks>
    Public Shared Function GetGeneratiepactFromSlip(slip(,) As String) As String
        ' Same mapping as GetGeneratiePact, read from slip(2, 7) at zero-based position 22.
        Dim setting As String = slip(2, 7).Substring(22, 1)

        Select Case setting
            Case "1" : Return "80-90-100"
            Case "2" : Return "70-85-100"
            Case "3" : Return "60-80-100"
            Case "4" : Return "80-85-100"
            Case Else : Return "0"
        End Select
    End Function

    Public Shared Function GetEmployeeSetting(emp() As String, settingNo As Integer) As Boolean
        ' settingNo is a zero-based index into emp(58); only the character "1" counts as set.
        Return (emp(58).Substring(settingNo, 1) = "1")
    End Function

    ''' <summary>
    ''' yypp
    ''' </summary>
    Public Shared Function GetYyPp(jaar As String, periode As String) As String
        Dim yy As String = Right(jaar, 2)
        ' Prefixing a zero and keeping two characters makes single-digit periods two wide: jaar
        ' "2014", periode "5" gives "1405"; periode "12" stays "12".
        Dim pp As String = Right($"0{periode}", 2)
        Return $"{yy}{pp}"
    End Function


    ''' <summary>
    ''' Deze functie breidt CreateXmlElement uit met de mogelijkheid tabs voor de naam mee te geven
    ''' </summary>
    Public Shared Sub WriteXmlElement(sw As System.IO.StreamWriter, name As String, value As Double, nbrOfTabs As Integer)
        Dim svalue As String = ModLA.Mooigetal(value)
        WriteXmlElement(sw, name, svalue, nbrOfTabs)

    End Sub
    ''' <summary>
    ''' Deze functie breidt CreateXmlElement uit met de mogelijkheid tabs voor de naam mee te geven
    ''' </summary>
    Public Shared Sub WriteXmlElement(sw As System.IO.StreamWriter, name As String, value As String, nbrOfTabs As Integer)

        Dim tabs As String = ""
        ' A zero or negative nbrOfTabs writes no indentation.
        For i As Integer = 1 To nbrOfTabs
            tabs += vbTab
        Next

        'xmlElement zit tussen vbtabs en newline
        Dim xmlElement As String = $"{tabs}<{name}>{System.Security.SecurityElement.Escape(value)}</{name}>"
        sw.WriteLine(xmlElement)
    End Sub


    ''' <summary>
    ''' Writes a lone opening or closing tag; use the same name and tab count for both so nested
    ''' output lines up.
    ''' </summary>
    Public Shared Sub WriteXmlElement(sw As System.IO.StreamWriter, name As String, nbrOfTabs As Integer, Optional isClosingTag As Boolean = False)

        Dim tabs As String = ""
        For i As Integer = 1 To nbrOfTabs
            tabs += vbTab
        Next

        Dim xmlElement As String = $"{tabs}"
        If isClosingTag Then
            xmlElement += $"</{name}>"
        Else
            xmlElement += $"<{name}>"
        End If
        sw.WriteLine(xmlElement)
    End Sub

End Class
