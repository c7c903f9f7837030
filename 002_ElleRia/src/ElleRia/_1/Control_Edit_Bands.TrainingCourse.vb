' Handles two user actions on a WPF user control. When the course-type combo box changes, one
' handler rewrites the labels, visibility and text of a fixed set of course fields, then calls
' Chargement_Facultatif with an argument chosen for that type. When the add command fires, the
' other handler appends an entry to cbb_NbreBloc as long as bandCount is under the limit, refills
' the entry fields with fixed i.amo values, calls RechargerNumeroBloc and selects the new entry.
' Both handlers work on the same controls. Any exception is sent to EcrireLog and is not passed on
' to the caller.
Imports System.Windows.Threading
Imports System.Windows.Automation
Imports System.Windows.Automation.Peers
Imports System.Windows.Automation.Provider

Namespace ElleRia._1
Partial Public Class Control_Edit_Bands
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' bandCount is the count the band limit is checked against. Ajouter_Bande adds a band only while it
    ''' is below 500.
    ''' </summary>
    Private bandCount As Integer

#Region "CHARGER LES DONNEES"


    ''' <summary>
    ''' Selection-changed handler whose choice rests only on cbs_Formation.SelectedIndex, so it
    ''' reads neither of its parameters. Indices 0 to 7 each rewrite the same group of controls. Any
    ''' other index, including -1 when the selection is cleared, matches no branch: the layout stays
    ''' as it was and Chargement_Facultatif is not called. Every branch empties the Text of the
    ''' editable fields it touches, so switching course type discards what the user had typed there.
    ''' </summary>
    Private Sub Formation(ByVal e As Object, ByVal [as] As System.Windows.Controls.SelectionChangedEventArgs)
        Try
            ' Index 0 shows the course-content, trainee-count, hours and modules groups, each with
            ' its own label text, and hides the content-module label, combo and pol control.
            If cbs_Formation.SelectedIndex = 0 Then
                ContenuFormation.Content = i.amo(690597639)
                ContenuFormation.Visibility = Windows.Visibility.Visible
                cbContenuFormation.Visibility = Windows.Visibility.Visible
                cbContenuFormation.Text = String.Empty
                NbreStagiaire.Visibility = Windows.Visibility.Visible
                Libelle_NbreStagiaire.Content = i.amo(690597435)
                Libelle_NbreStagiaire.Visibility = Windows.Visibility.Visible
                cbm_NbreStagiaire.Visibility = Windows.Visibility.Visible
                cbm_NbreStagiaire.Text = String.Empty
                pol_NbreStagiaire.Visibility = Windows.Visibility.Visible
                Libelle_NbreHeureFormation.Content = i.amo(690597418)
                Libelle_NbreHeureFormation.Visibility = Windows.Visibility.Visible
                NbreHeureFormation.Visibility = Windows.Visibility.Visible
                NbreHeureFormation.Text = String.Empty
                pol_NbreHeureFormation.Visibility = Windows.Visibility.Visible
                Libelle_Modules.Content = i.amo(690597403)
                Libelle_Modules.Visibility = Windows.Visibility.Visible
                cbm_Modules.Visibility = Windows.Visibility.Visible
                cbm_Modules.Text = String.Empty
                pol_VolumeHoraire.Visibility = Windows.Visibility.Visible
                Libelle_ContenuModule.Content = String.Empty
                Libelle_ContenuModule.Visibility = Windows.Visibility.Hidden
                cbContenuModule.Visibility = Windows.Visibility.Hidden
                cbContenuModule.Text = String.Empty
                pol_contenuModule.Visibility = Windows.Visibility.Hidden
                ' Each branch calls Chargement_Facultatif only after its layout is in place, with
                ' an argument picked per branch. Branches 1 and 2 pass the same argument.
                Chargement_Facultatif(i.amo(690595985))

            ElseIf cbs_Formation.SelectedIndex = 1 Then
                ContenuFormation.Content = i.amo(690597639)
                ContenuFormation.Visibility = Windows.Visibility.Visible
                cbContenuFormation.Visibility = Windows.Visibility.Visible
                cbContenuFormation.Text = String.Empty
                NbreStagiaire.Visibility = Windows.Visibility.Visible
                Libelle_NbreStagiaire.Content = i.amo(690597435)
                Libelle_NbreStagiaire.Visibility = Windows.Visibility.Visible
                cbm_NbreStagiaire.Visibility = Windows.Visibility.Visible
                cbm_NbreStagiaire.Text = String.Empty
                pol_NbreStagiaire.Visibility = Windows.Visibility.Visible
                Libelle_NbreHeureFormation.Content = i.amo(690597418)
                Libelle_NbreHeureFormation.Visibility = Windows.Visibility.Visible
                NbreHeureFormation.Visibility = Windows.Visibility.Visible
                NbreHeureFormation.Text = String.Empty
                pol_NbreHeureFormation.Visibility = Windows.Visibility.Visible
                Libelle_Modules.Content = String.Empty
                Libelle_Modules.Visibility = Windows.Visibility.Hidden
                cbm_Modules.Visibility = Windows.Visibility.Hidden
                cbm_Modules.Text = String.Empty
                pol_VolumeHoraire.Visibility = Windows.Visibility.Hidden
                Libelle_ContenuModule.Content = String.Empty
                Libelle_ContenuModule.Visibility = Windows.Visibility.Hidden
                cbContenuModule.Visibility = Windows.Visibility.Hidden
                cbContenuModule.Text = String.Empty
                pol_contenuModule.Visibility = Windows.Visibility.Hidden
                Chargement_Facultatif(i.amo(690597729))

            ElseIf cbs_Formation.SelectedIndex = 2 Then
                ContenuFormation.Content = i.amo(690597639)
                ContenuFormation.Visibility = Windows.Visibility.Visible
                cbContenuFormation.Visibility = Windows.Visibility.Visible
                cbContenuFormation.Text = String.Empty
                NbreStagiaire.Visibility = Windows.Visibility.Visible
                Libelle_NbreStagiaire.Content = i.amo(690597435)
                Libelle_NbreStagiaire.Visibility = Windows.Visibility.Visible
                cbm_NbreStagiaire.Visibility = Windows.Visibility.Visible
                cbm_NbreStagiaire.Text = String.Empty
                pol_NbreStagiaire.Visibility = Windows.Visibility.Visible
                Libelle_NbreHeureFormation.Content = i.amo(690597403)
                Libelle_NbreHeureFormation.Visibility = Windows.Visibility.Visible
                NbreHeureFormation.Visibility = Windows.Visibility.Visible
                NbreHeureFormation.Text = String.Empty
                pol_NbreHeureFormation.Visibility = Windows.Visibility.Visible
                Libelle_Modules.Content = String.Empty
                Libelle_Modules.Visibility = Windows.Visibility.Hidden
                cbm_Modules.Visibility = Windows.Visibility.Hidden
                cbm_Modules.Text = String.Empty
                pol_VolumeHoraire.Visibility = Windows.Visibility.Hidden
                Libelle_ContenuModule.Content = String.Empty
                Libelle_ContenuModule.Visibility = Windows.Visibility.Hidden
                cbContenuModule.Visibility = Windows.Visibility.Hidden
                cbContenuModule.Text = String.Empty
                pol_contenuModule.Visibility = Windows.Visibility.Hidden
                Chargement_Facultatif(i.amo(690597729))

            ElseIf cbs_Formation.SelectedIndex = 3 Then
                ContenuFormation.Content = i.amo(690597384)
                ContenuFormation.Visibility = Windows.Visibility.Visible
                cbContenuFormation.Visibility = Windows.Visibility.Visible
                cbContenuFormation.Text = String.Empty
                NbreStagiaire.Visibility = Windows.Visibility.Visible
                Libelle_NbreStagiaire.Content = i.amo(690597384)
                Libelle_NbreStagiaire.Visibility = Windows.Visibility.Visible
                cbm_NbreStagiaire.Visibility = Windows.Visibility.Visible
                cbm_NbreStagiaire.Text = String.Empty
                pol_NbreStagiaire.Visibility = Windows.Visibility.Visible
                Libelle_NbreHeureFormation.Content = String.Empty
                Libelle_NbreHeureFormation.Visibility = Windows.Visibility.Hidden
                NbreHeureFormation.Visibility = Windows.Visibility.Visible
                NbreHeureFormation.Text = String.Empty
                pol_NbreHeureFormation.Visibility = Windows.Visibility.Hidden
                Libelle_Modules.Content = String.Empty
                Libelle_Modules.Visibility = Windows.Visibility.Hidden
                cbm_Modules.Visibility = Windows.Visibility.Hidden
                cbm_Modules.Text = String.Empty
                pol_VolumeHoraire.Visibility = Windows.Visibility.Hidden
                Libelle_ContenuModule.Content = String.Empty
                Libelle_ContenuModule.Visibility = Windows.Visibility.Hidden
                cbContenuModule.Visibility = Windows.Visibility.Hidden
                cbContenuModule.Text = String.Empty
                pol_contenuModule.Visibility = Windows.Visibility.Hidden
                Chargement_Facultatif(i.amo(690597714))

            ElseIf cbs_Formation.SelectedIndex = 4 Then
                ContenuFormation.Content = i.amo(690597382)
                ContenuFormation.Visibility = Windows.Visibility.Visible
                cbContenuFormation.Visibility = Windows.Visibility.Visible
                cbContenuFormation.Text = String.Empty
                NbreStagiaire.Visibility = Windows.Visibility.Visible
                Libelle_NbreStagiaire.Content = i.amo(690597639)
                Libelle_NbreStagiaire.Visibility = Windows.Visibility.Visible
                cbm_NbreStagiaire.Visibility = Windows.Visibility.Visible
                cbm_NbreStagiaire.Text = String.Empty
                pol_NbreStagiaire.Visibility = Windows.Visibility.Visible
                Libelle_NbreHeureFormation.Content = String.Empty
                Libelle_NbreHeureFormation.Visibility = Windows.Visibility.Hidden
                NbreHeureFormation.Visibility = Windows.Visibility.Hidden
                NbreHeureFormation.Text = String.Empty
                pol_NbreHeureFormation.Visibility = Windows.Visibility.Hidden
                Libelle_Modules.Content = String.Empty
                Libelle_Modules.Visibility = Windows.Visibility.Hidden
                cbm_Modules.Visibility = Windows.Visibility.Hidden
                cbm_Modules.Text = String.Empty
                pol_VolumeHoraire.Visibility = Windows.Visibility.Hidden
                Libelle_ContenuModule.Content = String.Empty
                Libelle_ContenuModule.Visibility = Windows.Visibility.Hidden
                cbContenuModule.Visibility = Windows.Visibility.Hidden
                cbContenuModule.Text = String.Empty
                pol_contenuModule.Visibility = Windows.Visibility.Hidden
                Chargement_Facultatif(i.amo(690597698))

            ElseIf cbs_Formation.SelectedIndex = 5 Then
                ContenuFormation.Content = i.amo(690597639)
                ContenuFormation.Visibility = Windows.Visibility.Visible
                cbContenuFormation.Visibility = Windows.Visibility.Visible
                cbContenuFormation.Text = String.Empty
                NbreStagiaire.Visibility = Windows.Visibility.Visible
                Libelle_NbreStagiaire.Content = i.amo(690597639)
                Libelle_NbreStagiaire.Visibility = Windows.Visibility.Visible
                cbm_NbreStagiaire.Visibility = Windows.Visibility.Visible
                cbm_NbreStagiaire.Text = String.Empty
                pol_NbreStagiaire.Visibility = Windows.Visibility.Visible
                Libelle_NbreHeureFormation.Content = i.amo(690597639)
                Libelle_NbreHeureFormation.Visibility = Windows.Visibility.Visible
                NbreHeureFormation.Visibility = Windows.Visibility.Visible
                NbreHeureFormation.Text = String.Empty
                pol_NbreHeureFormation.Visibility = Windows.Visibility.Visible
                Libelle_Modules.Content = i.amo(690597639)
                Libelle_Modules.Visibility = Windows.Visibility.Visible
                cbm_Modules.Visibility = Windows.Visibility.Visible
                cbm_Modules.Text = String.Empty
                pol_VolumeHoraire.Visibility = Windows.Visibility.Visible
                Libelle_ContenuModule.Content = i.amo(690597639)
                Libelle_ContenuModule.Visibility = Windows.Visibility.Visible
                cbContenuModule.Visibility = Windows.Visibility.Visible
                cbContenuModule.Text = String.Empty
                pol_contenuModule.Visibility = Windows.Visibility.Visible
                Chargement_Facultatif(i.amo(690597683))

            ElseIf cbs_Formation.SelectedIndex = 6 Then
                ContenuFormation.Content = i.amo(690597639)
                ContenuFormation.Visibility = Windows.Visibility.Visible
                cbContenuFormation.Visibility = Windows.Visibility.Visible
                cbContenuFormation.Text = String.Empty
                NbreStagiaire.Visibility = Windows.Visibility.Visible
                Libelle_NbreStagiaire.Content = i.amo(690597435)
                Libelle_NbreStagiaire.Visibility = Windows.Visibility.Visible
                cbm_NbreStagiaire.Visibility = Windows.Visibility.Visible
                cbm_NbreStagiaire.Text = String.Empty
                pol_NbreStagiaire.Visibility = Windows.Visibility.Visible
                Libelle_NbreHeureFormation.Content = i.amo(690597418)
                Libelle_NbreHeureFormation.Visibility = Windows.Visibility.Visible
                NbreHeureFormation.Visibility = Windows.Visibility.Visible
                NbreHeureFormation.Text = String.Empty
                pol_NbreHeureFormation.Visibility = Windows.Visibility.Visible
                Libelle_Modules.Content = i.amo(690597403)
                Libelle_Modules.Visibility = Windows.Visibility.Visible
                cbm_Modules.Visibility = Windows.Visibility.Visible
                cbm_Modules.Text = String.Empty
                pol_VolumeHoraire.Visibility = Windows.Visibility.Visible
                Libelle_ContenuModule.Content = i.amo(690597435)
                Libelle_ContenuModule.Visibility = Windows.Visibility.Visible
                cbContenuModule.Visibility = Windows.Visibility.Visible
                cbContenuModule.Text = String.Empty
                pol_contenuModule.Visibility = Windows.Visibility.Visible
                Chargement_Facultatif(i.amo(690595970))
            ElseIf cbs_Formation.SelectedIndex = 7 Then
                ContenuFormation.Content = i.amo(690597639)
                ContenuFormation.Visibility = Windows.Visibility.Visible
                cbContenuFormation.Visibility = Windows.Visibility.Visible
                cbContenuFormation.Text = String.Empty
                NbreStagiaire.Visibility = Windows.Visibility.Visible
                Libelle_NbreStagiaire.Content = i.amo(690597435)
                Libelle_NbreStagiaire.Visibility = Windows.Visibility.Visible
                cbm_NbreStagiaire.Visibility = Windows.Visibility.Visible
                cbm_NbreStagiaire.Text = String.Empty
                pol_NbreStagiaire.Visibility = Windows.Visibility.Visible
                Libelle_NbreHeureFormation.Content = i.amo(690597418)
                Libelle_NbreHeureFormation.Visibility = Windows.Visibility.Visible
                NbreHeureFormation.Visibility = Windows.Visibility.Visible
                NbreHeureFormation.Text = String.Empty
                pol_NbreHeureFormation.Visibility = Windows.Visibility.Visible
                Libelle_Modules.Content = i.amo(690597403)
                Libelle_Modules.Visibility = Windows.Visibility.Visible
                cbm_Modules.Visibility = Windows.Visibility.Visible
                cbm_Modules.Text = String.Empty
                pol_VolumeHoraire.Visibility = Windows.Visibility.Visible
                Libelle_ContenuModule.Content = i.amo(690597616)
                Libelle_ContenuModule.Visibility = Windows.Visibility.Visible
                cbContenuModule.Visibility = Windows.Visibility.Visible
                cbContenuModule.Text = String.Empty
                pol_contenuModule.Visibility = Windows.Visibility.Visible
                Chargement_Facultatif(i.amo(690596036))
            End If
        Catch ex As Exception
            ' The log entry is the message framed by two i.amo strings, followed by ex.ToString,
            ' which adds the exception type and stack trace. Nothing is rethrown. A failure part
            ' way through a branch leaves the controls already set in their new state and the
            ' others in their old one.
            EcrireLog(i.amo(690599782) & ex.Message & i.amo(690599759) & ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Click handler that adds one entry to cbb_NbreBloc, resets the entry fields to fixed i.amo
    ''' values, calls RechargerNumeroBloc and leaves the added entry selected.
    ''' </summary>
    Private Sub Ajouter_Bande(sender As Object, e As System.Windows.RoutedEventArgs)
        Try


            ' The call without arguments runs before the limit test, so the comparison reads
            ' bandCount as it stands once this call returns.
            CompteurEnregistrement()
            ' A band is added only while bandCount is below 500. At 500 or above, the else branch shows
            ' a message and nothing is added or cleared.
            If bandCount < 500 Then
                ' Items.Add puts the entry at the end of the list, the same position the Count - 1
                ' selection further down picks. For example, with 3 items beforehand the new one
                ' sits at index 3, Count becomes 4, and 4 - 1 selects it.
                cbb_NbreBloc.Items.Add(i.amo(690599374))
                cbb_NbreBloc.Text = String.Empty
                cbb_NbreBloc.SelectedIndex = 0
                ' This overload runs while index 0 is selected. That is the new entry only when
                ' the list was empty before the Add.
                CompteurEnregistrement(i.amo(690599751))
                cbnumeroblocfonctionnel.SelectedIndex = 0

                ' cbb_NbreBloc.Text and cbnumeroblocfonctionnel.Text are each assigned several
                ' times in this block. The assignments further down overwrite the earlier ones, so
                ' the earlier values are not what remains once the block finishes.
                cbnumeroblocfonctionnel.Text = i.amo(690599358)
                cbContenuFormation.Text = i.amo(690599358)
                ' These fields all receive the same i.amo value, so the form is reset to one
                ' shared text rather than emptied.
                cbm_NbreStagiaire.Text = i.amo(690599391)
                NbreHeureFormation.Text = i.amo(690599391)
                cbm_Modules.Text = i.amo(690599391)
                cbb_NbreBloc.Text = i.amo(690599391)
                cbContenuModule.Text = i.amo(690599391)
                NbreStagiaire.Text = i.amo(690599391)
                pol_NbreStagiaire.Text = i.amo(690599391)
                cbContenuFormation.SelectedIndex = 0


                pol_contenuModule.Text = i.amo(690599391)
                pbb_nbrehorairepaire.Text = i.amo(690599391)
                cbAutresModules.Text = i.amo(690599391)

                cbMatiere.Text = i.amo(690599391)
                Me.pb_Contenue_contenueModule.Text = i.amo(690599391)

                cbDescriptifContenue.Text = i.amo(690599391)
                ' These two assignments are the last ones made to the block combos, so their text
                ' is what stays, unless the later selection or RechargerNumeroBloc changes it.
                cbb_NbreBloc.Text = i.amo(690597600)
                cbnumeroblocfonctionnel.Text = i.amo(690597600)

                ' The start and end time fields get two different fixed values, not the shared
                ' reset text.
                timestartformation.Text = i.amo(690599336)
                timeEndformation.Text = i.amo(690599331)

                ' RechargerNumeroBloc runs after all the field resets and before the final
                ' selection and clear. Anything it sets on cbb_NbreBloc or cbnumeroblocfonctionnel
                ' can therefore still be replaced by the next lines.
                RechargerNumeroBloc()
                cbm_NbreStagiaire.SelectedItem = String.Empty
                cbb_NbreBloc.Focus()
                ' The index is Count - 1, the last entry. If the list were empty at this point,
                ' Items.Item(-1) would throw, and the Catch would log the exception.
                cbb_NbreBloc.SelectedItem = cbb_NbreBloc.Items.Item(cbb_NbreBloc.Items.Count - 1)
                ' Clearing comes last, so cbnumeroblocfonctionnel has no items when the handler
                ' returns, whatever was loaded into it earlier in this call.
                cbnumeroblocfonctionnel.Items.Clear()
            Else
                ' Once the limit is reached, only a message box appears. The list, the counter
                ' call with a string argument and the fields are all left untouched.
                MsgBox(i.amo(690599322))
            End If
        Catch ex As Exception
            ' Logs the same way as Formation. An exception raised after the Add leaves the
            ' appended entry in cbb_NbreBloc, even though the fields after the failing line were
            ' never reset.
            EcrireLog(i.amo(690599782) & ex.Message & i.amo(690599759) & ex.ToString)
        Finally

        End Try
    End Sub

#End Region
End Class
End Namespace
