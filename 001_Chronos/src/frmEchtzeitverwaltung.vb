' Declares the designer-managed part of a form built on ATFormEx. It holds grid columns for
' unallocated entries and per-grid state: sortable binding lists for import, filtered import,
' anomaly and unallocated records, plus a busy flag and an autosize flag for each grid. Dispose
' frees the designer's component container, then always passes disposal on to the base form.
#Region "Imports"

Imports System.Drawing.Printing
Imports Base
Imports Base.Constant
Imports Chronos.Query.Terminal.mdlQuery_Terminal
Imports Rtf.DGVExport
Imports Chronos.ZeitHelper

#End Region 'Imports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmEchtzeitverwaltung
    Inherits ATFormEx

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form is disposed even if disposing the container
        ' throws.
        Try
            ' Components are released only on explicit disposal, and only if a container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' WithEvents lets event handlers attach to these columns through Handles clauses.
    ''' </summary>
    Friend WithEvents cZeitstempelUnallocated As DataGridViewTextBoxColumn
    Friend WithEvents cKoGeUnallocated As DataGridViewTextBoxColumn
    Friend WithEvents cStatusUnallocated As DataGridViewTextBoxColumn

#Region "Fields"

    Private myJobs As JobCollection

    Private myPostOperations As PostOperations 'class for update commands

    Private RundungsToolTip As String

    Private TabImportPrefix As String
    Private TabAnomalienPrefix As String
    Private TabUnallocatedPrefix As String

    Private DGImpCols_IsAutosized As Boolean
    Private DGUnaCols_IsAutosized As Boolean
    Private DGAnoCols_IsAutosized As Boolean

    Private ImportData As SortableBindingList(Of EchtzeitImport)
    Private ImportFilterData As SortableBindingList(Of EchtzeitImport)
    Private AnomaliesData As SortableBindingList(Of EchtzeitAnomalie)
    Private UnallocatedData As SortableBindingList(Of EchtzeitUnallocated)

    Private fSubForm_A As frmZeitterminalEdit

    Private prv_TabImportIsBusy As Boolean
    Private prv_TabAnomaliesIsBusy As Boolean
    Private prv_TabUnallocatedIsBusy As Boolean

    Private intOldRow_A As Integer

    Private SubformShown As Boolean

#End Region 'Fields

End Class
