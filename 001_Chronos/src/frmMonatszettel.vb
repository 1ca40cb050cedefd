Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Globalization.CultureInfo
Imports System.Threading
Imports Chronos.Std
Imports DRATEREX
Imports MySql.Data.MySqlClient
Imports Rtf

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMonatszettel : Inherits ATFormEx

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' The Finally block makes sure the base class still disposes itself even if disposing the
		' component container throws.
		Try
			' Components are released only on an explicit Dispose call (disposing is True), not
			' during finalization, and only if the designer actually created a container.
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	''' <summary>
	''' These Friend WithEvents fields hold the form's labels, menu items, buttons, grid and grid
	''' columns, so handlers declared with Handles clauses on them are wired automatically.
	''' </summary>
	Friend WithEvents lblNDValue As Label
	Friend WithEvents lblNDValueDesc As Label
	Friend WithEvents lblBDValueDesc As Label
	Friend WithEvents lblBDValue As Label
	Friend WithEvents lblNDValueDesc2 As Label
	Friend WithEvents lblBDValueDesc2 As Label
	Friend WithEvents miEditFees As ToolStripMenuItem
	Friend WithEvents tscmdPrint As ToolStripSplitButton
	Friend WithEvents miBuchungslistendruck As ToolStripMenuItem
	''' <summary>
	''' These column fields are Friend, so other code in the same assembly can refer to them
	''' directly by name.
	''' </summary>
	Friend WithEvents cID As DataGridViewTextBoxColumn
	Friend WithEvents cMinAnz As DataGridViewTextBoxColumn
	Friend WithEvents cName As DataGridViewTextBoxColumn
	Friend WithEvents cValue As DataGridViewTextBoxColumn
	Friend WithEvents dgBuchungen As DataGridView
	Friend WithEvents miNewPageAfterSignature As ToolStripMenuItem
	Friend WithEvents mickComment As ToolStripMenuItem
	Friend WithEvents mickShowOverflowRow As ToolStripMenuItem
	Friend WithEvents mickBuchungen As ToolStripMenuItem
	Friend WithEvents miPrintFooterTimeStamp As ToolStripMenuItem
	Friend WithEvents miAddManCorr As ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
	Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
	Friend WithEvents miShowManCorr As ToolStripMenuItem
	Friend WithEvents radUntilYesterday As RadioButton
	Friend WithEvents cKonto As DataGridViewTextBoxColumn
	Friend WithEvents cUebertrag As DataGridViewTextBoxColumn
	Friend WithEvents cIst As DataGridViewTextBoxColumn
	Friend WithEvents cSaldo As DataGridViewTextBoxColumn
	Friend WithEvents cBuchungen As DataGridViewTextBoxColumn
	Friend WithEvents mickWarnEmptyDays As ToolStripMenuItem
	Friend WithEvents miExport As ToolStripDropDownButton
	Friend WithEvents miExportCSV As ToolStripMenuItem
	Friend WithEvents mickSumWoche As ToolStripMenuItem
	Friend WithEvents cKW As DataGridViewTextBoxColumn
	Friend WithEvents cTagesdatum As DataGridViewTextBoxColumn
	Friend WithEvents cDayFull As DataGridViewTextBoxColumn
	Friend WithEvents cSollZeiten As DataGridViewTextBoxColumn
	Friend WithEvents cSollZeit As DataGridViewTextBoxColumn
	Friend WithEvents cISTZeiten As DataGridViewTextBoxColumn
	Friend WithEvents cRealTimes As DataGridViewTextBoxColumn
	Friend WithEvents cISTZeit As DataGridViewTextBoxColumn
	Friend WithEvents cDiff As DataGridViewTextBoxColumn
	Friend WithEvents cDiff2 As DataGridViewTextBoxColumn
	Friend WithEvents cDiffNeg As DataGridViewTextBoxColumn
	Friend WithEvents cDiffPos As DataGridViewTextBoxColumn
	Friend WithEvents cVacPerDay As DataGridViewTextBoxColumn
	Friend WithEvents cND As DataGridViewTextBoxColumn
	Friend WithEvents cKorrWarn As DataGridViewTextBoxColumn
	Friend WithEvents cComment As DataGridViewTextBoxColumn
	Friend WithEvents cWochSum As DataGridViewTextBoxColumn
	Friend WithEvents cStatus As DataGridViewTextBoxColumn

#Region "Properties/Members"
	''' <summary>
	''' This table is Nothing until code assigns it, so any reader of it must run after it has been
	''' filled.
	''' </summary>
	Private dtZeittafel As DataTable

#Region "Block internal sum members"
#End Region


#Region "Form state properties"

	''' <summary>
	''' A Boolean field starts as False in Visual Basic, so this right is off until code explicitly
	''' sets it.
	''' </summary>
	Private prv_EditRights As Boolean
	''' <summary>
	''' This flag also starts as False and stays off unless code sets it.
	''' </summary>
	Private prv_EditFees As Boolean
#End Region


#Region "Print"

#Region "Print Setup"
	''' <summary>
	''' This text is the signature line on the printout, so any change to it appears on every
	''' printed timesheet.
	''' </summary>
	Private Const SignatureText As String = "Ich habe die Angaben gelesen, und bestätige mit meiner Unterschrift: ____________________"

	''' <summary>
	''' These Single fields start at 0 and keep their value for as long as the form lives, so a new
	''' measurement pass has to reset them.
	''' </summary>
	Private TotalWidthPage1 As Single
	Private TotalHeightPage1 As Single
	''' <summary>
	''' The four GridPrinter fields are Nothing until they are created, so print code has to assign
	''' each one before using it.
	''' </summary>
	Private gpKonten As GridPrinter
	Private gpZT As GridPrinter
	Private gpND As GridPrinter
	Private gpBuchungen As GridPrinter

	''' <summary>
	''' This starts at 0 and, as a form field, carries over from one print job to the next unless it
	''' is reset.
	''' </summary>
	Private PageNumber As Integer
	''' <summary>
	''' This flag persists between print runs like PageNumber, so it starts as False only on the
	''' first print.
	''' </summary>
	Private SignaturePrinted As Boolean

	''' <summary>
	''' This flag also keeps its value across print jobs and starts as False.
	''' </summary>
	Private NDDaysPrinted As Boolean


#End Region

#End Region


#End Region

End Class
