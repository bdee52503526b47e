' Holds one mail job's data and moves lists of these records to and from temporary files in the
' folder Pad. The option picks the file name, which can carry the user name as a suffix, and it
' also picks the line layout. A single mail is stored as plain lines (addresses, subject, body,
' attachments). Slips, cost-price lists, wage returns and annual statements are stored as one
' semicolon-separated line per recipient. ReadFile and WriteFile must agree on each layout, and
' DeleteFiles removes the attachment files and then the data file. CheckBijlages drops missing
' attachments from a single mail and asks the user whether to go on.
Imports System.IO
Imports System.Windows.Forms

Public Class objMailGegevens
    '*******************
    '__ Objecteigenschappen
    Public Enum eOptie
        ''' <summary>
        ''' The first five members are the real options, with values 0 to 4. Every later member is
        ''' set to one of them, so Select Case treats it exactly like that option, and nothing in
        ''' this class can tell which name was passed.
        ''' </summary>
        SeriePrintenSlips
        SeriePrintenKostPrijs
        SerieLoonAangiftes
        SerieJaarOpgaves
        EnkeleMail
        ' The names the modules pass for the same files.
        MailOnderdeelsPdf = SeriePrintenSlips
        listPrintenSlips = SeriePrintenSlips
        MailPdfAlleWerkNemers = SeriePrintenKostPrijs
        listPrintenKostprijs = SeriePrintenKostPrijs
        listLA = SerieLoonAangiftes
        enkeleLaS = SerieLoonAangiftes
        listJO = SerieJaarOpgaves
        AltijdWeer = EnkeleMail
        Attachment = EnkeleMail
        Attachments = EnkeleMail
        DirectMailMetSelectieMet_1attachment = EnkeleMail
        EmailSommierPerBrief = EnkeleMail
        ExploitantMail = EnkeleMail
        FactuurAuto = EnkeleMail
        InPdf = EnkeleMail
        LogiSal = EnkeleMail
        LoonAangifte = EnkeleMail
        MaakMail = EnkeleMail
        Mail = EnkeleMail
        MailControleRegistratieAteliers = EnkeleMail
        MailReceipt = EnkeleMail
        MailsturenVerzamelLoonstaat = EnkeleMail
        MetBijlage = EnkeleMail
        NieuwBericht = EnkeleMail
        PDF = EnkeleMail
        Print = EnkeleMail
        Rapportage = EnkeleMail
        ReadyMade = EnkeleMail
        StamkaartWg = EnkeleMail
        Utf8Pgnaam = EnkeleMail
        VanRapportage4 = EnkeleMail
        Verzenden = EnkeleMail
        bcc = EnkeleMail
        bePDFverbruik = EnkeleMail
        bestaand = EnkeleMail
        email = EnkeleMail
        enmVerzendAutomatisch = EnkeleMail
        gmail_com = EnkeleMail
        instellingen = EnkeleMail
        listLog = EnkeleMail
        saveEmailByClient = EnkeleMail
        vanOpslag = EnkeleMail
    End Enum

    Private _werkNemerNaam As String
    Private _email As String
    Private _attachment As String
    Private _werkGeverNummer As String
    ''' <summary>
    ''' Holds 0 or 1 when set through MailVerzonden, and is written to the files as that number.
    ''' ReadFile may also fill it directly from text, so any number read in is kept as it is.
    ''' </summary>
    Private _mailVerzonden As Integer
    Private _naamTijdvak As String
    Private _ontvangstBetalingUiterlijk As String
    Private _betaalKenmerk As String
    Private _bedrag As String
    Private _onderwerp As String
    Private _bodyTekst As String
    ''' <summary>
    ''' Attachment paths for the single-mail option only; the per-recipient layouts keep one path in
    ''' Attachment instead. CheckBijlages removes missing paths from this list.
    ''' </summary>
    Public listAttachments As New List(Of String)

    '*******************
    Public Property WerkNemerNaam() As String
        Get
            Return _werkNemerNaam
        End Get
        Set(ByVal value As String)
            _werkNemerNaam = value
        End Set
    End Property
    '*******************
    Public Property Email() As String
        Get
            Return _email
        End Get
        Set(ByVal value As String)
            _email = value
        End Set
    End Property
    '*******************
    Public Property Attachment() As String
        Get
            Return _attachment
        End Get
        Set(ByVal value As String)
            _attachment = value
        End Set
    End Property
    '*******************
    Public Property WerkgeverNummer() As String
        Get
            Return _werkGeverNummer
        End Get
        Set(ByVal value As String)
            _werkGeverNummer = value
        End Set
    End Property
    '*******************
    Public Property MailVerzonden() As Boolean
        Get
            ' Any non-zero value reads as True, not only 1.
            If _mailVerzonden = 0 Then Return False
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' True stores 1 and False stores 0, which is the form WriteFile puts in the files.
            If value = True Then _mailVerzonden = 1 _
            Else _mailVerzonden = 0
        End Set
    End Property
    '*******************
    Public ReadOnly Property MailVerzondenAsJaNee() As String
        Get
            ' Same non-zero rule as MailVerzonden, given as Dutch yes/no text for display.
            If _mailVerzonden = 0 Then Return "Nee"
            Return "Ja"
        End Get
    End Property
    '*******************
    Public Property NaamTijdvak() As String
        Get
            Return _naamTijdvak
        End Get
        Set(ByVal value As String)
            _naamTijdvak = value
        End Set
    End Property
    '*******************
    Public Property OntvangstBetalingUiterlijk() As String
        Get
            Return _ontvangstBetalingUiterlijk
        End Get
        Set(ByVal value As String)
            _ontvangstBetalingUiterlijk = value
        End Set
    End Property
    '*******************
    Public Property BetaalKenmerk() As String
        Get
            Return _betaalKenmerk
        End Get
        Set(ByVal value As String)
            _betaalKenmerk = value
        End Set
    End Property
    '*******************
    Public Property Bedrag() As String
        Get
            Return _bedrag
        End Get
        Set(ByVal value As String)
            _bedrag = value
        End Set
    End Property
    '*******************
    Public Property BodyTekst() As String
        Get
            Return _bodyTekst
        End Get
        Set(ByVal value As String)
            _bodyTekst = value
        End Set
    End Property
    '*******************
    Public Property Onderwerp() As String
        Get
            Return _onderwerp
        End Get
        Set(ByVal value As String)
            _onderwerp = value
        End Set
    End Property
    '*******************
    Public Function ReadFile(ByVal listMailGegevens As List(Of objMailGegevens), _
                             ByVal optie As eOptie, ByVal userName As String) As Boolean
        ' Fills the caller's list with new records and leaves this instance unchanged. It returns
        ' False when the file is missing or when a line fails to parse; in that case the records
        ' read before the failure stay in the list.
        Dim bestandsNaam As String
        Dim iEmail As Integer
        Try
            ' Every value declared in eOptie falls into one of the five cases below, so
            ' bestandsNaam is set for any of them.
            bestandsNaam = ""
            Select Case optie
                Case eOptie.SeriePrintenSlips
                    ' Visual Basic treats Nothing as an empty string when comparing strings, so an
                    ' empty user name also selects the file without a suffix.
                    If userName <> Nothing Then
                        bestandsNaam = "SyteRexSlipFiles" & userName & ".tmp"
                    Else
                        bestandsNaam = "SyteRexSlipFiles.tmp"
                    End If
                Case eOptie.SeriePrintenKostPrijs
                    If userName <> Nothing Then
                        bestandsNaam = "SyteRexKostPrijs" & userName & ".tmp"
                    Else
                        bestandsNaam = "SyteRexKostPrijs.tmp"
                    End If
                Case eOptie.EnkeleMail
                    If userName <> Nothing Then
                        bestandsNaam = "emeel" & userName & ".txt"
                    Else
                        bestandsNaam = "emeel.txt"
                    End If
                Case eOptie.SerieLoonAangiftes
                    If userName <> Nothing Then
                        bestandsNaam = "SyteRexLa" & userName & ".tmp"
                    Else
                        bestandsNaam = "SyteRexLa.tmp"
                    End If
                Case eOptie.SerieJaarOpgaves
                    If userName <> Nothing Then
                        bestandsNaam = "SyteRexJo" & userName & ".tmp"
                    Else
                        bestandsNaam = "SyteRexJo.tmp"
                    End If
            End Select
            'Controleer of bestand bestaat??
            If Not File.Exists(Pad & bestandsNaam) Then
                ' Pad and the file name are joined with no separator added. A missing file is
                ' reported to the user and ends the read with False before any record is added.
                MessageBox.Show("Het bestand met de mailgegevens kon niet gevonden worden. Probeer het opnieuw vanuit de module vanwaar u kwam of neem contact op met de helpdesk.", "SyteRex", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If optie = eOptie.EnkeleMail Then
                Using sr As New StreamReader(Pad & bestandsNaam)
                    Dim mailGegevens As New objMailGegevens
                    Dim mailRecord As String
                    Do Until sr.EndOfStream
                        ' Every double quote is stripped from each line, quotes inside the text as
                        ' well.
                        mailRecord = sr.ReadLine.Replace("""", "")
                        If iEmail = 0 Then 'Eerste record, de Emailadressen
                            mailGegevens.Email = mailRecord
                        ElseIf iEmail = 1 Then
                            mailGegevens._onderwerp = mailRecord
                        ElseIf iEmail = 2 Then
                            mailGegevens._bodyTekst = mailRecord
                        Else
                            mailGegevens.listAttachments.Add(mailRecord)
                        End If
                        iEmail += 1
                    Loop
                    ' Only one record is built per file, and it is added even when the file is
                    ' empty, with its fields left unset.
                    listMailGegevens.Add(mailGegevens)
                End Using
            Else 'Ophalen mailgegevens voor slips printen, kostprijs lijsten printen, loonaangiften en jaaropgaves
                Using sr As New StreamReader(Pad & bestandsNaam)
                    Dim mailRecord() As String
                    Do Until sr.EndOfStream
                        Select Case optie
                            Case eOptie.SeriePrintenSlips, eOptie.SeriePrintenKostPrijs
                                ' Layout is sent flag;employee name;attachment path;employer
                                ' number;address;address and so on. A line with fewer than four
                                ' fields raises an exception that ends the read.
                                mailRecord = sr.ReadLine.Split(";")
                                Dim mailGegevens As New objMailGegevens
                                ' The text is converted to Integer here, and non-numeric text
                                ' raises an exception that the Catch reports.
                                mailGegevens._mailVerzonden = mailRecord(0)
                                mailGegevens.WerkNemerNaam = mailRecord(1)
                                mailGegevens._attachment = mailRecord(2)
                                mailGegevens._werkGeverNummer = mailRecord(3)
                                ' Addresses are joined again with ";" up to the first empty field.
                                ' Fields 4 to 7 holding "A","B","","C" give "A;B", and C is
                                ' dropped. An empty field 4 gives "Geen E-mail!", and a line
                                ' without field 4 leaves the address Nothing.
                                For i As Integer = 4 To mailRecord.GetUpperBound(0)
                                    If mailRecord(i).Length > 0 Then
                                        If i = 4 Then
                                            mailGegevens._email = mailRecord(i)
                                        Else
                                            mailGegevens._email &= ";" & mailRecord(i)
                                        End If
                                    ElseIf i = 4 Then
                                        mailGegevens._email = "Geen E-mail!"
                                        Exit For
                                    Else
                                        Exit For
                                    End If
                                Next i
                                listMailGegevens.Add(mailGegevens)
                            Case eOptie.SerieLoonAangiftes
                                ' Layout is sent flag;period name;pay-by date;employer
                                ' number;payment reference;amount, followed by the addresses from
                                ' field 6, joined by the same rule as the slips.
                                mailRecord = sr.ReadLine.Split(";")
                                Dim mailGegevens As New objMailGegevens
                                ' Converted from text to Integer as for the slips.
                                mailGegevens._mailVerzonden = mailRecord(0)
                                mailGegevens._naamTijdvak = mailRecord(1)
                                mailGegevens._ontvangstBetalingUiterlijk = mailRecord(2)
                                mailGegevens._werkGeverNummer = mailRecord(3)
                                mailGegevens._betaalKenmerk = mailRecord(4)
                                mailGegevens._bedrag = mailRecord(5)
                                For i As Integer = 6 To mailRecord.GetUpperBound(0)
                                    If mailRecord(i).Length > 0 Then
                                        If i = 6 Then
                                            ' Goes through the Email property, which stores into
                                            ' the same field as _email.
                                            mailGegevens.Email = mailRecord(i)
                                        Else
                                            mailGegevens.Email &= ";" & mailRecord(i)
                                        End If
                                    ElseIf i = 6 Then
                                        mailGegevens.Email = "Geen E-mail!"
                                        Exit For
                                    Else
                                        Exit For
                                    End If
                                Next i
                                listMailGegevens.Add(mailGegevens)
                            Case eOptie.SerieJaarOpgaves
                                ' Layout is sent flag;employee name;attachment path, followed by
                                ' the addresses from field 3. There is no employer number.
                                mailRecord = sr.ReadLine.Split(";")
                                Dim mailGegevens As New objMailGegevens
                                ' Here the flag goes through the Boolean property, so the text is
                                ' converted to Boolean and stored as 1 or 0 instead of being kept
                                ' as a number.
                                mailGegevens.MailVerzonden = mailRecord(0)
                                mailGegevens.WerkNemerNaam = mailRecord(1)
                                mailGegevens.Attachment = mailRecord(2)
                                For i As Integer = 3 To mailRecord.GetUpperBound(0)
                                    If mailRecord(i).Length > 0 Then
                                        If i = 3 Then
                                            mailGegevens._email = mailRecord(i)
                                        Else
                                            mailGegevens._email &= ";" & mailRecord(i)
                                        End If
                                    ElseIf i = 3 Then
                                        mailGegevens._email = "Geen E-mail!"
                                        Exit For
                                    Else
                                        Exit For
                                    End If
                                Next i
                                listMailGegevens.Add(mailGegevens)
                        End Select
                    Loop
                End Using
            End If
            Return True
        Catch ex As Exception
            ErModule = "DataClasses - MailGegevens - ReadFile"
            ErPres()
            Return False
        End Try
    End Function
    '*******************
    Public Function WriteFile(ByVal listMailGegevens As List(Of objMailGegevens), _
                              ByVal optie As eOptie, ByVal userName As String) As Boolean
        ' Builds the whole file content in strWrite and writes it once at the end, so a failure
        ' while building writes nothing. Each layout must match the one ReadFile parses for the
        ' same option.
        Dim bestandsNaam As String
        Dim strWrite As String
        Try
            bestandsNaam = ""
            strWrite = ""
            Select Case optie
                Case eOptie.EnkeleMail
                    If userName <> Nothing Then
                        ' Writes to "Emeel", while ReadFile and DeleteFiles use "emeel". On the
                        ' usual case-insensitive Windows file systems these name the same file.
                        bestandsNaam = "Emeel" & userName & ".txt"
                    Else
                        bestandsNaam = "Emeel.txt"
                    End If
                    For Each mailGegevens As objMailGegevens In listMailGegevens
                        ' strWrite is assigned, not appended, for each record, so only the last
                        ' record in the list reaches the file; ReadFile also builds one record.
                        ' Attachments follow the body one per line, and an empty list writes an
                        ' empty file.
                        strWrite = mailGegevens.Email & Environment.NewLine & _
                                   mailGegevens._onderwerp & Environment.NewLine & _
                                   mailGegevens._bodyTekst & Environment.NewLine
                        For Each attach As String In mailGegevens.listAttachments
                            strWrite &= attach & Environment.NewLine
                        Next
                    Next
                Case eOptie.SeriePrintenSlips
                    If userName <> Nothing Then
                        bestandsNaam = "SyteRexSlipFiles" & userName & ".tmp"
                    Else
                        bestandsNaam = "SyteRexSlipFiles.tmp"
                    End If
                    For Each objGegevens As objMailGegevens In listMailGegevens
                        ' The address field already holds ";"-joined addresses, so ReadFile gets
                        ' them back as fields 4 and up. A "Geen E-mail!" placeholder is written
                        ' like an address and reads back unchanged.
                        strWrite &= objGegevens._mailVerzonden & ";" & _
                                    objGegevens._werkNemerNaam & ";" & _
                                    objGegevens._attachment & ";" & _
                                    objGegevens._werkGeverNummer & ";" & _
                                    objGegevens._email & Environment.NewLine
                    Next
                Case eOptie.SeriePrintenKostPrijs
                    If userName <> Nothing Then
                        bestandsNaam = "SyteRexKostPrijs" & userName & ".tmp"
                    Else
                        bestandsNaam = "SyteRexKostPrijs.tmp"
                    End If
                    For Each objGegevens As objMailGegevens In listMailGegevens
                        ' Same line layout as the slips; only the file name differs.
                        strWrite &= objGegevens._mailVerzonden & ";" & _
                                    objGegevens._werkNemerNaam & ";" & _
                                    objGegevens._attachment & ";" & _
                                    objGegevens._werkGeverNummer & ";" & _
                                    objGegevens._email & Environment.NewLine
                    Next
                Case eOptie.SerieLoonAangiftes
                    If userName <> Nothing Then
                        bestandsNaam = "SyteRexLa" & userName & ".tmp"
                    Else
                        bestandsNaam = "SyteRexLa.tmp"
                    End If
                    For Each objGegevens As objMailGegevens In listMailGegevens
                        ' Seven parts matching ReadFile's wage-return layout. Fields that were
                        ' never set are written as empty text.
                        strWrite &= objGegevens._mailVerzonden & ";" & _
                                    objGegevens._naamTijdvak & ";" & _
                                    objGegevens._ontvangstBetalingUiterlijk & ";" & _
                                    objGegevens._werkGeverNummer & ";" & _
                                    objGegevens._betaalKenmerk & ";" & _
                                    objGegevens._bedrag & ";" & _
                                    objGegevens._email & Environment.NewLine
                        objGegevens = Nothing
                    Next
                Case eOptie.SerieJaarOpgaves
                    If userName <> Nothing Then
                        bestandsNaam = "SyteRexJo" & userName & ".tmp"
                    Else
                        bestandsNaam = "SyteRexJo.tmp"
                    End If
                    For Each objGegevens As objMailGegevens In listMailGegevens
                        ' Four parts matching ReadFile's annual-statement layout, with the flag
                        ' written as the stored 0 or 1.
                        strWrite &= objGegevens._mailVerzonden & ";" & _
                                    objGegevens._werkNemerNaam & ";" & _
                                    objGegevens._attachment & ";" & _
                                    objGegevens.Email & Environment.NewLine
                    Next
            End Select
            'Schrijf de data
            Using sw As New StreamWriter(Pad & bestandsNaam)
                ' A StreamWriter opened with only a path replaces any existing file, so after each
                ' write the file holds only the current list.
                sw.Write(strWrite)
            End Using
            Return True
        Catch ex As Exception
            ErModule = "DataClasses - MailGegevens - WriteFile"
            ErPres()
            Return False
        End Try
    End Function
    '*******************
    Public Function DeleteFiles(ByVal listMailGegevens As List(Of objMailGegevens), _
                                ByVal optie As eOptie, ByVal userName As String) As Boolean
        'Verwijder tijdelijk aangemaakte bestanden
        Dim bestandsNaam As String
        ' Deletes the attachment files named in the records, then the data file for the option.
        ' File.Delete raises no error for a file that does not exist, so files already removed do
        ' not fail the call. Any other exception returns False without calling ErPres.
        Try
            Select Case optie
                Case eOptie.EnkeleMail
                    ' Only the first record's attachments are deleted, so the list must hold at
                    ' least one record. An empty list raises an exception and the result is False.
                    For Each objAttach As String In listMailGegevens(0).listAttachments
                        File.Delete(objAttach)
                    Next
                    If userName = Nothing Then
                        bestandsNaam = "emeel.txt"
                    Else
                        bestandsNaam = "emeel" & userName & ".txt"
                    End If
                    File.Delete(Pad & bestandsNaam)
                Case eOptie.SeriePrintenSlips
                    ' Deletion stops at the first path File.Delete rejects, such as Nothing, which
                    ' leaves later attachments and the data file in place.
                    For Each objAttach As objMailGegevens In listMailGegevens
                        File.Delete(objAttach.Attachment)
                    Next
                    If userName = Nothing Then
                        bestandsNaam = "SyteRexSlipFiles.tmp"
                    Else
                        bestandsNaam = "SyteRexSlipFiles" & userName & ".tmp"
                    End If
                    File.Delete(Pad & bestandsNaam)
                Case eOptie.SeriePrintenKostPrijs
                    For Each objAttach As objMailGegevens In listMailGegevens
                        File.Delete(objAttach.Attachment)
                    Next
                    If userName = Nothing Then
                        ' Spelled "Kostprijs" here but "KostPrijs" in ReadFile and WriteFile; on a
                        ' case-insensitive file system both name the same file.
                        bestandsNaam = "SyteRexKostprijs.tmp"
                    Else
                        bestandsNaam = "SyteRexKostprijs" & userName & ".tmp"
                    End If
                    File.Delete(Pad & bestandsNaam)
                ' Wage-return records carry no attachment path, so only the data file is removed.
                Case eOptie.SerieLoonAangiftes
                    If userName = Nothing Then
                        bestandsNaam = "SyteRexLa.tmp"
                    Else
                        bestandsNaam = "SyteRexLa" & userName & ".tmp"
                    End If
                    File.Delete(Pad & bestandsNaam)
                Case eOptie.SerieJaarOpgaves
                    For Each objAttach As objMailGegevens In listMailGegevens
                        File.Delete(objAttach.Attachment)
                    Next
                    If userName = Nothing Then
                        bestandsNaam = "SyteRexJo.tmp"
                    Else
                        bestandsNaam = "SyteRexJo" & userName & ".tmp"
                    End If
                    File.Delete(Pad & bestandsNaam)
            End Select
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    '*******************
    Public Function CheckBijlages() As Boolean
        ' Removes every attachment path that does not exist from listAttachments, then asks
        ' whether to go on. It returns True when all paths exist or the user answers Yes. The
        ' missing paths are removed whichever answer is given.
        Dim attachmentsNotfound As Boolean = False
        Dim fileList As String = ""
        Try
            ' Walks backwards so that RemoveAt only shifts items already checked. Walking forwards
            ' would skip the item after each removal.
            For i As Integer = listAttachments.Count - 1 To 0 Step -1
                If Not File.Exists(listAttachments.Item(i)) Then
                    attachmentsNotfound = True
                    fileList &= listAttachments.Item(i) & Environment.NewLine
                    listAttachments.RemoveAt(i)
                End If
            Next
            If attachmentsNotfound Then
                ' The dialog lists the missing paths one per line, and only Yes lets the caller
                ' continue.
                If MessageBox.Show("Een of meerdere bijlages konden niet gevonden worden:" & Environment.NewLine & _
                                   fileList & Environment.NewLine & Environment.NewLine & _
                                   "Wilt u toch doorgaan?", applicationTitle, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            ErModule = "DataClasses - Mail - CheckBijlages"
            ErPres()
            Return False
        End Try
    End Function
End Class
