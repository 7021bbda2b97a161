Option Strict On
Imports System.Data
Imports Nova.DBObject.Context
Imports System.ComponentModel

Namespace Extender.DBObject
  Public Class DBObjectBindingSource
    Inherits System.ComponentModel.Component
    Implements ISupportInitialize

    ''' <summary>
    ''' Literal template for the clause that keeps saved rows visible under a filter.
    ''' UpdateRowFilter finds and replaces the previous clause by exact text, so this string and
    ''' what it produces must stay unchanged. Example: key ID and ids 1,2 give " OR (((((ID IN
    ''' (1,2))))))".
    ''' </summary>
    Private Const UpdatedPKFilter As String = " OR ((((({PKName} IN ({IDs}))))))"

    Private mbChangeIntern As Boolean
    Private mbObjectRead As Boolean
    Private mbLoadObjectFromDataColumn As Boolean
    Private mstrObjectDataColumn As String
    Private mbRemoveReadOnlyFlagOnDataViewColumns As Boolean = True
    Private mbAddUpdatedRowPKIDsToRowFilter As Boolean = True


    Private mintCurrentHash As Integer
    Private mstrSQL As String
    Private mSingleSelectCommand As IDbCommand
    Private mObject As Nova.DBObject.DBObject
    Private mMapping As Nova.DBObject.DBMapping
    ''' <summary>
    ''' hold an list of pk ids for all updated objects, to keep the object in datasource after update
    ''' </summary>
    ''' <remarks></remarks>
    Private mUpdatedPKs As List(Of Integer)

    ''' the internal binding source; its CurrentItemChanged event is handled
    ''' by <see cref="DBObjectBindingSource_CurrentItemChanged" />.
    Private WithEvents mBindingSource As New BindingSource

    Public Event CurrentItemChanged(ByVal sender As Object, ByVal e As EventArgs)

