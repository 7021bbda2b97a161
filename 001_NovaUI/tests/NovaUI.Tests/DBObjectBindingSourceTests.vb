Imports System.Configuration
Imports System.IO
Imports System.Reflection
Imports Nova.DBObject
Imports Nova.UI.Extender.DBObject
Imports Nova.Utility

''' <summary>
''' A program's own DBObject class over a SQLite table, bound through DBObjectBindingSource.
''' </summary>
Public Class DBObjectBindingSourceTests
    Implements IDisposable

    ''' <summary>
    ''' Customer maps to the table "Customer" with key column "ID". Init receives only the type and
    ''' builds objects through the constructor that takes DBObjectArgs.
    ''' </summary>
    Public Class Customer
        Inherits Nova.DBObject.DBObject

        Public Sub New(args As DBObjectArgs)
            MyBase.New(args, New DBMapping("Customer", "ID"))
        End Sub
    End Class

    ''' <summary>
    ''' The list is sorted by Name, so the order is Albers (ID 2), Meier (ID 1), Zander (ID 3). The
    ''' IDs follow the order of the insert below.
    ''' </summary>
    Private Const ListSql As String = "SELECT ID, Name, City FROM Customer ORDER BY Name"
    ''' <summary>
    ''' xUnit creates a new instance of this class for every test. So each test gets its own
    ''' temporary SQLite file, and Dispose deletes that file.
    ''' </summary>
    Private ReadOnly mFile As String = Path.GetTempFileName()
    Private ReadOnly mFactory As DataFactory
    Private ReadOnly mArgs As New DBObjectArgs()
    Private ReadOnly mSource As New DBObjectBindingSource()

    Public Sub New()
        ' The factory takes a provider name and a connection string that points at this test's
        ' temp file.
        mFactory = New DataFactory("Mono.Data.Sqlite", "Data Source=" & mFile)
        CreateTable(mFactory)
        mArgs.DataFactory = mFactory
    End Sub

    Private Shared Sub CreateTable(factory As DataFactory)
        ' The table is dropped and rebuilt, so every test starts with exactly three rows: Meier 1,
        ' Albers 2, Zander 3. Each statement opens and closes its own connection.
        For Each statement In {"DROP TABLE IF EXISTS Customer",
                         "CREATE TABLE Customer (ID INTEGER PRIMARY KEY AUTOINCREMENT, Name TEXT NOT NULL, City TEXT)",
                         "INSERT INTO Customer (Name, City) VALUES ('Meier', 'Bonn'), ('Albers', 'Köln'), ('Zander', 'Bonn')"}
            Dim command = factory.GetCommand(statement)
            command.Connection.Open()
            command.ExecuteNonQuery()
            command.Connection.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mSource.Dispose()
        File.Delete(mFile)
    End Sub

    ''' <summary>
    ''' Names follows the view as it currently stands, with its sort and filter. DatabaseNames
    ''' rereads the table in ID order, ignoring the view.
    ''' </summary>
    Private Function Names() As List(Of String)
        Return mSource.DataSource.Cast(Of DataRowView)().Select(Function(r) CStr(r("Name"))).ToList()
    End Function

    Private Function DatabaseNames() As List(Of String)
        Return mFactory.GetDataTableWithSchema("SELECT Name FROM Customer ORDER BY ID").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Name"))).ToList()
    End Function

    <Fact>
    Public Sub MovingLoadsEachRowsObject()
        Dim changes As Integer
        AddHandler mSource.CurrentItemChanged, Sub() changes += 1
        ' After Init the source stands on the first row in Name order, Albers. Moving back from
        ' Zander lands on Meier (ID 1), and MoveFirst returns to Albers (ID 2). PositionByPK(1)
        ' finds Meier at position 1, and an unknown key gives False. Reading fields leaves
        ' ObjectRead False.
        mSource.Init(GetType(Customer), ListSql, mArgs)
        Assert.Equal(3, mSource.Count)
        Assert.Equal("Albers", mSource.Current("Name"))
        mSource.MoveNext()
        Assert.Equal("Meier", mSource.Current("Name"))
        mSource.MoveLast()
        Assert.Equal("Zander", mSource.Current("Name"))
        mSource.MovePrevious()
        Assert.Equal(1, mSource.Current.ID)
        mSource.MoveFirst()
        Assert.Equal(2, mSource.Current.ID)
        mSource.Position = 2
        Assert.Equal("Zander", mSource.Current("Name"))
        Assert.True(mSource.PositionByPK(1))
        Assert.Equal(1, mSource.Position)
        Assert.False(mSource.PositionByPK(99))
        Assert.True(changes >= 6)
        Assert.False(mSource.ObjectRead)
    End Sub

    <Fact>
    Public Sub NewRowThenUpdateAddsTheRowAndFollowsIt()
        ' This Init takes a ready view together with its SQL. Update throws exactly Exception
        ' while ObjectRead is False, since xUnit's Throws does not accept derived types. Once
        ' ObjectRead is True, the new row is saved as ID 4, the view grows to 4 rows, and the
        ' position follows the new row.
        mSource.Init(GetType(Customer), New DataViewWithSQLSelect(mFactory.GetDataTableWithSchema(ListSql, True).DefaultView, ListSql), mArgs)
        mSource.NewRow()
        Assert.True(mSource.Current.IsNewRow)
        mSource.Current("Name") = "Berger"
        mSource.Current("City") = "Ulm"
        Assert.Throws(Of Exception)(Sub() mSource.Update())
        mSource.ObjectRead = True
        mSource.Update()

        Assert.Equal({"Meier", "Albers", "Zander", "Berger"}, DatabaseNames())
        Assert.Equal(4, mSource.Count)
        Assert.Equal("Berger", mSource.DataSource(mSource.Position)("Name"))
        Assert.Equal(4, mSource.Current.ID)
        Assert.False(mSource.Current.IsNewRow)
    End Sub

    <Fact>
    Public Sub UpdateSavesAndKeepsTheRowVisibleUnderAFilter()
        ' The filter leaves Meier and Zander. Meier's city changes to Ulm, which no longer matches
        ' the filter. After Update the row still shows because "ID IN (1)" has been added to
        ' RowFilter.
        mSource.Init(GetType(Customer), ListSql, mArgs)
        mSource.DataSource.RowFilter = "City = 'Bonn'"
        mSource.MoveFirst()
        Assert.Equal("Meier", mSource.Current("Name"))
        mSource.Current("City") = "Ulm"
        mSource.ObjectRead = True
        mSource.Update()

        Dim saved = mFactory.GetDataTableWithSchema("SELECT City FROM Customer WHERE ID = 1").Rows(0)("City")
        Assert.Equal("Ulm", saved)
        Assert.Equal({"Meier", "Zander"}, Names())
        Assert.Equal("Ulm", mSource.DataSource(mSource.Position)("City"))
        Assert.Contains("ID IN (1)", mSource.DataSource.RowFilter)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheRowFromDatabaseAndView()
        ' Delete is refused until ObjectRead is True. It then removes the current row, Albers,
        ' from both the table and the view.
        mSource.Init(GetType(Customer), ListSql, mArgs)
        Assert.Throws(Of Exception)(Sub() mSource.Delete())
        mSource.ObjectRead = True
        mSource.Delete()
        Assert.Equal({"Meier", "Zander"}, DatabaseNames())
        Assert.Equal({"Meier", "Zander"}, Names())
    End Sub

    <Fact>
    Public Sub RefreshAndCancelDropEditsAndSyncReadsTheDatabase()
        ' Refresh and Cancel both drop unsaved edits. Cancel on a new row returns to Albers.
        ' SyncDataSource rereads the table, so the city written directly into the database for ID
        ' 2 appears in row 0.
        mSource.Init(GetType(Customer), ListSql, mArgs)
        mSource.Current("Name") = "Edited"
        mSource.Refresh()
        Assert.Equal("Albers", mSource.Current("Name"))
        mSource.Current("Name") = "Edited"
        mSource.Cancel()
        Assert.Equal("Albers", mSource.Current("Name"))
        mSource.NewRow()
        mSource.Current("Name") = "Neu"
        mSource.Cancel()
        Assert.False(mSource.Current.IsNewRow)
        Assert.Equal("Albers", mSource.Current("Name"))

        mSource.MoveFirst()
        Dim command = mFactory.GetCommand("UPDATE Customer SET City = 'Bremen' WHERE ID = 2")
        command.Connection.Open()
        command.ExecuteNonQuery()
        command.Connection.Close()
        mSource.SyncDataSource()
        Assert.Equal("Bremen", mSource.DataSource(0)("City"))
    End Sub

    <Fact>
    Public Sub ImportObjectAndInitWithAnObject()
        ' Row 4 ("Neu", Kiel) lies outside the Bonn list of two rows. ImportObject adds it to the
        ' view, making 3 rows, makes the imported object Current and moves to its row. Init with
        ' an object loads only the row with that object's ID, so ID 3 gives Zander.
        Dim command = mFactory.GetCommand("INSERT INTO Customer (Name, City) VALUES ('Neu', 'Kiel')")
        command.Connection.Open()
        command.ExecuteNonQuery()
        command.Connection.Close()
        mSource.Init(GetType(Customer), "SELECT ID, Name, City FROM Customer WHERE City = 'Bonn'", mArgs)
        Dim imported As New Customer(mArgs) With {.ID = 4}
        mSource.ImportObject(imported, Nothing)
        Assert.Equal(3, mSource.Count)
        Assert.Same(imported, mSource.Current)
        Assert.Equal("Neu", mSource.DataSource(mSource.Position)("Name"))

        Using byObject As New DBObjectBindingSource()
            byObject.Init(New Customer(mArgs) With {.ID = 3})
            Assert.Equal(1, byObject.Count)
            Assert.Equal("Zander", byObject.DataSource(0)("Name"))
        End Using
    End Sub

    <Fact>
    Public Sub ObjectsFromADataColumnArePositionedByReference()
        ' Each row carries its own Customer object in an extra column. Both settings must be made
        ' before Init. PositionByObject compares by reference, so a new, equal-looking Customer is
        ' not found. In this mode Update throws NotImplementedException. With the column setting
        ' switched off, PositionByObject throws.
        Dim view = mFactory.GetDataTableWithSchema(ListSql).DefaultView
        view.Table.Columns.Add("Object", GetType(Object))
        For Each row As DataRowView In view
            row("Object") = New Customer(mArgs) With {.ID = CInt(row("ID"))}
        Next
        mSource.LoadObjectFromDataColumn = True
        mSource.ObjectDataColumn = "Object"
        mSource.Init(GetType(Customer), ListSql, view, mArgs)
        Dim zander = view(2)("Object")
        Assert.True(mSource.PositionByObject(zander))
        Assert.Same(zander, mSource.Current)
        Assert.False(mSource.PositionByObject(New Customer(mArgs)))
        mSource.ObjectRead = True
        Assert.Throws(Of NotImplementedException)(Sub() mSource.Update())

        mSource.LoadObjectFromDataColumn = False
        Assert.Throws(Of Exception)(Function() mSource.PositionByObject(zander))
    End Sub

    <Fact>
    Public Sub SingleSelectCutsTheListSqlAtItsOwnClause()
        ' The single-row SELECT is the list SQL cut at its own top-level WHERE, GROUP BY or ORDER
        ' BY, followed by " WHERE Customer.ID = @ID". Clauses inside parentheses stay, and a
        ' lower-case "where" is matched too. When a cut happens, the space left before it gives
        ' two spaces; with nothing to cut there is one.
        Dim singleSelect = Function(sql As String)
                               mSource.Init(GetType(Customer), sql, mArgs)
                               Dim command = CType(GetType(DBObjectBindingSource).GetField("mSingleSelectCommand", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(mSource), IDbCommand)
                               Return command.CommandText
                           End Function
        Assert.Equal("SELECT ID, Name FROM Customer  WHERE Customer.ID = @ID",
                     singleSelect("SELECT ID, Name FROM Customer where (SELECT COUNT(*) FROM Customer c WHERE c.ID < 3) > 0 ORDER BY Name"))
        Assert.Equal("SELECT ID, Name, (SELECT MAX(ID) FROM Customer WHERE City = 'Bonn') AS M FROM Customer  WHERE Customer.ID = @ID",
                     singleSelect("SELECT ID, Name, (SELECT MAX(ID) FROM Customer WHERE City = 'Bonn') AS M FROM Customer GROUP BY ID, Name"))
        Assert.Equal("SELECT ID, Name FROM Customer  WHERE Customer.ID = @ID", singleSelect("SELECT ID, Name FROM Customer ORDER BY Name"))
        Assert.Equal("SELECT ID, Name FROM Customer WHERE Customer.ID = @ID", singleSelect("SELECT ID, Name FROM Customer"))

        ' Passing an extra parameter named ID, the same name as the key column, makes Init throw
        ' ArgumentException.
        Dim extra As New Dictionary(Of String, Object) From {{"ID", 1}}
        Assert.Throws(Of ArgumentException)(Sub() mSource.Init(GetType(Customer), ListSql, mFactory.GetDataTableWithSchema(ListSql).DefaultView, mArgs, extra))
    End Sub

    <Fact>
    Public Sub TheDefaultDataFactoryComesFromTheProgramsConfiguration()
        ' The default factory from the program's configuration is the same object as the one named
        ' "Kunden". Init without DBObjectArgs loads through it, and the loaded object carries that
        ' factory.
        Dim configured = DBApplication.Get().DataFactory
        Assert.Same(configured, DBApplication.Get().DataFactory("Kunden"))
        CreateTable(configured)
        mSource.Init(GetType(Customer), ListSql)
        Assert.Equal("Albers", mSource.Current("Name"))
        Assert.Same(configured, mSource.Current.DataFactory)
    End Sub

End Class
