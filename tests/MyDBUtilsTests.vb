Imports Mono.Data.Sqlite

Public Class MyDBUtilsTests
    ''' <summary>
    ''' xUnit creates a new instance for each test, so each test gets its own database in a fresh
    ''' temporary directory.
    ''' </summary>
    Private ReadOnly dbFile As String = Path.Combine(TempDir(), "model.mdb")

    ''' <summary>A model database with two reaches.</summary>
    Public Sub New()
        ' Opening the SQLite connection creates the file, even though the name ends in .mdb.
        Using conn As New SqliteConnection("Data Source=" & dbFile)
            conn.Open()
            Using create As New SqliteCommand("CREATE TABLE Reaches (Id INTEGER, Name TEXT, Flow REAL)", conn)
                create.ExecuteNonQuery()
            End Using
            For Each reach In {New Object() {1, "Upper", 10.5}, New Object() {2, "Lower", 20.0}}
                Using insert As New SqliteCommand("INSERT INTO Reaches VALUES (@id, @name, @flow)", conn)
                    insert.Parameters.AddWithValue("@id", reach(0))
                    insert.Parameters.AddWithValue("@name", reach(1))
                    insert.Parameters.AddWithValue("@flow", reach(2))
                    insert.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    <Fact> Public Sub GetTableFromDBReturnsTheQuerysRowsUnderTheNameAsked()
        Dim table As DataTable = New MyDBUtils(dbFile).GetTableFromDB("SELECT * FROM Reaches ORDER BY Id", "Reaches")
        Assert.Equal("Reaches", table.TableName)
        Assert.Equal({"Upper", "Lower"}, table.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Name"))))
    End Sub

    <Fact> Public Sub ExecuteQueryReturnsTheRowsChangedAndTheChangeIsRead()
        Dim db As New MyDBUtils(dbFile)
        ' Both rows are doubled: 10.5 becomes 21 and 20 becomes 40.
        Assert.Equal(2, db.ExecuteQuery("UPDATE Reaches SET Flow = Flow * 2"))
        ' The copy inserts ids 3 and 4 with the doubled flows, two rows in all.
        Assert.Equal(2, db.ExecuteQuery("INSERT INTO Reaches SELECT Id + 2, Name, Flow FROM Reaches"))
        Dim table As DataTable = db.GetTableFromDB("SELECT Flow FROM Reaches ORDER BY Id", "Flows")
        Assert.Equal({21.0, 40.0, 21.0, 40.0}, table.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("Flow"))))
    End Sub

    <Fact> Public Sub BadSqlShowsAMessageUnlessSilent()
        Dim db As New MyDBUtils(dbFile)
        Dim table As DataTable = New DataTable
        Dim changed As Integer = 0
        Assert.Equal(1, MessageBoxesClosed(Sub() table = db.GetTableFromDB("SELECT * FROM Nowhere", "Nowhere")))
        Assert.Null(table)
        ' The connection is closed again after the failed query.
        Assert.Equal(ConnectionState.Closed, db.conn.State)
        Assert.Equal(1, MessageBoxesClosed(Sub() changed = db.ExecuteQuery("DELETE FROM Nowhere")))
        ' A failed statement gives -1, not the 0 of a statement that changed no rows.
        Assert.Equal(-1, changed)
        Assert.Equal(ConnectionState.Closed, db.conn.State)
        ' Passing True as the second argument suppresses the message for the same failing
        ' statement.
        Assert.Equal(0, MessageBoxesClosed(Sub() changed = db.ExecuteQuery("DELETE FROM Nowhere", True)))
    End Sub

    <Fact> Public Sub AMissingDatabaseFileShowsAMessageAndIsNotCreated()
        Dim missing As String = Path.Combine(TempDir(), "none.mdb")
        Dim table As DataTable = New DataTable
        ' At least one message box appears for a missing file.
        Assert.NotEqual(0, MessageBoxesClosed(Sub() table = New MyDBUtils(missing).GetTableFromDB("SELECT 1", "One")))
        Assert.Null(table)
        ' The failed open leaves no database file behind.
        Assert.False(File.Exists(missing))
    End Sub
End Class
