Imports Base
Imports Chronos.Query.Nachtdienst.mdlQuery_Nachtdienst

''' <summary>
''' Verwaltung › Nachtdienst: wann der Betrieb Nachtdienst hat. Nie, täglich oder nach Schema
''' (Gruppen, die einander reihum ablösen: ab dem Beginn der Gruppe 1 hat jede Gruppe je
''' "Tage je Dienst" Tage, der Betrieb gehört zur eigenen Gruppe), dazu einzelne Tage von Hand.
''' IsNachtdienst beantwortet das für einen Tag; Nachtdienstliste und Dienstplan nutzen dafür eine
''' Instanz, die nicht angezeigt wird.
''' </summary>
Public Class frmNachtdienst

#Region "Daten"
    Private prv_ID As Integer
    Private prv_Type As NachtdienstType = NachtdienstType.Never
    Private prv_Beginn As Date = Now.Date
    Private prv_MyGrp As Integer = 1
    Private prv_MaxGrp As Integer = 1
    Private prv_AmountDays As Integer = 1
    ' DiffDays, WDTag, WDTagSo und WECombine bearbeitet dieses Fenster nicht; sie werden so
    ' gespeichert, wie sie gelesen wurden.
    Private prv_DiffDays, prv_WDTag, prv_WDTagSo, prv_WECombine As Integer
    Private ReadOnly prv_Manuell As New List(Of Date)
#End Region

    Public Sub New(companyId As Integer)
        InitializeComponent()
        Me.CompanyId = companyId
        LoadData()
    End Sub

    ''' <summary>
    ''' True, wenn der Betrieb an day Nachtdienst hat: ein von Hand eingetragener Tag, jeder Tag bei
    ''' "Täglich", bei "Schema" die Tage der eigenen Gruppe.
    ''' </summary>
    Public Function IsNachtdienst(day As Date) As Boolean
        If prv_Manuell.Contains(day.Date) Then Return True
        Select Case prv_Type
            Case NachtdienstType.Daily
                Return True
            Case NachtdienstType.Scheme
                If prv_MaxGrp < 1 OrElse prv_AmountDays < 1 OrElse prv_MyGrp < 1 Then Return False
                Dim turn = CLng(Math.Floor((day.Date - prv_Beginn.Date).Days / prv_AmountDays))
                Dim grp = ((turn Mod prv_MaxGrp) + prv_MaxGrp) Mod prv_MaxGrp + 1
                Return grp = prv_MyGrp
            Case Else
                Return False
        End Select
    End Function

    Private Sub LoadData()
        Dim dt = GetNachtdienst(CompanyId)
        If dt.Rows.Count > 0 Then
            Dim r = dt.Rows(0)
            Dim num = Function(c As enGetNachtdienst) If(IsDBNull(r(c)), 0, CInt(r(c)))
            prv_ID = num(enGetNachtdienst.ID)
            prv_Type = CType(num(enGetNachtdienst.NachtdienstType), NachtdienstType)
            If Not IsDBNull(r(enGetNachtdienst.Beginn)) Then prv_Beginn = CDate(r(enGetNachtdienst.Beginn))
            prv_MyGrp = num(enGetNachtdienst.MyGrp)
            prv_MaxGrp = num(enGetNachtdienst.MaxGrp)
            prv_AmountDays = num(enGetNachtdienst.AmountDays)
            prv_DiffDays = num(enGetNachtdienst.DiffDays)
            prv_WDTag = num(enGetNachtdienst.WDTag)
            prv_WDTagSo = num(enGetNachtdienst.WDTagSo)
            prv_WECombine = num(enGetNachtdienst.WECombine)
        End If
        prv_Manuell.Clear()
        For Each r As DataRow In GetNDManuell(CompanyId).Rows
            prv_Manuell.Add(CDate(r(enGetNDManuell.Datum)).Date)
        Next
    End Sub

#Region "Fenster"
    Private Sub frmNachtdienst_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.tsHeader.BackColor = ColorTable.Background.Form_Light
        Me.BackColor = ColorTable.Background.Form_Light
        Me.CompanyIDLabel = Me.tslblFirmaID
        Me.ATFormReloading = True
        cbType.DisplayMember = "Desc"
        cbType.ValueMember = "ID"
        cbType.DataSource = NachtdienstType.Never.ToDataTable
        ShowData()
    End Sub

    Private Sub ShowData()
        Me.ATFormReloading = True
        cbType.SelectedValue = CInt(prv_Type)
        dtpBeginn.Value = prv_Beginn
        nudMaxGrp.Value = Math.Max(1, Math.Min(nudMaxGrp.Maximum, prv_MaxGrp))
        nudMyGrp.Maximum = nudMaxGrp.Value
        nudMyGrp.Value = Math.Max(1, Math.Min(nudMyGrp.Maximum, prv_MyGrp))
        nudAmountDays.Value = Math.Max(1, Math.Min(nudAmountDays.Maximum, prv_AmountDays))
        lbManuell.Items.Clear()
        For Each d In prv_Manuell.OrderBy(Function(x) x)
            lbManuell.Items.Add(d.ToString("ddd, dd.MM.yyyy"))
        Next
        Me.ATFormReloading = False
        ReadControls()
    End Sub

    ''' <summary>Übernimmt die Eingaben und zeigt die Nachtdienste im Kalender.</summary>
    Private Sub ReadControls()
        If Me.ATFormReloading OrElse Not Me.IsHandleCreated Then Exit Sub
        prv_Type = CType(CInt(cbType.SelectedValue), NachtdienstType)
        prv_Beginn = dtpBeginn.Value.Date
        prv_MaxGrp = CInt(nudMaxGrp.Value)
        nudMyGrp.Maximum = nudMaxGrp.Value
        prv_MyGrp = CInt(nudMyGrp.Value)
        prv_AmountDays = CInt(nudAmountDays.Value)
        gbSchema.Enabled = prv_Type = NachtdienstType.Scheme
        Dim first = mcPreview.GetDisplayRange(False).Start
        mcPreview.BoldedDates = Enumerable.Range(0, 93).Select(Function(i) first.AddDays(i)).Where(AddressOf IsNachtdienst).ToArray
    End Sub

    Private Sub Eingabe_Changed(sender As Object, e As EventArgs) Handles cbType.SelectedIndexChanged, dtpBeginn.ValueChanged, nudMaxGrp.ValueChanged, nudMyGrp.ValueChanged, nudAmountDays.ValueChanged, mcPreview.DateChanged
        ReadControls()
    End Sub
