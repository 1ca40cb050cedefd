''' <summary>
''' Shows any data source (DataTable, list …) in a read-only grid; ShowMessage.DebugTable opens it.
''' </summary>
Public Class frmDebugTable
    Inherits Form

    Private ReadOnly dgvData As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                                                       .AllowUserToDeleteRows = False}

    Public Sub New()
        Text = "Debug: Tabelle"
        Size = New Size(800, 500)
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(dgvData)
    End Sub

    Public Property Datasource As Object
        Get
            Return dgvData.DataSource
        End Get
        Set(value As Object)
            dgvData.DataSource = value
        End Set
    End Property
End Class
