' Shows a dialog where the user ticks employees of the current company group as mail recipients.
' ReloadForm loads the member list, adds an integer Checked column set to 0, binds it sorted by
' surname, applies the search filter and then re-ticks rows whose ID matches a preset recipient.
' Cell clicks and the menu items change the Checked cells of the grid rows. GetEmpfaengerListe
' then reads Checked from every table row, filtered or not, and builds a receiver table. A preset
' assigned to _dtEmpfaenger after Load takes effect only when ReloadForm runs again.
Imports Base.Extensions

Public Class frmEmpfaengerAuswahl

#Region "Declarations"

  Private dtMA As DataTable
  Private bIsCancelled As Boolean = True

#End Region

#Region "Properties"

  Private prv_dtEmpfaenger As DataTable = New DataTable
  Public Property _dtEmpfaenger() As DataTable
    Get
      Return prv_dtEmpfaenger
    End Get
    Set(ByVal value As DataTable)
      prv_dtEmpfaenger = value
    End Set
  End Property

  Private prv_FirmaID As Integer = CurrentUser.CompanyID
  Public Property _FirmaID() As Integer
    Get
      Return prv_FirmaID
    End Get
    Set(ByVal value As Integer)
      prv_FirmaID = value
    End Set
  End Property

  Private prv_TurnusID As Integer = 0
  Public Property _TurnusID() As Integer
    Get
      Return prv_TurnusID
    End Get
    Set(ByVal value As Integer)
      prv_TurnusID = value
    End Set
  End Property

#End Region

#Region "Enumerations"

  ''' <summary>
  ''' Values are grid column positions, so Cells(enDG.Checked) addresses column 1; the order must
  ''' match the grid's column order.
  ''' </summary>
  Enum enDG As Integer
    ID
    Checked
    Nachname
    Vorname
    Funktion
    Abteilung
    Betrieb
  End Enum

#End Region

#Region "Methods"

  Private Sub SetEmpfaenger()


    ' Clearing first leaves only preset recipients ticked; both loops cover only grid rows visible
    ' under the current search filter.
    miUnselectAll_Click(Me, New EventArgs)

    If prv_dtEmpfaenger.Rows.Count > 0 Then
      For Each rowEmpfaenger As DataRow In prv_dtEmpfaenger.Rows
        For Each rowDataGrid As DataGridViewRow In dgMitarbeiter.Rows
          ' Each recipient's column 2 is compared with the grid ID cell, so every recipient scans
          ' all grid rows.
          If CInt(rowDataGrid.Cells(enDG.ID).Value) = CInt(rowEmpfaenger(2)) Then
            rowDataGrid.Cells(enDG.Checked).Value = 1
          End If
        Next
      Next
    End If
  End Sub

#End Region

#Region "Events"

  Private Sub frmEmpfaengerAuswahl_Load(sender As Object, e As EventArgs) Handles Me.Load
    Me.BackColor = Base.ColorTable.Background.Form_Light

    tsEmpfaenger.BackColor = Base.ColorTable.Background.Form_Light

    If Not Chronos.Settings.Settings.Companys(CurrentUser.CompanyID).ActivateDepartments Then
      dgMitarbeiter.Columns(enDG.Abteilung).Visible = False
    End If

    dgMitarbeiter.AutoGenerateColumns = False

    ReloadForm()
  End Sub

  Private Sub SortRows()
    Dim strPattern As String = tstxtSearch.Text.ReplaceEscapeChars
    ' Prefix match on each listed column, so typing "Mü" keeps a row whose Nachname is "Müller".
    dtMA.DefaultView.RowFilter = String.Format("Nachname LIKE '{0}%' OR Vorname LIKE '{0}%' OR f_Name LIKE '{0}%' OR Funktion LIKE '{0}%' OR Abteilung LIKE '{0}%'", strPattern)
  End Sub

#End Region