#Region "Properties"
    <Browsable(False)>
    <[ReadOnly](True)>
    Public ReadOnly Property DataSource() As DataView
      Get
        Return CType(mBindingSource.DataSource, DataView)
      End Get
    End Property

    ''' <summary>
    ''' Gets the current DBObject
    ''' </summary>
    <Browsable(False)>
    <[ReadOnly](True)>
    Public ReadOnly Property Current() As Nova.DBObject.DBObject
      Get
        ' With no current row, only an unsaved new object is still returned, and then only if it
        ' exists.
        If mObject Is Nothing Then
          Return Nothing
        ElseIf mBindingSource.Current Is Nothing AndAlso Not mObject.IsNewRow Then
          Return Nothing
        ElseIf mObject.Exists Then
          Return mObject
        Else
          Return Nothing
        End If
      End Get
    End Property
    <Browsable(False)>
    <[ReadOnly](True)>
    Public Property Position() As Integer
      Get
        Return mBindingSource.Position
      End Get
      Set(ByVal value As Integer)
        mBindingSource.Position = value
      End Set
    End Property

    <Browsable(False)>
    <[ReadOnly](True)>
    Public ReadOnly Property Count() As Integer
      Get
        Return mBindingSource.Count
      End Get
    End Property

    <Browsable(False)>
    <[ReadOnly](True)>
    Public Property ObjectRead() As Boolean
      Get
        Return mbObjectRead
      End Get
      Set(ByVal value As Boolean)
        mbObjectRead = value
      End Set
    End Property
    ''' <summary>
    '''   Definiert ob ein DBObject aus derselben Zeile eines DataView geladen werden kann
    '''   wenn nicht wird nach einer Position anhand der PK-ID gesucht.
    ''' </summary>
    ''' <remarks>
    '''   LoadObjectFromDataColumn benötigt die Property ObjectDataColumn
    ''' </remarks>
    <DefaultValue(False)>
    Public Property LoadObjectFromDataColumn() As Boolean
      Get
        Return mbLoadObjectFromDataColumn
      End Get
      Set(ByVal value As Boolean)
        mbLoadObjectFromDataColumn = value
      End Set
    End Property

    ''' <summary>
    '''   Der Name der Spalte im DataView die für die Komunikation mit dem LoadObjectFromDataColumn-Mode
    '''   genutzt werden soll. 
    '''   In dieser Spalte muss ein DBObject enthalten sein.
    ''' </summary>
    <DefaultValue("")>
    Public Property ObjectDataColumn() As String
      Get
        Return mstrObjectDataColumn
      End Get
      Set(ByVal value As String)
        mstrObjectDataColumn = value
      End Set
    End Property

    <DefaultValue(True)>
    Public Property RemoveReadOnlyFlagOnDataViewColumns() As Boolean
      Get
        Return mbRemoveReadOnlyFlagOnDataViewColumns
      End Get
      Set(ByVal value As Boolean)
        mbRemoveReadOnlyFlagOnDataViewColumns = value
      End Set
    End Property

    <DefaultValue(True)>
    Public Property AddUpdatedRowPKIDsToRowFilter() As Boolean
      Get
        Return mbAddUpdatedRowPKIDsToRowFilter
      End Get
      Set(ByVal value As Boolean)
        mbAddUpdatedRowPKIDsToRowFilter = value
      End Set
    End Property
#End Region

    ''' <summary>
    ''' Initialisiert die Binding Source mit dem Datentyp, einer SQL und einem DataView
    ''' der Default DataFactory wird verwendet.
    ''' </summary>
    ''' <param name="pType"></param>
    ''' <param name="pDataView"></param>
    ''' <remarks></remarks>
    Public Sub Init(ByVal pType As Type, ByVal pDataView As Nova.DBObject.DataViewWithSQLSelect)
      Init(pType, pDataView.SQLSelect, pDataView.DataView, New Nova.DBObject.DBObjectArgs)
    End Sub

    Public Sub Init(ByVal pType As Type, ByVal pDataView As Nova.DBObject.DataViewWithSQLSelect,
                    ByVal pDBObjectArgs As Nova.DBObject.DBObjectArgs)
      Init(pType, pDataView.SQLSelect, pDataView.DataView, pDBObjectArgs)
    End Sub

    ''' <summary>
    ''' Initialisiert die Binding Source mit dem Datentyp und einer SQL
    ''' </summary>
    ''' <param name="pType"></param>
    ''' <param name="pstrSQL"></param>
    ''' <remarks></remarks>
    Public Sub Init(ByVal pType As Type, ByVal pstrSQL As String)
      Init(pType, pstrSQL, New Nova.DBObject.DBObjectArgs)
    End Sub

    Public Sub Init(ByVal pType As Type, ByVal pstrSQL As String, ByVal pDBObjectArgs As Nova.DBObject.DBObjectArgs)
      Dim dataFactory As Nova.Utility.DataFactory
      If pDBObjectArgs.DataFactory Is Nothing Then
        Dim dbDataFactory As Nova.DBObject.DBDataFactory
        dbDataFactory = pDBObjectArgs.DBDataFactory
        If dbDataFactory Is Nothing Then
          dbDataFactory = Nova.DBObject.DBDataFactory.GetDBDataFactory(pType)
        End If
        If dbDataFactory Is Nothing Then
          dataFactory = Nova.DBObject.DBApplication.Get().DataFactory
        Else
          dataFactory = Nova.DBObject.DBApplication.Get().DataFactory(dbDataFactory.DataFactoryName)
        End If
      Else
        dataFactory = pDBObjectArgs.DataFactory
      End If
      Init(pType, pstrSQL, dataFactory.GetDataTableWithSchema(pstrSQL, True).DefaultView, pDBObjectArgs)
    End Sub

    ''' <summary>
    ''' Initialisiert die Binding Source mit dem Datentyp, einer SQL und einem DataView
    ''' der Default DataFactory wird verwendet.
    ''' </summary>
    ''' <param name="pType"></param>
    ''' <param name="pstrSQL"></param>
    ''' <param name="pDataview"></param>
    ''' <remarks></remarks>
    Public Sub Init(ByVal pType As Type, ByVal pstrSQL As String, ByVal pDataview As DataView)
      Init(pType, pstrSQL, pDataview, New Nova.DBObject.DBObjectArgs)
    End Sub

    ''' <summary>
    ''' fügt ein existierendes DBObject zum DB-Object-Binding-Source
    ''' Das Objekt wird immer mit einem single Select SQL ausgelesen.
    ''' </summary>
    ''' <param name="pDBObject"></param>
    ''' <remarks></remarks>
    Public Sub Init(ByVal pDBObject As Nova.DBObject.DBObject)
      mObject = pDBObject
      mMapping = mObject.Mapping
      ' The key is concatenated into the SQL, and the view holds only this one row.
      mstrSQL = mMapping.DefaultSelect & " WHERE " & mMapping.PrimaryKey & " = " & CStr(mObject.ID)
      mSingleSelectCommand = GetSingleSelectCommand(mstrSQL, mMapping, mObject.DataFactory, Nothing)
      mBindingSource.DataSource = mObject.DataFactory.GetDataTableWithSchema(mstrSQL).DefaultView
      RemoveReadOnlyFlagOnDataViewColumnsIfNecessary()
      mUpdatedPKs = Nothing
    End Sub

    ''' <summary>
    ''' Initialisiert die Binding Source mit dem Datentyp, einer SQL, einem DataView und 
    ''' sziellen Objektparametern (DataFactory oder DBDataFactory)
    ''' </summary>
    ''' <param name="pType"></param>
    ''' <param name="pstrSQL"></param>
    ''' <param name="pDataview"></param>
    ''' <param name="pDBObjectArgs"></param>
    ''' <remarks></remarks>
    Public Sub Init(ByVal pType As Type, ByVal pstrSQL As String, ByVal pDataview As DataView,
                    ByVal pDBObjectArgs As Nova.DBObject.DBObjectArgs)
      Init(pType, pstrSQL, pDataview, pDBObjectArgs, Nothing)
    End Sub

    ''' <summary>
    ''' Initialisiert die Binding Source mit dem Datentyp, einer SQL, einem DataView,
    ''' speziellen Objektparametern (DataFactory oder DBDataFactory) und zusätzlichen
    ''' Parametern für die Single Select SQL.
    ''' </summary>
    ''' <param name="pType"> der Typ des Objektes. </param>
    ''' <param name="pstrSQL"> die SQL des DataView. </param>
    ''' <param name="pDataview"> Referenz zum DataView </param>
    ''' <param name="pDBObjectArgs"> die Objektparameter des DBObjekts </param>
    ''' <param name="additionalSingleSelectParameters"> list der Parameters für singleselect sql </param>
    ''' <remarks></remarks>
    Public Sub Init(ByVal pType As Type, ByVal pstrSQL As String, ByVal pDataview As DataView,
                    ByVal pDBObjectArgs As Nova.DBObject.DBObjectArgs,
                    ByVal additionalSingleSelectParameters As Dictionary(Of String, Object))
      Dim dataFactory As Nova.Utility.DataFactory
      ' Factory order: explicit DataFactory, then the DBDataFactory from the args, then the one
      ' registered for the type, else the application default.
      If pDBObjectArgs.DataFactory Is Nothing Then
        Dim dbDataFactory As Nova.DBObject.DBDataFactory
        dbDataFactory = pDBObjectArgs.DBDataFactory
        If dbDataFactory Is Nothing Then
          dbDataFactory = Nova.DBObject.DBDataFactory.GetDBDataFactory(pType)
        End If
        If dbDataFactory Is Nothing Then
          dataFactory = Nova.DBObject.DBApplication.Get().DataFactory
        Else
          dataFactory = Nova.DBObject.DBApplication.Get().DataFactory(dbDataFactory.DataFactoryName)
        End If
      Else
        dataFactory = pDBObjectArgs.DataFactory
      End If
      ' pType needs a public constructor that takes one DBObjectArgs; Activator throws otherwise.
      mObject = CreateObject(pType, pDBObjectArgs)
      mMapping = mObject.Mapping
      mstrSQL = pstrSQL

      mSingleSelectCommand = GetSingleSelectCommand(pstrSQL, mMapping, dataFactory, additionalSingleSelectParameters)

      ' Checked before the view is bound. mObject and the command have already been replaced at
      ' this point.
      If mbLoadObjectFromDataColumn AndAlso String.IsNullOrEmpty(mstrObjectDataColumn) Then
        Throw New Exception("[ObjectDataColumn] wurde nicht definiert." & vbCrLf &
                            "Die Spalte wird benötigt im Modus [LoadObjectFromDataColumn] = True")
      End If

      mBindingSource.DataSource = pDataview
      RemoveReadOnlyFlagOnDataViewColumnsIfNecessary()
      ' Moving to the first row raises CurrentItemChanged, which loads that row's key into
      ' mObject.
      mBindingSource.MoveFirst()
      ' New list per Init, so keys kept visible in an earlier view are not carried over.
      mUpdatedPKs = New List(Of Integer)
    End Sub

    ''' <summary>
    ''' Legt im DBObject eine neue Zeile an.
    ''' Wird in der Praxis nur im Zusammenhang mit den Update-Methoden dieser Klasse verwendet.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub NewRow()
      NewRow(New NewRowContext)
    End Sub

    Public Sub NewRow(pNewRowContext As INewRowContext)
      If Not mBindingSource.AllowNew Then mBindingSource.AddNew()
      If LoadObjectFromDataColumn Then
        Throw New NotImplementedException("Aktualisierungen auf die BindingSource im Modus LoadObjectFromDataColumn ist noch nicht implementiert")
      End If
      mObject.NewRow(pNewRowContext)
      ObjectRead = False
      RaiseEvent CurrentItemChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Aktualisiert das DBObjekt
    ''' </summary>
    ''' <remarks>
    ''' Die Zeile der Binding - Source wird aus der Datenbank neu geladen und synchronisiert
    ''' </remarks>
    Public Sub Update()
      Update(New Nova.DBObject.Context.UpdateContext, Nothing)
    End Sub

    Public Sub Update(blackListFieldNames As List(Of String))
      Update(New Nova.DBObject.Context.UpdateContext, blackListFieldNames)
    End Sub

    Public Sub Update(pUpdateContext As IUpdateContext)
      Update(pUpdateContext, Nothing)
    End Sub

    Public Sub Update(pUpdateContext As IUpdateContext, blackListFieldName As List(Of String))
      Try
        CheckIfObjectRead()
        If LoadObjectFromDataColumn Then
          Throw New NotImplementedException("Aktualisierungen auf die BindingSource im Modus LoadObjectFromDataColumn ist noch nicht implementiert")
        End If
        ' Blocks the CurrentItemChanged handler while AddNew and position changes run. Otherwise
        ' it would set mObject.ID from a row that is still being filled and raise events mid-save.
        ' The Finally below resets it even when the save fails.
        mbChangeIntern = True
        Dim blnIsNewRow As Boolean
        ' Read before the save, because this value decides whether a new view row is added or the
        ' current one is reused.
        blnIsNewRow = mObject.IsNewRow
        mObject.Update(pUpdateContext, True)
        Dim rowView As DataRowView
        If blnIsNewRow Then
          rowView = CType(mBindingSource.AddNew, DataRowView)
        Else
          rowView = DataSource.Item(mBindingSource.Position)
        End If
        ' Adds the saved key to the filter before the row gets its new values, so a row that no
        ' longer matches the filter stays in the view.
        UpdateRowFilter(mObject.ID)
        CType(mSingleSelectCommand.Parameters.Item(0), IDbDataParameter).Value = mObject.ID
        Dim loadedRow As DataRow = LoadSourceTableRowFromDB()
        UpdateRow(rowView.Row, loadedRow, blackListFieldName)
        mBindingSource.EndEdit()
        ' After EndEdit the row may sit at another index because of sort or filter. Its index is
        ' looked up again so the position follows the saved row.
        If mBindingSource.Position <> CType(DataSource, IList).IndexOf(rowView) Then
          mBindingSource.Position = CType(DataSource, IList).IndexOf(rowView)
        End If
        If blnIsNewRow Then
          ' Stores the new row's hash so the handler does not treat the added row as navigation
          ' and reload the object.
          mintCurrentHash = mBindingSource.Current.GetHashCode
        End If
        mbChangeIntern = False
        ObjectRead = False
        RaiseEvent CurrentItemChanged(Me, New EventArgs)
      Catch ex As Exception
        Throw
      Finally
        mbChangeIntern = False
      End Try
    End Sub

    ''' <summary>
    ''' Löscht den Datensatz aus der Binding Source und aktualisiert die Datasource
    ''' </summary>
    ''' <remarks>
    ''' Der Datensatz wird aus dem DataView gelöscht.
    ''' </remarks>
    Public Sub Delete()
      Delete(New DeleteContext)
    End Sub

    Public Sub Delete(pDeleteContext As IDeleteContext)
      CheckIfObjectRead()
      If LoadObjectFromDataColumn Then
        Throw New NotImplementedException("Aktualisierungen auf die BindingSource im Modus LoadObjectFromDataColumn ist noch nicht implementiert")
      End If
      ' The view row is removed only after the database delete returns. If the delete throws, the
      ' view stays as it was.
      mObject.Delete(pDeleteContext)
      DataSource.Delete(mBindingSource.Position)
      Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Lädt das DBObjekt neu aus der Datenbank.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Refresh()
      ObjectRead = False
      mObject.Refresh()
    End Sub

    ''' <summary>
    ''' Positioniert die BindingSource auf die Zeile mit dem angegebenen PK.
    ''' </summary>
    ''' <param name="pintPK"></param>
    ''' <returns>True, wenn die Zeile gefunden wurde</returns>
    ''' <remarks></remarks>
    Public Function PositionByPK(ByVal pintPK As Integer) As Boolean
      Dim intPos As Integer
      Dim row As DataRowView
      ' intPos counts rows in view order, so it matches the binding position under the current
      ' sort and filter.
      For Each row In DataSource

        If Nova.Tools.N2Int(row.Row.Item(mMapping.PrimaryKey)) = pintPK Then
          mBindingSource.Position = intPos
          Return True
        End If
        intPos = intPos + 1
      Next
      Return False
    End Function

    Public Function PositionByObject(ByVal pObject As Nova.DBObject.DBObject) As Boolean
      Dim intPos As Integer
      Dim row As DataRowView

      If Not mbLoadObjectFromDataColumn Then
        Throw New Exception("PositionByObject ist nur verfügbar wenn die DBObjectBindungsource im LoadObjectFromDataColumn Modus ist")
      End If

      For Each row In DataSource
        ' Compares references, not keys.
        If row.Item(mstrObjectDataColumn) Is pObject Then
          mBindingSource.Position = intPos
          Return True
        End If
        intPos = intPos + 1
      Next
      Return False
    End Function

    ''' <summary>
    ''' Synchronisiert die DataSource anhand des PK mit den DBObject
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SyncDataSource()
      ' Only a saved object can be synchronized. The view row at the current position is assumed
      ' to belong to mObject.
      If mObject.IsNewRow Then
        Throw New Exception("Datenquelle kann nicht synchonisiert werden." & vbCrLf &
                            "Neue DBObjects müssen mit DBObjectBindingSource.AddNew / DBObjectBindingSource.Update angelget werden")
      End If
      CType(mSingleSelectCommand.Parameters.Item(0), IDbDataParameter).Value = mObject.ID
      Dim loadedRow As DataRow = LoadSourceTableRowFromDB()
      UpdateRow(DataSource(mBindingSource.Position).Row, loadedRow, Nothing)
    End Sub

#Region "Navigation"
    Public Sub MoveFirst()
      mBindingSource.MoveFirst()
      Application.DoEvents()
    End Sub

    Public Sub MoveLast()
      mBindingSource.MoveLast()
      Application.DoEvents()
    End Sub

    Public Sub MoveNext()
      mBindingSource.MoveNext()
      Application.DoEvents()
    End Sub

    Public Sub MovePrevious()
      mBindingSource.MovePrevious()
      Application.DoEvents()
    End Sub
#End Region

#Region "import objects, updates etc."
    ''' <summary>
    ''' Das DBObject aus pObject wird auf die
    ''' BindingSource eingetragen.
    ''' Das Objekt muss über den Single Select Command ladbar sein.
    ''' </summary>
    ''' <param name="pObject"></param>
    ''' <remarks></remarks>
    Public Sub ImportObject(ByVal pObject As Nova.DBObject.DBObject, ByVal blackListFieldNames As List(Of String))
      Try
        mbChangeIntern = True
        Dim rowView As DataRowView = CType(mBindingSource.AddNew, DataRowView)
        CType(mSingleSelectCommand.Parameters.Item(0), IDbDataParameter).Value = pObject.ID
        Dim loadedRow As DataRow = LoadSourceTableRowFromDB()
        UpdateRow(rowView.Row, loadedRow, blackListFieldNames)
        mBindingSource.EndEdit()
        Dim index As Integer = CType(DataSource, IList).IndexOf(rowView)
        If mBindingSource.Position <> index Then
          mBindingSource.Position = index
        End If
        ' The imported object becomes current. The hash is stored next so the handler does not
        ' replace its ID.
        mObject = pObject
        mintCurrentHash = mBindingSource.Current.GetHashCode
        mbChangeIntern = False
        ObjectRead = False
        RaiseEvent CurrentItemChanged(Me, New EventArgs)
      Catch ex As Exception
        Throw
      Finally
        mbChangeIntern = False
      End Try
    End Sub

