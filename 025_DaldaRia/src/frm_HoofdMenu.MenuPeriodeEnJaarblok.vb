' Menu handlers of the main form for period and year-end work. Each one either starts a separate
' executable from the folder in Pad, passing the logged-in user's name on its command line, or
' only shows a Dutch instruction text. Several handlers first reload the settings and store a
' screen code in instellingen.keuzeMenu before the launch. The settings are reloaded either per
' user through gebruiker.ReadFile or globally through instellingen.ReadFile, depending on
' instellingen.multiUser. As they go, handlers record a progress number in Fase and, where there
' is one, the executable path in ErBnaam. Exceptions are caught inside each handler, which puts
' its own name in ErModule and calls ErPres, so none reaches the form.
Imports SelnoDor.GeneralFunctions

Partial Public Class frm_HoofdMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts betalen.exe with the login name as its only argument. Process.Start returns as soon
    ''' as the program is started and does not wait for it to exit.
    ''' </summary>
    Private Sub BetalenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BetalenToolStripMenuItem.Click
        Try
            Fase = 720
            ErBnaam = ""
            ' Pad is joined to the file name with no separator added, so it must already end with
            ' one for the path to resolve.
            ErBnaam = Pad & "betalen.exe"
            ' If the start fails, for example because the file is missing, the catch runs while
            ' ErBnaam still holds the full path that was tried.
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - BetalenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    Private Sub LoonaangifteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoonaangifteToolStripMenuItem.Click
        Try
            Fase = 722
            ErBnaam = ""
            ' Fase is stepped through 800, 806 and 809 in this handler. Its value when the catch
            ' runs shows whether the failure came at the duplicate check, the download or the
            ' start.
            Fase = 800
            ' The user is asked only when the module is reported as already running. OK returns
            ' without starting a second copy, while Cancel falls through and the program is
            ' started anyway.
            If CheckModuleAlInGebruik("loonaangifte") Then
                If MessageBox.Show("LogiSal Loonaangifte staat al open. Klik op OK en activeer Loonaangifte in uw taakbalk.", "Module dubbel", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
            End If
            Fase = 806
            ' Runs with the code "LA" before loonaangifte.exe is started. An exception here goes
            ' to the catch, so the program is not launched.
            DownloadNieuwsteVersieBerichtenverkeer("LA")
            Fase = 809
            ErBnaam = Pad & "loonaangifte.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - LoonaangifteToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the payment item: the path is stored in ErBnaam first, then Journaal.exe is
    ''' started with the login name.
    ''' </summary>
    Private Sub JounaalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JounaalToolStripMenuItem.Click
        Try
            Fase = 723
            ErBnaam = ""
            ErBnaam = Pad & "Journaal.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - JounaalToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Launches nothing; it only tells the user where the proforma print is found in the
    ''' calculation and slip screens.
    ''' </summary>
    Private Sub ProformaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProformaToolStripMenuItem.Click
        Try
            Fase = 724
            ErBnaam = ""
            ' The dialog offers only OK and its result is ignored, so the handler simply ends once
            ' the user has read the text.
            MessageBox.Show("Ga naar Bereken." & Environment.NewLine & _
                            "Als u de berekening (bruto/netto) in het scherm heeft staan vindt u rechtsonder een knop Proforma." & Environment.NewLine & _
                            "U kunt deze printen (eerst naar scherm) zonder de boeking te maken." & Environment.NewLine & _
                            Environment.NewLine & _
                            "Achteraf (na het boeken) kan ook. Ga naar Printen Slips." & Environment.NewLine & _
                            "Selecteer de werknemer en klik op de knop Kostprijs.", "LogiSal Proforma", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - ProformaToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Also purely informational, and it shows the same dialog caption as the proforma item.
    ''' </summary>
    Private Sub SpecificatieVanDeKostprijsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpecificatieVanDeKostprijsToolStripMenuItem.Click
        Try
            Fase = 725
            ErBnaam = ""
            MessageBox.Show("Een specificatie van de kostprijs wordt gepresenteerd bij de boeking" & Environment.NewLine & _
                            "Maar het kan ook achteraf (na de boeking)." & Environment.NewLine & _
                            "Ga naar Printen Slips en selecteer de werknemer die u wenst." & Environment.NewLine & _
                            "Klik daarna op de knop Kostprijs.", "LogiSal Proforma", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - SpecificatieVanDeKostprijsToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts premiekorr.exe directly, without reloading or writing any settings first.
    ''' </summary>
    Private Sub CorrigerenWerkgeverspremiesEnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CorrigerenWerkgeverspremiesEnToolStripMenuItem.Click
        Try
            Fase = 726
            ErBnaam = Pad & "premiekorr.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - CorrigerenWerkgeverspremiesEnToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts wijzigdatum.exe directly, without reloading or writing any settings first.
    ''' </summary>
    Private Sub WijzigenPeriodedatumInBoekingenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WijzigenPeriodedatumInBoekingenToolStripMenuItem.Click
        Try
            Fase = 727
            ErBnaam = Pad & "wijzigdatum.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - WijzigenPeriodedatumInBoekingenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: settings are loaded, the screen code is written, the "DIV" download
    ''' runs, and only then is PloDiv.exe started.
    ''' </summary>
    Private Sub AOOLPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AOOLPToolStripMenuItem.Click
        Try
            Fase = 729
            ErBnaam = ""
            ' When multiUser equals this literal, the settings are loaded per user through
            ' gebruiker.ReadFile, which is given instellingen. Otherwise the shared settings are
            ' reloaded. The read comes before the write so that WriteFile starts from freshly
            ' loaded settings.
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If
            ' The code "67" is stored as text. It is written before Process.Start, so it is
            ' already saved when the external program starts.
            instellingen.keuzeMenu = "67"
            instellingen.WriteFile(gebruiker)
            Fase = 809
            ' This step uses Fase 809, the same value as the start step in the payroll-return
            ' handler. The log for that value therefore depends on which handler set it.
            DownloadNieuwsteVersieBerichtenverkeer("DIV")
            Fase = 810
            ErBnaam = Pad & "PloDiv.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - AOOLPToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts LoonStaat.exe with no code after the login name. Because Windows file names are
    ''' case-insensitive, this is the same file that the three report items below start with a code.
    ''' </summary>
    Private Sub LoonstaatTipToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoonstaatTipToolStripMenuItem.Click
        Try
            Fase = 731
            ErBnaam = ""
            ErBnaam = Pad & "LoonStaat.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - LoonstaatTipToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts grondies.exe directly, without touching the settings.
    ''' </summary>
    Private Sub OverzichtGrondslagenEnPremiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OverzichtGrondslagenEnPremiesToolStripMenuItem.Click
        Try
            Fase = 730
            ErBnaam = Pad & "grondies.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - OverzichtGrondslagenEnPremiesToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts VerzamelLoonStaat.exe directly, without touching the settings.
    ''' </summary>
    Private Sub VerzamelloonstaatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerzamelloonstaatToolStripMenuItem.Click
        Try
            Fase = 732
            ErBnaam = ""
            ErBnaam = Pad & "VerzamelLoonStaat.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - VerzamelloonstaatToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts eindheffing.exe, the same program as the next handler. The two launches are identical
    ''' apart from the stored keuzeMenu, "21" here and "20" there.
    ''' </summary>
    Private Sub AfdrachtverminderingNietLoongerelateerdToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AfdrachtverminderingNietLoongerelateerdToolStripMenuItem.Click
        Try
            Fase = 733
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If
            ' Must be written before the launch below, because the command line itself does not
            ' carry this choice.
            instellingen.keuzeMenu = "21"
            instellingen.WriteFile(gebruiker)
            ErBnaam = Pad & "eindheffing.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - AfdrachtverminderingNietLoongerelateerdToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the previous handler, but it stores keuzeMenu "20" and records Fase 734.
    ''' </summary>
    Private Sub EindheffingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EindheffingToolStripMenuItem.Click
        Try
            Fase = 734
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If
            instellingen.keuzeMenu = "20"
            instellingen.WriteFile(gebruiker)
            ErBnaam = Pad & "eindheffing.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - EindheffingToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts jaaropgaaf.exe directly, without touching the settings.
    ''' </summary>
    Private Sub JaaropgavenWerknemersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JaaropgavenWerknemersToolStripMenuItem.Click
        Try
            Fase = 735
            ErBnaam = Pad & "jaaropgaaf.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - JaaropgavenWerknemersToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause. When it runs, it reuses btnLA's click logic instead of starting a
    ''' program itself.
    ''' </summary>
    Private Sub JaarloonopgaafBelastingdienstToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Fase = 736
            ErBnaam = ""

            ' PerformClick raises btnLA's Click event in the same call. An exception escaping that
            ' handler therefore lands in this catch and is reported under this handler's name.
            btnLA.PerformClick()

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - JaarloonopgaafBelastingdienstToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts opslag.exe directly, without touching the settings.
    ''' </summary>
    Private Sub AutomatischeLoonsverhogingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutomatischeLoonsverhogingToolStripMenuItem.Click
        Try
            Fase = 738
            ErBnaam = Pad & "opslag.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - AutomatischeLoonsverhogingToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Forwards its own sender and e unchanged to the read-me handler, so both menu items run the
    ''' same code.
    ''' </summary>
    Private Sub BelangrijkNieuwsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BelangrijkNieuwsToolStripMenuItem.Click
        Try
            Fase = 739
            ErBnaam = ""
            ' Any exception escaping the called handler is reported with this handler's ErModule
            ' text, not that of the read-me item.
            Call LeesMijToolStripMenuItem_Click(sender, e)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - BelangrijkNieuwsToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts impadm.exe directly, without touching the settings.
    ''' </summary>
    Private Sub ImporterenAdmnistratiesWgWnLogiSalVorigJaarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImporterenAdmnistratiesWgWnLogiSalVorigJaarToolStripMenuItem.Click
        Try
            Fase = 741
            ErBnaam = Pad & "impadm.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - ImporterenAdmnistratiesWgWnLogiSalVorigJaarToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The four checklist items all start instell.exe after the same load-and-write sequence. They
    ''' differ only in keuzeMenu: 10 general, 29 bookings, 28 payroll returns and 32 pension
    ''' returns.
    ''' </summary>
    Private Sub ChecklistAlgemeenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChecklistAlgemeenToolStripMenuItem.Click
        Try
            Fase = 742
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If
            ' If WriteFile throws, the catch runs and instell.exe is not started, so the program
            ' never opens without its stored code.
            instellingen.keuzeMenu = "10"
            instellingen.WriteFile(gebruiker)
            ErBnaam = Pad & "instell.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - ChecklistAlgemeenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Bookings checklist, stored as keuzeMenu "29" before instell.exe starts.
    ''' </summary>
    Private Sub ChecklistBoekingenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChecklistBoekingenToolStripMenuItem.Click
        Try
            Fase = 743
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If
            instellingen.keuzeMenu = "29"
            instellingen.WriteFile(gebruiker)
            ErBnaam = Pad & "instell.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - ChecklistBoekingenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Payroll-return checklist, stored as keuzeMenu "28" before instell.exe starts.
    ''' </summary>
    Private Sub ChecklistLoonaangiftenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChecklistLoonaangiftenToolStripMenuItem.Click
        Try
            Fase = 744
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If
            instellingen.keuzeMenu = "28"
            instellingen.WriteFile(gebruiker)
            ErBnaam = Pad & "instell.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - ChecklistLoonaangiftenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Pension-return checklist, stored as keuzeMenu "32" before instell.exe starts.
    ''' </summary>
    Private Sub ChecklistPensioenaangiftenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChecklistPensioenaangiftenToolStripMenuItem.Click
        Try
            Fase = 745
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If
            instellingen.keuzeMenu = "32"
            instellingen.WriteFile(gebruiker)
            ErBnaam = Pad & "instell.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - ChecklistPensioenaangiftenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the settings in the same per-user or shared way as the others, but sets no keuzeMenu
    ''' and writes nothing before starting notities.exe.
    ''' </summary>
    Private Sub NotitiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotitiesToolStripMenuItem.Click
        Try
            Fase = 746
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile()
            End If
            ErBnaam = Pad & "notities.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - NotitiesToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The three report items start loonstaat.exe with the login name, a space and a numeric code
    ''' (73, 74 or 75). For a login of "admin", this item passes the argument string "admin 73".
    ''' </summary>
    Private Sub MutatielijstBoekingenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MutatielijstBoekingenToolStripMenuItem.Click
        Try
            Fase = 747
            ErBnaam = ""
            ErBnaam = Pad & "loonstaat.exe"
            ' The code is part of the single arguments string, so loonstaat.exe receives it as a
            ' second space-separated argument after the login name.
            Process.Start(ErBnaam, gebruiker.loginNaam & " 73")
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - MutatielijstBoekingenToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same program as the mutation list, but with report code 74.
    ''' </summary>
    Private Sub BoekingenPerLooncodeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoekingenPerLooncodeToolStripMenuItem.Click
        Try
            Fase = 748
            ErBnaam = ""
            ErBnaam = Pad & "loonstaat.exe"
            ' Here the code is an Integer joined with &, which turns it into text. The result has
            ' the same form as the other items, for example "admin 74".
            Process.Start(ErBnaam, gebruiker.loginNaam & " " & 74)
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - BoekingenPerLooncodeToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same program again, with report code 75.
    ''' </summary>
    Private Sub DiverseGegevensPerBoekingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiverseGegevensPerBoekingToolStripMenuItem.Click
        Try
            Fase = 749
            ErBnaam = ""
            ErBnaam = Pad & "loonstaat.exe"
            ' Gives "admin 75" for a login of "admin". Only the number differs from the two report
            ' items above.
            Process.Start(ErBnaam, gebruiker.loginNaam & " 75")
        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - DiverseGegevensPerBoekingToolStripMenuItem_Click"
            ErPres()
        End Try
    End Sub

End Class
