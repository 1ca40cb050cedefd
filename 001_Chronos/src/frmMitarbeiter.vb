' Declares the designer-side half of the employee form, which derives from ATFormEx: its menu
' items, filter toolbar and grid columns, plus private fields for the employee list, sort state,
' per-row permission flags and printing. Dispose releases the designer component container and
' then always hands off to the base form's cleanup.
Imports System.ComponentModel
Imports ATCore.ATDatabase
Imports ATCore.ATDateAndTime
Imports ATCore.ATFiles
Imports Base
Imports Chronos.ModMain
Imports Datapharm.Portable
Imports Datapharm.Portable.ControlHelper
Imports Datapharm.Portable.Controls.DataGridView
Imports Datapharm.Portable.Settings
Imports MySql.Data.MySqlClient
Imports Rpt_Abwesenheit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMitarbeiter
    Inherits ATFormEx

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure MyBase.Dispose still runs even if disposing the component
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing = True), not
            ' on the finalizer path. It is skipped when it is Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents miTurnus As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents miAnwesenheit As ToolStripMenuItem
    Friend WithEvents miAbwesenheit As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents tscmdZeitterminal As ToolStripMenuItem
    Friend WithEvents miMonatszettel As ToolStripMenuItem
    Friend WithEvents miImport As ToolStripDropDownButton
    Friend WithEvents miImportFromSolvodex As ToolStripMenuItem
    Friend WithEvents tsFilterActive As ToolStrip
    Friend WithEvents tslblFilterActive As ToolStripLabel
    Friend WithEvents tscmdDeleteFilter As ToolStripButton
    Friend WithEvents filterSeparator As ToolStripSeparator
    Friend WithEvents tscmdNewCopyFrom As ToolStripMenuItem
    ''' <summary>
    ''' All of these grid columns are text columns except cIsLockedOut, which is a checkbox column.
    ''' </summary>
    Friend WithEvents cFarbe As DataGridViewTextBoxColumn
    Friend WithEvents cTitel As DataGridViewTextBoxColumn
    Friend WithEvents cNachname As DataGridViewTextBoxColumn
    Friend WithEvents cVorname As DataGridViewTextBoxColumn
    Friend WithEvents cAbteilung As DataGridViewTextBoxColumn
    Friend WithEvents cFunktion As DataGridViewTextBoxColumn
    Friend WithEvents cTaetigkeit As DataGridViewTextBoxColumn
    Friend WithEvents cEintritt As DataGridViewTextBoxColumn
    Friend WithEvents cAustritt As DataGridViewTextBoxColumn
    Friend WithEvents cLastLoginDate As DataGridViewTextBoxColumn
    Friend WithEvents cIsLockedOut As DataGridViewCheckBoxColumn

#Region "Members (Public)"

    Private prv_IsBusy As Boolean

    ''' <summary>
    ''' The employee rows are kept in a SortableBindingList. The sort direction and column index are
    ''' held separately in the two fields below.
    ''' </summary>
    Private Employees As SortableBindingList(Of Employee)
    Private MySortOrder As SortOrder
    Private MySortColumnIndex As Integer
    ''' <summary>
    ''' These four Boolean flags start as False until code assigns them.
    ''' </summary>
    Private CurrentRow_RightViewTurnus As Boolean
    Private CurrentRow_RightEditTurnus As Boolean
    Private CurrentRow_RightViewMonthlyReport As Boolean
    Private CurrentRow_RightEditMonthlyReport As Boolean

#End Region

#Region "Properties"

#End Region

#Region "Printing"

    ' Printer
    Private gpReport As GridPrinter
    ''' <summary>
    ''' Like any Integer field, this starts at 0.
    ''' </summary>
    Private PageNumber As Integer

#End Region

#Region "Members (Private)"

#End Region

End Class
