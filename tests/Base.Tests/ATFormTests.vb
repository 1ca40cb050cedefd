Imports Xunit

' The forms of the program set ATFormReloading while they fill their controls; their change
' handlers return early then (frmAbteilung, frmMitarbeiter …). Needs a display (xvfb-run).
Public Class ATFormTests

    Private Class frmFilter : Inherits ATForm
        Friend ReadOnly cbFilter As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Friend ReadOnly tsHeader As New ToolStrip With {.Dock = DockStyle.Top}
        Friend FilterRuns As Integer

        Public Sub New()
            Controls.Add(cbFilter)
            Controls.Add(tsHeader)
            AddHandler cbFilter.SelectedIndexChanged, Sub()
                                                          If ATFormReloading Then Return
                                                          FilterRuns += 1
                                                      End Sub
        End Sub

        Friend Sub ReloadForm()
            ATFormReloading = True
            Try
                cbFilter.Items.Clear()
                cbFilter.Items.AddRange({"Alle", "Aktiv", "Archiv"})
                cbFilter.SelectedIndex = 0
            Finally
                ATFormReloading = False
            End Try
        End Sub
    End Class

    <Fact>
    Public Sub ChangeHandlersSkipWhileTheFormReloads()
        Using frm As New frmFilter With {.Text = "Abteilungen verwalten"}
            ' Values set before the form is shown (designer, Load) do not run the handlers either.
            frm.cbFilter.Items.AddRange({"Alle", "Aktiv"})
            frm.cbFilter.SelectedIndex = 0
            AddHandler frm.Load, Sub() frm.cbFilter.SelectedIndex = 1
            frm.Show()
            Assert.Equal(0, frm.FilterRuns)
            frm.ReloadForm()
            Assert.Equal(0, frm.FilterRuns)
            frm.cbFilter.SelectedIndex = 2
            Assert.Equal(1, frm.FilterRuns)
        End Using
    End Sub

    ' The title bar shows Image and Text above the form's own docked tool strip; NoSysButtons (the
    ' roster's presentation mode) hides the buttons, the next FormStyle brings them back.
    <Fact>
    Public Sub TitleBarShowsImageAndTextAboveTheFormsToolStrip()
        Using frm As New frmFilter With {.Text = "Abteilungen verwalten", .Image = New Bitmap(16, 16), .FormStyle = ATForm.ATFormBorderStyle.ToolWindow}
            frm.Show()
            Dim header = frm.Controls.OfType(Of FormBorderPanel.FormBorderPanel).Single
            Assert.Equal(frm.Padding.Top, header.Top)
            Assert.Equal(header.Bottom, frm.tsHeader.Top)
            Assert.Contains(header.Controls.OfType(Of Label), Function(l) l.Text = "Abteilungen verwalten")
            Assert.Contains(header.Controls.OfType(Of PictureBox), Function(p) p.Visible AndAlso p.Image Is frm.Image)
            Dim closeButton = header.Controls.OfType(Of FormBorderButton.FormBorderButton).Single(Function(b) b.DisplaySymbol = FormBorderButton.FormBorderButton.DisplaySymbolType.Close)
            Assert.True(closeButton.Visible)

            frm.FormStyle = ATForm.ATFormBorderStyle.NoSysButtons
            Assert.False(closeButton.Visible)
            frm.FormStyle = ATForm.ATFormBorderStyle.Resizeable
            Assert.True(closeButton.Visible)
            closeButton.PerformClick()
            Assert.False(frm.Visible)
        End Using
    End Sub
End Class