#End Region

#Region "Befehle"
    Private Sub cmdAddManuell_Click(sender As Object, e As EventArgs) Handles cmdAddManuell.Click
        If Not prv_Manuell.Contains(dtpManuell.Value.Date) Then prv_Manuell.Add(dtpManuell.Value.Date)
        ShowData()
    End Sub

    Private Sub cmdDelManuell_Click(sender As Object, e As EventArgs) Handles cmdDelManuell.Click
        If lbManuell.SelectedIndex < 0 Then Exit Sub
        prv_Manuell.Remove(prv_Manuell.OrderBy(Function(x) x).ElementAt(lbManuell.SelectedIndex))
        ShowData()
    End Sub

    Private Sub tscmdSave_Click(sender As Object, e As EventArgs) Handles tscmdSave.Click
        ReadControls()
        Try
            SetNachtdienst(prv_ID, CompanyId, prv_Type, prv_Beginn, prv_MyGrp, prv_MaxGrp, prv_AmountDays, prv_DiffDays, prv_WDTag, prv_WDTagSo, prv_WECombine)
            ' Von Hand eingetragene Tage: alle als in Bearbeitung markieren, die behaltenen neu
            ' speichern, die übrigen löschen lassen.
            If prv_Manuell.Count = 0 Then
                DelNDManuell(CompanyId)
            Else
                SetNDManuell_EditModeON(CompanyId)
                For Each d In prv_Manuell
                    SetNDManuell(CompanyId, d)
                Next
                SetNDManuell_EditModeOFF(CompanyId)
            End If
        Catch ex As Exception
            ShowMessage.ShowMessage.Exception(ex, "Fehler beim Speichern der Nachtdienst-Einstellungen.")
        End Try
        LoadData()
        ShowData()
    End Sub
#End Region

End Class
