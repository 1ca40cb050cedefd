Option Strict On
Option Explicit On
Option Infer Off
Imports System.ComponentModel
Imports Base.DB
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports Chronos.TimePlanner.Data
Imports DRATEREX

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmDienstplanV2
    Inherits ATFormEx

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Friend WithEvents miExport As ToolStripDropDownButton
    Friend WithEvents miExportCSV As ToolStripMenuItem
    Friend WithEvents miSplitDevRep As ToolStripSeparator
    Friend WithEvents miPlanZylTurAbw As ToolStripMenuItem
    Friend WithEvents miDelZylTurAbw As ToolStripMenuItem
    ''' <summary>
    ''' Fully qualified because the imported System.Threading namespace also has a Timer class, so
    ''' the bare name would be ambiguous. This Timer raises Tick on the UI thread, so its handler
    ''' can touch controls without Invoke.
    ''' </summary>
    Friend WithEvents tReloadForm As System.Windows.Forms.Timer
    Friend WithEvents tlpPresentationModeHeader As TableLayoutPanel
    Friend WithEvents lblPresentationModeTimeFrame As Label
    Friend WithEvents picLogo As PictureBox
    Friend WithEvents ssPresentationsFooter As StatusStrip
    Friend WithEvents tspbReloadForm As ToolStripProgressBar
    Friend WithEvents tsPlannerDisplayMenu As ToolStrip
    Friend WithEvents tscmdActivatePlannerDisplay As ToolStripButton
    Friend WithEvents tslblPlannerInfo As ToolStripStatusLabel
    Friend WithEvents tscmdBurgermenu As ToolStripDropDownButton
    Friend WithEvents miDeactivatePlannerDisplay As ToolStripMenuItem
    Friend WithEvents miToggleRefreshProgressbar As ToolStripMenuItem
    Friend WithEvents miAutoResizePlannerDisplay As ToolStripMenuItem
    Friend WithEvents miToggleTouchButtons As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents miZoomIn As ToolStripMenuItem
    Friend WithEvents miZoomOut As ToolStripMenuItem
    Friend WithEvents miResetZoom As ToolStripMenuItem
    Friend WithEvents tsDienstplanDisplay As ToolStrip
    Friend WithEvents cmdDisplayKWBack As ToolStripButton
    Friend WithEvents lblPresentationModeHeaderLabel As ToolStripLabel
    Friend WithEvents cmdDisplayKWForward As ToolStripButton
    Friend WithEvents tsAutoCheckDR As ToolStripMenuItem
    Friend WithEvents mickMemosForeColor As ToolStripMenuItem
    Friend WithEvents miEchtzeit As ToolStripMenuItem
    Friend WithEvents mickShowEchtzeitStatus As ToolStripMenuItem
    Friend WithEvents miEchtzeitSplitter As ToolStripSeparator
    Friend WithEvents ZoomControl As TrackBar
    Friend WithEvents tlpZoom As TableLayoutPanel
    Friend WithEvents lblZoom As Label

#Region "Constants / Variables"

    ''' <summary>
    ''' List containing Sum Filter items
    ''' </summary>
    Private ReadOnly SumItems As BindingList(Of SumItem)

    ''' <summary>
    ''' Contains the number of sales per hour for the current week
    ''' </summary>
    Private prv_SalesPerHour As Dictionary(Of DateTime, Integer)

    ''' <summary>
    ''' Contains Header labels and information
    ''' </summary>
    Friend ColumnHeaders As List(Of ColumnHeaderInfo)

    ''' <summary>
    ''' GruppeID (Unit) of the currently loaded Planner's Unit
    ''' </summary>
    Friend CompanyGroupID As Integer

    ''' <summary>
    ''' Last row index to proof whether user uses the mouse when scrolling via GetSelectedCellRangeList
    ''' </summary>
    Private OldAutoScrollRow As Integer

    ''' <summary>
    ''' DataTable containing the list of functions.
    ''' </summary>
    Private ReadOnly dtFunktionen As DataTable

    ''' <summary>
    ''' Istgründe - In the future the IstGruende dictionary should only be pulled ONCE from database and then reused.
    '''               PlanerStatus Soll/Ist overview is shared across all modules, the reason types have to be the same.
    ''' </summary>
    Public IstGruende As Dictionary(Of Enums.GrundID, IstGrund)

    ''' <summary>
    ''' List of Jobs (all jobs from the database)
    ''' </summary>
    Public JobList As JobCollection

    ''' <summary>
    ''' List of Jobs (all jobs of the Job Group (e.g. Dienstplan, Abwesenheit, Präsenz)
    ''' </summary>
    Private JobListCompanyGroup As JobCollection

    ''' <summary>
    ''' Nachtdienst System Tables
    ''' </summary>
    Private dtNachtdienste As DataTable

    ''' <summary>
    ''' List of departments
    ''' </summary>
    Private ReadOnly dtDepartments As DataTable

    ''' <summary>
    ''' Is Abteilungsmodus activated?
    ''' <para>If it is activated there will be one line more for each member per week/day in the grid for the department turns</para>
    ''' </summary>
    Private ReadOnly DeptActivated As Boolean

    ''' <summary>
    ''' A Private Const, so the value is fixed at compile time and cannot be changed at run time.
    ''' </summary>
    Private Const DGLabelsHeight As Integer = 40

    ''' <summary>
    ''' En- and disable moving of ModeInfo panel.
    ''' </summary>
    Private MoveDisplayanzeige As Base.MoveFormHelper

    ''' <summary>
    ''' ReadOnly, so it can only be set in a constructor or an initializer. Later code can read this
    ''' ID but never reassign it.
    ''' </summary>
    Private ReadOnly SchoolVacJobID As Integer ' JobID for school vacation
    ''' <summary>
    ''' Unlike the job ID above, this table is not ReadOnly, so it may be replaced after
    ''' construction.
    ''' </summary>
    Private dtSchoolVac As DataTable

#End Region

#Region "Neu"

    ''' <summary>
    ''' Object of the Cell the Cursor is currently hovering over
    ''' </summary>
    ''' <remarks></remarks>
    Private HoveredCell As DataGridViewCell

#End Region

#Region "Data"

    Private cData As TimePlanner.Data.Company

#End Region

#Region "Zoom"

#End Region


#Region "Busy & Empty"

    ''' <summary>
    ''' Busy from the start until Shown clears it, so the handlers the designer's settings raise
    ''' (e.g. the zoom slider) skip.
    ''' </summary>
    Private prv_IsBusy As Boolean = True

#End Region

#Region "Presentation Mode"

    Private prv_ShowPresentationModeReloadIndicators As Boolean
    Private prv_ShowTouchButtons As Boolean

    ''' <summary>
    ''' A Boolean that defaults to False, so the form starts outside presentation mode until this is
    ''' set.
    ''' </summary>
    Private prv_PresentationMode As Boolean

    ''' <summary>
    ''' Like the day start below, this is 0 until assigned, so the two values give no usable day
    ''' range before they are loaded.
    ''' </summary>
    Private prv_DayEnd As Integer

    Private prv_DayStart As Integer

    ''' <summary>
    ''' Reference type, so it is Nothing until assigned. Reading Count or iterating it before then
    ''' throws a NullReferenceException.
    ''' </summary>
    Private prv_DayNoon As List(Of Integer)

    Private prv_FirmengruppeID As Integer

    ''' <summary>
    ''' Set in the constructor; the context menu then checks each entry per employee.
    ''' </summary>
    Private prv_EditRights As Boolean

    Private prv_IsMaskAbsences As Boolean

    ''' <summary>
    ''' Color is a structure, so this starts as Color.Empty until a colour is assigned.
    ''' </summary>
    Private prv_MemofieldsForeColor As Color

    ''' <summary>
    ''' Not declared WithEvents, so Handles clauses cannot bind to this scroll bar. Its events need
    ''' AddHandler, and a replacement instance must be wired again by hand.
    ''' </summary>
    Private sb As VScrollBar

    ''' <summary>
    ''' Schriftart für die Wochentageüberschriften in der Planeransicht
    ''' </summary>
    Private ReadOnly HeaderLabelFont As Font

    ''' <summary>
    ''' Nothing until a header label has been recorded, so any comparison with it has to allow for
    ''' Nothing.
    ''' </summary>
    Private PrevHeaderLabel As Label

#End Region

#Region "Nachtdienst"

    ''' <summary>
    ''' Not WithEvents and Nothing until a form is created. Its events need AddHandler, and callers
    ''' must check for Nothing.
    ''' </summary>
    Private Nachtdienst As frmNachtdienst

#End Region

#Region "Weekly Worktime"

#End Region

End Class