#Region "Functions"

  Public Sub ReloadForm()


    dtMA = Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetMemberList_FG(CurrentUser.CompanyGroupNr)
    ' DefaultValue applies only to rows added later, so the loop below sets existing rows
    ' explicitly; Checked is the last column, hence the Count - 1 index.
    dtMA.Columns.Add("Checked", GetType(Integer)).DefaultValue = 0

    For Each row As DataRow In dtMA.Rows
      row.Item(dtMA.Columns.Count - 1) = 0
    Next

    dtMA.DefaultView.Sort = "Nachname asc"

    Using New RememberDGRow(Me.dgMitarbeiter)
      dgMitarbeiter.DataSource = dtMA
    End Using

    SortRows()

    Me.SetEmpfaenger()


  End Sub

  Public Function GetEmpfaengerListe() As DataTable

    Dim dt As DataTable = NewDT.Mail.GetMailReceivers

    For Each rowMA As DataRow In dtMA.Rows


      ' Rows never clicked may still hold DBNull, which is turned into 0 before CInt.
      If IsDBNull(rowMA(dtMA.Columns.Count - 1)) Then
        rowMA(dtMA.Columns.Count - 1) = 0
      End If

      If CInt(rowMA(dtMA.Columns.Count - 1)) = 1 Then
        ' Passes columns 1, 4 and 5 of each ticked member row.
        NewDT.Mail.GetMailReceivers_AddRow(dt, CInt(rowMA.Item(1)), rowMA(4).ToString, rowMA(5).ToString)
      End If
    Next

    Return dt
  End Function

  Private Sub dgMitarbeiter_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMitarbeiter.CellClick
    ' Index -1 means a header cell was clicked, which does not toggle anything.
    If e.ColumnIndex <> -1 AndAlso e.RowIndex <> -1 Then


      If IsDBNull(dgMitarbeiter.Rows(e.RowIndex).Cells(enDG.Checked).Value) Then
        dgMitarbeiter.Rows(e.RowIndex).Cells(enDG.Checked).Value = 1
      Else
        ' Otherwise (value + 1) Mod 2 flips 0 to 1 and 1 to 0, and EndEdit commits the new value
        ' to the bound row.
        dgMitarbeiter.Rows(e.RowIndex).Cells(enDG.Checked).Value = (CInt(dgMitarbeiter.CurrentRow.Cells(enDG.Checked).Value) + 1) Mod 2
      End If

      dgMitarbeiter.EndEdit()
    End If

  End Sub

  Private Sub dgMitarbeiter_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMitarbeiter.CellContentClick

  End Sub

  Private Sub tscmdOK_Click(sender As Object, e As EventArgs) Handles tscmdOK.Click
    ' In a dialog shown with ShowDialog, setting DialogResult closes the form and returns this
    ' result.
    Me.DialogResult = [DialogResult].OK
  End Sub

  Private Sub tscmdCancel_Click(sender As Object, e As EventArgs) Handles tscmdCancel.Click
    Me.DialogResult = [DialogResult].Cancel
  End Sub

  Private Sub miSelectAll_Click(sender As Object, e As EventArgs) Handles miSelectAll.Click
    dgMitarbeiter.EndEdit()

    For Each row As DataGridViewRow In dgMitarbeiter.Rows
      row.Cells(enDG.Checked).Value = 1
    Next
  End Sub

  Private Sub miUnselectAll_Click(sender As Object, e As EventArgs) Handles miUnselectAll.Click
    dgMitarbeiter.EndEdit()

    For Each row As DataGridViewRow In dgMitarbeiter.Rows
      row.Cells(enDG.Checked).Value = 0
    Next
  End Sub

  Private Sub miInvertSelectAll_Click(sender As Object, e As EventArgs) Handles miInvertSelectAll.Click
    ' Commits any pending edit first; (value + 1) Mod 2 then flips each visible row.
    dgMitarbeiter.EndEdit()

    For Each row As DataGridViewRow In dgMitarbeiter.Rows
      row.Cells(enDG.Checked).Value = (CInt(row.Cells(enDG.Checked).Value) + 1) Mod 2
    Next
  End Sub

  Private Sub tstxtSearch_Click(sender As Object, e As EventArgs) Handles tstxtSearch.Click
  End Sub

  Private Sub tstxtSearch_TextChanged(sender As Object, e As EventArgs) Handles tstxtSearch.TextChanged
    ' Every keystroke reapplies the row filter.
    SortRows()
  End Sub

  Private Sub dgMitarbeiter_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMitarbeiter.CellDoubleClick
    If e.RowIndex < 0 Then Exit Sub

    Select Case e.ColumnIndex
      ' Copies the clicked value into the search box, whose TextChanged handler filters the list
      ' by it.
      Case enDG.Funktion, enDG.Abteilung, enDG.Betrieb

        tstxtSearch.Text = dgMitarbeiter.CurrentCell.Value.ToString
    End Select

  End Sub

#End Region

End Class
