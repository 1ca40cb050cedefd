' Edits a company's Abteilung rows in a grid, each with a name and a colour stored as an ARGB
' integer. ReloadForm fetches the rows for CompanyId, binds them and paints each colour cell. The
' user edits rows in place, picks colours through cdColor on entering the colour column, or marks
' rows deleted. All changes stay in prv_dtData until tscmdSave_Click writes them out and reloads.
' SetFormReloading and ATFormReloading gate the toolbar and keep reload-time cell changes from
' enabling Save, and closing with pending changes asks to save first.
Imports Base
Imports Base.Extensions
Imports Base.ShowMessage
Imports Dalvifen.Extensions
Imports Chronos.Query.Mitarbeiter

Public Class frmAbteilung
    ''' <summary>
    ''' Grid column positions: intFarbe holds the raw ARGB integer and Farbe only shows it as a cell
    ''' colour.
    ''' </summary>
    Private Enum enDG
        ID
        Name
        intFarbe
        Farbe
    End Enum
    ''' <summary>
    ''' The bound table; its HasChanges drives the Save button and the prompt on closing.
    ''' </summary>
    Private WithEvents prv_dtData As DataTable

#Region "Form-Events"
    ''' <summary>
    ''' With no pending changes the form closes without asking; Yes saves first and Cancel keeps the
    ''' form open.
    ''' </summary>
    Private Sub frmAbteilung_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If prv_dtData.HasChanges Then
            Select Case ShowMessage.SaveChanges
                Case DialogResult.Yes
                    tscmdSave_Click(sender, New System.EventArgs)
                Case DialogResult.No
                    'We do nothing
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If

    End Sub

    Private Sub frmAbteilung_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.tsHeader.BackColor = ColorTable.Background.Form_Light
        Me.BackColor = ColorTable.Background.Form_Light
        Me.ssFooter.BackColor = ColorTable.Background.Form_Light

        Me.CompanyIDLabel = Me.tslblFirmaID

    End Sub
    ''' <summary>
    ''' Refresh paints the form before the load, and with AutoGenerateColumns off only the grid's
    ''' predefined columns appear.
    ''' </summary>
    Private Sub frmAbteilung_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Refresh()

        Me.dgAbteilung.AutoGenerateColumns = False
        ReloadForm()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        'Wenn ESC-Taste gedrückt, schließt das Formular
        If keyData = Keys.Escape Then
            ' While a cell is being edited, Escape only drops that edit and leaves the form open.
            If Not Me.dgAbteilung.IsCurrentCellInEditMode Then
                Me.Close()
            Else
                Me.dgAbteilung.CancelEdit()
                Me.dgAbteilung.EndEdit()
            End If
            'markiere, dass wir die Taste schon behandelt haben
            Return True
        Else
            Return False
        End If
    End Function
#End Region
#Region "Sub Form"
    Private Sub ReloadForm()
        Using New WaitCursor()

            SetFormReloading(True)
            Using New RememberDGRow(dgAbteilung)
                prv_dtData = GetAbteilungen(CompanyId)
                ' Defaults fill rows the user adds in the grid: column 0 gets 0, column 1
                ' CompanyId, column 2 an empty string and column 3 a 0, which Save replaces with a
                ' random colour.
                prv_dtData.Columns(0).DefaultValue = 0
                prv_dtData.Columns(1).DefaultValue = CompanyId
                prv_dtData.Columns(2).DefaultValue = ""
                prv_dtData.Columns(3).DefaultValue = 0
                dgAbteilung.DataSource = prv_dtData
                ' Marks the loaded rows unchanged, so HasChanges is False right after a load and
                ' only later edits count.
                prv_dtData.AcceptChanges()



                ' Paints each colour cell from the integer in cell 2: 0 gives white with the text
                ' "keine Farbe", and -65536 gives Color.FromArgb(-65536), opaque red, with no
                ' text; a DBNull cell is left unstyled.
                For I As Integer = 0 To dgAbteilung.Rows.Count - 1
                    With dgAbteilung.Rows.Item(I)

                        If IsDBNull(.Cells(2).Value) = False Then
                            Dim NewColor As Color

                            If CInt(.Cells(2).Value) = 0 Then
                                NewColor = Color.White
                                .Cells(3).Value = "keine Farbe"
                            Else
                                NewColor = Color.FromArgb(CInt(.Cells(2).Value))
                                .Cells(3).Value = ""
                            End If

                            .Cells(3).Style.BackColor = NewColor
                            .Cells(3).Style.SelectionBackColor = NewColor
                        End If

                    End With

                Next
            End Using

            SetFormReloading(False)
        End Using
    End Sub

    ''' <summary>
    ''' With Reloading True the AndAlso never evaluates prv_dtData.HasChanges, so this works before
    ''' any table is loaded; with False, Save is enabled only if edits are pending.
    ''' </summary>
    Private Sub SetFormReloading(ByVal Reloading As Boolean)
        Me.ATFormReloading = Reloading

        Me.tscmdRefresh.Enabled = Not Reloading
        Me.tscmdLoeschen.Enabled = Not Reloading

        Me.tscmdSave.Enabled = (Not Reloading) AndAlso (prv_dtData.HasChanges)

        Me.dgAbteilung.Enabled = Not Reloading
        Me.dgAbteilung.Focus()

        Me.Refresh()
    End Sub
#End Region
#Region "Sub Controles"
    Private Sub tscmdRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub
    Private Sub tscmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tscmdSave.Click
        ' ValidateChildren makes a value still being typed count before the changes are read.
        If Me.dgAbteilung.IsCurrentCellInEditMode Then
            Me.ValidateChildren()
        End If
        Using New WaitCursor()
            SetFormReloading(True)
            Try
                ' Rows are handled by RowState: Added and Modified rows go through SetAbteilung,
                ' Deleted rows through DelAbteilung.
                For Each dr As DataRow In prv_dtData.GetChanges.TryRows
                    'do datatable changes
                    Select Case dr.RowState
                        Case DataRowState.Added, DataRowState.Modified
                            If dr.RowState = DataRowState.Added Then 'Neuer Datensatz
                                ' A new row left at colour 0 gets a random opaque colour, with 0
                                ' to 254 per channel since Next excludes 255; the Static Random is
                                ' created once and reused on later saves.
                                If CInt(dr.Item(3)) = 0 Then
                                    Dim NewColor As Color
                                    Static rnd As New System.Random()
                                    NewColor = Color.FromArgb(255, rnd.Next(0, 255), rnd.Next(0, 255), rnd.Next(0, 255))
                                    dr.Item(3) = NewColor.ToArgb
                                End If
                            End If
                            SetAbteilung(DirectCast(dr.Item(0), Integer), DirectCast(dr.Item(1), Integer), dr.Item(2).ToString, DirectCast(dr.Item(3), Integer))
                        Case DataRowState.Deleted
                            ' A deleted row's current values can't be read, so its ID comes from
                            ' the Original version.
                            DelAbteilung(DirectCast(dr.Item(0, DataRowVersion.Original), Integer))
                    End Select
                Next
                ' The reload replaces the table with stored data and clears its change state.
                ReloadForm()
            Catch ex As Exception
                ShowMessage.Exception(ex, "Fehler beim Speichern der Abteilungen.")
                ' Rows written before the error stay written, while the table drops every pending
                ' edit.
                prv_dtData.RejectChanges()
            End Try
            SetFormReloading(False)
        End Using
    End Sub
    Private Sub tscmdLoeschen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tscmdLoeschen.Click

        If Me.dgAbteilung.CurrentRow Is Nothing Then
            Exit Sub
        End If

        'Abfangen wenn Cursor auf NEUEM Datensatz in unterster Zeile ist...
        'dann kann nicht gelöscht werden --> Exit Sub
        If Me.dgAbteilung.CurrentRow.IsNewRow Then
            Exit Sub
        End If

        ' The bound DataRow is deleted, which the save finds as Deleted.
        Dim row As DataRow = DirectCast(Me.dgAbteilung.CurrentRow.DataBoundItem, DataRowView).Row
        ' Mono's grid would keep a stale current cell, so no cell is current while the row goes.
        Me.dgAbteilung.CurrentCell = Nothing
        row.Delete()
        ' Delete only marks the row; nothing leaves storage until Save, and Refresh before that
        ' brings the row back.
        Me.tscmdSave.Enabled = True


    End Sub

    Private Sub dgAbteilung_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgAbteilung.CellContentClick

    End Sub

    ''' <summary>
    ''' Entering the colour column opens cdColor at once; Cancel leaves the row untouched.
    ''' </summary>
    Private Sub dgAbteilung_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgAbteilung.CellEnter
        Select Case e.ColumnIndex
            Case enDG.Farbe
                If cdColor.ShowDialog(Me) = DialogResult.OK Then

                    Dim mCell As DataGridViewCell = dgAbteilung.CurrentCell
                    mCell.Style.BackColor = cdColor.Color
                    mCell.Style.SelectionBackColor = cdColor.Color
                    ' The ARGB integer goes into the intFarbe cell, while the Farbe cell only
                    ' shows the colour.
                    dgAbteilung.CurrentRow.Cells(enDG.intFarbe).Value = cdColor.Color.ToArgb

                    ' Same rule as ReloadForm: only ARGB 0 is labelled "keine Farbe".
                    If cdColor.Color.ToArgb = 0 Then
                        mCell.Value = "keine Farbe"
                    Else
                        mCell.Value = ""
                    End If

                    Me.tscmdSave.Enabled = True

                    ' Ending the DataRowView edit commits the value to the DataRow, so HasChanges
                    ' and GetChanges see it.
                    If dgAbteilung.CurrentRow IsNot Nothing AndAlso TypeOf dgAbteilung.CurrentRow.DataBoundItem Is DataRowView Then
                        DirectCast(dgAbteilung.CurrentRow.DataBoundItem, DataRowView).EndEdit()
                    End If
                End If
        End Select
    End Sub

    Private Sub dgAbteilung_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgAbteilung.CurrentCellDirtyStateChanged

        ' User edits enable Save, but cell writes made during ReloadForm do not.
        If (Not Me.ATFormReloading) AndAlso
           (Me.dgAbteilung.IsCurrentCellDirty) Then
            Me.tscmdSave.Enabled = True
        End If

    End Sub
#End Region

End Class