#End Region

#Region "Private Methods"

    Private Function CreateObject(ByVal pType As Type, ByVal pDBObjectArgs As Nova.DBObject.DBObjectArgs) As Nova.DBObject.DBObject
      Dim params(0) As Object
      params(0) = pDBObjectArgs
      Return CType(Activator.CreateInstance(pType, params), Nova.DBObject.DBObject)
    End Function

    ''' <summary>
    ''' Die Werte aus der geladenen Row werden in die DataView-Row kopiert
    ''' </summary>
    ''' <param name="pRow"></param>
    ''' <param name="pNewRow"></param>
    ''' <param name="blackListFieldNames"></param>
    ''' <remarks></remarks>
    Private Sub UpdateRow(ByVal pRow As DataRow, ByVal pNewRow As DataRow, ByVal blackListFieldNames As List(Of String))
      Dim col As DataColumn
      With pRow
        For Each col In .Table.Columns
          ' A detached row (from AddNew, before EndEdit) takes every column. Attached rows skip
          ' read-only columns, because writing them throws. The loaded row must contain every view
          ' column, and the single select must return a row.
          If pRow.RowState = DataRowState.Detached Or Not col.ReadOnly Then
            If blackListFieldNames Is Nothing OrElse Not blackListFieldNames.Contains(col.ColumnName) Then
              .Item(col.ColumnName) = pNewRow.Item(col.ColumnName)
            End If
          End If
        Next
      End With
    End Sub

    ''' <summary>
    ''' Generiert die Datenbank Komanndos für den Aufruf der einzelnen Objekte
    ''' </summary>
    ''' <param name="pstrSQL"></param>
    ''' <param name="pMapping"></param>
    ''' <param name="pFactory"></param>
    ''' <param name="additionalSingleSelectParameters"> list der Parameters für singleselect sql </param>
    ''' <remarks></remarks>
    Private Function GetSingleSelectCommand(ByVal pstrSQL As String, ByVal pMapping As Nova.DBObject.DBMapping,
                                            ByVal pFactory As Nova.Utility.DataFactory,
                                            ByVal additionalSingleSelectParameters As Dictionary(Of String, Object)) As IDbCommand
      ' Cuts the select at its first top-level WHERE, else GROUP BY, else ORDER BY, and drops
      ' everything after it. Example: "SELECT a FROM t WHERE x=1 ORDER BY a" becomes "SELECT a
      ' FROM t WHERE <mapping> = @ID". The list's own conditions are not kept, so the single
      ' select can return rows the list excludes.
      Dim intPos As Integer = GetWHEREPos(pstrSQL)
      Dim strCommand As String
      If intPos = -1 Then
        intPos = GetGroupByPos(pstrSQL)
        If intPos > -1 Then
          strCommand = pstrSQL.Substring(0, intPos) & " WHERE " & pMapping.ToString & " = @ID"
        Else
          intPos = GetOrderByPos(pstrSQL)
          If intPos > -1 Then
            strCommand = pstrSQL.Substring(0, intPos) & " WHERE " & pMapping.ToString & " = @ID"
          Else
            strCommand = pstrSQL & " WHERE " & pMapping.ToString & " = @ID"
          End If
        End If
      Else
        strCommand = pstrSQL.Substring(0, intPos) & " WHERE " & pMapping.ToString & " = @ID"
      End If
      Dim singleSelectCommand As IDbCommand = pFactory.GetCommand(strCommand)
      ' @ID is added first. Update, SyncDataSource and ImportObject set Parameters(0), so extra
      ' parameters must come after it.
      Dim param As IDataParameter = singleSelectCommand.CreateParameter
      param.ParameterName = "@ID"
      param.Direction = ParameterDirection.Input
      param.DbType = DbType.Int32
      singleSelectCommand.Parameters.Add(param)

      'additionalSingleSelectParameters -> add as parameters to singleSelectCommand
      If additionalSingleSelectParameters IsNot Nothing Then
        ' "ID" is reserved so an extra parameter cannot collide with the key parameter.
        If additionalSingleSelectParameters.ContainsKey("ID") Then
          Throw New ArgumentException("The parameter name ""ID"" is for the db-object PK reserved.")
        End If
        For Each additionalParam As KeyValuePair(Of String, Object) In additionalSingleSelectParameters
          Nova.Utility.DataFactory.AddParameter(singleSelectCommand, additionalParam.Key, additionalParam.Value)
        Next
      End If

      Return singleSelectCommand
    End Function

    ''' <summary>
    ''' Primitive Methode um in SQL Selects die WHERE Klausel zu finden
    ''' </summary>
    ''' <param name="pstrSQL"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Die WHERE-Klausel wird nur gefunden, wenn diese nicht innerhalb eines Teilstatements steht.
    ''' </remarks>
    Private Function GetWHEREPos(ByVal pstrSQL As String) As Integer
      Return GetPosInSQLSelect(pstrSQL, "WHERE")
    End Function

    Private Function GetOrderByPos(ByVal pstrSQL As String) As Integer
      Return GetPosInSQLSelect(pstrSQL, "ORDER BY")
    End Function

    Private Function GetGroupByPos(ByVal pstrSQL As String) As Integer
      Return GetPosInSQLSelect(pstrSQL, "GROUP BY")
    End Function

    ''' <summary>
    ''' Keywords count only at bracket depth zero, so a WHERE inside a subselect is skipped. The
    ''' first depth-zero occurrence of the character sequence wins.
    ''' </summary>
    Private Function GetPosInSQLSelect(ByVal pstrSQL As String, ByVal pstrKeyword As String) As Integer
      Dim intBraketCounter As Integer
      ' Upper-cased copy so keywords match in any case. Positions found in it are applied to the
      ' original string.
      Dim strSQL As String = pstrSQL.ToUpper
      For intIndex As Integer = 0 To pstrSQL.Length - 1
        If strSQL.Chars(intIndex) = "(" Then intBraketCounter = intBraketCounter + 1
        If strSQL.Chars(intIndex) = ")" Then intBraketCounter = intBraketCounter - 1
        If intBraketCounter = 0 Then
          If strSQL.Substring(intIndex).StartsWith(pstrKeyword) Then Return intIndex
        End If
      Next
      Return -1
    End Function

    ''' <summary>
    ''' Update and Delete refuse to run until ObjectRead has been set after the controls were
    ''' filled.
    ''' </summary>
    Private Sub CheckIfObjectRead()
      If Not mbObjectRead Then

        Throw New Exception("DBObject wurde nicht in die Controls eingelesen oder DBObjectBindingSource.ObjectRead wurde im ReadData nicht gesetzt." & vbCrLf &
                            "Aktualisierung wird in diesem undefinierten Zustand aus Sicherheitsgründen nicht durchgeführt.")
      End If
    End Sub

    Private Sub RemoveReadOnlyFlagOnDataViewColumnsIfNecessary()
      ' Schema-loaded columns can be read-only. Clearing the flag lets UpdateRow write them into
      ' existing rows as well.
      If RemoveReadOnlyFlagOnDataViewColumns Then
        Dim col As System.Data.DataColumn
        For Each col In DataSource.Table.Columns
          If col.ReadOnly Then col.ReadOnly = False
        Next
      End If
    End Sub

    ''' <summary>
    ''' lädt die aktuelle Zeile des Objekts aus der Datenbank und stellt die erste Datenzeile als DataRow-Objekt zur Verfügung.
    ''' </summary>
    ''' <returns> das erste Datenzeile Objekt </returns>
    ''' <exception cref="RefreshSourceTableRowException"> Wenn beim Laden ein Fehler auftritt. </exception>
    Private Function LoadSourceTableRowFromDB() As DataRow
      Try
        Return mObject.DataFactory.GetFirstDataRow(mSingleSelectCommand)
      Catch ex As Exception
        ' Keeps the generated single-select text for diagnosis, since it differs from the list
        ' SQL.
        Throw New RefreshSourceTableRowException(mSingleSelectCommand.CommandText, ex)
      End Try
    End Function

    ''' <summary>Update the RowFilter if the current object already exists and is updated.</summary>
    ''' <param name="pkid">The primary key id of the curent db object.</param>
    ''' <remarks>
    ''' 1. check mbAddUpdatedRowPKIDsToRowFilter-Flag
    ''' 2. check if mUpdatedPKs surely is initialized and the current DataView has a filter
    ''' 3. check if the PKID already is inside the PK collection
    ''' 4. get the current filter "by ids" and after that add the new PKID to the PK array
    ''' then create the new filter "by ids" with the additinal ID.
    ''' 
    ''' If the RowFilter already containes the current ID-filter string, only replace the string with the new filter.
    ''' Otherwise extend the current RowFilter with the new PK-filter string.</remarks>
    Private Sub UpdateRowFilter(ByVal pkid As Integer)
      Dim dataView As DataView
      Dim currentPKFilter As String
      Dim newPKfilter As String

      dataView = DataSource
      ' Runs only when a filter is set and the key is not yet listed. mUpdatedPKs is Nothing after
      ' Init(DBObject), which turns this off there.
      If mbAddUpdatedRowPKIDsToRowFilter AndAlso
          mUpdatedPKs IsNot Nothing AndAlso
          Not String.IsNullOrEmpty(dataView.RowFilter) AndAlso
          Not mUpdatedPKs.Contains(pkid) Then

        currentPKFilter = GetUpdatedPKRowFilter(mUpdatedPKs)
        mUpdatedPKs.Add(pkid)
        newPKfilter = GetUpdatedPKRowFilter(mUpdatedPKs)

        ' Once the clause has been appended, each later save swaps the old clause for the longer
        ' one. The first save finds no match, because the empty-list clause " OR (((((ID IN
        ' ())))))" is never in the filter. It then wraps the existing filter in parentheses so the
        ' appended OR cannot bind into it. Example: "A=1" becomes "(A=1)  OR (((((ID IN (7))))))".
        If dataView.RowFilter.Contains(currentPKFilter) Then
          dataView.RowFilter = dataView.RowFilter.Replace(currentPKFilter, newPKfilter)
        Else
          dataView.RowFilter = "(" & dataView.RowFilter & ") " & newPKfilter
        End If
      End If
    End Sub

    ''' <summary></summary>
    ''' <param name="ids">current ids</param>
    ''' <returns>The filter "by ids" of the current DBObject PK mapping string. For example: " OR (((((PK IN (1,2,3))))))"</returns>
    ''' <remarks></remarks>
    Private Function GetUpdatedPKRowFilter(ByVal ids As IEnumerable(Of Integer)) As String
      Return UpdatedPKFilter.Replace("{PKName}", mMapping.PrimaryKey).Replace("{IDs}", String.Join(",", ids))
    End Function
