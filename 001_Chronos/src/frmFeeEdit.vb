Imports Chronos.Query.Nachtdienst.mdlQuery_Nachtdienst

''' <summary>
''' Monatszettel › Gebühren bearbeiten: die Anzahl je Gebühr- und Zuschlagsgruppe eines Mitarbeiters
''' an einem Tag (dtpDate). SomethingSaved sagt dem Aufrufer, ob er neu laden muss.
''' </summary>
Public Class frmFeeEdit

    Private prv_dtFees As DataTable
    Private prv_SomethingSaved As Boolean = False

    Public ReadOnly Property SomethingSaved As Boolean
        Get
            Return prv_SomethingSaved
        End Get
    End Property

    Private Sub frmFeeEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Base.ColorTable.Background.Form_Light
        Me.Text = "Gebühren bearbeiten: " & Username
        dgFees.AutoGenerateColumns = False
        prv_dtFees = GetFeeValues(CompanyId, UserID, dtpDate.Value.Date)
        dgFees.DataSource = prv_dtFees
    End Sub

    ''' <summary>
    ''' A count above 0 is written (new or changed row); a count of 0 deletes the existing row.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        dgFees.EndEdit()
        BindingContext(prv_dtFees).EndCurrentEdit()
        Try
            For Each dr As DataRow In prv_dtFees.Rows
                If dr.RowState <> DataRowState.Modified Then Continue For
                Dim id As Integer = CInt(dr(enGetFeeValues.gmID))
                Dim anzahl As Integer = CInt(dr(enGetFeeValues.Anzahl))
                If anzahl > 0 Then
                    SetFeeValue(id, CInt(dr(enGetFeeValues.gID)), UserID, dtpDate.Value.Date, anzahl)
                ElseIf id > 0 Then
                    DelFeeValue(id)
                Else
                    Continue For
                End If
                prv_SomethingSaved = True
            Next
        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Exception(ex, "Fehler beim Speichern der Gebühren.")
            Exit Sub
        End Try
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
