''' <summary>
''' Builds a strongly typed DataSet of nine tables: LinksInfo, NodesInfo, LinksOutput, TimeSteps,
''' DEMOutput, RESOutput, RES_STOROutput, NON_STOROutput and OutputTablesInfo. Each table has its
''' own DataTable subclass, DataRow subclass, event-argument class and handler delegate. InitClass
''' names the set, fixes its locale and constraint enforcement, and adds one typed table per kind.
''' Each table's own InitClass creates its columns in the order its Add...Row overload fills them.
''' Typed rows reach their cells through column objects cached in table fields. For that reason
''' Clone, ReadXmlSerializable and the schema branch of the serialization constructor each finish
''' with InitVars, which rebinds those fields by name.
''' </summary>
<System.Serializable(), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.ComponentModel.ToolboxItem(True), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class MODSIMOutputDS
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached typed tables that back the public table properties. InitClass assigns them while it
    ''' creates the tables. InitVars reassigns them from Tables by name after cloning, XML loading,
    ''' deserialization or a table removal, and it leaves a field Nothing when no table of that name
    ''' is present.
    ''' </summary>
    Private tableLinksInfo As LinksInfoDataTable
    Private tableNodesInfo As NodesInfoDataTable
    Private tableLinksOutput As LinksOutputDataTable
    Private tableTimeSteps As TimeStepsDataTable
    Private tableDEMOutput As DEMOutputDataTable
    Private tableRESOutput As RESOutputDataTable
    Private tableRES_STOROutput As RES_STOROutputDataTable
    Private tableNON_STOROutput As NON_STOROutputDataTable
    Private tableOutputTablesInfo As OutputTablesInfoDataTable


#Region "Class MODSIMOutputDS.LinksInfoDataTable"

    ''' <summary>
    ''' Typed LinksInfo table with four columns: LName as String, and LNumber, FromNode and ToNode
    ''' as Int64. LNumber is the only column with rules: it is required and unique. Each row is
    ''' therefore addressed by a distinct LNumber, while the other three cells may repeat or stay
    ''' null.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class LinksInfoDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable


#Region "Event MODSIMOutputDS.LinksInfoRowChangedEvent"

        ''' <summary>
        ''' Typed mirrors of the base row events. The matching On... override raises each one right
        ''' after the base event. The row arrives already cast to LinksInfoRow, together with its
        ''' DataRowAction, so listeners need no cast of their own.
        ''' </summary>
        Public Event LinksInfoRowChanging As LinksInfoRowChangeEventHandler

        Public Event LinksInfoRowDeleting As LinksInfoRowChangeEventHandler

        Public Event LinksInfoRowDeleted As LinksInfoRowChangeEventHandler

        Public Event LinksInfoRowChanged As LinksInfoRowChangeEventHandler

#End Region

        ''' <summary>
        ''' Column references used by LinksInfoRow. A fresh table gets them from InitClass. A clone,
        ''' or a shell built from another DataSet, gets them from InitVars and holds Nothing until
        ''' that runs.
        ''' </summary>
        Private columnLName As System.Data.DataColumn
        Private columnLNumber As System.Data.DataColumn
        Private columnFromNode As System.Data.DataColumn
        Private columnToNode As System.Data.DataColumn

#Region "Friend Constructors MODSIMOutputDS.LinksInfoDataTable Sub New()"

        ''' <summary>
        ''' Creates a fresh, fully shaped table named LinksInfo. The name matters because the
        ''' DataSet's InitVars, XML reading and deserialization all find this table by that exact
        ''' string.
        ''' </summary>
        Friend Sub New()

            MyBase.New("LinksInfo")

            Me.InitClass()

        End Sub

        ''' <summary>
        ''' Creates an empty shell that copies only table-level settings from a table of an untyped
        ''' DataSet. InitClass is not called, so no columns are created. The owning DataSet supplies
        ''' the columns afterwards by merging the source with MissingSchemaAction.Add, then calls
        ''' InitVars. The source must belong to a DataSet, because table.DataSet is dereferenced
        ''' below.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)

            MyBase.New(table.TableName)

            ' Takes the source's case sensitivity only when it differs from its DataSet's setting.
            ' A table that merely inherited the set-wide value therefore goes on inheriting from
            ' its new owner instead of being pinned to one value.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then _
                Me.CaseSensitive = table.CaseSensitive

            ' Locales are compared through their ToString culture names. Two separate CultureInfo
            ' objects for the same culture therefore count as equal, and nothing is copied.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then _
                Me.Locale = table.Locale

            ' Applies the same rule to the XML namespace: only a namespace that differs from the
            ' source DataSet's is carried over.
            If table.Namespace <> table.DataSet.Namespace Then _
                Me.Namespace = table.Namespace

            ' Prefix, MinimumCapacity and DisplayExpression are copied without any comparison
            ' against the source DataSet.
            Me.Prefix = table.Prefix

            Me.MinimumCapacity = table.MinimumCapacity

            Me.DisplayExpression = table.DisplayExpression

        End Sub

#End Region

#Region "Public ReadOnly Attribute MODSIMOutputDS.LinksInfoDataTable.Count() As Integer"

        ''' <summary>
        ''' Equals Rows.Count, which still includes rows marked Deleted until changes are accepted.
        ''' For example, three accepted rows with one then deleted still report 3 before
        ''' AcceptChanges. Browsable(False) hides the property from property grids.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

#End Region


#Region "Friend Attributes and Default Properties MODSIMOutputDS.LinksInfoDataTable (Columns and Rows)"

        ''' <summary>
        ''' Friend accessors hand out the cached column objects, so LinksInfoRow can index cells by
        ''' DataColumn rather than by name. They return Nothing if InitVars has not yet run on a
        ''' cloned or shell table.
        ''' </summary>
        Friend ReadOnly Property LNameColumn() As System.Data.DataColumn
            Get
                Return Me.columnLName
            End Get
        End Property

        Friend ReadOnly Property LNumberColumn() As System.Data.DataColumn
            Get
                Return Me.columnLNumber
            End Get
        End Property

        Friend ReadOnly Property FromNodeColumn() As System.Data.DataColumn
            Get
                Return Me.columnFromNode
            End Get
        End Property

        Friend ReadOnly Property ToNodeColumn() As System.Data.DataColumn
            Get
                Return Me.columnToNode
            End Get
        End Property

        ''' <summary>
        ''' Default indexer: table(0) gives the first row already typed as LinksInfoRow. The cast
        ''' cannot fail, because NewRowFromBuilder makes every row this table creates a
        ''' LinksInfoRow. An index outside 0 to Count-1 fails inside the Rows collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As LinksInfoRow
            Get
                Return CType(Me.Rows(index), LinksInfoRow)
            End Get
        End Property

#End Region

#Region "Adding, Deleting Rows MODSIMOutputDS.LinksInfoDataTable"

        ''' <summary>
        ''' Attaches a row obtained from NewLinksInfoRow on this same table. Rows.Add rejects a row
        ''' that is already attached, or that was created by another table, with an
        ''' ArgumentException.
        ''' </summary>
        Public Overloads Sub AddLinksInfoRow(ByVal row As LinksInfoRow)

            Me.Rows.Add(row)

        End Sub

        ''' <summary>
        ''' Builds and attaches a row in one call, matching values to columns by position. For
        ''' example, AddLinksInfoRow("R1", 7, 3, 4) yields LName "R1", LNumber 7, FromNode 3 and
        ''' ToNode 4. Swapped arguments, or a reordered InitClass, would put values in the wrong
        ''' cells without any error, because all three numbers share the Int64 type.
        ''' </summary>
        Public Overloads Function AddLinksInfoRow( _
                    ByVal LName As String, _
                    ByVal LNumber As Long, _
                    ByVal FromNode As Long, _
                    ByVal ToNode As Long _
                    ) As LinksInfoRow
            Dim rowLinksInfoRow As LinksInfoRow
            ' NewRow goes through NewRowFromBuilder, so the object really is a LinksInfoRow and
            ' this CType cannot fail.
            rowLinksInfoRow = CType(Me.NewRow, LinksInfoRow)

            ' Assigning ItemArray to the still-detached row sets every cell at once, in the column
            ' order InitClass established. No constraint check runs yet.
            rowLinksInfoRow.ItemArray = New Object() {LName, LNumber, FromNode, ToNode}

            ' Constraints fire here. A second row with LNumber 7 raises ConstraintException and is
            ' not added. LNumber arrives as a Long parameter, so it can never be null on this
            ' path; Nothing passed by a caller becomes 0.
            Me.Rows.Add(rowLinksInfoRow)

            Return rowLinksInfoRow

        End Function

#End Region


#Region "Default IEnumerable for MODSIMOutputDS.LinksInfoDataTable"

        ''' <summary>
        ''' Lets For Each run over the table itself. Items come straight from Rows as untyped
        ''' objects and include rows marked Deleted. Reading a typed property of such a row throws
        ''' DeletedRowInaccessibleException, so loops over a table with pending deletions should
        ''' test RowState first.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements _
                            System.Collections.IEnumerable.GetEnumerator

            Return Me.Rows.GetEnumerator

        End Function

#End Region


#Region "Public Overrides Function MODSIMOutputDS.LinksInfoDataTable.Clone() As System.Data.DataTable"

        ''' <summary>
        ''' Makes a schema-only copy. The base Clone builds the new table through CreateInstance and
        ''' copies columns and constraints, but no rows. InitVars then binds the column fields to
        ''' the columns the copy actually holds, so the copy's rows can use their typed properties.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable

            Dim cln As LinksInfoDataTable = CType(MyBase.Clone, LinksInfoDataTable)
            cln.InitVars()
            Return cln

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.LinksInfoDataTable.CreateInstance() As System.Data.DataTable"

        ''' <summary>
        ''' Factory the base DataTable uses when cloning or copying. Returning the typed class is
        ''' what lets Clone cast the base result to LinksInfoDataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable

            Return New LinksInfoDataTable

        End Function

#End Region


#Region "Friend Sub MODSIMOutputDS.LinksInfoDataTable.InitVars()"

        ''' <summary>
        ''' Rebinds the column fields by name after the table was cloned or filled from another
        ''' schema. A name with no matching column leaves its field Nothing without any error, so
        ''' these strings must stay in step with InitClass.
        ''' </summary>
        Friend Sub InitVars()

            Me.columnLName = MyBase.Columns("LName")
            Me.columnLNumber = MyBase.Columns("LNumber")
            Me.columnFromNode = MyBase.Columns("FromNode")
            Me.columnToNode = MyBase.Columns("ToNode")
        End Sub

#End Region


#Region "Private Sub MODSIMOutputDS.LinksInfoDataTable.InitClass()"

        ''' <summary>
        ''' Defines the schema and runs only from the parameterless constructor. The order of the
        ''' Columns.Add calls fixes each column's ordinal, and AddLinksInfoRow relies on those
        ''' ordinals when it assigns ItemArray.
        ''' </summary>
        Private Sub InitClass()

            ' Each column is mapped as an XML element (MappingType.Element) and has no expression,
            ' so its values are stored rather than computed.
            Me.columnLName = New System.Data.DataColumn( _
                               "LName", _
                               GetType(System.String), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnLName)

            Me.columnLNumber = New System.Data.DataColumn( _
                               "LNumber", _
                               GetType(System.Int64), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnLNumber)

            Me.columnFromNode = New System.Data.DataColumn( _
                               "FromNode", _
                               GetType(System.Int64), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnFromNode)

            Me.columnToNode = New System.Data.DataColumn( _
                               "ToNode", _
                               GetType(System.Int64), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnToNode)

            ' Named unique constraint on LNumber alone. The False argument keeps it out of the
            ' primary key, so PrimaryKey stays empty and Rows.Find, which needs a key, cannot be
            ' used on this table.
            Me.Constraints.Add(New System.Data.UniqueConstraint( _
                               "MODSIMOutputLinkNo", _
                               New System.Data.DataColumn() {Me.columnLNumber}, _
                               False _
                               ))

            ' Together these make LNumber mandatory and distinct. Rows with LNumber 1 and 2 can
            ' coexist, but a second row with 1 cannot. LName, FromNode and ToNode may repeat or be
            ' null.
            Me.columnLNumber.AllowDBNull = False
            Me.columnLNumber.Unique = True

        End Sub

#End Region


