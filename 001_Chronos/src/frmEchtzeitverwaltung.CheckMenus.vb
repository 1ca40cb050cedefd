' Handles the context-menu and toolbar actions of the real-time management form. These actions
' delete unallocated bookings, commit checkbox edits at once, check or uncheck rows in the import,
' import-filter and anomalies grids, and toggle whether today's anomalies are shown. The check
' handlers set Selected on the bound data objects, not on the cells, and then call EndEdit and
' Refresh so each grid shows the new values. The delete handler works on a copy of UnallocatedData
' and marks the tab busy while it runs. The anomalies toggle saves the choice in the user settings
' and reloads the form, except while a reload is already running.
Imports System.Data.Common
Imports Base.Extensions
Imports Base.ShowMessage
Imports Chronos.Extensions
Imports Chronos.Query
Imports Chronos.Query.ComboBoxBuilder
Imports Chronos.Query.Terminal
Imports Chronos.Query.Terminal.Allocator
Imports Chronos.Query.Terminal.mdlQuery_Terminal


Partial Public Class frmEchtzeitverwaltung
    Inherits ATFormEx

#Region "Fields"

#End Region ' Fields

#Region "Controls"

#Region "Allgemein"

#End Region ' Allgemein

#Region "Toolstrips"

#End Region ' Toolstrips

#End Region ' Controls

#Region "Rechtsklick - Allgemein"

#Region "Unzugeordnet"

    ''' <summary>
    ''' Acts on every entry in UnallocatedData, not only on the highlighted rows, and exits at once
    ''' when that collection is Nothing.
    ''' </summary>
    Private Sub tscmdDelUnallocated_Click(sender As Object, e As EventArgs) Handles tscmdDelUnallocated.Click

        If UnallocatedData Is Nothing Then Exit Sub

        Try

            ' The snapshot is needed because the loop removes entries from UnallocatedData, so it
            ' must not enumerate that collection while changing it.
            Dim AllocationToDelete As New List(Of EchtzeitUnallocated)
            AllocationToDelete.AddRange(UnallocatedData)

            ' An empty snapshot skips the dialog entirely. With 3 entries the question reads
            ' "Ausgewählten Elemente: 3". Button_2 makes "No" the default, so pressing Enter does
            ' not delete.
            If AllocationToDelete.Any AndAlso
               Windows.Forms.DialogResult.Yes = ShowMessage.Question($"Ausgewählten Elemente: {AllocationToDelete.Count}",
                                                                     "Möchten Sie diese jetzt löschen?",
                                                                     Base.MessageButtons.YesNo,
                                                                     Base.MessageDefaultButton.Button_2) Then

                ' The outer Finally always resets this flag, including when the user answers No or
                ' an exception is caught.
                TabUnallocatedIsBusy = True

                Base.AnimationControls.SetText(Me, "Lösche Buchungen...")
                ' Drawing is suspended so the grid is not repainted after each removal. The inner
                ' Finally resumes drawing even if a deletion throws, so the grid never stays
                ' frozen.
                dgUnallocated.SuspendDrawing()

                Try
                    AllocationToDelete.ForEach(Sub(u)
                                                   ' DelEchtzeitBuchung runs before the entry is
                                                   ' removed. If it throws, that entry and all later
                                                   ' ones stay in UnallocatedData, while earlier ones
                                                   ' are already gone.
                                                   Call DelEchtzeitBuchung(u.ID, u.Status)
                                                   Call UnallocatedData.Remove(u)
                                               End Sub)
                Finally
                    dgUnallocated.ResumeDrawing()
                End Try

            End If

        Catch ex As Exception

            Call ShowMessage.Exception(ex, "Fehler beim Löschen der unzugeordneten Buchungen.")

        Finally

            TabUnallocatedIsBusy = False

        End Try

    End Sub

#End Region ' Unzugeordnet

#End Region ' Rechtsklick - Allgemein

#Region "Allgemein"

