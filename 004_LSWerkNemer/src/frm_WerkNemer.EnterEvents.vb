' Gives the text boxes and combo boxes of frm_WerkNemer one shared Enter behaviour: when a control
' gains focus, its whole text is selected, so typing replaces the old value instead of adding to
' it. Each handler first resets the shared Fase and ErBnaam values. It then posts SelectAll
' through BeginInvoke rather than calling it directly. If an exception is raised, it writes its
' own name into ErModule and then calls ErPres. GetBicNummer looks up a code for an IBAN string
' through bicNummers and copies the result into a TextBox the caller chooses, but only when that
' result is exactly 8 characters long. The handlers are wired by Handles clauses, so each one runs
' whenever its control is entered, with no setup needed beyond the control existing on the form.
Imports SelnoDor.GeneralFunctions
Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter fires whether focus arrives by Tab, by a mouse click or from code. This handler is the
    ''' template the others repeat line for line, so a change to the pattern here has to be copied
    ''' into every handler below to keep the fields consistent.
    ''' </summary>
    Private Sub txt_Straat_Enter(sender As Object, e As EventArgs) Handles txt_Straat.Enter
        Try
            ' Fase and ErBnaam are shared by every handler in this form, so each Enter handler
            ' clears them first. Without this, values left by earlier code would still be set if
            ' this handler's error path runs.
            Fase = 0
            ErBnaam = ""

            ' SelectAll is posted rather than called at once. During Enter, a mouse click that
            ' moved focus here has not been processed yet, and that click would then place the
            ' caret and drop the selection. BeginInvoke queues the call on the form's message
            ' queue, so it runs after the pending focus and mouse messages.
            BeginInvoke(New Action(Sub()
                                       ' The lambda runs later on the UI thread, outside this Try
                                       ' block. An exception thrown by SelectAll is therefore not
                                       ' caught here and never reaches ErPres.
                                       txt_Straat.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ' Each handler writes its own name into ErModule right before calling ErPres, so the
            ' stored text shows which control's Enter handler failed. Keep the string in step with
            ' the handler name if the handler is renamed.
            ErModule = "Emp-frm_WerkNemer-txt_Straat_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for txt_VoorVoegsel. Only the control that is selected and the ErModule text
    ''' differ.
    ''' </summary>
    Private Sub txt_VoorVoegsel_Enter(sender As Object, e As EventArgs) Handles txt_VoorVoegsel.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_VoorVoegsel.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_VoorVoegsel_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' With the full text selected on entry, the first key typed into txt_HuisNummer replaces the
    ''' earlier entry as a whole instead of being inserted at the caret.
    ''' </summary>
    Private Sub txt_HuisNummer_Enter(sender As Object, e As EventArgs) Handles txt_HuisNummer.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_HuisNummer.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_HuisNummer_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txt_PlaatsNaam_Enter(sender As Object, e As EventArgs) Handles txt_PlaatsNaam.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_PlaatsNaam.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_PlaatsNaam_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' For a ComboBox, SelectAll selects the text in the editable part of the box. It does not
    ''' change which list item is selected, so entering cbo_Woonland leaves its current choice in
    ''' place.
    ''' </summary>
    Private Sub cbo_Woonland_Enter(sender As Object, e As EventArgs) Handles cbo_Woonland.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       cbo_Woonland.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cbo_Woonland_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern. No validation happens on entry; only the selection is set.
    ''' </summary>
    Private Sub txt_Email_Enter(sender As Object, e As EventArgs) Handles txt_Email.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_Email.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Email_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The same deferred selection applies whether txt_TelefoonNummer is reached by Tab or by a
    ''' click.
    ''' </summary>
    Private Sub txt_TelefoonNummer_Enter(sender As Object, e As EventArgs) Handles txt_TelefoonNummer.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_TelefoonNummer.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_TelefoonNummer_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' BeginInvoke needs the form's window handle. Enter can only fire for a control on a shown
    ''' form, so the handle already exists when this posts its action.
    ''' </summary>
    Private Sub cbo_Nationaliteit_Enter(sender As Object, e As EventArgs) Handles cbo_Nationaliteit.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       cbo_Nationaliteit.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cbo_Nationaliteit_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for txt_IdentiteitsBewijs. Its selection is also made after the focus messages
    ''' have been processed.
    ''' </summary>
    Private Sub txt_IdentiteitsBewijs_Enter(sender As Object, e As EventArgs) Handles txt_IdentiteitsBewijs.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_IdentiteitsBewijs.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_IdentiteitsBewijs_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Combo box handler. As with cbo_Woonland, only the editable text is selected and the chosen
    ''' item stays as it is.
    ''' </summary>
    Private Sub cbo_BurgerlijkeStaat_Enter(sender As Object, e As EventArgs) Handles cbo_BurgerlijkeStaat.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       cbo_BurgerlijkeStaat.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cbo_BurgerlijkeStaat_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same combo box pattern for cbo_MV.
    ''' </summary>
    Private Sub cbo_MV_Enter(sender As Object, e As EventArgs) Handles cbo_MV.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       cbo_MV.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cbo_MV_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for txt_Beroep.
    ''' </summary>
    Private Sub txt_Beroep_Enter(sender As Object, e As EventArgs) Handles txt_Beroep.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_Beroep.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Beroep_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same combo box pattern for cbo_Afdeling.
    ''' </summary>
    Private Sub cbo_Afdeling_Enter(sender As Object, e As EventArgs) Handles cbo_Afdeling.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       cbo_Afdeling.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-cbo_Afdeling_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' txt_BGOmschrijving and txt_BGWaarde below form a pair, and each of them follows the same
    ''' Enter pattern on its own.
    ''' </summary>
    Private Sub txt_BGOmschrijving_Enter(sender As Object, e As EventArgs) Handles txt_BGOmschrijving.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_BGOmschrijving.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_BGOmschrijving_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Selecting the whole value on entry means a typed number replaces the old one instead of
    ''' being appended to it.
    ''' </summary>
    Private Sub txt_BGWaarde_Enter(sender As Object, e As EventArgs) Handles txt_BGWaarde.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_BGWaarde.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_BGWaarde_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' txt_Boodschap and txt_BoodschapSlip each have their own handler, with identical behaviour
    ''' apart from the control and the ErModule text.
    ''' </summary>
    Private Sub txt_Boodschap_Enter(sender As Object, e As EventArgs) Handles txt_Boodschap.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_Boodschap.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Boodschap_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for txt_BoodschapSlip.
    ''' </summary>
    Private Sub txt_BoodschapSlip_Enter(sender As Object, e As EventArgs) Handles txt_BoodschapSlip.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_BoodschapSlip.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_BoodschapSlip_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Start of the Levensloop group of handlers (Begunstigde, Bic, Omschrijving, Woonplaats). Each
    ''' one resets the shared state and selects its own box.
    ''' </summary>
    Private Sub txt_LevensloopBegunstigde_Enter(sender As Object, e As EventArgs) Handles txt_LevensloopBegunstigde.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_LevensloopBegunstigde.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_LevensloopBegunstigde_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Whatever text txt_LevensloopBic holds when it is entered, whether typed by the user or set
    ''' from code, is selected as a whole, so typing replaces all of it.
    ''' </summary>
    Private Sub txt_LevensloopBic_Enter(sender As Object, e As EventArgs) Handles txt_LevensloopBic.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_LevensloopBic.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_LevensloopBic_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for txt_LevensloopOmschrijving.
    ''' </summary>
    Private Sub txt_LevensloopOmschrijving_Enter(sender As Object, e As EventArgs) Handles txt_LevensloopOmschrijving.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_LevensloopOmschrijving.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_LevensloopOmschrijving_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Last of the Levensloop group. Its ErModule text is the string set just below, which is what
    ''' ErPres gets to see for this handler.
    ''' </summary>
    Private Sub txt_LevensloopWoonplaats_Enter(sender As Object, e As EventArgs) Handles txt_LevensloopWoonplaats.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_LevensloopWoonplaats.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_LevensloopWoonplaats"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Start of the Netto1, Netto2 and Netto3 groups. Each group has Begunstigde, Omschrijving and
    ''' Woonplaats handlers, and unlike the Levensloop and Reserve groups it has no Bic handler
    ''' here.
    ''' </summary>
    Private Sub txt_Netto1Begunstigde_Enter(sender As Object, e As EventArgs) Handles txt_Netto1Begunstigde.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_Netto1Begunstigde.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto1Begunstigde_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for txt_Netto1Omschrijving.
    ''' </summary>
    Private Sub txt_Netto1Omschrijving_Enter(sender As Object, e As EventArgs) Handles txt_Netto1Omschrijving.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_Netto1Omschrijving.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto1Omschrijving_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for txt_Netto1Woonplaats.
    ''' </summary>
    Private Sub txt_Netto1Woonplaats_Enter(sender As Object, e As EventArgs) Handles txt_Netto1Woonplaats.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_Netto1Woonplaats.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto1Woonplaats_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Netto2 group, which repeats the Netto1 handlers with its own control names and ErModule
    ''' strings.
    ''' </summary>
    Private Sub txt_Netto2Begunstigde_Enter(sender As Object, e As EventArgs) Handles txt_Netto2Begunstigde.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_Netto2Begunstigde.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto2Begunstigde_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Netto2Omschrijving_Enter(sender As Object, e As EventArgs) Handles txt_Netto2Omschrijving.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_Netto2Omschrijving.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto2Omschrijving_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Netto2Woonplaats_Enter(sender As Object, e As EventArgs) Handles txt_Netto2Woonplaats.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_Netto2Woonplaats.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto2Woonplaats_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Netto3 group. It has the same three handlers as Netto1 and Netto2.
    ''' </summary>
    Private Sub txt_Netto3Begunstigde_Enter(sender As Object, e As EventArgs) Handles txt_Netto3Begunstigde.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_Netto3Begunstigde.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto3Begunstigde_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Netto3Omschrijving_Enter(sender As Object, e As EventArgs) Handles txt_Netto3Omschrijving.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_Netto3Omschrijving.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto3Omschrijving_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Netto3Woonplaats_Enter(sender As Object, e As EventArgs) Handles txt_Netto3Woonplaats.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_Netto3Woonplaats.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_Netto3Woonplaats_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Start of the Reserve group. Like the Levensloop group, it includes a Bic box along with
    ''' Begunstigde, Omschrijving and Woonplaats.
    ''' </summary>
    Private Sub txt_ReserveBegunstigde_Enter(sender As Object, e As EventArgs) Handles txt_ReserveBegunstigde.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_ReserveBegunstigde.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_ReserveBegunstigde_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for txt_ReserveBic. Any code already in the box is selected as a whole on
    ''' entry.
    ''' </summary>
    Private Sub txt_ReserveBic_Enter(sender As Object, e As EventArgs) Handles txt_ReserveBic.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_ReserveBic.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_ReserveBic_Enter"
            ErPres()
        End Try
    End Sub

    Private Sub txt_ReserveOmschrijving_Enter(sender As Object, e As EventArgs) Handles txt_ReserveOmschrijving.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_ReserveOmschrijving.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_ReserveOmschrijving_Enter"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Last Enter handler in the file, following the same reset, deferred SelectAll and
    ''' ErModule/ErPres sequence.
    ''' </summary>
    Private Sub txt_ReserveWoonplaats_Enter(sender As Object, e As EventArgs) Handles txt_ReserveWoonplaats.Enter
        Try
            Fase = 0
            ErBnaam = ""

            BeginInvoke(New Action(Sub()
                                       txt_ReserveWoonplaats.SelectAll()
                                   End Sub))
        Catch ex As Exception
            ErModule = "Emp-frm_WerkNemer-txt_ReserveWoonplaats_Enter"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Fills controlTo from a lookup on IbanNummer and writes only when the lookup returns exactly
    ''' 8 characters. For example, a result of 8 characters is copied into controlTo.Text, while a
    ''' result of 11 characters or an empty string fails the test and controlTo keeps its current
    ''' text. Nothing is returned, so the caller sees the outcome only through controlTo.
    ''' </summary>
    Private Sub GetBicNummer(ByVal IbanNummer As String, ByVal controlTo As TextBox)
        ' This initial empty value is never read. The assignment from the lookup replaces it, and
        ' if the lookup throws, the Catch block does not use it.
        Dim IbanBicNummer As String = ""
        Try
            ' Cleared for the same reason as in the Enter handlers, before the lookup has a chance
            ' to fail.
            Fase = 0
            ErBnaam = ""

            ' If GetBicNummer returns Nothing, the Length check above throws a
            ' NullReferenceException. The Catch turns that into an ErPres call, and controlTo is
            ' left unchanged.
            IbanBicNummer = bicNummers.GetBicNummer(IbanNummer)
            ' Exactly 8 is the only length accepted. BIC codes may also be 11 characters long, and
            ' a result of that length is not written by this method.
            If IbanBicNummer.Length = 8 Then
                controlTo.Text = IbanBicNummer
            End If
        Catch ex As Exception
            ' A failure in the lookup or in setting controlTo.Text lands here. The TextBox then
            ' keeps whatever text it had before the call.
            ErModule = "Emp-frm_WerkNemer-GetBicNummer"
            ErPres()
        End Try
    End Sub
End Class