#Region "Public Function MODSIMOutputDS.LinksInfoDataTable.NewLinksInfoRow() As LinksInfoRow"

        ''' <summary>
        ''' Returns a detached row whose cells all start as DBNull, since no column declares a
        ''' default. No constraint sees the row until AddLinksInfoRow attaches it.
        ''' </summary>
        Public Function NewLinksInfoRow() As LinksInfoRow

            Return CType(Me.NewRow, LinksInfoRow)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.LinksInfoDataTable.NewRowFromBuilder(builder) As System.Data.DataRow"

        ''' <summary>
        ''' Override that the base NewRow calls to create each row. Returning LinksInfoRow here is
        ''' what makes every cast from DataRow to LinksInfoRow in this table succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow

            Return New LinksInfoRow(builder)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.LinksInfoDataTable.GetRowType() As System.Type"

        ''' <summary>
        ''' Tells the base table its row type. The base uses it when allocating row arrays such as
        ''' Select results, so those arrays can be cast to LinksInfoRow().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(LinksInfoRow)
        End Function

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.LinksInfoDataTable.OnRowChanged(e)"

        ''' <summary>
        ''' Calls the base handler first, so the untyped RowChanged event fires before the typed
        ''' one. e.Action, such as Add, Change or Commit, passes through unchanged with the row cast
        ''' to LinksInfoRow. With no subscribers, RaiseEvent does nothing.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanged(e)

            RaiseEvent LinksInfoRowChanged(Me, _
                       New LinksInfoRowChangeEvent(CType(e.Row, LinksInfoRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.LinksInfoDataTable.OnRowChanging(e)"

        ''' <summary>
        ''' Fires before the change is applied. An exception thrown by a handler of the base event
        ''' or the typed event propagates to the code that made the change, for example out of
        ''' AddLinksInfoRow.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)

            RaiseEvent LinksInfoRowChanging(Me, _
                       New LinksInfoRowChangeEvent(CType(e.Row, LinksInfoRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.LinksInfoDataTable.OnRowDeleted(e)"

        ''' <summary>
        ''' Runs after the row is marked Deleted. Its current values are gone at this point, so the
        ''' typed properties throw; a handler that needs the old LNumber must read the Original
        ''' version instead.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)

            RaiseEvent LinksInfoRowDeleted(Me, _
                       New LinksInfoRowChangeEvent(CType(e.Row, LinksInfoRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.LinksInfoDataTable.OnRowDeleting(e)"

        ''' <summary>
        ''' Runs before deletion, while the typed properties still read current values. This is the
        ''' place to inspect a row on its way out.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleting(e)

            RaiseEvent LinksInfoRowDeleting(Me, _
                       New LinksInfoRowChangeEvent(CType(e.Row, LinksInfoRow), e.Action))

        End Sub

#End Region


#Region "Public Sub MODSIMOutputDS.LinksInfoDataTable.RemoveLinksInfoRow(row))"

        ''' <summary>
        ''' Removes the row outright, which is the same as calling Delete and then AcceptChanges for
        ''' that row. No Deleted state remains for later change tracking, but the Deleting and
        ''' Deleted events still fire.
        ''' </summary>
        Public Sub RemoveLinksInfoRow(ByVal row As LinksInfoRow)

            Me.Rows.Remove(row)

        End Sub

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.LinksInfoRow"

    ''' <summary>
    ''' Typed row over LinksInfo. Getters index the row by column objects taken from the owning
    ''' table and cast each cell to the property type. Nullable columns turn a DBNull cast failure
    ''' into StrongTypingException, and each nullable column has an Is...Null and Set...Null pair.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class LinksInfoRow
        Inherits System.Data.DataRow


#Region ""

        ''' <summary>
        ''' Owning table, captured once because a row never changes tables. Column objects are read
        ''' through it on every access, so existing rows see the result of a later InitVars on the
        ''' table.
        ''' </summary>
        Private tableLinksInfo As LinksInfoDataTable

#End Region


#Region ""

        ''' <summary>
        ''' Reached only through the table's NewRowFromBuilder. The base constructor has already
        ''' attached the row to its table, so Me.Table can be cast to LinksInfoDataTable.
        ''' </summary>
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableLinksInfo = CType(Me.Table, LinksInfoDataTable)
        End Sub

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksInfoRow.LName"

        ''' <summary>
        ''' A DBNull LName fails the String cast with InvalidCastException. That exception is
        ''' rethrown as StrongTypingException with the original as its inner exception. Test
        ''' IsLNameNull first when names may be missing.
        ''' </summary>
        Public Property LName() As String
            Get
                Try
                    Return CType(Me(Me.tableLinksInfo.LNameColumn), System.String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' On an attached row the assignment is validated and raises the Changing and
                ' Changed events immediately, unless the caller is inside BeginEdit.
                Me(Me.tableLinksInfo.LNameColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksInfoRow.LNumber"

        ''' <summary>
        ''' Has no Try, because LNumber refuses nulls once a row is added. A fresh row from
        ''' NewLinksInfoRow still holds DBNull, though, and reading it then throws a bare
        ''' InvalidCastException rather than StrongTypingException.
        ''' </summary>
        Public Property LNumber() As Long
            Get
                Return CType(Me(Me.tableLinksInfo.LNumberColumn), System.Int64)
            End Get
            Set(ByVal Value As Long)
                ' Changing LNumber on an attached row re-checks uniqueness straight away. Setting
                ' it to a value another row already holds raises ConstraintException, and the old
                ' value stays.
                Me(Me.tableLinksInfo.LNumberColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksInfoRow.FromNode"

        ''' <summary>
        ''' FromNode and ToNode behave alike: each is a nullable Int64 cell read through the same
        ''' cast-and-rethrow pattern as LName.
        ''' </summary>
        Public Property FromNode() As Long
            Get
                Try
                    Return CType(Me(Me.tableLinksInfo.FromNodeColumn), System.Int64)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableLinksInfo.FromNodeColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksInfoRow.ToNode"

        Public Property ToNode() As Long
            Get
                Try
                    Return CType(Me(Me.tableLinksInfo.ToNodeColumn), System.Int64)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableLinksInfo.ToNodeColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Functions MODSIMOutputDS.LinksInfoRow.IsLNameNull"

        ''' <summary>
        ''' Checks the current cell for DBNull. LNumber has no such pair, because its column refuses
        ''' nulls.
        ''' </summary>
        Public Function IsLNameNull() As Boolean

            Return Me.IsNull(Me.tableLinksInfo.LNameColumn)

        End Function

        ''' <summary>
        ''' Stores DBNull in LName. Afterwards the LName getter throws StrongTypingException until a
        ''' value is assigned again.
        ''' </summary>
        Public Sub SetLNameNull()

            Me(Me.tableLinksInfo.LNameColumn) = System.Convert.DBNull

        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.LinksInfoRow.IsFromNodeNull"

        ''' <summary>
        ''' Use this before reading FromNode when the cell may never have been set. An example is a
        ''' row attached through AddLinksInfoRow(row) with only LNumber filled in.
        ''' </summary>
        Public Function IsFromNodeNull() As Boolean

            Return Me.IsNull(Me.tableLinksInfo.FromNodeColumn)

        End Function

        Public Sub SetFromNodeNull()

            Me(Me.tableLinksInfo.FromNodeColumn) = System.Convert.DBNull

        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.LinksInfoRow.IsToNodeNull"

        Public Function IsToNodeNull() As Boolean

            Return Me.IsNull(Me.tableLinksInfo.ToNodeColumn)

        End Function

        ''' <summary>
        ''' Clears ToNode to DBNull. The unique constraint is unaffected, since it covers LNumber
        ''' only.
        ''' </summary>
        Public Sub SetToNodeNull()

            Me(Me.tableLinksInfo.ToNodeColumn) = System.Convert.DBNull

        End Sub

#End Region


    End Class

#End Region


#Region "Class MODSIMOutputDS.LinksInfoRowChangeEvent"

    ''' <summary>
    ''' Event argument that pairs a LinksInfoRow with the DataRowAction that caused the event. Both
    ''' values are fixed at construction and exposed read-only.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class LinksInfoRowChangeEvent
        Inherits System.EventArgs

#Region "Private Variables"

        Private eventRow As LinksInfoRow

        Private eventAction As System.Data.DataRowAction

#End Region


#Region "Public New Subs"

        Public Sub New(ByVal row As LinksInfoRow, _
                       ByVal action As System.Data.DataRowAction _
                       )

            MyBase.New()

            Me.eventRow = row

            Me.eventAction = action

        End Sub

#End Region


#Region "Public Properties"

        ''' <summary>
        ''' For Deleting and Deleted events this row is about to be, or already is, Deleted, so
        ''' reading its typed properties may throw.
        ''' </summary>
        Public ReadOnly Property Row() As LinksInfoRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Carries the base event's DataRowAction unchanged, such as Add, Change, Delete, Commit or
        ''' Rollback.
        ''' </summary>
        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.NodesInfoDataTable"

    ''' <summary>
    ''' Typed NodesInfo table with three columns: NNumber (Int64, required and unique), NName
    ''' (String, nullable) and NType (String, required). Construction, cloning and event plumbing
    ''' work as in LinksInfoDataTable; only the columns and rules differ.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class NodesInfoDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable


#Region "Event MODSIMOutputDS.NodesInfoRowChangedEvent"

        ''' <summary>
        ''' Typed events raised after their base counterparts, each carrying a NodesInfoRow and the
        ''' DataRowAction.
        ''' </summary>
        Public Event NodesInfoRowChanging As NodesInfoRowChangeEventHandler
        Public Event NodesInfoRowDeleting As NodesInfoRowChangeEventHandler
        Public Event NodesInfoRowDeleted As NodesInfoRowChangeEventHandler
        Public Event NodesInfoRowChanged As NodesInfoRowChangeEventHandler

#End Region

        ''' <summary>
        ''' Column fields filled by InitClass on a new table or by InitVars on a clone or shell.
        ''' NodesInfoRow reaches them through the Friend properties below.
        ''' </summary>
        Private columnNNumber As System.Data.DataColumn
        Private columnNName As System.Data.DataColumn
        Private columnNType As System.Data.DataColumn

#Region "Friend Constructors MODSIMOutputDS.NodesInfoDataTable Sub New()"

        ''' <summary>
        ''' The name NodesInfo is how the DataSet finds this table again in InitVars, XML reading
        ''' and deserialization.
        ''' </summary>
        Friend Sub New()

            MyBase.New("NodesInfo")

            Me.InitClass()

        End Sub

        ''' <summary>
        ''' Settings-only shell with no columns. Columns arrive when the owning DataSet merges the
        ''' source table, and InitVars binds them afterwards. The source table must sit in a
        ''' DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)

            MyBase.New(table.TableName)

            ' As in the other tables, a setting is copied only when the source overrides its
            ' DataSet's value, so inherited settings keep following the new owner.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then _
                Me.CaseSensitive = table.CaseSensitive

            If table.Locale.ToString <> table.DataSet.Locale.ToString Then _
                Me.Locale = table.Locale

            If table.Namespace <> table.DataSet.Namespace Then _
                Me.Namespace = table.Namespace

            Me.Prefix = table.Prefix

            Me.MinimumCapacity = table.MinimumCapacity

            Me.DisplayExpression = table.DisplayExpression

        End Sub

#End Region


#Region "Public ReadOnly Attribute MODSIMOutputDS.NodesInfoDataTable.Count() As Integer"

        ''' <summary>
        ''' Counts every entry of Rows, including rows marked Deleted but not yet accepted.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

#End Region

#Region "Friend Attributes and Default Properties MODSIMOutputDS.NodesInfoDataTable (Columns and Rows)"

        ''' <summary>
        ''' Column accessors for NodesInfoRow. They return Nothing if this table is a clone or shell
        ''' on which InitVars has not run.
        ''' </summary>
        Friend ReadOnly Property NNumberColumn() As System.Data.DataColumn
            Get
                Return Me.columnNNumber
            End Get
        End Property

        Friend ReadOnly Property NNameColumn() As System.Data.DataColumn
            Get
                Return Me.columnNName
            End Get
        End Property

        Friend ReadOnly Property NTypeColumn() As System.Data.DataColumn
            Get
                Return Me.columnNType
            End Get
        End Property

        ''' <summary>
        ''' Zero-based typed access in Rows order. The cast holds because NewRowFromBuilder creates
        ''' only NodesInfoRow objects for this table.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As NodesInfoRow
            Get
                Return CType(Me.Rows(index), NodesInfoRow)
            End Get
        End Property

#End Region

#Region "Adding, Deleting Rows MODSIMOutputDS.NodesInfoDataTable"

        ''' <summary>
        ''' The row must come from NewNodesInfoRow on this table and must not be attached yet. Both
        ''' NNumber and NType must be set, or the add fails.
        ''' </summary>
        Public Overloads Sub AddNodesInfoRow(ByVal row As NodesInfoRow)

            Me.Rows.Add(row)

        End Sub

        ''' <summary>
        ''' Fills a row by position. AddNodesInfoRow(12, "N12", "T") stores NNumber 12, NName "N12"
        ''' and NType "T". Passing Nothing for NType leaves that cell DBNull, so the add fails with
        ''' NoNullAllowedException. Nothing for NName is accepted.
        ''' </summary>
        Public Overloads Function AddNodesInfoRow( _
                    ByVal NNumber As Long, _
                    ByVal NName As String, _
                    ByVal NType As String _
                    ) As NodesInfoRow

            Dim rowNodesInfoRow As NodesInfoRow
            ' Created through NewRowFromBuilder, so the cast to NodesInfoRow cannot fail.
            rowNodesInfoRow = CType(Me.NewRow, NodesInfoRow)

            rowNodesInfoRow.ItemArray = New Object() {NNumber, NName, NType}

            ' This call checks the constraints: a second row with NNumber 12 raises
            ' ConstraintException, and the row is not added.
            Me.Rows.Add(rowNodesInfoRow)

            Return rowNodesInfoRow

        End Function

#End Region


#Region "Default IEnumerable for MODSIMOutputDS.NodesInfoDataTable"

        ''' <summary>
        ''' Enumerates Rows directly, so deleted-but-unaccepted rows appear too. Their typed
        ''' properties throw when read.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements _
                            System.Collections.IEnumerable.GetEnumerator

            Return Me.Rows.GetEnumerator

        End Function

#End Region


#Region "Public Overrides Function MODSIMOutputDS.NodesInfoDataTable.Clone() As System.Data.DataTable"

        ''' <summary>
        ''' The base Clone copies the columns and the key1 constraint but no rows. InitVars then
        ''' binds the clone's column fields by name.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable

            Dim cln As NodesInfoDataTable = CType(MyBase.Clone, NodesInfoDataTable)
            cln.InitVars()
            Return cln

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.NodesInfoDataTable.CreateInstance() As System.Data.DataTable"

        ''' <summary>
        ''' Lets the base table create NodesInfoDataTable instances when cloning, which is what
        ''' makes the cast in Clone valid.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable

            Return New NodesInfoDataTable

        End Function

#End Region


#Region "Friend Sub MODSIMOutputDS.NodesInfoDataTable.InitVars()"

        ''' <summary>
        ''' Name lookup must match InitClass exactly. A missing name leaves the field Nothing and
        ''' only fails later, when a row touches that column.
        ''' </summary>
        Friend Sub InitVars()

            Me.columnNNumber = MyBase.Columns("NNumber")
            Me.columnNName = MyBase.Columns("NName")
            Me.columnNType = MyBase.Columns("NType")

        End Sub

#End Region


#Region "Private Sub MODSIMOutputDS.NodesInfoDataTable.InitClass()"

        ''' <summary>
        ''' Defines the schema; column order gives NNumber ordinal 0, NName 1 and NType 2, which
        ''' AddNodesInfoRow relies on.
        ''' </summary>
        Private Sub InitClass()

            Me.columnNNumber = New System.Data.DataColumn( _
                               "NNumber", _
                               GetType(System.Int64), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnNNumber)

            Me.columnNName = New System.Data.DataColumn( _
                               "NName", _
                               GetType(System.String), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnNName)

            Me.columnNType = New System.Data.DataColumn( _
                               "NType", _
                               GetType(System.String), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnNType)

            ' Unique constraint named key1 on NNumber. The False argument keeps it out of the
            ' primary key, so Rows.Find is unavailable on this table as well.
            Me.Constraints.Add(New System.Data.UniqueConstraint( _
                               "key1", _
                               New System.Data.DataColumn() {Me.columnNNumber}, _
                               False))

            ' NNumber is required and unique. NType is required but may repeat, so many rows may
            ' share NType "T". NName may be null.
            Me.columnNNumber.AllowDBNull = False
            Me.columnNNumber.Unique = True
            Me.columnNType.AllowDBNull = False

        End Sub

#End Region


#Region "Public Function MODSIMOutputDS.NodesInfoDataTable.NewNodesInfoRow() As NodesInfoRow"

        ''' <summary>
        ''' Starts with every cell DBNull, so NNumber and NType must both be set before
        ''' AddNodesInfoRow(row) will accept the row.
        ''' </summary>
        Public Function NewNodesInfoRow() As NodesInfoRow

            Return CType(Me.NewRow, NodesInfoRow)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.NodesInfoDataTable.NewRowFromBuilder(builder) As System.Data.DataRow"

        ''' <summary>
        ''' Hook used by the base NewRow; this is where every row of this table becomes a
        ''' NodesInfoRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow

            Return New NodesInfoRow(builder)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.NodesInfoDataTable.GetRowType() As System.Type"

        ''' <summary>
        ''' Reports NodesInfoRow as the row type, so row arrays the base allocates, such as Select
        ''' results, can be cast to NodesInfoRow().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type

            Return GetType(NodesInfoRow)
        End Function

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.NodesInfoDataTable.OnRowChanged(e)"

        ''' <summary>
        ''' Base event first, then the typed event with the cast row; e.Action is forwarded
        ''' unchanged.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanged(e)

            RaiseEvent NodesInfoRowChanged(Me, _
                       New NodesInfoRowChangeEvent(CType(e.Row, NodesInfoRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.NodesInfoDataTable.OnRowChanging(e)"

        ''' <summary>
        ''' Runs before the change is applied. A handler exception reaches the caller that made the
        ''' change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)

            RaiseEvent NodesInfoRowChanging(Me, _
                       New NodesInfoRowChangeEvent(CType(e.Row, NodesInfoRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.NodesInfoDataTable.OnRowDeleted(e)"

        ''' <summary>
        ''' The row is already Deleted here, so current values can be read only through the Original
        ''' version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)

            RaiseEvent NodesInfoRowDeleted(Me, _
                       New NodesInfoRowChangeEvent(CType(e.Row, NodesInfoRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.NodesInfoDataTable.OnRowDeleting(e)"

        ''' <summary>
        ''' Last point at which the row's current values can be read through the typed properties.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleting(e)

            RaiseEvent NodesInfoRowDeleting(Me, _
                       New NodesInfoRowChangeEvent(CType(e.Row, NodesInfoRow), e.Action))

        End Sub

#End Region


#Region "Public Sub MODSIMOutputDS.NodesInfoDataTable.RemoveNodesInfoRow(row))"

        ''' <summary>
        ''' Same as Delete followed by AcceptChanges, so the row leaves the table with no Deleted
        ''' state kept.
        ''' </summary>
        Public Sub RemoveNodesInfoRow(ByVal row As NodesInfoRow)

            Me.Rows.Remove(row)

        End Sub

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.NodesInfoRow"

    ''' <summary>
    ''' Typed row over NodesInfo. NNumber and NType, whose columns refuse nulls, are read without a
    ''' Try. NName, which can be null, has the cast-and-rethrow pattern and an Is/Set null pair.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class NodesInfoRow
        Inherits System.Data.DataRow


#Region ""

        ''' <summary>
        ''' Owning table, kept for column lookups; the row never moves to another table.
        ''' </summary>
        Private tableNodesInfo As NodesInfoDataTable

#End Region


#Region ""

        ''' <summary>
        ''' Reached only from NodesInfoDataTable.NewRowFromBuilder, after the base constructor has
        ''' attached the row to that table.
        ''' </summary>
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableNodesInfo = CType(Me.Table, NodesInfoDataTable)
        End Sub

#End Region


#Region "Public Attributes MODSIMOutputDS.NodesInfoRow.NNumber"

        ''' <summary>
        ''' Has no Try, because attached rows always hold an NNumber. On a fresh detached row the
        ''' cell is still DBNull, and the cast throws InvalidCastException directly.
        ''' </summary>
        Public Property NNumber() As Long
            Get
                Return CType(Me(Me.tableNodesInfo.NNumberColumn), System.Int64)
            End Get
            Set(ByVal Value As Long)
                ' On an attached row, setting an NNumber that another row already holds raises
                ' ConstraintException at once.
                Me(Me.tableNodesInfo.NNumberColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.NodesInfoRow.NName"

        ''' <summary>
        ''' A DBNull NName becomes a StrongTypingException, so callers should check IsNNameNull
        ''' first.
        ''' </summary>
        Public Property NName() As String
            Get
                Try
                    Return CType(Me(Me.tableNodesInfo.NNameColumn), System.String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableNodesInfo.NNameColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.NodesInfoRow.NType"

        ''' <summary>
        ''' Read without a Try, like NNumber, because NType cannot be null once the row is in the
        ''' table.
        ''' </summary>
        Public Property NType() As String
            Get
                Return CType(Me(Me.tableNodesInfo.NTypeColumn), System.String)
            End Get
            Set(ByVal Value As String)
                ' Setting NType to Nothing on an attached row is refused by the not-null rule with
                ' NoNullAllowedException.
                Me(Me.tableNodesInfo.NTypeColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Functions MODSIMOutputDS.NodesInfoRow.IsNNameNull"

        ''' <summary>
        ''' The only null check on this row type. NNumber and NType need none, because their columns
        ''' refuse nulls.
        ''' </summary>
        Public Function IsNNameNull() As Boolean

            Return Me.IsNull(Me.tableNodesInfo.NNameColumn)

        End Function

        ''' <summary>
        ''' Stores DBNull. The NName getter then throws until a new value is assigned.
        ''' </summary>
        Public Sub SetNNameNull()

            Me(Me.tableNodesInfo.NNameColumn) = System.Convert.DBNull

        End Sub

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.NodesInfoRowChangeEvent"

    ''' <summary>
    ''' Immutable event argument that pairs a NodesInfoRow with the action from the base event.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class NodesInfoRowChangeEvent
        Inherits System.EventArgs

#Region ""

        Private eventRow As NodesInfoRow

        Private eventAction As System.Data.DataRowAction

#End Region


#Region ""

        Public Sub New(ByVal row As NodesInfoRow, _
                       ByVal action As System.Data.DataRowAction _
                       )

            MyBase.New()

            Me.eventRow = row

            Me.eventAction = action

        End Sub

#End Region


#Region ""

        ''' <summary>
        ''' For delete events the row may already be Deleted, so its typed properties may throw.
        ''' </summary>
        Public ReadOnly Property Row() As NodesInfoRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.LinksOutputDataTable"

    ''' <summary>
    ''' Typed LinksOutput table with thirteen columns: LNumber, TSIndex and Hydro_State as Int64,
    ''' GroupLink as String, and nine Single values. No constraints are defined, so any cell may be
    ''' null or repeated. Nothing links LNumber to LinksInfo or TSIndex to TimeSteps.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class LinksOutputDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable


#Region "Event MODSIMOutputDS.LinksOutputRowChangedEvent"

        ''' <summary>
        ''' The events are declared in a different order from LinksInfo's, which has no effect: each
        ''' one is raised only by its own On... override.
        ''' </summary>
        Public Event LinksOutputRowChanging As LinksOutputRowChangeEventHandler

        Public Event LinksOutputRowDeleted As LinksOutputRowChangeEventHandler

        Public Event LinksOutputRowDeleting As LinksOutputRowChangeEventHandler

        Public Event LinksOutputRowChanged As LinksOutputRowChangeEventHandler

#End Region

        ''' <summary>
        ''' Thirteen column fields, one per column, bound by InitClass or InitVars. Every
        ''' LinksOutputRow accessor reads them through the Friend properties.
        ''' </summary>
        Private columnLNumber As System.Data.DataColumn
        Private columnTSIndex As System.Data.DataColumn
        Private columnFlow As System.Data.DataColumn
        Private columnLoss As System.Data.DataColumn
        Private columnNaturalFlow As System.Data.DataColumn
        Private columnLMax As System.Data.DataColumn
        Private columnLMin As System.Data.DataColumn
        Private columnStorLeft As System.Data.DataColumn
        Private columnAccrual As System.Data.DataColumn
        Private columnGroupStorLeft As System.Data.DataColumn
        Private columnGroupLink As System.Data.DataColumn
        Private columnGroupAccrual As System.Data.DataColumn
        Private columnHydro_State As System.Data.DataColumn

#Region "Friend Constructors MODSIMOutputDS.LinksOutputDataTable Sub New()"

        ''' <summary>
        ''' Builds a complete, empty LinksOutput table by running InitClass.
        ''' </summary>
        Friend Sub New()

            MyBase.New("LinksOutput")

            Me.InitClass()

        End Sub

        ''' <summary>
        ''' Settings-only shell, with columns supplied later by the DataSet's merge. table.DataSet
        ''' must not be Nothing.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)

            MyBase.New(table.TableName)

            ' Case sensitivity, locale and namespace are copied only when they differ from the
            ' source DataSet's, so inheritance from the new owner stays in effect.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then _
                Me.CaseSensitive = table.CaseSensitive

            If table.Locale.ToString <> table.DataSet.Locale.ToString Then _
                Me.Locale = table.Locale

            If table.Namespace <> table.DataSet.Namespace Then _
                Me.Namespace = table.Namespace

            Me.Prefix = table.Prefix

            Me.MinimumCapacity = table.MinimumCapacity

            Me.DisplayExpression = table.DisplayExpression

        End Sub

#End Region


#Region "Public ReadOnly Attribute MODSIMOutputDS.LinksOutputDataTable.Count() As Integer"

        ''' <summary>
        ''' Row count as Rows reports it, which includes unaccepted deletions.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

#End Region


#Region "Friend Attributes and Default Properties MODSIMOutputDS.LinksOutputDataTable (Columns and Rows)"

        ''' <summary>
        ''' Friend column accessors used by LinksOutputRow. On an unbound clone or shell they return
        ''' Nothing.
        ''' </summary>
        Friend ReadOnly Property LNumberColumn() As System.Data.DataColumn
            Get
                Return Me.columnLNumber
            End Get
        End Property

        Friend ReadOnly Property TSIndexColumn() As System.Data.DataColumn
            Get
                Return Me.columnTSIndex
            End Get
        End Property

        Friend ReadOnly Property FlowColumn() As System.Data.DataColumn
            Get
                Return Me.columnFlow
            End Get
        End Property

        Friend ReadOnly Property LossColumn() As System.Data.DataColumn
            Get
                Return Me.columnLoss
            End Get
        End Property

        Friend ReadOnly Property NaturalFlowColumn() As System.Data.DataColumn
            Get
                Return Me.columnNaturalFlow
            End Get
        End Property

        Friend ReadOnly Property LMaxColumn() As System.Data.DataColumn
            Get
                Return Me.columnLMax
            End Get
        End Property

        Friend ReadOnly Property LMinColumn() As System.Data.DataColumn
            Get
                Return Me.columnLMin
            End Get
        End Property

        Friend ReadOnly Property StorLeftColumn() As System.Data.DataColumn
            Get
                Return Me.columnStorLeft
            End Get
        End Property

        Friend ReadOnly Property AccrualColumn() As System.Data.DataColumn
            Get
                Return Me.columnAccrual
            End Get
        End Property

        Friend ReadOnly Property GroupStorLeftColumn() As System.Data.DataColumn
            Get
                Return Me.columnGroupStorLeft
            End Get
        End Property

        Friend ReadOnly Property GroupLinkColumn() As System.Data.DataColumn
            Get
                Return Me.columnGroupLink
            End Get
        End Property

        Friend ReadOnly Property GroupAccrualColumn() As System.Data.DataColumn
            Get
                Return Me.columnGroupAccrual
            End Get
        End Property

        Friend ReadOnly Property Hydro_StateColumn() As System.Data.DataColumn
            Get
                Return Me.columnHydro_State
            End Get
        End Property


        ''' <summary>
        ''' Zero-based typed indexer. Rows are in insertion order, not sorted by LNumber or TSIndex.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As LinksOutputRow
            Get
                Return CType(Me.Rows(index), LinksOutputRow)
            End Get
        End Property

#End Region

#Region "Adding, Deleting Rows MODSIMOutputDS.LinksOutputDataTable"

        ''' <summary>
        ''' Accepts a row from NewLinksOutputRow. Since the table has no constraints, only a row
        ''' that belongs elsewhere is rejected.
        ''' </summary>
        Public Overloads Sub AddLinksOutputRow(ByVal row As LinksOutputRow)

            Me.Rows.Add(row)

        End Sub


        ''' <summary>
        ''' Takes thirteen values in InitClass order: LNumber, TSIndex, Flow, Loss, NaturalFlow,
        ''' LMax, LMin, StorLeft, Accrual, GroupStorLeft, GroupLink, GroupAccrual, Hydro_State. Nine
        ''' Single parameters sit side by side, so passing Flow 10.5 and Loss 0.5 in swapped
        ''' positions would be stored without complaint.
        ''' </summary>
        Public Overloads Function AddLinksOutputRow( _
                                    ByVal LNumber As Long, _
                                    ByVal TSIndex As Long, _
                                    ByVal Flow As Single, _
                                    ByVal Loss As Single, _
                                    ByVal NaturalFlow As Single, _
                                    ByVal LMax As Single, _
                                    ByVal LMin As Single, _
                                    ByVal StorLeft As Single, _
                                    ByVal Accrual As Single, _
                                    ByVal GroupStorLeft As Single, _
                                    ByVal GroupLink As String, _
                                    ByVal GroupAccrual As Single, _
                                    ByVal Hydro_State As Long _
                                          ) As LinksOutputRow
            Dim rowLinksOutputRow As LinksOutputRow
            ' Because the object comes from NewRow and hence NewRowFromBuilder, it is a
            ' LinksOutputRow.
            rowLinksOutputRow = CType(Me.NewRow, LinksOutputRow)

            ' The array positions must follow column ordinals. GroupLink sits at position 10 as
            ' the only String among the values.
            rowLinksOutputRow.ItemArray = New Object() { _
                                                   LNumber, _
                                                   TSIndex, _
                                                   Flow, _
                                                   Loss, _
                                                   NaturalFlow, _
                                                   LMax, _
                                                   LMin, _
                                                   StorLeft, _
                                                   Accrual, _
                                                   GroupStorLeft, _
                                                   GroupLink, _
                                                   GroupAccrual, _
                                                   Hydro_State _
                                                                }

            ' With no constraints, two rows with identical LNumber and TSIndex are both kept.
            Me.Rows.Add(rowLinksOutputRow)

            Return rowLinksOutputRow

        End Function

#End Region

#Region "Default IEnumerable for MODSIMOutputDS.LinksOutputDataTable"

        ''' <summary>
        ''' Yields rows in Rows order, deleted-but-unaccepted ones included.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements _
                            System.Collections.IEnumerable.GetEnumerator

            Return Me.Rows.GetEnumerator

        End Function

#End Region


#Region "Public Overrides Function MODSIMOutputDS.LinksOutputDataTable.Clone() As System.Data.DataTable"

        ''' <summary>
        ''' Copies the schema without rows, then rebinds the thirteen column fields on the copy.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable

            Dim cln As LinksOutputDataTable = CType(MyBase.Clone, LinksOutputDataTable)
            cln.InitVars()
            Return cln

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.LinksOutputDataTable.CreateInstance() As System.Data.DataTable"

        ''' <summary>
        ''' Supplies the typed instance that the base Clone works on, so the cast in Clone succeeds.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable

            Return New LinksOutputDataTable

        End Function

#End Region


#Region "Friend Sub MODSIMOutputDS.LinksOutputDataTable.InitVars()"

        ''' <summary>
        ''' Thirteen name lookups, which must match InitClass spelling. Any mismatch leaves a field
        ''' Nothing.
        ''' </summary>
        Friend Sub InitVars()

            Me.columnLNumber = MyBase.Columns("LNumber")
            Me.columnTSIndex = MyBase.Columns("TSIndex")
            Me.columnFlow = MyBase.Columns("Flow")
            Me.columnLoss = MyBase.Columns("Loss")
            Me.columnNaturalFlow = MyBase.Columns("NaturalFlow")
            Me.columnLMax = MyBase.Columns("LMax")
            Me.columnLMin = MyBase.Columns("LMin")
            Me.columnStorLeft = MyBase.Columns("StorLeft")
            Me.columnAccrual = MyBase.Columns("Accrual")
            Me.columnGroupStorLeft = MyBase.Columns("GroupStorLeft")
            Me.columnGroupLink = MyBase.Columns("GroupLink")
            Me.columnGroupAccrual = MyBase.Columns("GroupAccrual")
            Me.columnHydro_State = MyBase.Columns("Hydro_State")

        End Sub

#End Region


#Region "Private Sub MODSIMOutputDS.LinksOutputDataTable.InitClass()"

        ''' <summary>
        ''' Adds the thirteen columns without AllowDBNull, Unique or any constraint, so every cell
        ''' is optional. Their order fixes the ItemArray positions used by AddLinksOutputRow.
        ''' </summary>
        Private Sub InitClass()

            Me.columnLNumber = New System.Data.DataColumn( _
                                   "LNumber", _
                                   GetType(System.Int64), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )

            MyBase.Columns.Add(Me.columnLNumber)

            Me.columnTSIndex = New System.Data.DataColumn( _
                                   "TSIndex", _
                                   GetType(System.Int64), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )

            MyBase.Columns.Add(Me.columnTSIndex)

            Me.columnFlow = New System.Data.DataColumn( _
                                   "Flow", _
                                   GetType(System.Single), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnFlow)


            Me.columnLoss = New System.Data.DataColumn( _
                                   "Loss", _
                                   GetType(System.Single), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnLoss)


            Me.columnNaturalFlow = New System.Data.DataColumn( _
                                   "NaturalFlow", _
                                   GetType(System.Single), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnNaturalFlow)

            Me.columnLMax = New System.Data.DataColumn( _
                                   "LMax", _
                                   GetType(System.Single), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnLMax)

            Me.columnLMin = New System.Data.DataColumn( _
                                   "LMin", _
                                   GetType(System.Single), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnLMin)


            Me.columnStorLeft = New System.Data.DataColumn( _
                                   "StorLeft", _
                                   GetType(System.Single), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnStorLeft)

            Me.columnAccrual = New System.Data.DataColumn( _
                                   "Accrual", _
                                   GetType(System.Single), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnAccrual)

            Me.columnGroupStorLeft = New System.Data.DataColumn( _
                                   "GroupStorLeft", _
                                   GetType(System.Single), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnGroupStorLeft)


            ' GroupLink is the only String column here. Its row getter returns Nothing for a null
            ' cell instead of throwing.
            Me.columnGroupLink = New System.Data.DataColumn( _
                                   "GroupLink", _
                                   GetType(System.String), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnGroupLink)


            Me.columnGroupAccrual = New System.Data.DataColumn( _
                                   "GroupAccrual", _
                                   GetType(System.Single), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnGroupAccrual)


            ' Hydro_State closes the column list as Int64, matching the final Long parameter of
            ' AddLinksOutputRow.
            Me.columnHydro_State = New System.Data.DataColumn( _
                                   "Hydro_State", _
                                   GetType(System.Int64), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnHydro_State)

        End Sub

#End Region


#Region "Public Function MODSIMOutputDS.LinksOutputDataTable.NewLinksOutputRow() As LinksOutputRow"

        ''' <summary>
        ''' New detached row with every cell DBNull; nothing is checked when it is added.
        ''' </summary>
        Public Function NewLinksOutputRow() As LinksOutputRow

            Return CType(Me.NewRow, LinksOutputRow)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.LinksOutputDataTable.NewRowFromBuilder(builder) As System.Data.DataRow"

        ''' <summary>
        ''' Base NewRow hook that makes every row of this table a LinksOutputRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow

            Return New LinksOutputRow(builder)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.LinksOutputDataTable.GetRowType() As System.Type"

        ''' <summary>
        ''' Row type used by the base when it allocates arrays, such as Select results.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type

            Return GetType(LinksOutputRow)
        End Function

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.LinksOutputDataTable.OnRowChanged(e)"

        ''' <summary>
        ''' Base RowChanged first, then the typed event with the same action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanged(e)

            RaiseEvent LinksOutputRowChanged(Me, _
                       New LinksOutputRowChangeEvent(CType(e.Row, LinksOutputRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.LinksOutputDataTable.OnRowChanging(e)"

        ''' <summary>
        ''' Pre-change notification. Exceptions from handlers reach the code that changed the row.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)

            RaiseEvent LinksOutputRowChanging(Me, _
                       New LinksOutputRowChangeEvent(CType(e.Row, LinksOutputRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.LinksOutputDataTable.OnRowDeleted(e)"

        ''' <summary>
        ''' The row is Deleted at this point, so its current values are unavailable.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)

            RaiseEvent LinksOutputRowDeleted(Me, _
                       New LinksOutputRowChangeEvent(CType(e.Row, LinksOutputRow), e.Action))

        End Sub


#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.LinksOutputDataTable.OnRowDeleting(e)"

        ''' <summary>
        ''' Current values are still readable here, before the delete takes effect.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleting(e)

            RaiseEvent LinksOutputRowDeleting(Me, _
                       New LinksOutputRowChangeEvent(CType(e.Row, LinksOutputRow), e.Action))

        End Sub

#End Region


#Region "Public Sub MODSIMOutputDS.LinksOutputDataTable.RemoveLinksOutputRow(row))"

        ''' <summary>
        ''' Equivalent to Delete plus AcceptChanges for the one row, so it is gone with no Deleted
        ''' state left.
        ''' </summary>
        Public Sub RemoveLinksOutputRow(ByVal row As LinksOutputRow)

            Me.Rows.Remove(row)

        End Sub

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.LinksOutputRow"

    ''' <summary>
    ''' Typed row over LinksOutput. Every column is nullable, so each getter except GroupLink
    ''' converts a DBNull cast failure into StrongTypingException, and every column has an Is...Null
    ''' and Set...Null pair.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class LinksOutputRow
        Inherits System.Data.DataRow


#Region ""

        ''' <summary>
        ''' Owning table, taken once from Me.Table and used for every column lookup.
        ''' </summary>
        Private tableLinksOutput As LinksOutputDataTable

#End Region


#Region ""

        ''' <summary>
        ''' Called only from LinksOutputDataTable.NewRowFromBuilder, so Me.Table is already that
        ''' typed table.
        ''' </summary>
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableLinksOutput = CType(Me.Table, LinksOutputDataTable)
        End Sub

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksOutputRow.LNumber"

        ''' <summary>
        ''' Unlike LinksInfoRow.LNumber, this getter uses Try, because the LinksOutput column
        ''' accepts nulls.
        ''' </summary>
        Public Property LNumber() As Long
            Get
                Try
                    Return CType(Me(Me.tableLinksOutput.LNumberColumn), System.Int64)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableLinksOutput.LNumberColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksOutputRow.TSIndex"

        ''' <summary>
        ''' TSIndex can be null here too; call IsTSIndexNull before reading when a row may be
        ''' incomplete.
        ''' </summary>
        Public Property TSIndex() As Long
            Get
                Try
                    Return CType(Me(Me.tableLinksOutput.TSIndexColumn), System.Int64)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableLinksOutput.TSIndexColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksOutputRow.Flow"

        ''' <summary>
        ''' Casts the stored value to Single. A DBNull cell, as on a row where Flow was never set,
        ''' yields StrongTypingException.
        ''' </summary>
        Public Property Flow() As Single
            Get
                Try
                    Return CType(Me(Me.tableLinksOutput.FlowColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableLinksOutput.FlowColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksOutputRow.Loss"

        Public Property Loss() As Single
            Get
                Try
                    Return CType(Me(Me.tableLinksOutput.LossColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableLinksOutput.LossColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksOutputRow.NaturalFlow"

        Public Property NaturalFlow() As Single
            Get
                Try
                    Return CType(Me(Me.tableLinksOutput.NaturalFlowColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableLinksOutput.NaturalFlowColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksOutputRow.LMax"

        ''' <summary>
        ''' LMax and LMin are independent Single cells. Nothing in the table requires LMin to be at
        ''' most LMax.
        ''' </summary>
        Public Property LMax() As Single
            Get
                Try
                    Return CType(Me(Me.tableLinksOutput.LMaxColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableLinksOutput.LMaxColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksOutputRow.LMin"

        Public Property LMin() As Single
            Get
                Try
                    Return CType(Me(Me.tableLinksOutput.LMinColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableLinksOutput.LMinColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksOutputRow.StorLeft"

        Public Property StorLeft() As Single
            Get
                Try
                    Return CType(Me(Me.tableLinksOutput.StorLeftColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableLinksOutput.StorLeftColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksOutputRow.Accrual"

        Public Property Accrual() As Single
            Get
                Try
                    Return CType(Me(Me.tableLinksOutput.AccrualColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableLinksOutput.AccrualColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksOutputRow.GroupStorLeft"

        Public Property GroupStorLeft() As Single
            Get
                Try
                    Return CType(Me(Me.tableLinksOutput.GroupStorLeftColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableLinksOutput.GroupStorLeftColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksOutputRow.GroupLink"

        Public Property GroupLink() As String
            Get
                ' Checks IsGroupLinkNull first, so a DBNull cell yields Nothing instead of an
                ' exception. This is the only getter on this row that never throws for null.
                If Me.IsGroupLinkNull Then Return Nothing Else Return CType(Me(Me.tableLinksOutput.GroupLinkColumn), System.String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableLinksOutput.GroupLinkColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksOutputRow.GroupAccrual"

        Public Property GroupAccrual() As Single
            Get
                Try
                    Return CType(Me(Me.tableLinksOutput.GroupAccrualColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableLinksOutput.GroupAccrualColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.LinksOutputRow.Hydro_State"

        ''' <summary>
        ''' Stored as Int64 and returned as Long; DBNull becomes StrongTypingException as with the
        ''' Single columns.
        ''' </summary>
        Public Property Hydro_State() As Long
            Get
                Try
                    Return CType(Me(Me.tableLinksOutput.Hydro_StateColumn), System.Int64)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableLinksOutput.Hydro_StateColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Functions MODSIMOutputDS.LinksOutputRow.IsLNumberNull"

        ''' <summary>
        ''' Present here, unlike in LinksInfoRow, because this LNumber column accepts nulls.
        ''' </summary>
        Public Function IsLNumberNull() As Boolean
            Return Me.IsNull(Me.tableLinksOutput.LNumberColumn)
        End Function

        ''' <summary>
        ''' Leaves LNumber DBNull. No constraint objects, since LinksOutput has none.
        ''' </summary>
        Public Sub SetLNumberNull()
            Me(Me.tableLinksOutput.LNumberColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.LinksOutputRow.IsTSIndexNull"

        Public Function IsTSIndexNull() As Boolean
            Return Me.IsNull(Me.tableLinksOutput.TSIndexColumn)
        End Function

        Public Sub SetTSIndexNull()
            Me(Me.tableLinksOutput.TSIndexColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.LinksOutputRow.IsFlowNull"

        Public Function IsFlowNull() As Boolean
            Return Me.IsNull(Me.tableLinksOutput.FlowColumn)
        End Function

        Public Sub SetFlowNull()
            Me(Me.tableLinksOutput.FlowColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.LinksOutputRow.IsLossNull"

        Public Function IsLossNull() As Boolean
            Return Me.IsNull(Me.tableLinksOutput.LossColumn)
        End Function

        Public Sub SetLossNull()
            Me(Me.tableLinksOutput.LossColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.LinksOutputRow.IsNaturalFlowNull"

        Public Function IsNaturalFlowNull() As Boolean
            Return Me.IsNull(Me.tableLinksOutput.NaturalFlowColumn)
        End Function

        Public Sub SetNaturalFlowNull()
            Me(Me.tableLinksOutput.NaturalFlowColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.LinksOutputRow.IsLMaxNull"

        Public Function IsLMaxNull() As Boolean
            Return Me.IsNull(Me.tableLinksOutput.LMaxColumn)
        End Function

        Public Sub SetLMaxNull()
            Me(Me.tableLinksOutput.LMaxColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.LinksOutputRow.IsLMinNull"

        Public Function IsLMinNull() As Boolean
            Return Me.IsNull(Me.tableLinksOutput.LMinColumn)
        End Function

        Public Sub SetLMinNull()
            Me(Me.tableLinksOutput.LMinColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.LinksOutputRow.IsStorLeftNull"

        Public Function IsStorLeftNull() As Boolean
            Return Me.IsNull(Me.tableLinksOutput.StorLeftColumn)
        End Function

        Public Sub SetStorLeftNull()
            Me(Me.tableLinksOutput.StorLeftColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.LinksOutputRow.IsAccrualNull"

        Public Function IsAccrualNull() As Boolean
            Return Me.IsNull(Me.tableLinksOutput.AccrualColumn)
        End Function

        Public Sub SetAccrualNull()
            Me(Me.tableLinksOutput.AccrualColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.LinksOutputRow.IsGroupStorLeftNull"

        Public Function IsGroupStorLeftNull() As Boolean
            Return Me.IsNull(Me.tableLinksOutput.GroupStorLeftColumn)
        End Function

        Public Sub SetGroupStorLeftNull()
            Me(Me.tableLinksOutput.GroupStorLeftColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.LinksOutputRow.IsGroupLinkNull"

        ''' <summary>
        ''' Called by the GroupLink getter itself, making it the only null check this row uses
        ''' internally.
        ''' </summary>
        Public Function IsGroupLinkNull() As Boolean
            Return Me.IsNull(Me.tableLinksOutput.GroupLinkColumn)
        End Function

        ''' <summary>
        ''' After this call the GroupLink getter returns Nothing.
        ''' </summary>
        Public Sub SetGroupLinkNull()
            Me(Me.tableLinksOutput.GroupLinkColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.LinksOutputRow.IsGroupAccrualNull"

        Public Function IsGroupAccrualNull() As Boolean
            Return Me.IsNull(Me.tableLinksOutput.GroupAccrualColumn)
        End Function

        Public Sub SetGroupAccrualNull()
            Me(Me.tableLinksOutput.GroupAccrualColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.LinksOutputRow.IsHydro_StateNull"

        Public Function IsHydro_StateNull() As Boolean
            Return Me.IsNull(Me.tableLinksOutput.Hydro_StateColumn)
        End Function

        Public Sub SetHydro_StateNull()
            Me(Me.tableLinksOutput.Hydro_StateColumn) = System.Convert.DBNull
        End Sub

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.LinksOutputRowChangeEvent"

    ''' <summary>
    ''' Immutable argument holding the LinksOutputRow and DataRowAction of one event.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class LinksOutputRowChangeEvent
        Inherits System.EventArgs


#Region ""

        Private eventRow As LinksOutputRow

        Private eventAction As System.Data.DataRowAction

#End Region


#Region ""

        Public Sub New(ByVal row As LinksOutputRow, _
                       ByVal action As System.Data.DataRowAction _
                       )

            MyBase.New()

            Me.eventRow = row

            Me.eventAction = action

        End Sub

#End Region


#Region ""

        ''' <summary>
        ''' May be a Deleted row when raised from the delete events.
        ''' </summary>
        Public ReadOnly Property Row() As LinksOutputRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.TimeStepsDataTable"

    ''' <summary>
    ''' Typed TimeSteps table with five columns: TSIndex (Int64), TSDate, EndDate and MidDate
    ''' (DateTime) and Duration (Double). No constraints are defined, so repeated TSIndex values are
    ''' accepted, and the table never relates the three dates to each other.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class TimeStepsDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable


#Region "Event MODSIMOutputDS.TimeStepsRowChangedEvent"

        ''' <summary>
        ''' Typed row events, each raised after the base event of the same kind.
        ''' </summary>
        Public Event TimeStepsRowDeleting As TimeStepsRowChangeEventHandler

        Public Event TimeStepsRowDeleted As TimeStepsRowChangeEventHandler

        Public Event TimeStepsRowChanged As TimeStepsRowChangeEventHandler

        Public Event TimeStepsRowChanging As TimeStepsRowChangeEventHandler

#End Region

        ''' <summary>
        ''' Column fields bound by InitClass or InitVars and read through the Friend properties.
        ''' </summary>
        Private columnTSIndex As System.Data.DataColumn
        Private columnTSDate As System.Data.DataColumn
        Private columnEndDate As System.Data.DataColumn
        Private columnMidDate As System.Data.DataColumn
        Private columnDuration As System.Data.DataColumn

#Region "Friend Constructors MODSIMOutputDS.TimeStepsDataTable Sub New()"

        ''' <summary>
        ''' Builds a complete TimeSteps table; the DataSet finds it again by this name.
        ''' </summary>
        Friend Sub New()

            MyBase.New("TimeSteps")

            Me.InitClass()

        End Sub

        ''' <summary>
        ''' Empty shell with copied settings and no columns. The DataSet's merge adds the columns
        ''' before InitVars binds them.
        ''' </summary>
        Friend Sub New( _
                    ByVal table As System.Data.DataTable _
                    )

            MyBase.New(table.TableName)

            ' Copies a setting only when the source table overrides its DataSet, so inherited
            ' values stay inherited.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then _
                Me.CaseSensitive = table.CaseSensitive

            If table.Locale.ToString <> table.DataSet.Locale.ToString Then _
                Me.Locale = table.Locale

            If table.Namespace <> table.DataSet.Namespace Then _
                Me.Namespace = table.Namespace

            Me.Prefix = table.Prefix

            Me.MinimumCapacity = table.MinimumCapacity

            Me.DisplayExpression = table.DisplayExpression

        End Sub

#End Region


#Region "Public ReadOnly Attribute MODSIMOutputDS.TimeStepsDataTable.Count() As Integer"

        ''' <summary>
        ''' Includes rows marked Deleted but not yet accepted.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

#End Region


#Region "Friend Attributes and Default Properties MODSIMOutputDS.TimeStepsDataTable (Columns and Rows)"

        ''' <summary>
        ''' Column accessors for TimeStepsRow. They are Nothing until InitVars runs on a clone or
        ''' shell.
        ''' </summary>
        Friend ReadOnly Property TSIndexColumn() As System.Data.DataColumn
            Get
                Return Me.columnTSIndex
            End Get
        End Property

        Friend ReadOnly Property TSDateColumn() As System.Data.DataColumn
            Get
                Return Me.columnTSDate
            End Get
        End Property

        Friend ReadOnly Property EndDateColumn() As System.Data.DataColumn
            Get
                Return Me.columnEndDate
            End Get
        End Property

        Friend ReadOnly Property MidDateColumn() As System.Data.DataColumn
            Get
                Return Me.columnMidDate
            End Get
        End Property

        Friend ReadOnly Property DurationColumn() As System.Data.DataColumn
            Get
                Return Me.columnDuration
            End Get
        End Property

        ''' <summary>
        ''' Item(i) is the i-th row in insertion order, which matches TSIndex order only if rows
        ''' were added that way.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As TimeStepsRow
            Get
                Return CType(Me.Rows(index), TimeStepsRow)
            End Get
        End Property

#End Region

#Region "Adding, Deleting Rows MODSIMOutputDS.TimeStepsDataTable"

        ''' <summary>
        ''' Attaches a row from NewTimeStepsRow. There are no constraints, so incomplete rows are
        ''' accepted.
        ''' </summary>
        Public Overloads Sub AddTimeStepsRow(ByVal row As TimeStepsRow)

            Me.Rows.Add(row)

        End Sub

        ''' <summary>
        ''' Takes five positional values: TSIndex, the three DateTime values, then Duration as a
        ''' Double, as in AddTimeStepsRow(0, startValue, endValue, midValue, 1.0). The row stores
        ''' what it is given; no value is derived from another.
        ''' </summary>
        Public Overloads Function AddTimeStepsRow( _
                                  ByVal TSIndex As Long, _
                                  ByVal TSDate As DateTime, _
                                  ByVal EndDate As DateTime, _
                                  ByVal MidDate As DateTime, _
                                  ByVal Duration As Double _
                                        ) As TimeStepsRow

            Dim rowTimeStepsRow As TimeStepsRow
            ' NewRow goes through NewRowFromBuilder, so the cast to TimeStepsRow holds.
            rowTimeStepsRow = CType(Me.NewRow, TimeStepsRow)

            ' Array order must follow the column ordinals set in InitClass.
            rowTimeStepsRow.ItemArray = New Object() {TSIndex, TSDate, EndDate, MidDate, Duration}

            ' With no constraints, Add rejects only rows that already belong to a table.
            Me.Rows.Add(rowTimeStepsRow)

            Return rowTimeStepsRow

        End Function

#End Region


#Region "Default IEnumerable for MODSIMOutputDS.TimeStepsDataTable"

        ''' <summary>
        ''' Enumerates Rows as they stand, deleted-but-unaccepted rows included.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements _
                            System.Collections.IEnumerable.GetEnumerator

            Return Me.Rows.GetEnumerator

        End Function

#End Region


#Region "Public Overrides Function MODSIMOutputDS.TimeStepsDataTable.Clone() As System.Data.DataTable"

        ''' <summary>
        ''' Schema-only copy whose five column fields are rebound by InitVars.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable

            Dim cln As TimeStepsDataTable = CType(MyBase.Clone, TimeStepsDataTable)
            cln.InitVars()
            Return cln

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.TimeStepsDataTable.CreateInstance() As System.Data.DataTable"

        ''' <summary>
        ''' Makes the base Clone produce a TimeStepsDataTable, so the cast in Clone holds.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable

            Return New TimeStepsDataTable

        End Function

#End Region


#Region "Friend Sub MODSIMOutputDS.TimeStepsDataTable.InitVars()"

        ''' <summary>
        ''' Each lookup must match InitClass; a wrong name leaves its field Nothing.
        ''' </summary>
        Friend Sub InitVars()

            Me.columnTSIndex = MyBase.Columns("TSIndex")
            Me.columnTSDate = MyBase.Columns("TSDate")
            Me.columnEndDate = MyBase.Columns("EndDate")
            Me.columnMidDate = MyBase.Columns("MidDate")
            Me.columnDuration = MyBase.Columns("Duration")

        End Sub

#End Region


#Region "Private Sub MODSIMOutputDS.TimeStepsDataTable.InitClass()"

        ''' <summary>
        ''' Defines five columns with no required cells and no constraints, in the ordinal order
        ''' AddTimeStepsRow uses.
        ''' </summary>
        Private Sub InitClass()

            Me.columnTSIndex = New System.Data.DataColumn( _
                                                            "TSIndex", _
                                                            GetType(System.Int64), _
                                                            Nothing, _
                                                            System.Data.MappingType.Element _
                                                         )
            MyBase.Columns.Add(Me.columnTSIndex)


            ' TSDate, EndDate and MidDate share the DateTime type, so AddTimeStepsRow cannot
            ' detect them being passed in the wrong order.
            Me.columnTSDate = New System.Data.DataColumn( _
                                                            "TSDate", _
                                                            GetType(System.DateTime), _
                                                            Nothing, _
                                                            System.Data.MappingType.Element _
                                                         )
            MyBase.Columns.Add(Me.columnTSDate)

            Me.columnEndDate = New System.Data.DataColumn( _
                                                            "EndDate", _
                                                            GetType(System.DateTime), _
                                                            Nothing, _
                                                            System.Data.MappingType.Element _
                                                         )
            MyBase.Columns.Add(Me.columnEndDate)

            Me.columnMidDate = New System.Data.DataColumn( _
                                                            "MidDate", _
                                                            GetType(System.DateTime), _
                                                            Nothing, _
                                                            System.Data.MappingType.Element _
                                                         )
            MyBase.Columns.Add(Me.columnMidDate)

            ' Duration is the only Double column in the set; the output tables store their
            ' measures as Single.
            Me.columnDuration = New System.Data.DataColumn( _
                                                            "Duration", _
                                                            GetType(System.Double), _
                                                            Nothing, _
                                                            System.Data.MappingType.Element _
                                                         )
            MyBase.Columns.Add(Me.columnDuration)

        End Sub

#End Region


#Region "Public Function MODSIMOutputDS.TimeStepsDataTable.NewTimeStepsRow() As TimeStepsRow"

        ''' <summary>
        ''' New detached row with all five cells DBNull.
        ''' </summary>
        Public Function NewTimeStepsRow() As TimeStepsRow

            Return CType(Me.NewRow, TimeStepsRow)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.TimeStepsDataTable.NewRowFromBuilder(builder) As System.Data.DataRow"

        ''' <summary>
        ''' Where every row of this table becomes a TimeStepsRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow

            Return New TimeStepsRow(builder)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.TimeStepsDataTable.GetRowType() As System.Type"

        ''' <summary>
        ''' Lets base-allocated row arrays be cast to TimeStepsRow().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type

            Return GetType(TimeStepsRow)
        End Function

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.TimeStepsDataTable.OnRowChanged(e)"

        ''' <summary>
        ''' Base RowChanged runs first, then the typed event carrying the same action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanged(e)

            RaiseEvent TimeStepsRowChanged(Me, _
                       New TimeStepsRowChangeEvent(CType(e.Row, TimeStepsRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.TimeStepsDataTable.OnRowChanging(e)"

        ''' <summary>
        ''' Handler exceptions here reach the caller before the change is applied.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)

            RaiseEvent TimeStepsRowChanging(Me, _
                       New TimeStepsRowChangeEvent(CType(e.Row, TimeStepsRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.TimeStepsDataTable.OnRowDeleted(e)"

        ''' <summary>
        ''' By now the row is Deleted and its current values cannot be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)

            RaiseEvent TimeStepsRowDeleted(Me, _
                       New TimeStepsRowChangeEvent(CType(e.Row, TimeStepsRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.TimeStepsDataTable.OnRowDeleting(e)"

        ''' <summary>
        ''' Current values are still available at this point.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleting(e)

            RaiseEvent TimeStepsRowDeleting(Me, _
                       New TimeStepsRowChangeEvent(CType(e.Row, TimeStepsRow), e.Action))

        End Sub

#End Region


#Region "Public Sub MODSIMOutputDS.TimeStepsDataTable.RemoveTimeStepsRow(row))"

        ''' <summary>
        ''' Removes the row with no Deleted state kept, like Delete followed by AcceptChanges.
        ''' </summary>
        Public Sub RemoveTimeStepsRow(ByVal row As TimeStepsRow)

            Me.Rows.Remove(row)

        End Sub

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.TimeStepsRow"

    ''' <summary>
    ''' Typed row over TimeSteps. All five properties may hold DBNull, so each getter wraps its cast
    ''' and each column has an Is/Set null pair.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class TimeStepsRow
        Inherits System.Data.DataRow


#Region ""

        ''' <summary>
        ''' Owning table, used to reach the column objects.
        ''' </summary>
        Private tableTimeSteps As TimeStepsDataTable

#End Region


#Region ""

        ''' <summary>
        ''' Created only by TimeStepsDataTable.NewRowFromBuilder.
        ''' </summary>
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTimeSteps = CType(Me.Table, TimeStepsDataTable)
        End Sub

#End Region


#Region "Public Attributes MODSIMOutputDS.TimeStepsRow.TSIndex"

        Public Property TSIndex() As Long
            Get
                Try
                    ' Casts with Long rather than System.Int64; both name the same type, so
                    ' behaviour matches the other tables.
                    Return CType(Me(Me.tableTimeSteps.TSIndexColumn), Long)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableTimeSteps.TSIndexColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.TimeStepsRow.TSDate"

        Public Property TSDate() As DateTime
            Get
                Try
                    ' A DBNull date fails the DateTime cast, which is reported as
                    ' StrongTypingException.
                    Return CType(Me(Me.tableTimeSteps.TSDateColumn), DateTime)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As DateTime)
                Me(Me.tableTimeSteps.TSDateColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.TimeStepsRow.EndDate"

        Public Property EndDate() As DateTime
            Get
                Try
                    Return CType(Me(Me.tableTimeSteps.EndDateColumn), DateTime)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As DateTime)
                Me(Me.tableTimeSteps.EndDateColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.TimeStepsRow.MidDate"

        Public Property MidDate() As DateTime
            Get
                Try
                    Return CType(Me(Me.tableTimeSteps.MidDateColumn), DateTime)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As DateTime)
                Me(Me.tableTimeSteps.MidDateColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.TimeStepsRow.Duration"

        Public Property Duration() As Double
            Get
                Try
                    ' Returned as Double at full precision, unlike the Single measures in the
                    ' output tables.
                    Return CType(Me(Me.tableTimeSteps.DurationColumn), Double)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.tableTimeSteps.DurationColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Functions MODSIMOutputDS.TimeStepsRow.IsTSIndexNull"

        ''' <summary>
        ''' Check this before reading TSIndex on rows that may be incomplete.
        ''' </summary>
        Public Function IsTSIndexNull() As Boolean
            Return Me.IsNull(Me.tableTimeSteps.TSIndexColumn)
        End Function

        Public Sub SetTSIndexNull()
            Me(Me.tableTimeSteps.TSIndexColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.TimeStepsRow.IsTSDateNull"

        Public Function IsTSDateNull() As Boolean
            Return Me.IsNull(Me.tableTimeSteps.TSDateColumn)
        End Function

        ''' <summary>
        ''' Leaves TSDate DBNull. The TSDate getter throws until a date is assigned again.
        ''' </summary>
        Public Sub SetTSDateNull()
            Me(Me.tableTimeSteps.TSDateColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.TimeStepsRow.IsEndDateNull"

        Public Function IsEndDateNull() As Boolean
            Return Me.IsNull(Me.tableTimeSteps.EndDateColumn)
        End Function

        Public Sub SetEndDateNull()
            Me(Me.tableTimeSteps.EndDateColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.TimeStepsRow.IsMidDateNull"

        Public Function IsMidDateNull() As Boolean
            Return Me.IsNull(Me.tableTimeSteps.MidDateColumn)
        End Function

        Public Sub SetMidDateNull()
            Me(Me.tableTimeSteps.MidDateColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.TimeStepsRow.IsDurationNull"

        ''' <summary>
        ''' Duration can be null independently of the dates.
        ''' </summary>
        Public Function IsDurationNull() As Boolean
            Return Me.IsNull(Me.tableTimeSteps.DurationColumn)
        End Function

        Public Sub SetDurationNull()
            Me(Me.tableTimeSteps.DurationColumn) = System.Convert.DBNull
        End Sub

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.TimeStepsRowChangeEvent"

    ''' <summary>
    ''' Immutable event argument holding a TimeStepsRow and its action.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class TimeStepsRowChangeEvent
        Inherits System.EventArgs

#Region ""

        Private eventRow As TimeStepsRow

        Private eventAction As System.Data.DataRowAction

#End Region


#Region ""

        Public Sub New(ByVal row As TimeStepsRow, _
                       ByVal action As System.Data.DataRowAction _
                       )

            MyBase.New()

            Me.eventRow = row

            Me.eventAction = action

        End Sub

#End Region


#Region ""

        ''' <summary>
        ''' During delete events this row may be in the Deleted state.
        ''' </summary>
        Public ReadOnly Property Row() As TimeStepsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.DEMOutputDataTable"

    ''' <summary>
    ''' Typed DEMOutput table with seven columns: NNo, TSIndex and Hydro_State as Int64, and
    ''' Surf_In, Gw_In, Demand and Shortage as Single. No constraints are defined, so every cell is
    ''' optional and repeated NNo and TSIndex pairs are accepted.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class DEMOutputDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable


#Region "Event MODSIMOutputDS.DEMOutputRowChangedEvent"

        ''' <summary>
        ''' Typed events, each raised after the base event of the same kind.
        ''' </summary>
        Public Event DEMOutputRowDeleting As DEMOutputRowChangeEventHandler

        Public Event DEMOutputRowChanged As DEMOutputRowChangeEventHandler

        Public Event DEMOutputRowChanging As DEMOutputRowChangeEventHandler

        Public Event DEMOutputRowDeleted As DEMOutputRowChangeEventHandler

#End Region

        ''' <summary>
        ''' Seven column fields bound by InitClass or InitVars.
        ''' </summary>
        Private columnNNo As System.Data.DataColumn
        Private columnTSIndex As System.Data.DataColumn
        Private columnSurf_In As System.Data.DataColumn
        Private columnGw_In As System.Data.DataColumn
        Private columnDemand As System.Data.DataColumn
        Private columnShortage As System.Data.DataColumn
        Private columnHydro_State As System.Data.DataColumn

#Region "Friend Constructors MODSIMOutputDS.DEMOutputDataTable Sub New()"

        ''' <summary>
        ''' Creates the full DEMOutput schema via InitClass; the DataSet looks the table up by this
        ''' name.
        ''' </summary>
        Friend Sub New()

            MyBase.New("DEMOutput")

            Me.InitClass()

        End Sub

        ''' <summary>
        ''' Column-less shell with copied settings; the DataSet's merge later adds the columns.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)

            MyBase.New(table.TableName)

            ' A setting is copied only when the source departs from its DataSet's value.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then _
                Me.CaseSensitive = table.CaseSensitive

            If table.Locale.ToString <> table.DataSet.Locale.ToString Then _
                Me.Locale = table.Locale

            If table.Namespace <> table.DataSet.Namespace Then _
                Me.Namespace = table.Namespace

            Me.Prefix = table.Prefix

            Me.MinimumCapacity = table.MinimumCapacity

            Me.DisplayExpression = table.DisplayExpression

        End Sub

#End Region


#Region "Public ReadOnly Attribute MODSIMOutputDS.DEMOutputDataTable.Count() As Integer"

        ''' <summary>
        ''' Counts all entries of Rows, including unaccepted deletions.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

#End Region


#Region "Friend Attributes and Default Properties MODSIMOutputDS.DEMOutputDataTable (Columns and Rows)"

        ''' <summary>
        ''' Accessors DEMOutputRow uses to reach its cells. They are Nothing on an unbound clone or
        ''' shell.
        ''' </summary>
        Friend ReadOnly Property NNoColumn() As System.Data.DataColumn
            Get
                Return Me.columnNNo
            End Get
        End Property

        Friend ReadOnly Property TSIndexColumn() As System.Data.DataColumn
            Get
                Return Me.columnTSIndex
            End Get
        End Property

        Friend ReadOnly Property Surf_InColumn() As System.Data.DataColumn
            Get
                Return Me.columnSurf_In
            End Get
        End Property

        Friend ReadOnly Property Gw_InColumn() As System.Data.DataColumn
            Get
                Return Me.columnGw_In
            End Get
        End Property

        Friend ReadOnly Property DemandColumn() As System.Data.DataColumn
            Get
                Return Me.columnDemand
            End Get
        End Property

        Friend ReadOnly Property ShortageColumn() As System.Data.DataColumn
            Get
                Return Me.columnShortage
            End Get
        End Property

        Friend ReadOnly Property Hydro_StateColumn() As System.Data.DataColumn
            Get
                Return Me.columnHydro_State
            End Get
        End Property

        ''' <summary>
        ''' Typed indexer in insertion order.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As DEMOutputRow
            Get
                Return CType(Me.Rows(index), DEMOutputRow)
            End Get
        End Property

#End Region

#Region "Adding, Deleting Rows MODSIMOutputDS.DEMOutputDataTable"

        ''' <summary>
        ''' Attaches a row from NewDEMOutputRow. With no constraints, missing values are accepted.
        ''' </summary>
        Public Overloads Sub AddDEMOutputRow(ByVal row As DEMOutputRow)

            Me.Rows.Add(row)

        End Sub

        ''' <summary>
        ''' Takes seven values by position. AddDEMOutputRow(4, 2, 1.5, 0.5, 3, 1, 0) stores NNo 4,
        ''' TSIndex 2, Surf_In 1.5, Gw_In 0.5, Demand 3, Shortage 1 and Hydro_State 0. No value is
        ''' computed from the others; Shortage is stored exactly as passed.
        ''' </summary>
        Public Overloads Function AddDEMOutputRow( _
                                    ByVal NNo As Long, _
                                    ByVal TSIndex As Long, _
                                    ByVal Surf_In As Single, _
                                    ByVal Gw_In As Single, _
                                    ByVal Demand As Single, _
                                    ByVal Shortage As Single, _
                                    ByVal Hydro_State As Long _
                                          ) As DEMOutputRow
            Dim rowDEMOutputRow As DEMOutputRow
            ' Comes from NewRow via NewRowFromBuilder, so it is a DEMOutputRow.
            rowDEMOutputRow = CType(Me.NewRow, DEMOutputRow)

            ' Positions must follow the ordinals InitClass gave the columns.
            rowDEMOutputRow.ItemArray = New Object() { _
                                                NNo, _
                                                TSIndex, _
                                                Surf_In, _
                                                Gw_In, _
                                                Demand, _
                                                Shortage, _
                                                Hydro_State _
                                                     }

            ' Add performs no uniqueness check, because the table has no constraints.
            Me.Rows.Add(rowDEMOutputRow)

            Return rowDEMOutputRow

        End Function

#End Region


#Region "Default IEnumerable for MODSIMOutputDS.DEMOutputDataTable"

        ''' <summary>
        ''' Row enumeration that includes deleted-but-unaccepted rows.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements _
                            System.Collections.IEnumerable.GetEnumerator

            Return Me.Rows.GetEnumerator

        End Function

#End Region


#Region "Public Overrides Function MODSIMOutputDS.DEMOutputDataTable.Clone() As System.Data.DataTable"

        ''' <summary>
        ''' Copies the schema, not the rows, and rebinds the seven column fields.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable

            Dim cln As DEMOutputDataTable = CType(MyBase.Clone, DEMOutputDataTable)
            cln.InitVars()
            Return cln

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.DEMOutputDataTable.CreateInstance() As System.Data.DataTable"

        ''' <summary>
        ''' Typed factory the base Clone uses, so the cast in Clone succeeds.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable

            Return New DEMOutputDataTable

        End Function

#End Region


#Region "Friend Sub MODSIMOutputDS.DEMOutputDataTable.InitVars()"

        ''' <summary>
        ''' Name lookups must stay in step with InitClass.
        ''' </summary>
        Friend Sub InitVars()

            Me.columnNNo = MyBase.Columns("NNo")
            Me.columnTSIndex = MyBase.Columns("TSIndex")
            Me.columnSurf_In = MyBase.Columns("Surf_In")
            Me.columnGw_In = MyBase.Columns("Gw_In")
            Me.columnDemand = MyBase.Columns("Demand")
            Me.columnShortage = MyBase.Columns("Shortage")
            Me.columnHydro_State = MyBase.Columns("Hydro_State")

        End Sub

#End Region


#Region "Private Sub MODSIMOutputDS.DEMOutputDataTable.InitClass()"

        ''' <summary>
        ''' Seven optional columns with no constraints, added in the order AddDEMOutputRow fills
        ''' them.
        ''' </summary>
        Private Sub InitClass()

            Me.columnNNo = New System.Data.DataColumn( _
                               "NNo", _
                               GetType(System.Int64), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnNNo)


            Me.columnTSIndex = New System.Data.DataColumn( _
                               "TSIndex", _
                               GetType(System.Int64), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnTSIndex)

            Me.columnSurf_In = New System.Data.DataColumn( _
                               "Surf_In", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnSurf_In)


            Me.columnGw_In = New System.Data.DataColumn( _
                               "Gw_In", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnGw_In)

            Me.columnDemand = New System.Data.DataColumn( _
                               "Demand", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnDemand)

            Me.columnShortage = New System.Data.DataColumn( _
                               "Shortage", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnShortage)

            ' Hydro_State is Int64 here, as in LinksOutput and RESOutput.
            Me.columnHydro_State = New System.Data.DataColumn( _
                               "Hydro_State", _
                               GetType(System.Int64), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnHydro_State)

        End Sub

#End Region


#Region "Public Function MODSIMOutputDS.DEMOutputDataTable.NewDEMOutputRow() As DEMOutputRow"

        ''' <summary>
        ''' Detached row with every cell DBNull.
        ''' </summary>
        Public Function NewDEMOutputRow() As DEMOutputRow

            Return CType(Me.NewRow, DEMOutputRow)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.DEMOutputDataTable.NewRowFromBuilder(builder) As System.Data.DataRow"

        ''' <summary>
        ''' Hook that makes each row of this table a DEMOutputRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow

            Return New DEMOutputRow(builder)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.DEMOutputDataTable.GetRowType() As System.Type"

        ''' <summary>
        ''' Lets row arrays from the base be cast to DEMOutputRow().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type

            Return GetType(DEMOutputRow)
        End Function

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.DEMOutputDataTable.OnRowChanged(e)"

        ''' <summary>
        ''' Base event first, then the typed one with the same action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanged(e)

            RaiseEvent DEMOutputRowChanged(Me, _
                       New DEMOutputRowChangeEvent(CType(e.Row, DEMOutputRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.DEMOutputDataTable.OnRowChanging(e)"

        ''' <summary>
        ''' Handler exceptions propagate to whoever is changing the row.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)

            RaiseEvent DEMOutputRowChanging(Me, _
                       New DEMOutputRowChangeEvent(CType(e.Row, DEMOutputRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.DEMOutputDataTable.OnRowDeleted(e)"

        ''' <summary>
        ''' Current values are gone once the row is Deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)

            RaiseEvent DEMOutputRowDeleted(Me, _
                       New DEMOutputRowChangeEvent(CType(e.Row, DEMOutputRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.DEMOutputDataTable.OnRowDeleting(e)"

        ''' <summary>
        ''' Current values are still readable before deletion.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleting(e)

            RaiseEvent DEMOutputRowDeleting(Me, _
                       New DEMOutputRowChangeEvent(CType(e.Row, DEMOutputRow), e.Action))

        End Sub

#End Region


#Region "Public Sub MODSIMOutputDS.DEMOutputDataTable.RemoveDEMOutputRow(row))"

        ''' <summary>
        ''' Removes immediately, with no Deleted state retained.
        ''' </summary>
        Public Sub RemoveDEMOutputRow(ByVal row As DEMOutputRow)

            Me.Rows.Remove(row)

        End Sub

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.DEMOutputRow"

    ''' <summary>
    ''' Typed row over DEMOutput. Every getter converts a DBNull cast failure into
    ''' StrongTypingException, and every column has an Is/Set null pair.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class DEMOutputRow
        Inherits System.Data.DataRow


#Region ""

        ''' <summary>
        ''' Owning table, used for column lookups.
        ''' </summary>
        Private tableDEMOutput As DEMOutputDataTable

#End Region


#Region ""

        ''' <summary>
        ''' Created only by DEMOutputDataTable.NewRowFromBuilder.
        ''' </summary>
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDEMOutput = CType(Me.Table, DEMOutputDataTable)
        End Sub

#End Region


#Region "Public Attributes MODSIMOutputDS.DEMOutputRow.NNo"

        Public Property NNo() As Long
            Get
                Try
                    ' NNo may be null in this table, hence the Try.
                    Return CType(Me(Me.tableDEMOutput.NNoColumn), System.Int64)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableDEMOutput.NNoColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.DEMOutputRow.TSIndex"

        Public Property TSIndex() As Long
            Get
                Try
                    Return CType(Me(Me.tableDEMOutput.TSIndexColumn), System.Int64)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableDEMOutput.TSIndexColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.DEMOutputRow.Surf_In"

        Public Property Surf_In() As Single
            Get
                Try
                    ' Cast to Single. If Surf_In was never set, the cell is DBNull and the getter
                    ' throws StrongTypingException.
                    Return CType(Me(Me.tableDEMOutput.Surf_InColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableDEMOutput.Surf_InColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.DEMOutputRow.Gw_In"

        Public Property Gw_In() As Single
            Get
                Try
                    Return CType(Me(Me.tableDEMOutput.Gw_InColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableDEMOutput.Gw_InColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.DEMOutputRow.Demand"

        Public Property Demand() As Single
            Get
                Try
                    Return CType(Me(Me.tableDEMOutput.DemandColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableDEMOutput.DemandColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.DEMOutputRow.Shortage"

        Public Property Shortage() As Single
            Get
                Try
                    ' Shortage is read back exactly as it was stored.
                    Return CType(Me(Me.tableDEMOutput.ShortageColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableDEMOutput.ShortageColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.DEMOutputRow.Hydro_State"

        Public Property Hydro_State() As Long
            Get
                Try
                    Return CType(Me(Me.tableDEMOutput.Hydro_StateColumn), System.Int64)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableDEMOutput.Hydro_StateColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Functions MODSIMOutputDS.DEMOutputRow.IsNNoNull"

        ''' <summary>
        ''' Check this before reading NNo on rows built field by field.
        ''' </summary>
        Public Function IsNNoNull() As Boolean
            Return Me.IsNull(Me.tableDEMOutput.NNoColumn)
        End Function

        Public Sub SetNNoNull()
            Me(Me.tableDEMOutput.NNoColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.DEMOutputRow.IsTSIndexNull"

        Public Function IsTSIndexNull() As Boolean
            Return Me.IsNull(Me.tableDEMOutput.TSIndexColumn)
        End Function

        Public Sub SetTSIndexNull()
            Me(Me.tableDEMOutput.TSIndexColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.DEMOutputRow.IsSurf_InNull"

        Public Function IsSurf_InNull() As Boolean
            Return Me.IsNull(Me.tableDEMOutput.Surf_InColumn)
        End Function

        Public Sub SetSurf_InNull()
            Me(Me.tableDEMOutput.Surf_InColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.DEMOutputRow.IsGw_InNull"

        Public Function IsGw_InNull() As Boolean
            Return Me.IsNull(Me.tableDEMOutput.Gw_InColumn)
        End Function

        Public Sub SetGw_InNull()
            Me(Me.tableDEMOutput.Gw_InColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.DEMOutputRow.IsDemandNull"

        Public Function IsDemandNull() As Boolean
            Return Me.IsNull(Me.tableDEMOutput.DemandColumn)
        End Function

        Public Sub SetDemandNull()
            Me(Me.tableDEMOutput.DemandColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.DEMOutputRow.IsShortageNull"

        Public Function IsShortageNull() As Boolean
            Return Me.IsNull(Me.tableDEMOutput.ShortageColumn)
        End Function

        Public Sub SetShortageNull()
            Me(Me.tableDEMOutput.ShortageColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.DEMOutputRow.IsHydro_StateNull"

        Public Function IsHydro_StateNull() As Boolean
            Return Me.IsNull(Me.tableDEMOutput.Hydro_StateColumn)
        End Function

        Public Sub SetHydro_StateNull()
            ' Leaves Hydro_State DBNull; the getter then throws until a value is set.
            Me(Me.tableDEMOutput.Hydro_StateColumn) = System.Convert.DBNull
        End Sub

#End Region


    End Class

#End Region


#Region "Class MODSIMOutputDS.DEMOutputRowChangeEvent"

    ''' <summary>
    ''' Immutable event argument for DEMOutput rows.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class DEMOutputRowChangeEvent
        Inherits System.EventArgs


#Region ""

        Private eventRow As DEMOutputRow

        Private eventAction As System.Data.DataRowAction

#End Region


#Region ""

        Public Sub New(ByVal row As DEMOutputRow, _
                       ByVal action As System.Data.DataRowAction _
                       )

            MyBase.New()

            Me.eventRow = row

            Me.eventAction = action

        End Sub

#End Region


#Region ""

        ''' <summary>
        ''' May be Deleted during delete notifications.
        ''' </summary>
        Public ReadOnly Property Row() As DEMOutputRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.RESOutputDataTable"

    ''' <summary>
    ''' Typed RESOutput table with sixteen columns. NNo, TSIndex, Spills and Hydro_State are Int64;
    ''' the twelve others are Single. No constraints are defined, so all cells are optional.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class RESOutputDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable

#Region "Event MODSIMOutputDS.RESOutputRowChangedEvent"

        ''' <summary>
        ''' Typed row events raised after the base ones.
        ''' </summary>
        Public Event RESOutputRowChanged As RESOutputRowChangeEventHandler

        Public Event RESOutputRowChanging As RESOutputRowChangeEventHandler

        Public Event RESOutputRowDeleted As RESOutputRowChangeEventHandler

        Public Event RESOutputRowDeleting As RESOutputRowChangeEventHandler

#End Region

        ''' <summary>
        ''' Sixteen column fields bound by InitClass or InitVars.
        ''' </summary>
        Private columnNNo As System.Data.DataColumn
        Private columnTSIndex As System.Data.DataColumn
        Private columnSpills As System.Data.DataColumn
        Private columnEvap_Loss As System.Data.DataColumn
        Private columnSeepage As System.Data.DataColumn
        Private columnUps_Rel As System.Data.DataColumn
        Private columnPump_In As System.Data.DataColumn
        Private columnGw_In As System.Data.DataColumn
        Private columnDws_Rel As System.Data.DataColumn
        Private columnPump_Out As System.Data.DataColumn
        Private columnHydra_Cap As System.Data.DataColumn
        Private columnHead_Avg As System.Data.DataColumn
        Private columnPowr_Avg As System.Data.DataColumn
        Private columnEnergy As System.Data.DataColumn
        Private columnPwr_2nd As System.Data.DataColumn
        Private columnHydro_State As System.Data.DataColumn

#Region "Friend Constructors MODSIMOutputDS.RESOutputDataTable Sub New()"

        ''' <summary>
        ''' Builds the full RESOutput table through InitClass.
        ''' </summary>
        Friend Sub New()

            MyBase.New("RESOutput")

            Me.InitClass()

        End Sub

        ''' <summary>
        ''' Settings-only shell with columns supplied later by merge. The source table must be
        ''' inside a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)

            MyBase.New(table.TableName)

            ' Each setting is copied only if it differs from the source DataSet's.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then _
                Me.CaseSensitive = table.CaseSensitive

            If table.Locale.ToString <> table.DataSet.Locale.ToString Then _
                Me.Locale = table.Locale

            If table.Namespace <> table.DataSet.Namespace Then _
                Me.Namespace = table.Namespace

            Me.Prefix = table.Prefix

            Me.MinimumCapacity = table.MinimumCapacity

            Me.DisplayExpression = table.DisplayExpression

        End Sub

#End Region


#Region "Public ReadOnly Attribute MODSIMOutputDS.RESOutputDataTable.Count() As Integer"

        ''' <summary>
        ''' Includes rows marked Deleted until changes are accepted.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

#End Region


#Region "Friend Attributes and Default Properties MODSIMOutputDS.RESOutputDataTable (Columns and Rows)"

        ''' <summary>
        ''' Column accessors for RESOutputRow. They are Nothing until InitVars binds them on a clone
        ''' or shell.
        ''' </summary>
        Friend ReadOnly Property NNoColumn() As System.Data.DataColumn
            Get
                Return Me.columnNNo
            End Get
        End Property

        Friend ReadOnly Property TSIndexColumn() As System.Data.DataColumn
            Get
                Return Me.columnTSIndex
            End Get
        End Property

        Friend ReadOnly Property SpillsColumn() As System.Data.DataColumn
            Get
                Return Me.columnSpills
            End Get
        End Property

        Friend ReadOnly Property Evap_LossColumn() As System.Data.DataColumn
            Get
                Return Me.columnEvap_Loss
            End Get
        End Property

        Friend ReadOnly Property SeepageColumn() As System.Data.DataColumn
            Get
                Return Me.columnSeepage
            End Get
        End Property

        Friend ReadOnly Property Ups_RelColumn() As System.Data.DataColumn
            Get
                Return Me.columnUps_Rel
            End Get
        End Property

        Friend ReadOnly Property Pump_InColumn() As System.Data.DataColumn
            Get
                Return Me.columnPump_In
            End Get
        End Property

        Friend ReadOnly Property Gw_InColumn() As System.Data.DataColumn
            Get
                Return Me.columnGw_In
            End Get
        End Property

        Friend ReadOnly Property Dws_RelColumn() As System.Data.DataColumn
            Get
                Return Me.columnDws_Rel
            End Get
        End Property

        Friend ReadOnly Property Pump_OutColumn() As System.Data.DataColumn
            Get
                Return Me.columnPump_Out
            End Get
        End Property

        Friend ReadOnly Property Hydra_CapColumn() As System.Data.DataColumn
            Get
                Return Me.columnHydra_Cap
            End Get
        End Property

        Friend ReadOnly Property Head_AvgColumn() As System.Data.DataColumn
            Get
                Return Me.columnHead_Avg
            End Get
        End Property

        Friend ReadOnly Property Powr_AvgColumn() As System.Data.DataColumn
            Get
                Return Me.columnPowr_Avg
            End Get
        End Property

        Friend ReadOnly Property EnergyColumn() As System.Data.DataColumn
            Get
                Return Me.columnEnergy
            End Get
        End Property

        Friend ReadOnly Property Pwr_2ndColumn() As System.Data.DataColumn
            Get
                Return Me.columnPwr_2nd
            End Get
        End Property

        Friend ReadOnly Property Hydro_StateColumn() As System.Data.DataColumn
            Get
                Return Me.columnHydro_State
            End Get
        End Property

        ''' <summary>
        ''' Typed indexer over Rows in insertion order.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As RESOutputRow
            Get
                Return CType(Me.Rows(index), RESOutputRow)
            End Get
        End Property

#End Region

#Region "Adding, Deleting Rows MODSIMOutputDS.RESOutputDataTable"

        ''' <summary>
        ''' Attaches a row from NewRESOutputRow; nothing is validated beyond row ownership.
        ''' </summary>
        Public Overloads Sub AddRESOutputRow(ByVal row As RESOutputRow)

            Me.Rows.Add(row)

        End Sub


        ''' <summary>
        ''' Takes sixteen positional values in InitClass order. Spills is a Long parameter, so a
        ''' caller holding a fractional amount must convert it first; CLng(2.6), for example, gives
        ''' 3. The twelve Single parameters can be swapped without any compile-time or runtime
        ''' signal.
        ''' </summary>
        Public Overloads Function AddRESOutputRow( _
                                    ByVal NNo As Long, _
                                    ByVal TSIndex As Long, _
                                    ByVal Spills As Long, _
                                    ByVal Evap_Loss As Single, _
                                    ByVal Seepage As Single, _
                                    ByVal Ups_Rel As Single, _
                                    ByVal Pump_In As Single, _
                                    ByVal Gw_In As Single, _
                                    ByVal Dws_Rel As Single, _
                                    ByVal Pump_Out As Single, _
                                    ByVal Hydra_Cap As Single, _
                                    ByVal Head_Avg As Single, _
                                    ByVal Powr_Avg As Single, _
                                    ByVal Energy As Single, _
                                    ByVal Pwr_2nd As Single, _
                                    ByVal Hydro_State As Long _
                                          ) As RESOutputRow

            Dim rowRESOutputRow As RESOutputRow
            ' Created through NewRowFromBuilder, so it is a RESOutputRow.
            rowRESOutputRow = CType(Me.NewRow, RESOutputRow)

            ' Order here must match column ordinals 0 to 15.
            rowRESOutputRow.ItemArray = New Object() { _
                                                        NNo, _
                                                        TSIndex, _
                                                        Spills, _
                                                        Evap_Loss, _
                                                        Seepage, _
                                                        Ups_Rel, _
                                                        Pump_In, _
                                                        Gw_In, _
                                                        Dws_Rel, _
                                                        Pump_Out, _
                                                        Hydra_Cap, _
                                                        Head_Avg, _
                                                        Powr_Avg, _
                                                        Energy, _
                                                        Pwr_2nd, _
                                                        Hydro_State _
                                                     }

            ' No constraints, so Add accepts repeated NNo and TSIndex pairs.
            Me.Rows.Add(rowRESOutputRow)

            Return rowRESOutputRow

        End Function

#End Region


#Region "Default IEnumerable for MODSIMOutputDS.RESOutputDataTable"

        ''' <summary>
        ''' Enumerates Rows, including unaccepted deletions.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements _
                            System.Collections.IEnumerable.GetEnumerator

            Return Me.Rows.GetEnumerator

        End Function

#End Region


#Region "Public Overrides Function MODSIMOutputDS.RESOutputDataTable.Clone() As System.Data.DataTable"

        ''' <summary>
        ''' Copies the schema without rows and rebinds the sixteen column fields.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable

            Dim cln As RESOutputDataTable = CType(MyBase.Clone, RESOutputDataTable)
            cln.InitVars()
            Return cln

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.RESOutputDataTable.CreateInstance() As System.Data.DataTable"

        ''' <summary>
        ''' Typed factory for the base Clone, which lets Clone cast its result.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable

            Return New RESOutputDataTable

        End Function

#End Region


#Region "Friend Sub MODSIMOutputDS.RESOutputDataTable.InitVars()"

        ''' <summary>
        ''' Sixteen name lookups that must mirror InitClass.
        ''' </summary>
        Friend Sub InitVars()

            Me.columnNNo = MyBase.Columns("NNo")
            Me.columnTSIndex = MyBase.Columns("TSIndex")
            Me.columnSpills = MyBase.Columns("Spills")
            Me.columnEvap_Loss = MyBase.Columns("Evap_Loss")
            Me.columnSeepage = MyBase.Columns("Seepage")
            Me.columnUps_Rel = MyBase.Columns("Ups_Rel")
            Me.columnPump_In = MyBase.Columns("Pump_In")
            Me.columnGw_In = MyBase.Columns("Gw_In")
            Me.columnDws_Rel = MyBase.Columns("Dws_Rel")
            Me.columnPump_Out = MyBase.Columns("Pump_Out")
            Me.columnHydra_Cap = MyBase.Columns("Hydra_Cap")
            Me.columnHead_Avg = MyBase.Columns("Head_Avg")
            Me.columnPowr_Avg = MyBase.Columns("Powr_Avg")
            Me.columnEnergy = MyBase.Columns("Energy")
            Me.columnPwr_2nd = MyBase.Columns("Pwr_2nd")
            Me.columnHydro_State = MyBase.Columns("Hydro_State")

        End Sub

#End Region


#Region "Private Sub MODSIMOutputDS.RESOutputDataTable.InitClass()"

        ''' <summary>
        ''' Sixteen optional columns with no constraints; their order fixes the ItemArray positions
        ''' in AddRESOutputRow.
        ''' </summary>
        Private Sub InitClass()

            Me.columnNNo = New System.Data.DataColumn( _
                               "NNo", _
                               GetType(System.Int64), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnNNo)

            Me.columnTSIndex = New System.Data.DataColumn( _
                               "TSIndex", _
                               GetType(System.Int64), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnTSIndex)

            ' Spills is Int64 while its neighbouring measures are Single, so this column holds
            ' whole numbers only.
            Me.columnSpills = New System.Data.DataColumn( _
                               "Spills", _
                               GetType(System.Int64), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnSpills)


            Me.columnEvap_Loss = New System.Data.DataColumn( _
                               "Evap_Loss", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnEvap_Loss)

            Me.columnSeepage = New System.Data.DataColumn( _
                               "Seepage", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnSeepage)

            Me.columnUps_Rel = New System.Data.DataColumn( _
                               "Ups_Rel", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnUps_Rel)

            Me.columnPump_In = New System.Data.DataColumn( _
                               "Pump_In", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnPump_In)


            Me.columnGw_In = New System.Data.DataColumn( _
                               "Gw_In", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnGw_In)


            Me.columnDws_Rel = New System.Data.DataColumn( _
                               "Dws_Rel", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnDws_Rel)


            Me.columnPump_Out = New System.Data.DataColumn( _
                               "Pump_Out", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnPump_Out)


            Me.columnHydra_Cap = New System.Data.DataColumn( _
                               "Hydra_Cap", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnHydra_Cap)

            Me.columnHead_Avg = New System.Data.DataColumn( _
                               "Head_Avg", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnHead_Avg)


            Me.columnPowr_Avg = New System.Data.DataColumn( _
                               "Powr_Avg", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnPowr_Avg)

            Me.columnEnergy = New System.Data.DataColumn( _
                               "Energy", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnEnergy)

            Me.columnPwr_2nd = New System.Data.DataColumn( _
                               "Pwr_2nd", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnPwr_2nd)

            Me.columnHydro_State = New System.Data.DataColumn( _
                               "Hydro_State", _
                               GetType(System.Int64), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            ' Hydro_State ends the list as Int64.
            MyBase.Columns.Add(Me.columnHydro_State)

        End Sub

#End Region


#Region "Public Function MODSIMOutputDS.RESOutputDataTable.NewRESOutputRow() As RESOutputRow"

        ''' <summary>
        ''' Detached row with all sixteen cells DBNull.
        ''' </summary>
        Public Function NewRESOutputRow() As RESOutputRow

            Return CType(Me.NewRow, RESOutputRow)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.RESOutputDataTable.NewRowFromBuilder(builder) As System.Data.DataRow"

        ''' <summary>
        ''' Makes every row of this table a RESOutputRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow

            Return New RESOutputRow(builder)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.RESOutputDataTable.GetRowType() As System.Type"

        ''' <summary>
        ''' Lets base-allocated row arrays be cast to RESOutputRow().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type

            Return GetType(RESOutputRow)
        End Function

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.RESOutputDataTable.OnRowChanged(e)"

        ''' <summary>
        ''' Base event first, then the typed event with the action passed through.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanged(e)

            RaiseEvent RESOutputRowChanged(Me, _
                       New RESOutputRowChangeEvent(CType(e.Row, RESOutputRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.RESOutputDataTable.OnRowChanging(e)"

        ''' <summary>
        ''' Exceptions from handlers reach the caller before the change is applied.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)

            RaiseEvent RESOutputRowChanging(Me, _
                       New RESOutputRowChangeEvent(CType(e.Row, RESOutputRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.RESOutputDataTable.OnRowDeleted(e)"

        ''' <summary>
        ''' The row is already Deleted, so only its Original version is readable.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)

            RaiseEvent RESOutputRowDeleted(Me, _
                       New RESOutputRowChangeEvent(CType(e.Row, RESOutputRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.RESOutputDataTable.OnRowDeleting(e)"

        ''' <summary>
        ''' Last chance to read the row's current values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleting(e)

            RaiseEvent RESOutputRowDeleting(Me, _
                       New RESOutputRowChangeEvent(CType(e.Row, RESOutputRow), e.Action))

        End Sub

#End Region


#Region "Public Sub MODSIMOutputDS.RESOutputDataTable.RemoveRESOutputRow(row))"

        ''' <summary>
        ''' Like Delete plus AcceptChanges for this row.
        ''' </summary>
        Public Sub RemoveRESOutputRow(ByVal row As RESOutputRow)

            Me.Rows.Remove(row)

        End Sub

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.RESOutputRow"

    ''' <summary>
    ''' Typed row over RESOutput. Each of the sixteen getters wraps its cast, and each column has an
    ''' Is/Set null pair.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class RESOutputRow
        Inherits System.Data.DataRow


#Region ""

        ''' <summary>
        ''' Owning table, used for every column lookup.
        ''' </summary>
        Private tableRESOutput As RESOutputDataTable

#End Region


#Region ""

        ''' <summary>
        ''' Constructed only by RESOutputDataTable.NewRowFromBuilder.
        ''' </summary>
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableRESOutput = CType(Me.Table, RESOutputDataTable)
        End Sub

#End Region


#Region "Public Attributes MODSIMOutputDS.RESOutputRow.NNo"

        Public Property NNo() As Long
            Get
                Try
                    Return CType(Me(Me.tableRESOutput.NNoColumn), System.Int64)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableRESOutput.NNoColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RESOutputRow.TSIndex"

        Public Property TSIndex() As Long
            Get
                Try
                    Return CType(Me(Me.tableRESOutput.TSIndexColumn), System.Int64)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableRESOutput.TSIndexColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RESOutputRow.Spills"

        Public Property Spills() As Long
            Get
                Try
                    ' Spills is read back as Long, the Int64 type of its column.
                    Return CType(Me(Me.tableRESOutput.SpillsColumn), System.Int64)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableRESOutput.SpillsColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RESOutputRow.Evap_Loss"

        Public Property Evap_Loss() As Single
            Get
                Try
                    ' Single cast; DBNull becomes StrongTypingException, as in every wrapped
                    ' getter here.
                    Return CType(Me(Me.tableRESOutput.Evap_LossColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableRESOutput.Evap_LossColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RESOutputRow.Seepage"

        Public Property Seepage() As Single
            Get
                Try
                    Return CType(Me(Me.tableRESOutput.SeepageColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableRESOutput.SeepageColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RESOutputRow.Ups_Rel"

        Public Property Ups_Rel() As Single
            Get
                Try
                    Return CType(Me(Me.tableRESOutput.Ups_RelColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableRESOutput.Ups_RelColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RESOutputRow.Pump_In"

        Public Property Pump_In() As Single
            Get
                Try
                    Return CType(Me(Me.tableRESOutput.Pump_InColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableRESOutput.Pump_InColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RESOutputRow.Gw_In"

        Public Property Gw_In() As Single
            Get
                Try
                    Return CType(Me(Me.tableRESOutput.Gw_InColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableRESOutput.Gw_InColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RESOutputRow.Dws_Rel"

        Public Property Dws_Rel() As Single
            Get
                Try
                    Return CType(Me(Me.tableRESOutput.Dws_RelColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableRESOutput.Dws_RelColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RESOutputRow.Pump_Out"

        Public Property Pump_Out() As Single
            Get
                Try
                    Return CType(Me(Me.tableRESOutput.Pump_OutColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableRESOutput.Pump_OutColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RESOutputRow.Hydra_Cap"

        Public Property Hydra_Cap() As Single
            Get
                Try
                    Return CType(Me(Me.tableRESOutput.Hydra_CapColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableRESOutput.Hydra_CapColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RESOutputRow.Head_Avg"

        Public Property Head_Avg() As Single
            Get
                Try
                    Return CType(Me(Me.tableRESOutput.Head_AvgColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableRESOutput.Head_AvgColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RESOutputRow.Powr_Avg"

        Public Property Powr_Avg() As Single
            Get
                Try
                    Return CType(Me(Me.tableRESOutput.Powr_AvgColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableRESOutput.Powr_AvgColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RESOutputRow.Energy"

        Public Property Energy() As Single
            Get
                Try
                    ' Each value is returned as stored; no property here is computed from the
                    ' others.
                    Return CType(Me(Me.tableRESOutput.EnergyColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableRESOutput.EnergyColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RESOutputRow.Pwr_2nd"

        Public Property Pwr_2nd() As Single
            Get
                Try
                    Return CType(Me(Me.tableRESOutput.Pwr_2ndColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableRESOutput.Pwr_2ndColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RESOutputRow.Hydro_State"

        Public Property Hydro_State() As Long
            Get
                Try
                    Return CType(Me(Me.tableRESOutput.Hydro_StateColumn), System.Int64)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableRESOutput.Hydro_StateColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Functions MODSIMOutputDS.RESOutputRow.IsNNoNull"

        Public Function IsNNoNull() As Boolean
            Return Me.IsNull(Me.tableRESOutput.NNoColumn)
        End Function

        Public Sub SetNNoNull()
            Me(Me.tableRESOutput.NNoColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RESOutputRow.IsTSIndexNull"

        Public Function IsTSIndexNull() As Boolean
            Return Me.IsNull(Me.tableRESOutput.TSIndexColumn)
        End Function

        Public Sub SetTSIndexNull()
            Me(Me.tableRESOutput.TSIndexColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RESOutputRow.IsSpillsNull"

        ''' <summary>
        ''' Check before reading Spills when a row was built without it.
        ''' </summary>
        Public Function IsSpillsNull() As Boolean
            Return Me.IsNull(Me.tableRESOutput.SpillsColumn)
        End Function

        Public Sub SetSpillsNull()
            Me(Me.tableRESOutput.SpillsColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RESOutputRow.IsEvap_LossNull"

        Public Function IsEvap_LossNull() As Boolean
            Return Me.IsNull(Me.tableRESOutput.Evap_LossColumn)
        End Function

        Public Sub SetEvap_LossNull()
            Me(Me.tableRESOutput.Evap_LossColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RESOutputRow.IsSeepageNull"

        Public Function IsSeepageNull() As Boolean
            Return Me.IsNull(Me.tableRESOutput.SeepageColumn)
        End Function

        Public Sub SetSeepageNull()
            Me(Me.tableRESOutput.SeepageColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RESOutputRow.IsUps_RelNull"

        Public Function IsUps_RelNull() As Boolean
            Return Me.IsNull(Me.tableRESOutput.Ups_RelColumn)
        End Function

        Public Sub SetUps_RelNull()
            Me(Me.tableRESOutput.Ups_RelColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RESOutputRow.IsPump_InNull"

        Public Function IsPump_InNull() As Boolean
            Return Me.IsNull(Me.tableRESOutput.Pump_InColumn)
        End Function

        Public Sub SetPump_InNull()
            Me(Me.tableRESOutput.Pump_InColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RESOutputRow.IsGw_InNull"

        Public Function IsGw_InNull() As Boolean
            Return Me.IsNull(Me.tableRESOutput.Gw_InColumn)
        End Function

        Public Sub SetGw_InNull()
            Me(Me.tableRESOutput.Gw_InColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RESOutputRow.IsDws_RelNull"

        Public Function IsDws_RelNull() As Boolean
            Return Me.IsNull(Me.tableRESOutput.Dws_RelColumn)
        End Function

        Public Sub SetDws_RelNull()
            Me(Me.tableRESOutput.Dws_RelColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RESOutputRow.IsPump_OutNull"

        Public Function IsPump_OutNull() As Boolean
            Return Me.IsNull(Me.tableRESOutput.Pump_OutColumn)
        End Function

        Public Sub SetPump_OutNull()
            Me(Me.tableRESOutput.Pump_OutColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RESOutputRow.IsHydra_CapNull"

        Public Function IsHydra_CapNull() As Boolean
            Return Me.IsNull(Me.tableRESOutput.Hydra_CapColumn)
        End Function

        Public Sub SetHydra_CapNull()
            Me(Me.tableRESOutput.Hydra_CapColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RESOutputRow.IsHead_AvgNull"

        Public Function IsHead_AvgNull() As Boolean
            Return Me.IsNull(Me.tableRESOutput.Head_AvgColumn)
        End Function

        Public Sub SetHead_AvgNull()
            Me(Me.tableRESOutput.Head_AvgColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RESOutputRow.IsPowr_AvgNull"

        Public Function IsPowr_AvgNull() As Boolean
            Return Me.IsNull(Me.tableRESOutput.Powr_AvgColumn)
        End Function

        Public Sub SetPowr_AvgNull()
            Me(Me.tableRESOutput.Powr_AvgColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RESOutputRow.IsEnergyNull"

        Public Function IsEnergyNull() As Boolean
            Return Me.IsNull(Me.tableRESOutput.EnergyColumn)
        End Function

        Public Sub SetEnergyNull()
            Me(Me.tableRESOutput.EnergyColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RESOutputRow.IsPwr_2ndNull"

        Public Function IsPwr_2ndNull() As Boolean
            Return Me.IsNull(Me.tableRESOutput.Pwr_2ndColumn)
        End Function

        Public Sub SetPwr_2ndNull()
            Me(Me.tableRESOutput.Pwr_2ndColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RESOutputRow.IsHydro_StateNull"

        Public Function IsHydro_StateNull() As Boolean
            Return Me.IsNull(Me.tableRESOutput.Hydro_StateColumn)
        End Function

        Public Sub SetHydro_StateNull()
            ' Leaves Hydro_State DBNull.
            Me(Me.tableRESOutput.Hydro_StateColumn) = System.Convert.DBNull
        End Sub

#End Region


    End Class

#End Region


#Region "Class MODSIMOutputDS.RESOutputRowChangeEvent"

    ''' <summary>
    ''' Immutable event argument for RESOutput rows.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class RESOutputRowChangeEvent
        Inherits System.EventArgs

#Region ""

        Private eventRow As RESOutputRow

        Private eventAction As System.Data.DataRowAction

#End Region


#Region ""

        Public Sub New(ByVal row As RESOutputRow, _
                       ByVal action As System.Data.DataRowAction _
                       )

            MyBase.New()

            Me.eventRow = row

            Me.eventAction = action

        End Sub

#End Region


#Region ""

        ''' <summary>
        ''' For delete events this row may already be Deleted.
        ''' </summary>
        Public ReadOnly Property Row() As RESOutputRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.RES_STOROutputDataTable"

    ''' <summary>
    ''' Typed RES_STOROutput table with six columns: NNo and TSIndex as Int64, and Stor_Beg,
    ''' Stor_End, Stor_Trg and Elev_End as Single. No constraints are defined, and no value is
    ''' derived from another.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class RES_STOROutputDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable


#Region "Event MODSIMOutputDS.RES_STOROutputRowChangedEvent"

        ''' <summary>
        ''' Typed row events, raised after the base ones.
        ''' </summary>
        Public Event RES_STOROutputRowChanged As RES_STOROutputRowChangeEventHandler

        Public Event RES_STOROutputRowChanging As RES_STOROutputRowChangeEventHandler

        Public Event RES_STOROutputRowDeleted As RES_STOROutputRowChangeEventHandler

        Public Event RES_STOROutputRowDeleting As RES_STOROutputRowChangeEventHandler

#End Region

        ''' <summary>
        ''' Six column fields bound by InitClass or InitVars.
        ''' </summary>
        Private columnNNo As System.Data.DataColumn
        Private columnTSIndex As System.Data.DataColumn
        Private columnStor_Beg As System.Data.DataColumn
        Private columnStor_End As System.Data.DataColumn
        Private columnStor_Trg As System.Data.DataColumn
        Private columnElev_End As System.Data.DataColumn

#Region "Friend Constructors MODSIMOutputDS.RES_STOROutputDataTable Sub New()"

        ''' <summary>
        ''' Builds the full RES_STOROutput table; the DataSet finds it under this name.
        ''' </summary>
        Friend Sub New()

            MyBase.New("RES_STOROutput")

            Me.InitClass()

        End Sub

        ''' <summary>
        ''' Settings-only shell that receives its columns later through the DataSet's merge.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)

            MyBase.New(table.TableName)

            ' Copies a setting only when the source table overrides its DataSet's value.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then _
                Me.CaseSensitive = table.CaseSensitive

            If table.Locale.ToString <> table.DataSet.Locale.ToString Then _
                Me.Locale = table.Locale

            If table.Namespace <> table.DataSet.Namespace Then _
                Me.Namespace = table.Namespace

            Me.Prefix = table.Prefix

            Me.MinimumCapacity = table.MinimumCapacity

            Me.DisplayExpression = table.DisplayExpression

        End Sub

#End Region


#Region "Public ReadOnly Attribute MODSIMOutputDS.RES_STOROutputDataTable.Count() As Integer"

        ''' <summary>
        ''' Includes rows marked Deleted until AcceptChanges.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

#End Region


#Region "Friend Attributes and Default Properties MODSIMOutputDS.RES_STOROutputDataTable (Columns and Rows)"

        ''' <summary>
        ''' Column accessors for RES_STOROutputRow. They are Nothing on an unbound clone or shell.
        ''' </summary>
        Friend ReadOnly Property NNoColumn() As System.Data.DataColumn
            Get
                Return Me.columnNNo
            End Get
        End Property

        Friend ReadOnly Property TSIndexColumn() As System.Data.DataColumn
            Get
                Return Me.columnTSIndex
            End Get
        End Property

        Friend ReadOnly Property Stor_BegColumn() As System.Data.DataColumn
            Get
                Return Me.columnStor_Beg
            End Get
        End Property

        Friend ReadOnly Property Stor_EndColumn() As System.Data.DataColumn
            Get
                Return Me.columnStor_End
            End Get
        End Property

        Friend ReadOnly Property Stor_TrgColumn() As System.Data.DataColumn
            Get
                Return Me.columnStor_Trg
            End Get
        End Property

        Friend ReadOnly Property Elev_EndColumn() As System.Data.DataColumn
            Get
                Return Me.columnElev_End
            End Get
        End Property

        ''' <summary>
        ''' Typed indexer in insertion order.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As RES_STOROutputRow
            Get
                Return CType(Me.Rows(index), RES_STOROutputRow)
            End Get
        End Property

#End Region

#Region "Adding, Deleting Rows MODSIMOutputDS.RES_STOROutputDataTable"

        ''' <summary>
        ''' Attaches a row from NewRES_STOROutputRow without any value checks.
        ''' </summary>
        Public Overloads Sub AddRES_STOROutputRow(ByVal row As RES_STOROutputRow)

            Me.Rows.Add(row)

        End Sub

        ''' <summary>
        ''' Takes six values by position. AddRES_STOROutputRow(3, 1, 100, 90, 95, 12.5) stores NNo
        ''' 3, TSIndex 1, Stor_Beg 100, Stor_End 90, Stor_Trg 95 and Elev_End 12.5. The table does
        ''' not require Stor_End to follow from Stor_Beg.
        ''' </summary>
        Public Overloads Function AddRES_STOROutputRow( _
                                    ByVal NNo As Long, _
                                    ByVal TSIndex As Long, _
                                    ByVal Stor_Beg As Single, _
                                    ByVal Stor_End As Single, _
                                    ByVal Stor_Trg As Single, _
                                    ByVal Elev_End As Single _
                                          ) As RES_STOROutputRow
            Dim rowRES_STOROutputRow As RES_STOROutputRow
            ' Comes from NewRowFromBuilder, so the cast holds.
            rowRES_STOROutputRow = CType(Me.NewRow, RES_STOROutputRow)

            ' Positions follow the six ordinals set in InitClass.
            rowRES_STOROutputRow.ItemArray = New Object() { _
                                                          NNo, _
                                                          TSIndex, _
                                                          Stor_Beg, _
                                                          Stor_End, _
                                                          Stor_Trg, _
                                                          Elev_End _
                                                         }

            ' No constraints, so repeated NNo and TSIndex pairs are kept.
            Me.Rows.Add(rowRES_STOROutputRow)

            Return rowRES_STOROutputRow

        End Function

#End Region


#Region "Default IEnumerable for MODSIMOutputDS.RES_STOROutputDataTable"

        ''' <summary>
        ''' Enumerates every entry of Rows, deleted ones included until accepted.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements _
                            System.Collections.IEnumerable.GetEnumerator

            Return Me.Rows.GetEnumerator

        End Function

#End Region


#Region "Public Overrides Function MODSIMOutputDS.RES_STOROutputDataTable.Clone() As System.Data.DataTable"

        ''' <summary>
        ''' Schema-only copy with its six column fields rebound.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable

            Dim cln As RES_STOROutputDataTable = CType(MyBase.Clone, RES_STOROutputDataTable)
            cln.InitVars()
            Return cln

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.RES_STOROutputDataTable.CreateInstance() As System.Data.DataTable"

        ''' <summary>
        ''' Typed factory that makes the cast in Clone valid.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable

            Return New RES_STOROutputDataTable

        End Function

#End Region


#Region "Friend Sub MODSIMOutputDS.RES_STOROutputDataTable.InitVars()"

        ''' <summary>
        ''' Lookups must match the InitClass names exactly.
        ''' </summary>
        Friend Sub InitVars()

            Me.columnNNo = MyBase.Columns("NNo")
            Me.columnTSIndex = MyBase.Columns("TSIndex")
            Me.columnStor_Beg = MyBase.Columns("Stor_Beg")
            Me.columnStor_End = MyBase.Columns("Stor_End")
            Me.columnStor_Trg = MyBase.Columns("Stor_Trg")
            Me.columnElev_End = MyBase.Columns("Elev_End")

        End Sub

#End Region


#Region "Private Sub MODSIMOutputDS.RES_STOROutputDataTable.InitClass()"

        ''' <summary>
        ''' Six optional columns with no constraints, in AddRES_STOROutputRow order.
        ''' </summary>
        Private Sub InitClass()

            Me.columnNNo = New System.Data.DataColumn( _
                                   "NNo", _
                                   GetType(System.Int64), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnNNo)


            Me.columnTSIndex = New System.Data.DataColumn( _
                                   "TSIndex", _
                                   GetType(System.Int64), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnTSIndex)

            Me.columnStor_Beg = New System.Data.DataColumn( _
                                   "Stor_Beg", _
                                   GetType(System.Single), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnStor_Beg)

            Me.columnStor_End = New System.Data.DataColumn( _
                                   "Stor_End", _
                                   GetType(System.Single), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnStor_End)

            Me.columnStor_Trg = New System.Data.DataColumn( _
                                   "Stor_Trg", _
                                   GetType(System.Single), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnStor_Trg)

            Me.columnElev_End = New System.Data.DataColumn( _
                                   "Elev_End", _
                                   GetType(System.Single), _
                                   Nothing, _
                                   System.Data.MappingType.Element _
                                   )
            MyBase.Columns.Add(Me.columnElev_End)

        End Sub

#End Region


#Region "Public Function MODSIMOutputDS.RES_STOROutputDataTable.NewRES_STOROutputRow() As RES_STOROutputRow"

        ''' <summary>
        ''' Detached row with all six cells DBNull.
        ''' </summary>
        Public Function NewRES_STOROutputRow() As RES_STOROutputRow

            Return CType(Me.NewRow, RES_STOROutputRow)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.RES_STOROutputDataTable.NewRowFromBuilder(builder) As System.Data.DataRow"

        ''' <summary>
        ''' Creates every row of this table as a RES_STOROutputRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow

            Return New RES_STOROutputRow(builder)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.RES_STOROutputDataTable.GetRowType() As System.Type"

        ''' <summary>
        ''' Lets base-allocated arrays be cast to RES_STOROutputRow().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type

            Return GetType(RES_STOROutputRow)
        End Function

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.RES_STOROutputDataTable.OnRowChanged(e)"

        ''' <summary>
        ''' Base event first, then the typed event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanged(e)

            RaiseEvent RES_STOROutputRowChanged(Me, _
                       New RES_STOROutputRowChangeEvent(CType(e.Row, RES_STOROutputRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.RES_STOROutputDataTable.OnRowChanging(e)"

        ''' <summary>
        ''' Handler exceptions reach the code that is changing the row.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)

            RaiseEvent RES_STOROutputRowChanging(Me, _
                       New RES_STOROutputRowChangeEvent(CType(e.Row, RES_STOROutputRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.RES_STOROutputDataTable.OnRowDeleted(e)"

        ''' <summary>
        ''' Current values are gone once the row is Deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)

            RaiseEvent RES_STOROutputRowDeleted(Me, _
                       New RES_STOROutputRowChangeEvent(CType(e.Row, RES_STOROutputRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.RES_STOROutputDataTable.OnRowDeleting(e)"

        ''' <summary>
        ''' Current values are still readable here.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleting(e)

            RaiseEvent RES_STOROutputRowDeleting(Me, _
                       New RES_STOROutputRowChangeEvent(CType(e.Row, RES_STOROutputRow), e.Action))

        End Sub

#End Region


#Region "Public Sub MODSIMOutputDS.RES_STOROutputDataTable.RemoveRES_STOROutputRow(row))"

        ''' <summary>
        ''' Removes the row with no Deleted state kept.
        ''' </summary>
        Public Sub RemoveRES_STOROutputRow(ByVal row As RES_STOROutputRow)

            Me.Rows.Remove(row)

        End Sub

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.RES_STOROutputRow"

    ''' <summary>
    ''' Typed row over RES_STOROutput. Every getter wraps its cast, and every column has an Is/Set
    ''' null pair.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class RES_STOROutputRow
        Inherits System.Data.DataRow


#Region ""

        ''' <summary>
        ''' Owning table used for column lookups.
        ''' </summary>
        Private tableRES_STOROutput As RES_STOROutputDataTable

#End Region


#Region ""

        ''' <summary>
        ''' Created only through RES_STOROutputDataTable.NewRowFromBuilder.
        ''' </summary>
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableRES_STOROutput = CType(Me.Table, RES_STOROutputDataTable)
        End Sub

#End Region


#Region "Public Attributes MODSIMOutputDS.RES_STOROutputRow.NNo"

        Public Property NNo() As Long
            Get
                Try
                    Return CType(Me(Me.tableRES_STOROutput.NNoColumn), System.Int64)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableRES_STOROutput.NNoColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RES_STOROutputRow.TSIndex"

        Public Property TSIndex() As Long
            Get
                Try
                    Return CType(Me(Me.tableRES_STOROutput.TSIndexColumn), System.Int64)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableRES_STOROutput.TSIndexColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RES_STOROutputRow.Stor_Beg"

        Public Property Stor_Beg() As Single
            Get
                Try
                    ' A DBNull Stor_Beg is reported as StrongTypingException.
                    Return CType(Me(Me.tableRES_STOROutput.Stor_BegColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableRES_STOROutput.Stor_BegColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RES_STOROutputRow.Stor_End"

        Public Property Stor_End() As Single
            Get
                Try
                    Return CType(Me(Me.tableRES_STOROutput.Stor_EndColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableRES_STOROutput.Stor_EndColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RES_STOROutputRow.Stor_Trg"

        Public Property Stor_Trg() As Single
            Get
                Try
                    Return CType(Me(Me.tableRES_STOROutput.Stor_TrgColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableRES_STOROutput.Stor_TrgColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.RES_STOROutputRow.Elev_End"

        Public Property Elev_End() As Single
            Get
                Try
                    ' Elev_End is an independent Single, stored and returned unchanged.
                    Return CType(Me(Me.tableRES_STOROutput.Elev_EndColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableRES_STOROutput.Elev_EndColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Functions MODSIMOutputDS.RES_STOROutputRow.IsNNoNull"

        ''' <summary>
        ''' Check before reading NNo on incomplete rows.
        ''' </summary>
        Public Function IsNNoNull() As Boolean
            Return Me.IsNull(Me.tableRES_STOROutput.NNoColumn)
        End Function

        Public Sub SetNNoNull()
            Me(Me.tableRES_STOROutput.NNoColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RES_STOROutputRow.IsTSIndexNull"

        Public Function IsTSIndexNull() As Boolean
            Return Me.IsNull(Me.tableRES_STOROutput.TSIndexColumn)
        End Function

        Public Sub SetTSIndexNull()
            Me(Me.tableRES_STOROutput.TSIndexColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RES_STOROutputRow.IsStor_BegNull"

        Public Function IsStor_BegNull() As Boolean
            Return Me.IsNull(Me.tableRES_STOROutput.Stor_BegColumn)
        End Function

        Public Sub SetStor_BegNull()
            Me(Me.tableRES_STOROutput.Stor_BegColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RES_STOROutputRow.IsStor_EndNull"

        Public Function IsStor_EndNull() As Boolean
            Return Me.IsNull(Me.tableRES_STOROutput.Stor_EndColumn)
        End Function

        Public Sub SetStor_EndNull()
            Me(Me.tableRES_STOROutput.Stor_EndColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RES_STOROutputRow.IsStor_TrgNull"

        Public Function IsStor_TrgNull() As Boolean
            Return Me.IsNull(Me.tableRES_STOROutput.Stor_TrgColumn)
        End Function

        Public Sub SetStor_TrgNull()
            Me(Me.tableRES_STOROutput.Stor_TrgColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.RES_STOROutputRow.IsElev_EndNull"

        Public Function IsElev_EndNull() As Boolean
            Return Me.IsNull(Me.tableRES_STOROutput.Elev_EndColumn)
        End Function

        ''' <summary>
        ''' Leaves Elev_End DBNull.
        ''' </summary>
        Public Sub SetElev_EndNull()
            Me(Me.tableRES_STOROutput.Elev_EndColumn) = System.Convert.DBNull
        End Sub

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.RES_STOROutputRowChangeEvent"

    ''' <summary>
    ''' Immutable event argument for RES_STOROutput rows.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class RES_STOROutputRowChangeEvent
        Inherits System.EventArgs

#Region ""

        Private eventRow As RES_STOROutputRow

        Private eventAction As System.Data.DataRowAction

#End Region


#Region ""

        Public Sub New(ByVal row As RES_STOROutputRow, _
                       ByVal action As System.Data.DataRowAction _
                       )

            MyBase.New()

            Me.eventRow = row

            Me.eventAction = action

        End Sub

#End Region


#Region ""

        ''' <summary>
        ''' May be a Deleted row during delete events.
        ''' </summary>
        Public ReadOnly Property Row() As RES_STOROutputRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.NON_STOROutputDataTable"

    ''' <summary>
    ''' Typed NON_STOROutput table with six columns: NNo and TSIndex as Int64, and Inflow, Gw_In,
    ''' Flow_Thru and Rout_Ret as Single. No constraints are defined, so all cells are optional.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class NON_STOROutputDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable


#Region "Event MODSIMOutputDS.NON_STOROutputRowChangedEvent"

        ''' <summary>
        ''' Typed row events, raised after the base ones.
        ''' </summary>
        Public Event NON_STOROutputRowChanging As NON_STOROutputRowChangeEventHandler

        Public Event NON_STOROutputRowDeleted As NON_STOROutputRowChangeEventHandler

        Public Event NON_STOROutputRowDeleting As NON_STOROutputRowChangeEventHandler

        Public Event NON_STOROutputRowChanged As NON_STOROutputRowChangeEventHandler

#End Region

        ''' <summary>
        ''' Six column fields bound by InitClass or InitVars.
        ''' </summary>
        Private columnNNo As System.Data.DataColumn
        Private columnTSIndex As System.Data.DataColumn
        Private columnInflow As System.Data.DataColumn
        Private columnGw_In As System.Data.DataColumn
        Private columnFlow_Thru As System.Data.DataColumn
        Private columnRout_Ret As System.Data.DataColumn

#Region "Friend Constructors MODSIMOutputDS.NON_STOROutputDataTable Sub New()"

        ''' <summary>
        ''' Builds the full NON_STOROutput table; this name is how the DataSet finds it.
        ''' </summary>
        Friend Sub New()

            MyBase.New("NON_STOROutput")

            Me.InitClass()

        End Sub

        ''' <summary>
        ''' Column-less shell; the DataSet's merge supplies the columns before InitVars.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)

            MyBase.New(table.TableName)

            ' A setting is copied only when the source departs from its DataSet's value.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then _
                Me.CaseSensitive = table.CaseSensitive

            If table.Locale.ToString <> table.DataSet.Locale.ToString Then _
                Me.Locale = table.Locale

            If table.Namespace <> table.DataSet.Namespace Then _
                Me.Namespace = table.Namespace

            Me.Prefix = table.Prefix

            Me.MinimumCapacity = table.MinimumCapacity

            Me.DisplayExpression = table.DisplayExpression

        End Sub

#End Region


#Region "Public ReadOnly Attribute MODSIMOutputDS.NON_STOROutputDataTable.Count() As Integer"

        ''' <summary>
        ''' Counts unaccepted deletions too.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

#End Region


#Region "Friend Attributes and Default Properties MODSIMOutputDS.NON_STOROutputDataTable (Columns and Rows)"

        ''' <summary>
        ''' Column accessors for NON_STOROutputRow. They are Nothing until bound on a clone or
        ''' shell.
        ''' </summary>
        Friend ReadOnly Property NNoColumn() As System.Data.DataColumn
            Get
                Return Me.columnNNo
            End Get
        End Property

        Friend ReadOnly Property TSIndexColumn() As System.Data.DataColumn
            Get
                Return Me.columnTSIndex
            End Get
        End Property

        Friend ReadOnly Property InflowColumn() As System.Data.DataColumn
            Get
                Return Me.columnInflow
            End Get
        End Property

        Friend ReadOnly Property Gw_InColumn() As System.Data.DataColumn
            Get
                Return Me.columnGw_In
            End Get
        End Property

        Friend ReadOnly Property Flow_ThruColumn() As System.Data.DataColumn
            Get
                Return Me.columnFlow_Thru
            End Get
        End Property

        Friend ReadOnly Property Rout_RetColumn() As System.Data.DataColumn
            Get
                Return Me.columnRout_Ret
            End Get
        End Property

        ''' <summary>
        ''' Typed indexer over Rows in insertion order.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As NON_STOROutputRow
            Get
                Return CType(Me.Rows(index), NON_STOROutputRow)
            End Get
        End Property

#End Region

#Region "Adding, Deleting Rows MODSIMOutputDS.NON_STOROutputDataTable"

        ''' <summary>
        ''' Attaches a row from NewNON_STOROutputRow; there are no constraints to check.
        ''' </summary>
        Public Overloads Sub AddNON_STOROutputRow(ByVal row As NON_STOROutputRow)

            Me.Rows.Add(row)

        End Sub

        ''' <summary>
        ''' Takes six values by position. AddNON_STOROutputRow(8, 2, 5, 1, 6, 0) stores NNo 8,
        ''' TSIndex 2, Inflow 5, Gw_In 1, Flow_Thru 6 and Rout_Ret 0. Flow_Thru is stored as given,
        ''' not computed from the inflows.
        ''' </summary>
        Public Overloads Function AddNON_STOROutputRow( _
                                    ByVal NNo As Long, _
                                    ByVal TSIndex As Long, _
                                    ByVal Inflow As Single, _
                                    ByVal Gw_In As Single, _
                                    ByVal Flow_Thru As Single, _
                                    ByVal Rout_Ret As Single _
                                          ) As NON_STOROutputRow
            Dim rowNON_STOROutputRow As NON_STOROutputRow
            ' Comes from NewRowFromBuilder, so it is a NON_STOROutputRow.
            rowNON_STOROutputRow = CType(Me.NewRow, NON_STOROutputRow)

            ' Positions follow the six column ordinals.
            rowNON_STOROutputRow.ItemArray = New Object() { _
                                                NNo, _
                                                TSIndex, _
                                                Inflow, _
                                                Gw_In, _
                                                Flow_Thru, _
                                                Rout_Ret _
                                                     }

            ' Add accepts any values, because the table has no constraints.
            Me.Rows.Add(rowNON_STOROutputRow)

            Return rowNON_STOROutputRow

        End Function

#End Region


#Region "Default IEnumerable for MODSIMOutputDS.NON_STOROutputDataTable"

        ''' <summary>
        ''' Enumerates every entry of Rows.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements _
                            System.Collections.IEnumerable.GetEnumerator

            Return Me.Rows.GetEnumerator

        End Function

#End Region


#Region "Public Overrides Function MODSIMOutputDS.NON_STOROutputDataTable.Clone() As System.Data.DataTable"

        ''' <summary>
        ''' Copies the schema, not the rows, then rebinds the column fields.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable

            Dim cln As NON_STOROutputDataTable = CType(MyBase.Clone, NON_STOROutputDataTable)
            cln.InitVars()
            Return cln

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.NON_STOROutputDataTable.CreateInstance() As System.Data.DataTable"

        ''' <summary>
        ''' Typed factory for the base Clone.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable

            Return New NON_STOROutputDataTable

        End Function

#End Region


#Region "Friend Sub MODSIMOutputDS.NON_STOROutputDataTable.InitVars()"

        ''' <summary>
        ''' Lookups must match InitClass names.
        ''' </summary>
        Friend Sub InitVars()

            Me.columnNNo = MyBase.Columns("NNo")
            Me.columnTSIndex = MyBase.Columns("TSIndex")
            Me.columnInflow = MyBase.Columns("Inflow")
            Me.columnGw_In = MyBase.Columns("Gw_In")
            Me.columnFlow_Thru = MyBase.Columns("Flow_Thru")
            Me.columnRout_Ret = MyBase.Columns("Rout_Ret")

        End Sub

#End Region


#Region "Private Sub MODSIMOutputDS.NON_STOROutputDataTable.InitClass()"

        ''' <summary>
        ''' Six optional columns, no constraints, in AddNON_STOROutputRow order.
        ''' </summary>
        Private Sub InitClass()

            Me.columnNNo = New System.Data.DataColumn( _
                               "NNo", _
                               GetType(System.Int64), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnNNo)


            Me.columnTSIndex = New System.Data.DataColumn( _
                                "TSIndex", _
                                GetType(System.Int64), _
                                Nothing, _
                                System.Data.MappingType.Element _
                                )

            MyBase.Columns.Add(Me.columnTSIndex)


            Me.columnInflow = New System.Data.DataColumn( _
                               "Inflow", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnInflow)

            Me.columnGw_In = New System.Data.DataColumn( _
                               "Gw_In", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnGw_In)

            Me.columnFlow_Thru = New System.Data.DataColumn( _
                               "Flow_Thru", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnFlow_Thru)


            Me.columnRout_Ret = New System.Data.DataColumn( _
                               "Rout_Ret", _
                               GetType(System.Single), _
                               Nothing, _
                               System.Data.MappingType.Element _
                               )
            MyBase.Columns.Add(Me.columnRout_Ret)

        End Sub

#End Region


#Region "Public Function MODSIMOutputDS.NON_STOROutputDataTable.NewNON_STOROutputRow() As NON_STOROutputRow"

        ''' <summary>
        ''' Detached row with all cells DBNull.
        ''' </summary>
        Public Function NewNON_STOROutputRow() As NON_STOROutputRow

            Return CType(Me.NewRow, NON_STOROutputRow)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.NON_STOROutputDataTable.NewRowFromBuilder(builder) As System.Data.DataRow"

        ''' <summary>
        ''' Makes every row here a NON_STOROutputRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow

            Return New NON_STOROutputRow(builder)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.NON_STOROutputDataTable.GetRowType() As System.Type"

        ''' <summary>
        ''' Lets row arrays be cast to NON_STOROutputRow().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type

            Return GetType(NON_STOROutputRow)
        End Function

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.NON_STOROutputDataTable.OnRowChanged(e)"

        ''' <summary>
        ''' Base event first, then the typed event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanged(e)

            RaiseEvent NON_STOROutputRowChanged(Me, _
                       New NON_STOROutputRowChangeEvent(CType(e.Row, NON_STOROutputRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.NON_STOROutputDataTable.OnRowChanging(e)"

        ''' <summary>
        ''' Handler exceptions reach the caller before the change is applied.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)

            RaiseEvent NON_STOROutputRowChanging(Me, _
                       New NON_STOROutputRowChangeEvent(CType(e.Row, NON_STOROutputRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.NON_STOROutputDataTable.OnRowDeleted(e)"

        ''' <summary>
        ''' Only the Original version is readable after deletion.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)

            RaiseEvent NON_STOROutputRowDeleted(Me, _
                       New NON_STOROutputRowChangeEvent(CType(e.Row, NON_STOROutputRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.NON_STOROutputDataTable.OnRowDeleting(e)"

        ''' <summary>
        ''' Current values are still readable before deletion.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleting(e)

            RaiseEvent NON_STOROutputRowDeleting(Me, _
                       New NON_STOROutputRowChangeEvent(CType(e.Row, NON_STOROutputRow), e.Action))

        End Sub

#End Region


#Region "Public Sub MODSIMOutputDS.NON_STOROutputDataTable.RemoveNON_STOROutputRow(row))"

        ''' <summary>
        ''' Like Delete plus AcceptChanges for this row.
        ''' </summary>
        Public Sub RemoveNON_STOROutputRow(ByVal row As NON_STOROutputRow)

            Me.Rows.Remove(row)

        End Sub

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.NON_STOROutputRow"

    ''' <summary>
    ''' Typed row over NON_STOROutput. Every getter wraps its cast, and every column has an Is/Set
    ''' null pair.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class NON_STOROutputRow
        Inherits System.Data.DataRow


#Region ""

        ''' <summary>
        ''' Owning table used for column lookups.
        ''' </summary>
        Private tableNON_STOROutput As NON_STOROutputDataTable

#End Region


#Region ""

        ''' <summary>
        ''' Created only by NON_STOROutputDataTable.NewRowFromBuilder.
        ''' </summary>
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableNON_STOROutput = CType(Me.Table, NON_STOROutputDataTable)
        End Sub

#End Region


#Region "Public Attributes MODSIMOutputDS.NON_STOROutputRow.NNo"

        Public Property NNo() As Long
            Get
                Try
                    Return CType(Me(Me.tableNON_STOROutput.NNoColumn), System.Int64)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableNON_STOROutput.NNoColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.NON_STOROutputRow.TSIndex"

        Public Property TSIndex() As Long
            Get
                Try
                    Return CType(Me(Me.tableNON_STOROutput.TSIndexColumn), System.Int64)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableNON_STOROutput.TSIndexColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.NON_STOROutputRow.Inflow"

        Public Property Inflow() As Single
            Get
                Try
                    ' A DBNull Inflow is reported as StrongTypingException.
                    Return CType(Me(Me.tableNON_STOROutput.InflowColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableNON_STOROutput.InflowColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.NON_STOROutputRow.Gw_In"

        Public Property Gw_In() As Single
            Get
                Try
                    Return CType(Me(Me.tableNON_STOROutput.Gw_InColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableNON_STOROutput.Gw_InColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.NON_STOROutputRow.Flow_Thru"

        Public Property Flow_Thru() As Single
            Get
                Try
                    Return CType(Me(Me.tableNON_STOROutput.Flow_ThruColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableNON_STOROutput.Flow_ThruColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.NON_STOROutputRow.Rout_Ret"

        Public Property Rout_Ret() As Single
            Get
                Try
                    Return CType(Me(Me.tableNON_STOROutput.Rout_RetColumn), System.Single)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Single)
                Me(Me.tableNON_STOROutput.Rout_RetColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Functions MODSIMOutputDS.NON_STOROutputRow.IsNNoNull"

        ''' <summary>
        ''' Check before reading NNo on rows built field by field.
        ''' </summary>
        Public Function IsNNoNull() As Boolean
            Return Me.IsNull(Me.tableNON_STOROutput.NNoColumn)
        End Function

        Public Sub SetNNoNull()
            Me(Me.tableNON_STOROutput.NNoColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.NON_STOROutputRow.IsTSIndexNull"

        Public Function IsTSIndexNull() As Boolean
            Return Me.IsNull(Me.tableNON_STOROutput.TSIndexColumn)
        End Function

        Public Sub SetTSIndexNull()
            Me(Me.tableNON_STOROutput.TSIndexColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.NON_STOROutputRow.IsInflowNull"

        Public Function IsInflowNull() As Boolean
            Return Me.IsNull(Me.tableNON_STOROutput.InflowColumn)
        End Function

        Public Sub SetInflowNull()
            Me(Me.tableNON_STOROutput.InflowColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.NON_STOROutputRow.IsGw_InNull"

        Public Function IsGw_InNull() As Boolean
            Return Me.IsNull(Me.tableNON_STOROutput.Gw_InColumn)
        End Function

        Public Sub SetGw_InNull()
            Me(Me.tableNON_STOROutput.Gw_InColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.NON_STOROutputRow.IsFlow_ThruNull"

        Public Function IsFlow_ThruNull() As Boolean
            Return Me.IsNull(Me.tableNON_STOROutput.Flow_ThruColumn)
        End Function

        Public Sub SetFlow_ThruNull()
            Me(Me.tableNON_STOROutput.Flow_ThruColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.NON_STOROutputRow.IsRout_RetNull"

        Public Function IsRout_RetNull() As Boolean
            Return Me.IsNull(Me.tableNON_STOROutput.Rout_RetColumn)
        End Function

        ''' <summary>
        ''' Leaves Rout_Ret DBNull.
        ''' </summary>
        Public Sub SetRout_RetNull()
            Me(Me.tableNON_STOROutput.Rout_RetColumn) = System.Convert.DBNull
        End Sub

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.NON_STOROutputRowChangeEvent"

    ''' <summary>
    ''' Immutable event argument for NON_STOROutput rows.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class NON_STOROutputRowChangeEvent
        Inherits System.EventArgs


#Region ""

        Private eventRow As NON_STOROutputRow

        Private eventAction As System.Data.DataRowAction

#End Region


#Region ""

        Public Sub New(ByVal row As NON_STOROutputRow, _
                       ByVal action As System.Data.DataRowAction _
                       )

            MyBase.New()

            Me.eventRow = row

            Me.eventAction = action

        End Sub

#End Region


#Region ""

        ''' <summary>
        ''' May be Deleted when raised from delete events.
        ''' </summary>
        Public ReadOnly Property Row() As NON_STOROutputRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.OutputTablesInfoDataTable"

    ''' <summary>
    ''' Typed OutputTablesInfo table with four String columns: Object, OutputName, VariableType and
    ''' Name. There are no constraints, so duplicate or null entries are accepted.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class OutputTablesInfoDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable


#Region "Event MODSIMOutputDS.OutputTablesInfoRowChangedEvent"

        ''' <summary>
        ''' Typed row events raised after the base ones.
        ''' </summary>
        Public Event OutputTablesInfoRowDeleting As OutputTablesInfoRowChangeEventHandler

        Public Event OutputTablesInfoRowDeleted As OutputTablesInfoRowChangeEventHandler

        Public Event OutputTablesInfoRowChanged As OutputTablesInfoRowChangeEventHandler

        Public Event OutputTablesInfoRowChanging As OutputTablesInfoRowChangeEventHandler

#End Region

        ''' <summary>
        ''' column_Object holds the column named Object. The field, the Friend property and the row
        ''' property carry a leading underscore, but the column name and every lookup use Object.
        ''' </summary>
        Private column_Object As System.Data.DataColumn
        Private columnOutputName As System.Data.DataColumn
        Private columnVariableType As System.Data.DataColumn
        Private columnName As System.Data.DataColumn

#Region "Friend Constructors MODSIMOutputDS.OutputTablesInfoDataTable Sub New()"

        ''' <summary>
        ''' Builds the full OutputTablesInfo table through InitClass.
        ''' </summary>
        Friend Sub New()

            MyBase.New("OutputTablesInfo")

            Me.InitClass()

        End Sub

        ''' <summary>
        ''' Settings-only shell; the DataSet's merge later supplies the four columns.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)

            MyBase.New(table.TableName)

            ' Settings are copied only when the source overrides its DataSet's value.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then _
                Me.CaseSensitive = table.CaseSensitive

            If table.Locale.ToString <> table.DataSet.Locale.ToString Then _
                Me.Locale = table.Locale

            If table.Namespace <> table.DataSet.Namespace Then _
                Me.Namespace = table.Namespace

            Me.Prefix = table.Prefix

            Me.MinimumCapacity = table.MinimumCapacity

            Me.DisplayExpression = table.DisplayExpression

        End Sub

#End Region


#Region "Public ReadOnly Attribute MODSIMOutputDS.OutputTablesInfoDataTable.Count() As Integer"

        ''' <summary>
        ''' Includes rows marked Deleted until changes are accepted.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

#End Region


#Region "Friend Attributes and Default Properties MODSIMOutputDS.OutputTablesInfoDataTable (Columns and Rows)"

        ''' <summary>
        ''' Returns the column named Object; the underscore exists only in the member names.
        ''' </summary>
        Friend ReadOnly Property _ObjectColumn() As System.Data.DataColumn
            Get
                Return Me.column_Object
            End Get
        End Property

        Friend ReadOnly Property OutputNameColumn() As System.Data.DataColumn
            Get
                Return Me.columnOutputName
            End Get
        End Property

        Friend ReadOnly Property VariableTypeColumn() As System.Data.DataColumn
            Get
                Return Me.columnVariableType
            End Get
        End Property

        Friend ReadOnly Property NameColumn() As System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property


        ''' <summary>
        ''' Typed indexer in insertion order.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As OutputTablesInfoRow
            Get
                Return CType(Me.Rows(index), OutputTablesInfoRow)
            End Get
        End Property

#End Region

#Region "Adding, Deleting Rows MODSIMOutputDS.OutputTablesInfoDataTable"

        ''' <summary>
        ''' Attaches a row from NewOutputTablesInfoRow with no value checks.
        ''' </summary>
        Public Overloads Sub AddOutputTablesInfoRow(ByVal row As OutputTablesInfoRow)

            Me.Rows.Add(row)

        End Sub

        ''' <summary>
        ''' Takes four strings by position. AddOutputTablesInfoRow("A", "B", "C", "D") stores Object
        ''' "A", OutputName "B", VariableType "C" and Name "D". All four parameters are String, so a
        ''' swap goes unnoticed.
        ''' </summary>
        Public Overloads Function AddOutputTablesInfoRow( _
                                  ByVal _Object As String, _
                                  ByVal OutputName As String, _
                                  ByVal VariableType As String, _
                                  ByVal Name As String _
                                        ) As OutputTablesInfoRow

            Dim rowOutputTablesInfoRow As OutputTablesInfoRow
            ' Comes from NewRowFromBuilder, so it is an OutputTablesInfoRow.
            rowOutputTablesInfoRow = CType(Me.NewRow, OutputTablesInfoRow)

            ' Positions follow the four column ordinals from InitClass.
            rowOutputTablesInfoRow.ItemArray = New Object() {_Object, OutputName, VariableType, Name}

            ' No constraints, so identical rows can coexist.
            Me.Rows.Add(rowOutputTablesInfoRow)

            Return rowOutputTablesInfoRow

        End Function

#End Region


#Region "Default IEnumerable for MODSIMOutputDS.OutputTablesInfoDataTable"

        ''' <summary>
        ''' Enumerates every entry of Rows.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements _
                            System.Collections.IEnumerable.GetEnumerator

            Return Me.Rows.GetEnumerator

        End Function

#End Region


#Region "Public Overrides Function MODSIMOutputDS.OutputTablesInfoDataTable.Clone() As System.Data.DataTable"

        ''' <summary>
        ''' Schema-only copy with its four column fields rebound.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable

            Dim cln As OutputTablesInfoDataTable = CType(MyBase.Clone, OutputTablesInfoDataTable)
            cln.InitVars()
            Return cln

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.OutputTablesInfoDataTable.CreateInstance() As System.Data.DataTable"

        ''' <summary>
        ''' Typed factory for the base Clone.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable

            Return New OutputTablesInfoDataTable

        End Function

#End Region


#Region "Friend Sub MODSIMOutputDS.OutputTablesInfoDataTable.InitVars()"

        Friend Sub InitVars()

            ' Looks up "Object", not "_Object"; using the member name here would leave the field
            ' Nothing.
            Me.column_Object = MyBase.Columns("Object")
            Me.columnOutputName = MyBase.Columns("OutputName")
            Me.columnVariableType = MyBase.Columns("VariableType")
            Me.columnName = MyBase.Columns("Name")

        End Sub

#End Region


#Region "Private Sub MODSIMOutputDS.OutputTablesInfoDataTable.InitClass()"

        ''' <summary>
        ''' Four optional String columns with no constraints, in AddOutputTablesInfoRow order.
        ''' </summary>
        Private Sub InitClass()

            ' The column is created under the name Object, which XML output and InitVars both use.
            Me.column_Object = New System.Data.DataColumn( _
                                    "Object", _
                                    GetType(System.String), _
                                    Nothing, _
                                    System.Data.MappingType.Element _
                                                         )
            MyBase.Columns.Add(Me.column_Object)


            Me.columnOutputName = New System.Data.DataColumn( _
                                    "OutputName", _
                                    GetType(System.String), _
                                    Nothing, _
                                    System.Data.MappingType.Element _
                                                            )
            MyBase.Columns.Add(Me.columnOutputName)


            Me.columnVariableType = New System.Data.DataColumn( _
                                    "VariableType", _
                                    GetType(System.String), _
                                    Nothing, _
                                    System.Data.MappingType.Element _
                                                              )
            MyBase.Columns.Add(Me.columnVariableType)


            Me.columnName = New System.Data.DataColumn( _
                                    "Name", _
                                    GetType(System.String), _
                                    Nothing, _
                                    System.Data.MappingType.Element _
                                                      )
            MyBase.Columns.Add(Me.columnName)

        End Sub

#End Region


#Region "Public Function MODSIMOutputDS.OutputTablesInfoDataTable.NewOutputTablesInfoRow() As OutputTablesInfoRow"

        ''' <summary>
        ''' Detached row with all four cells DBNull.
        ''' </summary>
        Public Function NewOutputTablesInfoRow() As OutputTablesInfoRow

            Return CType(Me.NewRow, OutputTablesInfoRow)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.OutputTablesInfoDataTable.NewRowFromBuilder(builder) As System.Data.DataRow"

        ''' <summary>
        ''' Makes every row here an OutputTablesInfoRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow

            Return New OutputTablesInfoRow(builder)

        End Function

#End Region


#Region "Protected Overrides Function MODSIMOutputDS.OutputTablesInfoDataTable.GetRowType() As System.Type"

        ''' <summary>
        ''' Lets base-allocated arrays be cast to OutputTablesInfoRow().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type

            Return GetType(OutputTablesInfoRow)

        End Function

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.OutputTablesInfoDataTable.OnRowChanged(e)"

        ''' <summary>
        ''' Base event first, then the typed event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanged(e)

            RaiseEvent OutputTablesInfoRowChanged(Me, _
                       New OutputTablesInfoRowChangeEvent(CType(e.Row, OutputTablesInfoRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.OutputTablesInfoDataTable.OnRowChanging(e)"

        ''' <summary>
        ''' Handler exceptions propagate before the change is applied.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)

            RaiseEvent OutputTablesInfoRowChanging(Me, _
                       New OutputTablesInfoRowChangeEvent(CType(e.Row, OutputTablesInfoRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.OutputTablesInfoDataTable.OnRowDeleted(e)"

        ''' <summary>
        ''' Current values are unavailable once the row is Deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)

            RaiseEvent OutputTablesInfoRowDeleted(Me, _
                       New OutputTablesInfoRowChangeEvent(CType(e.Row, OutputTablesInfoRow), e.Action))

        End Sub

#End Region


#Region "Protected Overrides Sub MODSIMOutputDS.OutputTablesInfoDataTable.OnRowDeleting(e)"

        ''' <summary>
        ''' Current values are still readable here.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleting(e)

            RaiseEvent OutputTablesInfoRowDeleting(Me, _
                       New OutputTablesInfoRowChangeEvent(CType(e.Row, OutputTablesInfoRow), e.Action))

        End Sub

#End Region


#Region "Public Sub MODSIMOutputDS.OutputTablesInfoDataTable.RemoveOutputTablesInfoRow(row))"

        ''' <summary>
        ''' Removes the row with no Deleted state kept.
        ''' </summary>
        Public Sub RemoveOutputTablesInfoRow(ByVal row As OutputTablesInfoRow)

            Me.Rows.Remove(row)

        End Sub

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.OutputTablesInfoRow"

    ''' <summary>
    ''' Typed row over OutputTablesInfo. Every String getter wraps its cast, and every column has an
    ''' Is/Set null pair.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class OutputTablesInfoRow
        Inherits System.Data.DataRow


#Region ""

        ''' <summary>
        ''' Owning table used for column lookups.
        ''' </summary>
        Private tableOutputTablesInfo As OutputTablesInfoDataTable

#End Region


#Region ""

        ''' <summary>
        ''' Created only by OutputTablesInfoDataTable.NewRowFromBuilder.
        ''' </summary>
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableOutputTablesInfo = CType(Me.Table, OutputTablesInfoDataTable)
        End Sub

#End Region


#Region "Public Attributes MODSIMOutputDS.OutputTablesInfoRow._Object"

        Public Property _Object() As String
            Get
                Try
                    ' Reads the cell of the column named Object. DBNull becomes
                    ' StrongTypingException.
                    Return CType(Me(Me.tableOutputTablesInfo._ObjectColumn), System.String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOutputTablesInfo._ObjectColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.OutputTablesInfoRow.OutputName"

        Public Property OutputName() As String
            Get
                Try
                    Return CType(Me(Me.tableOutputTablesInfo.OutputNameColumn), System.String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOutputTablesInfo.OutputNameColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.OutputTablesInfoRow.VariableType"

        Public Property VariableType() As String
            Get
                Try
                    Return CType(Me(Me.tableOutputTablesInfo.VariableTypeColumn), System.String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOutputTablesInfo.VariableTypeColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Attributes MODSIMOutputDS.OutputTablesInfoRow.Name"

        Public Property Name() As String
            Get
                Try
                    ' A DBNull Name is reported as StrongTypingException; call IsNameNull first.
                    Return CType(Me(Me.tableOutputTablesInfo.NameColumn), System.String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOutputTablesInfo.NameColumn) = Value
            End Set
        End Property

#End Region


#Region "Public Functions MODSIMOutputDS.OutputTablesInfoRow.Is_ObjectNull"

        ''' <summary>
        ''' Check before reading _Object on rows that may lack it.
        ''' </summary>
        Public Function Is_ObjectNull() As Boolean
            Return Me.IsNull(Me.tableOutputTablesInfo._ObjectColumn)
        End Function

        Public Sub Set_ObjectNull()
            Me(Me.tableOutputTablesInfo._ObjectColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.OutputTablesInfoRow.IsOutputNameNull"

        Public Function IsOutputNameNull() As Boolean
            Return Me.IsNull(Me.tableOutputTablesInfo.OutputNameColumn)
        End Function

        Public Sub SetOutputNameNull()
            Me(Me.tableOutputTablesInfo.OutputNameColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.OutputTablesInfoRow.IsVariableTypeNull"

        Public Function IsVariableTypeNull() As Boolean
            Return Me.IsNull(Me.tableOutputTablesInfo.VariableTypeColumn)
        End Function

        Public Sub SetVariableTypeNull()
            Me(Me.tableOutputTablesInfo.VariableTypeColumn) = System.Convert.DBNull
        End Sub

#End Region


#Region "Public Functions MODSIMOutputDS.OutputTablesInfoRow.IsNameNull"

        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableOutputTablesInfo.NameColumn)
        End Function

        ''' <summary>
        ''' Leaves Name DBNull.
        ''' </summary>
        Public Sub SetNameNull()
            Me(Me.tableOutputTablesInfo.NameColumn) = System.Convert.DBNull
        End Sub

#End Region

    End Class

#End Region


#Region "Class MODSIMOutputDS.OutputTablesInfoRowChangeEvent"

    ''' <summary>
    ''' Immutable event argument for OutputTablesInfo rows.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class OutputTablesInfoRowChangeEvent
        Inherits System.EventArgs

#Region ""

        Private eventRow As OutputTablesInfoRow

        Private eventAction As System.Data.DataRowAction

#End Region


#Region ""

        Public Sub New(ByVal row As OutputTablesInfoRow, _
                       ByVal action As System.Data.DataRowAction _
                       )

            MyBase.New()

            Me.eventRow = row

            Me.eventAction = action

        End Sub

#End Region

#Region ""

        ''' <summary>
        ''' May be Deleted during delete events.
        ''' </summary>
        Public ReadOnly Property Row() As OutputTablesInfoRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

#End Region

    End Class

#End Region

    '==========================================================================

#Region "Public Constructors MODSIMOutputDS.MODSIMOutputDS()"

    ''' <summary>
    ''' Parameterless constructor. InitClass builds all nine tables with their schemas, then two
    ''' handlers send later Tables and Relations changes to SchemaChanged.
    ''' </summary>
    Public Sub New()

        MyBase.New()
        Me.InitClass()

        ' listen to CollectionChanged events to support Item[name] namespace
        AddHandler Me.Tables.CollectionChanged, New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        ' Relation changes go to the same handler, which reacts only to removals by re-running
        ' InitVars to refresh the table fields.
        AddHandler Me.Relations.CollectionChanged, New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)

    End Sub

    ''' <summary>
    ''' Deserialization constructor. When the stored XmlSchema entry holds text, the tables are
    ''' rebuilt from that schema; otherwise the compiled schema from InitClass is used. Either way,
    ''' GetSerializationData then loads the serialized data, and the change handlers are attached
    ''' last.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        ' The base DataSet stores its schema under the XmlSchema entry. An entry stored as Nothing
        ' takes the Else branch, while a missing entry makes GetValue throw.
        Dim schema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)

        If Not (schema Is Nothing) Then

            ' Scratch untyped set that only parses the schema. Its tables serve as templates for
            ' the typed shells and as the source merged in below.
            Dim ds As New System.Data.DataSet()

            ' Parses the schema text through a StringReader wrapped in an XmlTextReader. This
            ' creates tables and columns but no rows.
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(schema)))

            ' Each known table present in the schema gets a typed shell built from its untyped
            ' template. An absent name is skipped, so the matching property later returns Nothing.
            If Not (ds.Tables("LinksInfo") Is Nothing) Then

                Me.Tables.Add(New LinksInfoDataTable(ds.Tables("LinksInfo")))

            End If

            If Not (ds.Tables("NodesInfo") Is Nothing) Then

                Me.Tables.Add(New NodesInfoDataTable(ds.Tables("NodesInfo")))

            End If

            If Not (ds.Tables("LinksOutput") Is Nothing) Then

                Me.Tables.Add(New LinksOutputDataTable(ds.Tables("LinksOutput")))

            End If

            If Not (ds.Tables("TimeSteps") Is Nothing) Then

                Me.Tables.Add(New TimeStepsDataTable(ds.Tables("TimeSteps")))

            End If

            If Not (ds.Tables("DEMOutput") Is Nothing) Then

                Me.Tables.Add(New DEMOutputDataTable(ds.Tables("DEMOutput")))

            End If

            If Not (ds.Tables("RESOutput") Is Nothing) Then

                Me.Tables.Add(New RESOutputDataTable(ds.Tables("RESOutput")))

            End If

            If Not (ds.Tables("RES_STOROutput") Is Nothing) Then

                Me.Tables.Add(New RES_STOROutputDataTable(ds.Tables("RES_STOROutput")))

            End If

            If Not (ds.Tables("NON_STOROutput") Is Nothing) Then

                Me.Tables.Add(New NON_STOROutputDataTable(ds.Tables("NON_STOROutput")))

            End If

            If Not (ds.Tables("OutputTablesInfo") Is Nothing) Then

                Me.Tables.Add(New OutputTablesInfoDataTable(ds.Tables("OutputTablesInfo")))

            End If

            ' Set-level settings come from the parsed schema, because InitClass does not run on
            ' this branch.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            ' Copied before the merge, so the merge runs under the source's constraint setting.
            Me.EnforceConstraints = ds.EnforceConstraints
            ' With MissingSchemaAction.Add, each typed shell receives the columns it lacks, which
            ' is all of them, since the shells start empty. Tables of other names join as plain
            ' DataTables. The scratch set holds no rows, so only schema moves here.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)

            ' Binds every typed field to the merged tables and their columns. Without this call,
            ' the table properties and the rows' column accessors would stay Nothing.
            Me.InitVars()

        Else

            ' No schema text stored: falls back to the compiled schema so the data read next has
            ' tables to land in.
            Me.InitClass()

        End If

        ' Reads the serialized data into the tables prepared by either branch.
        Me.GetSerializationData(info, context)

        ' listen to CollectionChanged events to support Item[name] namespace
        AddHandler Me.Tables.CollectionChanged, _
                   New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)

        ' Attached after the tables exist, as in the parameterless constructor.
        AddHandler Me.Relations.CollectionChanged, _
                   New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)

    End Sub

#End Region

#Region "Public Attributes and Default Properties MODSIMOutputDS.MODSIMOutputDS()"

    ''' <summary>
    ''' Returns the field set by InitClass or InitVars. It is Nothing when the set was rebuilt from
    ''' a schema or XML that lacked a LinksInfo table, or after that table was removed. The
    ''' attributes hide it from designers and property grids.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LinksInfo() As LinksInfoDataTable
        Get

            Return Me.tableLinksInfo

        End Get
    End Property

    ''' <summary>
    ''' Same contract for NodesInfo: the value is Nothing when no NodesInfo table is present.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property NodesInfo() As NodesInfoDataTable
        Get

            Return Me.tableNodesInfo

        End Get
    End Property

    ''' <summary>
    ''' Nothing if LinksOutput was absent from loaded XML or schema, or was removed.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LinksOutput() As LinksOutputDataTable
        Get

            Return Me.tableLinksOutput

        End Get
    End Property

    ''' <summary>
    ''' Nothing if TimeSteps is not among the set's tables.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property TimeSteps() As TimeStepsDataTable
        Get

            Return Me.tableTimeSteps

        End Get
    End Property

    ''' <summary>
    ''' Nothing if DEMOutput is not among the set's tables.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DEMOutput() As DEMOutputDataTable
        Get

            Return Me.tableDEMOutput

        End Get
    End Property

    ''' <summary>
    ''' Nothing if RESOutput is not among the set's tables.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property RESOutput() As RESOutputDataTable
        Get

            Return Me.tableRESOutput

        End Get
    End Property

    ''' <summary>
    ''' Nothing if RES_STOROutput is not among the set's tables.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property RES_STOROutput() As RES_STOROutputDataTable
        Get

            Return Me.tableRES_STOROutput

        End Get
    End Property


    ''' <summary>
    ''' Nothing if NON_STOROutput is not among the set's tables.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property NON_STOROutput() As NON_STOROutputDataTable
        Get

            Return Me.tableNON_STOROutput

        End Get
    End Property

    ''' <summary>
    ''' Nothing if OutputTablesInfo is not among the set's tables.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OutputTablesInfo() As OutputTablesInfoDataTable
        Get

            Return Me.tableOutputTablesInfo

        End Get
    End Property


#End Region

#Region "Public Override Function MODSIMOutputDS.MODSIMOutputDS.Clone() As System.Data.DataSet"

    ''' <summary>
    ''' The base Clone yields a MODSIMOutputDS with every table's schema but no rows. InitVars then
    ''' points the typed fields at the clone's own tables, so its properties return those tables.
    ''' </summary>
    Public Overrides Function Clone() As System.Data.DataSet

        Dim cln As MODSIMOutputDS = CType(MyBase.Clone, MODSIMOutputDS)
        cln.InitVars()
        Return cln

    End Function

#End Region

#Region "Protected Override Function MODSIMOutputDS.MODSIMOutputDS.ShouldSerializeTables() As Boolean"

    ''' <summary>
    ''' Returning False keeps designers from writing the Tables collection into generated code. The
    ''' parameterless constructor recreates the tables through InitClass instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Dim result As Boolean = False
        Return result
    End Function

#End Region

#Region "Protected Override Function MODSIMOutputDS.MODSIMOutputDS.ShouldSerializeRelations() As Boolean"

    ''' <summary>
    ''' The same designer rule applies to Relations, which InitClass leaves empty.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean

        Dim result As Boolean = False
        Return result

    End Function

#End Region

#Region "Protected Override Sub MODSIMOutputDS.MODSIMOutputDS.ReadXmlSerializable(reader)"

    ''' <summary>
    ''' Replaces the whole content from XML. Reset empties the set, the XML is read into a scratch
    ''' untyped DataSet, typed shells are made for the known table names found there, and Merge
    ''' copies schema and rows into them before InitVars rebinds the fields.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)

        ' Removes every table and relation, so the typed fields point at tables no longer in the
        ' set until InitVars runs at the end.
        Me.Reset()

        Dim ds As New System.Data.DataSet()

        ' Uses a schema embedded in the XML when one is present, and otherwise infers tables and
        ' columns from the elements. Rows are read along with the schema.
        ds.ReadXml(reader)

        ' A known table missing from the XML gets no shell, so its property becomes Nothing after
        ' InitVars.
        If Not (ds.Tables("LinksInfo") Is Nothing) Then

            Me.Tables.Add(New LinksInfoDataTable(ds.Tables("LinksInfo")))

        End If

        If Not (ds.Tables("NodesInfo") Is Nothing) Then

            Me.Tables.Add(New NodesInfoDataTable(ds.Tables("NodesInfo")))

        End If

        If Not (ds.Tables("LinksOutput") Is Nothing) Then

            Me.Tables.Add(New LinksOutputDataTable(ds.Tables("LinksOutput")))

        End If

        If Not (ds.Tables("TimeSteps") Is Nothing) Then

            Me.Tables.Add(New TimeStepsDataTable(ds.Tables("TimeSteps")))

        End If

        If Not (ds.Tables("DEMOutput") Is Nothing) Then

            Me.Tables.Add(New DEMOutputDataTable(ds.Tables("DEMOutput")))

        End If

        If Not (ds.Tables("RESOutput") Is Nothing) Then

            Me.Tables.Add(New RESOutputDataTable(ds.Tables("RESOutput")))

        End If

        If Not (ds.Tables("RES_STOROutput") Is Nothing) Then

            Me.Tables.Add(New RES_STOROutputDataTable(ds.Tables("RES_STOROutput")))

        End If

        If Not (ds.Tables("NON_STOROutput") Is Nothing) Then

            Me.Tables.Add(New NON_STOROutputDataTable(ds.Tables("NON_STOROutput")))

        End If

        If Not (ds.Tables("OutputTablesInfo") Is Nothing) Then

            Me.Tables.Add(New OutputTablesInfoDataTable(ds.Tables("OutputTablesInfo")))

        End If

        ' Set-wide settings are taken from what was read, since Reset left the set without tables
        ' to inherit them.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' Unlike the deserialization path, the scratch set holds rows here. Merge therefore gives
        ' each shell its missing columns and then copies the rows in, adding any unknown tables as
        ' plain DataTables.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)

        ' Rebinds table and column fields to what the merge produced.
        Me.InitVars()

    End Sub

#End Region

#Region " Protected Override Function MODSIMOutputDS.MODSIMOutputDS.GetSchemaSerializable() As System.Xml.Schema.XmlSchema"

    ''' <summary>
    ''' Produces the XmlSchema object that describes this set, by writing its schema to memory and
    ''' parsing it back.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema

        Dim stream As New System.IO.MemoryStream()
        ' The XmlTextWriter gets no encoding argument, so it writes UTF-8.
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Rewinds the stream; left at its end, the reader below would find no schema text.
        stream.Position = 0

        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)

    End Function

#End Region

#Region "Friend Sub MODSIMOutputDS.MODSIMOutputDS.InitVars()"

    ''' <summary>
    ''' Refreshes every typed table field, and through each table's InitVars every column field, by
    ''' name lookup in Tables. A name that is not present leaves its field Nothing and skips the
    ''' table step. A plain DataTable registered under one of these names would make the CType throw
    ''' InvalidCastException.
    ''' </summary>
    Friend Sub InitVars()

        Me.tableLinksInfo = CType(Me.Tables("LinksInfo"), LinksInfoDataTable)

        If Not (Me.tableLinksInfo Is Nothing) Then

            Me.tableLinksInfo.InitVars()

        End If

        Me.tableNodesInfo = CType(Me.Tables("NodesInfo"), NodesInfoDataTable)

        If Not (Me.tableNodesInfo Is Nothing) Then

            Me.tableNodesInfo.InitVars()

        End If

        Me.tableLinksOutput = CType(Me.Tables("LinksOutput"), LinksOutputDataTable)

        If Not (Me.tableLinksOutput Is Nothing) Then

            Me.tableLinksOutput.InitVars()

        End If

        Me.tableTimeSteps = CType(Me.Tables("TimeSteps"), TimeStepsDataTable)

        If Not (Me.tableTimeSteps Is Nothing) Then

            Me.tableTimeSteps.InitVars()

        End If

        Me.tableDEMOutput = CType(Me.Tables("DEMOutput"), DEMOutputDataTable)

        If Not (Me.tableDEMOutput Is Nothing) Then

            Me.tableDEMOutput.InitVars()

        End If

        Me.tableRESOutput = CType(Me.Tables("RESOutput"), RESOutputDataTable)

        If Not (Me.tableRESOutput Is Nothing) Then

            Me.tableRESOutput.InitVars()

        End If

        Me.tableRES_STOROutput = CType(Me.Tables("RES_STOROutput"), RES_STOROutputDataTable)

        If Not (Me.tableRES_STOROutput Is Nothing) Then

            Me.tableRES_STOROutput.InitVars()

        End If

        Me.tableNON_STOROutput = CType(Me.Tables("NON_STOROutput"), NON_STOROutputDataTable)

        If Not (Me.tableNON_STOROutput Is Nothing) Then

            Me.tableNON_STOROutput.InitVars()

        End If

        Me.tableOutputTablesInfo = CType(Me.Tables("OutputTablesInfo"), OutputTablesInfoDataTable)

        If Not (Me.tableOutputTablesInfo Is Nothing) Then

            Me.tableOutputTablesInfo.InitVars()

        End If

    End Sub

#End Region

#Region "Private Sub MODSIMOutputDS.MODSIMOutputDS.InitClass()"

    ''' <summary>
    ''' Default schema for a new set. Set-wide settings come first, so each table added afterwards
    ''' inherits locale and case sensitivity. Then the nine tables are created and registered in a
    ''' fixed order.
    ''' </summary>
    Private Sub InitClass()

        Me.DataSetName = "MODSIMOutputDS"
        Me.Prefix = ""
        ' XML namespace written into schema and data output.
        Me.Namespace = "http://tempuri.org/MODSIMOutputDS.xsd"
        ' Fixes the locale to en-US rather than the machine culture, so string comparison and
        ' sorting behave the same on every machine.
        Me.Locale = New System.Globalization.CultureInfo("en-US")
        ' Case-insensitive string comparison for every table that inherits it, which affects
        ' Select filters and any uniqueness check on String columns.
        Me.CaseSensitive = False
        ' Turns on constraint checking, so the LinksInfo and NodesInfo unique and not-null rules
        ' reject bad rows when they are added.
        Me.EnforceConstraints = True

        ' Each table's parameterless constructor builds its full schema, and the table is
        ' registered under the name InitVars later looks up.
        Me.tableLinksInfo = New LinksInfoDataTable()
        Me.Tables.Add(Me.tableLinksInfo)

        Me.tableNodesInfo = New NodesInfoDataTable()
        Me.Tables.Add(Me.tableNodesInfo)

        Me.tableLinksOutput = New LinksOutputDataTable()
        Me.Tables.Add(Me.tableLinksOutput)

        Me.tableTimeSteps = New TimeStepsDataTable()
        Me.Tables.Add(Me.tableTimeSteps)

        Me.tableDEMOutput = New DEMOutputDataTable()
        Me.Tables.Add(Me.tableDEMOutput)

        Me.tableRESOutput = New RESOutputDataTable()
        Me.Tables.Add(Me.tableRESOutput)

        Me.tableRES_STOROutput = New RES_STOROutputDataTable()
        Me.Tables.Add(Me.tableRES_STOROutput)

        Me.tableNON_STOROutput = New NON_STOROutputDataTable()
        Me.Tables.Add(Me.tableNON_STOROutput)

        Me.tableOutputTablesInfo = New OutputTablesInfoDataTable()
        Me.Tables.Add(Me.tableOutputTablesInfo)

    End Sub

#End Region

#Region "Private Function MODSIMOutputDS.MODSIMOutputDS.ShouldSerializeLinksInfo() As Boolean"

    ''' <summary>
    ''' Designer convention method found by name through reflection. Returning False keeps the
    ''' LinksInfo property out of generated code and leaves table creation to InitClass.
    ''' </summary>
    Private Function ShouldSerializeLinksInfo() As Boolean

        Dim result As Boolean = False
        Return result

    End Function

#End Region

#Region " Private Function MODSIMOutputDS.MODSIMOutputDS.ShouldSerializeNodesInfo() As Boolean"

    ''' <summary>
    ''' The same designer rule for NodesInfo; each of the following methods applies it to one more
    ''' table property.
    ''' </summary>
    Private Function ShouldSerializeNodesInfo() As Boolean

        Return False

    End Function

#End Region

#Region " Private Function MODSIMOutputDS.MODSIMOutputDS.ShouldSerializeLinksOutput() As Boolean"

    Private Function ShouldSerializeLinksOutput() As Boolean

        Return False

    End Function

#End Region

#Region " Private Function MODSIMOutputDS.MODSIMOutputDS.ShouldSerializeTimeSteps() As Boolean"

    Private Function ShouldSerializeTimeSteps() As Boolean

        Return False

    End Function

#End Region

#Region "Private Function MODSIMOutputDS.MODSIMOutputDS.ShouldSerializeDEMOutput() As Boolean"

    Private Function ShouldSerializeDEMOutput() As Boolean

        Return False

    End Function

#End Region

#Region "Private Function MODSIMOutputDS.MODSIMOutputDS.ShouldSerializeRESOutput() As Boolean"

    Private Function ShouldSerializeRESOutput() As Boolean

        Return False

    End Function

#End Region

#Region "Private Function MODSIMOutputDS.MODSIMOutputDS.ShouldSerializeRES_STOROutput() As Boolean"

    Private Function ShouldSerializeRES_STOROutput() As Boolean

        Return False

    End Function

#End Region

#Region "Private Function MODSIMOutputDS.MODSIMOutputDS.ShouldSerializeNON_STOROutput() As Boolean"

    Private Function ShouldSerializeNON_STOROutput() As Boolean

        Return False

    End Function

#End Region

#Region "Private Function MODSIMOutputDS.MODSIMOutputDS.ShouldSerializeOutputTablesInfo() As Boolean"

    ''' <summary>
    ''' The last of the nine per-table methods, covering OutputTablesInfo.
    ''' </summary>
    Private Function ShouldSerializeOutputTablesInfo() As Boolean

        Return False

    End Function

#End Region

#Region "Private Sub MODSIMOutputDS.SchemaChanged(sender, e)"

    ''' <summary>
    ''' Keeps the typed fields consistent after schema edits. A removal, such as
    ''' Tables.Remove("TimeSteps"), re-runs InitVars, so tableTimeSteps becomes Nothing and the
    ''' TimeSteps property stops returning the removed table.
    ''' </summary>
    Private Sub SchemaChanged(ByVal sender As Object, _
                              ByVal e As System.ComponentModel.CollectionChangeEventArgs _
                              )

        ' Only Remove triggers the refresh. Add and Refresh actions leave the fields as they are
        ' until InitVars runs for another reason.
        If e.Action = System.ComponentModel.CollectionChangeAction.Remove Then

            Me.InitVars()

        End If

    End Sub

#End Region


#Region "Public Delegates Sub"
    ''' <summary>
    ''' Handler signature for LinksOutput typed events. The sender is the raising
    ''' LinksOutputDataTable, because every On... override passes Me.
    ''' </summary>
    Public Delegate Sub LinksOutputRowChangeEventHandler( _
                    ByVal sender As Object, _
                    ByVal e As LinksOutputRowChangeEvent)

    ''' <summary>
    ''' Handler signature for LinksInfo typed events; the sender is the LinksInfoDataTable.
    ''' </summary>
    Public Delegate Sub LinksInfoRowChangeEventHandler( _
                    ByVal sender As Object, _
                    ByVal e As LinksInfoRowChangeEvent)

    ''' <summary>
    ''' Handler signature for NodesInfo typed events; the sender is the NodesInfoDataTable.
    ''' </summary>
    Public Delegate Sub NodesInfoRowChangeEventHandler( _
                    ByVal sender As Object, _
                    ByVal e As NodesInfoRowChangeEvent)

    ''' <summary>
    ''' Handler signature for TimeSteps typed events.
    ''' </summary>
    Public Delegate Sub TimeStepsRowChangeEventHandler( _
                    ByVal sender As Object, _
                    ByVal e As TimeStepsRowChangeEvent)

    ''' <summary>
    ''' Handler signature for RESOutput typed events.
    ''' </summary>
    Public Delegate Sub RESOutputRowChangeEventHandler( _
                    ByVal sender As Object, _
                    ByVal e As RESOutputRowChangeEvent)

    ''' <summary>
    ''' Handler signature for DEMOutput typed events.
    ''' </summary>
    Public Delegate Sub DEMOutputRowChangeEventHandler( _
                    ByVal sender As Object, _
                    ByVal e As DEMOutputRowChangeEvent)

    ''' <summary>
    ''' Handler signature for RES_STOROutput typed events.
    ''' </summary>
    Public Delegate Sub RES_STOROutputRowChangeEventHandler( _
                    ByVal sender As Object, _
                    ByVal e As RES_STOROutputRowChangeEvent)

    ''' <summary>
    ''' Handler signature for NON_STOROutput typed events.
    ''' </summary>
    Public Delegate Sub NON_STOROutputRowChangeEventHandler( _
                    ByVal sender As Object, _
                    ByVal e As NON_STOROutputRowChangeEvent)

    ''' <summary>
    ''' Handler signature for OutputTablesInfo typed events, the last of the nine delegates, one per
    ''' table.
    ''' </summary>
    Public Delegate Sub OutputTablesInfoRowChangeEventHandler( _
                    ByVal sender As Object, _
                    ByVal e As OutputTablesInfoRowChangeEvent)

#End Region


End Class