#Region "DataGridViews"

    ''' <summary>
    ''' A checkbox cell normally commits its value only when the cell loses focus. Calling EndEdit
    ''' as soon as the cell turns dirty writes the new value to the bound object on the click
    ''' itself.
    ''' </summary>
    Private Sub CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) _
        Handles dgImport.CurrentCellDirtyStateChanged, dgImportFilter.CurrentCellDirtyStateChanged, dgAnomalies.CurrentCellDirtyStateChanged

        Dim dg As DataGridView = DirectCast(sender, DataGridView)

        If dg.CurrentCell IsNot Nothing AndAlso
           TypeOf dg.CurrentCell.OwningColumn Is DataGridViewCheckBoxColumn Then
            dg.EndEdit()
        End If

    End Sub

#End Region ' Datagridviews

#End Region ' Allgemein

#Region "Events"

#Region "DataGridView Import Options Menu"

    ''' <summary>
    ''' The values are written to the bound ImportData items. Refresh then repaints the grid so the
    ''' checkboxes match those items.
    ''' </summary>
    Private Sub miCheckAll_Click(sender As Object, e As EventArgs) Handles miCheckAll.Click

        For Each Item In ImportData
            Item.Selected = True
        Next

        dgImport.EndEdit()
        dgImport.Refresh()

    End Sub

    Private Sub miUncheckAll_Click(sender As Object, e As EventArgs) Handles miUncheckAll.Click

        For Each Item In ImportData
            Item.Selected = False
        Next

        dgImport.EndEdit()
        dgImport.Refresh()

    End Sub

    ''' <summary>
    ''' Only rows highlighted in dgImport are changed. The cast assumes every row is bound to an
    ''' EchtzeitImport.
    ''' </summary>
    Private Sub miCheckSelected_Click(sender As Object, e As EventArgs) Handles miCheckSelected.Click

        For Each Selected As DataGridViewRow In dgImport.SelectedRows
            DirectCast(Selected.DataBoundItem, EchtzeitImport).Selected = True
        Next

        dgImport.EndEdit()
        dgImport.Refresh()

    End Sub

    Private Sub miUncheckselected_Click(sender As Object, e As EventArgs) Handles miUncheckselected.Click

        For Each Selected As DataGridViewRow In dgImport.SelectedRows
            DirectCast(Selected.DataBoundItem, EchtzeitImport).Selected = False
        Next

        dgImport.EndEdit()
        dgImport.Refresh()

    End Sub

#End Region ' DataGridView Context Menu

    ''' <summary>
    ''' Same pattern as the import grid, applied to ImportFilterData and dgImportFilter.
    ''' </summary>
    Private Sub miCheckAllFilter_Click(sender As Object, e As EventArgs) Handles miCheckAllFilter.Click

        For Each Item As EchtzeitImport In ImportFilterData
            Item.Selected = True
        Next

        dgImportFilter.EndEdit()
        dgImportFilter.Refresh()

    End Sub

    Private Sub miUncheckAllFilter_Click(sender As Object, e As EventArgs) Handles miUncheckAllFilter.Click

        For Each Item As EchtzeitImport In ImportFilterData
            Item.Selected = False
        Next

        dgImportFilter.EndEdit()
        dgImportFilter.Refresh()

    End Sub

    ''' <summary>
    ''' Same pattern, limited to the rows highlighted in dgImportFilter.
    ''' </summary>
    Private Sub miCheckSelectedFilter_Click(sender As Object, e As EventArgs) Handles miCheckSelectedFilter.Click

        For Each Selected As DataGridViewRow In dgImportFilter.SelectedRows
            DirectCast(Selected.DataBoundItem, EchtzeitImport).Selected = True
        Next

        dgImportFilter.EndEdit()
        dgImportFilter.Refresh()

    End Sub

    Private Sub miUncheckSelectedFilter_Click(sender As Object, e As EventArgs) Handles miUncheckSelectedFilter.Click

        For Each Selected As DataGridViewRow In dgImportFilter.SelectedRows
            DirectCast(Selected.DataBoundItem, EchtzeitImport).Selected = False
        Next

        dgImportFilter.EndEdit()
        dgImportFilter.Refresh()

    End Sub

    ''' <summary>
    ''' Same pattern for the anomalies grid, whose rows are bound to EchtzeitAnomalie items.
    ''' </summary>
    Private Sub miCheckAllA_Click(sender As Object, e As EventArgs) Handles miCheckAllA.Click

        For Each Item As EchtzeitAnomalie In AnomaliesData
            Item.Selected = True
        Next

        dgAnomalies.EndEdit()
        dgAnomalies.Refresh()

    End Sub

    Private Sub miUncheckAllA_Click(sender As Object, e As EventArgs) Handles miUncheckAllA.Click

        For Each Item As EchtzeitAnomalie In AnomaliesData
            Item.Selected = False
        Next

        dgAnomalies.EndEdit()
        dgAnomalies.Refresh()

    End Sub

    ''' <summary>
    ''' Same pattern, limited to the rows highlighted in dgAnomalies.
    ''' </summary>
    Private Sub miCheckSelectedA_Click(sender As Object, e As EventArgs) Handles miCheckSelectedA.Click

        For Each Selected As DataGridViewRow In dgAnomalies.SelectedRows
            DirectCast(Selected.DataBoundItem, EchtzeitAnomalie).Selected = True
        Next

        dgAnomalies.EndEdit()
        dgAnomalies.Refresh()

    End Sub

    Private Sub miUncheckSelectedA_Click(sender As Object, e As EventArgs) Handles miUncheckSelectedA.Click

        For Each Selected As DataGridViewRow In dgAnomalies.SelectedRows
            DirectCast(Selected.DataBoundItem, EchtzeitAnomalie).Selected = False
        Next

        dgAnomalies.EndEdit()
        dgAnomalies.Refresh()

    End Sub

    ''' <summary>
    ''' Only shows a hint. Editing a day is reached by double-clicking its row.
    ''' </summary>
    Private Sub tscmdTagBearbeiten_Click(sender As Object, e As EventArgs) Handles tscmdTagBearbeiten.Click

        ShowMessage.Information("Um genauere Informationen zu dem jeweiligen Tag zu bekommen, " +
                                "bitte auf die jeweilige Zeile einen Doppelklick durchführen.")

    End Sub

    Private Sub mickShowAnomaliesToday_Click(sender As Object, e As EventArgs) Handles mickShowAnomaliesToday.Click

    End Sub

    ''' <summary>
    ''' The image is swapped on every change. Saving and reloading are skipped while ATFormReloading
    ''' is set, so a Checked value assigned during a reload neither overwrites the setting nor
    ''' starts another reload.
    ''' </summary>
    Private Sub mickShowAnomaliesToday_CheckedChanged(sender As Object, e As EventArgs) Handles mickShowAnomaliesToday.CheckedChanged

        If mickShowAnomaliesToday.Checked Then
            mickShowAnomaliesToday.Image = My.Resources.CheckedTrue
        Else
            mickShowAnomaliesToday.Image = My.Resources.CheckedFalse
        End If

        If Not ATFormReloading Then
            CurrentUser.Settings.Echtzeitverwaltung.ShowAnomaliesToday = mickShowAnomaliesToday.Checked
            Call ReloadForm()
        End If

    End Sub

#End Region ' Events

End Class
