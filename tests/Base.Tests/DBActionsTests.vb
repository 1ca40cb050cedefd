Imports Base.Database
Imports Xunit

' Against the local MariaDB (chronos_test, user chronos/chronos on 127.0.0.1).
Public Class DBActionsTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for each fact, so this constructor runs before
    ''' every test and each one starts on the test database.
    ''' </summary>
    Public Sub New()
        TestSetup.UseTestDatabase()
    End Sub

    <Fact>
    Public Sub ExecScalarAsyncReadsValueThroughOdbcHeaderCommand()
        Dim value As Integer
        ' The parameter is named Wert so that the SELECT after the header marker can read @Wert,
        ' whichever part of the text the driver runs; 41 + 1 must come back as 42.
        Using cmd As New DBCommand("set @Wert=?;" & vbLf & "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" & vbLf & "SELECT @Wert + 1;",
                                   Database.Database.Connection)
            cmd.AddParameter("Wert", DBDataType.Int, 41)
            ' On success the call returns True and writes the scalar into the ByRef variable,
            ' converted to its type (Integer here).
            Assert.True(DBActions.ExecScalarAsync(cmd, value, "Test"))
        End Using
        Assert.Equal(42, value)

        ' A Double parameter keeps its full precision.
        Dim d As Double
        Using cmd As New DBCommand("set @Wert=?;" & vbLf & "###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###" & vbLf & "SELECT @Wert;",
                                   Database.Database.Connection)
            cmd.AddParameter("Wert", DBDataType.Double, 1234.56789)
            Assert.True(DBActions.ExecScalarAsync(cmd, d, "Test"))
        End Using
        ' Assert.Equal compares Doubles exactly, so any narrowing of the value on the way to the
        ' database and back makes this fail.
        Assert.Equal(1234.56789, d)
    End Sub

    ' A date query that fails shows its error and returns False with the no-value date, not a cast error.
    <Fact>
    Public Sub FailedDateScalarReturnsFalseAndTheNoValueDate()
        Dim value As Date
        Using cmd As New DBCommand("SELECT Datum FROM tabelle_gibt_es_nicht", Database.Database.Connection)
            ' Answer runs the call and hands the frmMsgForm it opens to the action; clicking
            ' Weiter closes the error dialog so that the call can return False.
            Assert.False(TestSetup.Answer(Of frmMsgForm, Boolean)(Function() DBActions.ExecScalarAsync(cmd, value, "Test"),
                                                                 Sub(frm) TestSetup.ButtonWithText(frm, "Weiter").PerformClick()))
        End Using
        ' The ByRef date starts at Date's default of 1/1/0001, so the call must have set 1/1/1900
        ' itself on failure.
        Assert.Equal(#1/1/1900#, value)
    End Sub

    <Fact>
    Public Sub ExecReaderAsyncFillsTheCallersColumns()
        Dim dt As New DataTable
        dt.Columns.Add("Nr", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        ' The result columns are named 1 and eins, not Nr and Name, so the rows reach the caller's
        ' typed columns by position.
        Using cmd As New DBCommand("SELECT 1, 'eins' UNION ALL SELECT 2, 'zwei'", Database.Database.Connection)
            Assert.True(DBActions.ExecReaderAsync(cmd, dt, "Test"))
        End Using
        Assert.Equal({"1 eins", "2 zwei"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("Nr") & " " & r("Name")).ToArray())
    End Sub

    ' A SIGNAL from the database (1644) reaches the caller as MySqlSignalException with its text.
    ' Other errors are shown as an exception dialog and the call returns False; SetException (the
    ' error report itself) fails quietly.
    <Fact>
    Public Sub DatabaseErrorsTakeTheirPaths()
        Dim value As String = Nothing
        Using cmd As New DBCommand("SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT='Buchung gesperrt'", Database.Database.Connection)
            ' Assert.Throws fails if the call returns, so the SIGNAL must surface as an exception
            ' rather than as a False result.
            Dim ex = Assert.Throws(Of MySqlSignalException)(Function() DBActions.ExecScalarAsync(cmd, value, "Test"))
            Assert.Equal("Buchung gesperrt", ex.Message)
        End Using

        ' The same failing query runs once under an ordinary method name and once as SetException,
        ' and both runs must return False.
        For Each methode In {"Test", "SetException"}
            ' shown stays Nothing unless a dialog opens, which is how the SetException case proves
            ' that it stayed quiet.
            Dim shown As String = Nothing
            Using cmd As New DBCommand("SELECT * FROM tabelle_gibt_es_nicht", Database.Database.Connection)
                Assert.False(TestSetup.Answer(Of frmMsgForm, Boolean)(Function() DBActions.ExecNonQueryAsync(cmd, methode),
                                                                     Sub(frm)
                                                                         shown = String.Join(" ", frm.Controls.OfType(Of Label)().Select(Function(l) l.Text))
                                                                         TestSetup.ButtonWithText(frm, "Weiter").PerformClick()
                                                                     End Sub))
            End Using
            If methode = "SetException" Then
                Assert.Null(shown)
            Else
                ' The dialog names the method passed as the third argument.
                Assert.Contains("Methode 'Test'", shown)
            End If
        Next
    End Sub
End Class