#End Region

#Region "Frame"

    ''' <summary>
    ''' Cancels edits in progress and restores the associated DBObject back to its previous state.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Cancel()
      ObjectRead = False
      mObject.Cancel()
      RaiseEvent CurrentItemChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Releases all resources.
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks>
    ''' Die Ressourcen werden freigegeben.
    ''' </remarks>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If mSingleSelectCommand IsNot Nothing Then
        mSingleSelectCommand.Dispose()
      End If
      ' The internal binding source is disposed whatever the value of disposing.
      mBindingSource.Dispose()
      MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The hash tells a real row change from repeated events for the same item. -1 marks "no
    ''' current row". In both repeated cases the handler returns early without reloading or
    ''' resetting ObjectRead.
    ''' </summary>
    Private Sub DBObjectBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mBindingSource.CurrentItemChanged
      If Not mbChangeIntern Then
        If mBindingSource.Current Is Nothing Then
          If mintCurrentHash = -1 Then
            Exit Sub
          End If
          mintCurrentHash = -1
        ElseIf mintCurrentHash <> mBindingSource.Current.GetHashCode Then
          mintCurrentHash = mBindingSource.Current.GetHashCode
          If mbLoadObjectFromDataColumn Then
            mObject = CType(CType(mBindingSource.Current, DataRowView).Item(mstrObjectDataColumn), Nova.DBObject.DBObject)
          Else
            ' The key column must hold a non-null integer; otherwise the cast throws.
            mObject.ID = CType(CType(mBindingSource.Current, DataRowView).Row(mMapping.PrimaryKey), Integer)
          End If
        Else
          Exit Sub
        End If
        ' Forces the form to read the object into its controls again before Update or Delete are
        ' allowed.
        ObjectRead = False
        RaiseEvent CurrentItemChanged(Me, New EventArgs)
      End If
    End Sub

    ''' <summary>
    ''' Forwards designer initialization so the inner binding source defers its own setup as well.
    ''' </summary>
    Protected Sub BeginInit() Implements ISupportInitialize.BeginInit
      CType(mBindingSource, ISupportInitialize).BeginInit()
    End Sub

    Protected Sub EndInit() Implements ISupportInitialize.EndInit
      CType(mBindingSource, ISupportInitialize).EndInit()
    End Sub
#End Region

  End Class

  Public Class RefreshSourceTableRowException
    Inherits Exception

#Region "Fields / Properties"
    Private mCommandText As String
    Public ReadOnly Property CommandText() As String
      Get
        Return mCommandText
      End Get
    End Property
#End Region

    Public Sub New(ByVal commandText As String, ByVal innerException As Exception)
      MyBase.New("The DBobjectBindingSource source table row refresh failed. The transformed command cannot be executed." &
                 Environment.NewLine & "See inner exception and A14403." &
                 Environment.NewLine & "CommandText: " & commandText, innerException)
      Me.mCommandText = commandText
    End Sub
  End Class
End Namespace
