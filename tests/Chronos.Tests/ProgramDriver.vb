Imports Xunit

''' <summary>
''' Drives the program as a user does: its start against chronos_test (settings file, connection,
''' edition, main window), the login window, and the message boxes, answered with Ja, OK or Weiter.
''' </summary>
Friend Module ProgramDriver

    ''' <summary>The start of My.Application against the test database, then test; the settings file, which the login's driver switch rewrites, is put back, and the test database is used again.</summary>
    Sub RunProgram(test As Action(Of frmMain))
        Dim shipped = IO.File.ReadAllText(mdlConfig.IniPath)
        Assert.True(mdlConfig.LoadIni())
        Base.Database.ConnStr.ConnStr.DB = "chronos_test"
        Base.Database.Database.Connection = Base.Database.Database.CreateNewConnection()
        CurrentUser.IsLoggedOn = False
        Edition.Load()
        Dim main As New frmMain With {.IsInitialized = True}
        GUI.mdlnterface.MDIParent = main
        Try
            main.Show()
            GUI.mdlnterface.RefreshInterface()
            test(main)
        Finally
            main.Dispose()
            IO.File.WriteAllText(mdlConfig.IniPath, shipped)
            mdlConfig.LoadIni()
            ChronosTestDb.Use()
        End Try
    End Sub

    ''' <summary>Types name and password into the login window and clicks Anmelden; returns the message texts.</summary>
    Function Login(main As frmMain, user As String, password As String) As List(Of String)
        Dim f = main.OpenMDIChild_Once(New frmLogin)
        f.Controls.Find("txtUsername", True).Single.Text = user
        f.Controls.Find("txtPassword", True).Single.Text = password
        Return Messages(Sub() f.Controls.Find("cmdLogin", True).OfType(Of Button).Single.PerformClick())
    End Function

    ''' <summary>The texts of the message boxes shown while action runs; each is answered with Ja, OK or Weiter.</summary>
    Function Messages(action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Answer(Of Base.frmMsgForm)(action, Sub(f)
                                              texts.Add(f.Controls.Find("lblText", True).Single.Text)
                                              Descendants(f).OfType(Of Button).First(Function(b) b.Visible AndAlso {"Ja", "OK", "Weiter"}.Contains(b.Text)).PerformClick()
                                          End Sub)
        Return texts
    End Function

    ''' <summary>Runs action; every window of type T that shows meanwhile is handed to answer.</summary>
    Sub Answer(Of T As Form)(action As Action, answer As Action(Of T))
        Dim handled As New HashSet(Of Form)
        Dim tmr As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each f In Application.OpenForms.OfType(Of T)().Where(Function(x) x.Visible AndAlso handled.Add(x)).ToList
                                     answer(f)
                                 Next
                             End Sub
        tmr.Start()
        Try
            action()
        Finally
            tmr.Dispose()
        End Try
    End Sub

    ''' <summary>Runs the window loop until done holds, for ten seconds at most.</summary>
    Sub WaitFor(done As Func(Of Boolean))
        For i = 1 To 200
            If done() Then Return
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Next
    End Sub

    ''' <summary>Ticks or unticks a licence module of company 1 in the admin panel and saves it, as the system administrator does.</summary>
    Sub SetModule(box As Func(Of frmAdminPanel, CheckBox), isOn As Boolean)
        Using p As New frmAdminPanel
            p.Show()
            p.dgFirmen.CurrentCell = p.dgFirmen.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells(0).Value) = 1).Cells(1)
            box(p).Checked = isOn
            p.cmdSave.PerformClick()
        End Using
    End Sub

    Function Descendants(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    ''' <summary>A menu or status bar item of the main window, by its name.</summary>
    Function Item(main As Form, name As String) As ToolStripItem
        Return Descendants(main).OfType(Of ToolStrip).SelectMany(Function(ts) WithSubItems(ts.Items)).First(Function(i) i.Name = name)
    End Function

    Private Function WithSubItems(items As ToolStripItemCollection) As IEnumerable(Of ToolStripItem)
        Return items.Cast(Of ToolStripItem).SelectMany(Function(i) {i}.Concat(If(TypeOf i Is ToolStripDropDownItem, WithSubItems(DirectCast(i, ToolStripDropDownItem).DropDownItems), {})))
    End Function

End Module
