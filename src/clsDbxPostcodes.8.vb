' Defines a typed table with two required columns, a Long ID and a String number, along with its
' typed row and an event-argument class that pairs a typed row with its action. A new table builds
' its columns in InitClass. A table made by cloning or deserialization instead rebinds its cached
' column fields by name in InitVars. Rows read and write through those cached fields, so they must
' be bound before any row property is used. Base DataTable row notifications are re-raised as
' typed events, and event arguments are only built when a handler is attached.
Option Explicit On

Partial Friend NotInheritable Class clsDbxPostcodes

    Friend Class clsDtxPostcodes
        Inherits System.Data.TypedTableBase(Of clsDrxPostcodes)

        ''' <summary>
        ''' Cached column references. InitClass sets them on fresh construction and InitVars sets
        ''' them on the other paths; until one of those runs they stay Nothing.
        ''' </summary>
        Private m_dcPostcodeID As System.Data.DataColumn
        Private m_dcPostcodeNumber As System.Data.DataColumn

        Public Sub New()
            MyBase.New()

            Me.TableName = "xPostcodes"
                ' BeginInit and EndInit bracket the column setup so the table treats it as
                ' initialization rather than as live schema edits.
                Me.BeginInit()
                Me.InitClass()
                Me.EndInit()
        End Sub

        ''' <summary>
        ''' Used by the data set when it rebuilds from a schema. It copies the name, and copies case
        ''' sensitivity, locale and namespace only where they differ from the source's data set, so
        ''' values inherited from the set are not pinned on the table. The source table must belong
        ''' to a data set, or the comparisons throw. No columns are added here; the data set's later
        ''' Merge and InitVars supply and bind them.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)
                MyBase.New()

            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
                End If

            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
                End If

            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
                End If

            Me.Prefix = table.Prefix
                Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns, so only InitVars is needed to bind the cached
        ''' fields to them.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
                MyBase.New(info, context)

            Me.InitVars()
        End Sub

        Public ReadOnly Property PostcodeIDColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcPostcodeID
                End Get
            End Property

        Public ReadOnly Property PostcodeNumberColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcPostcodeNumber
                End Get
            End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at the given position; an index outside 0 to Count - 1 throws from Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrxPostcodes
            Get
                Return CType(Me.Rows(index), clsDrxPostcodes)
            End Get
        End Property

        Public Event xPostcodesRowChanging As xPostcodesRowChangeEventHandler

        Public Event xPostcodesRowChanged As xPostcodesRowChangeEventHandler

        Public Event xPostcodesRowDeleting As xPostcodesRowChangeEventHandler

        Public Event xPostcodesRowDeleted As xPostcodesRowChangeEventHandler

        Public Overloads Sub AddxPostcodesRow(ByVal row As clsDrxPostcodes)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' NewRow yields a clsDrxPostcodes through NewRowFromBuilder. ItemArray assigns values in
        ''' column order, ID then number, matching the order in InitClass. Adding the row runs the
        ''' AllowDBNull checks, so a Nothing number is rejected here.
        ''' </summary>
        Public Overloads Function AddxPostcodesRow(ByVal PostcodeID As Long, ByVal PostcodeNumber As String) As clsDrxPostcodes
            Dim rowxPostcodesRow As clsDrxPostcodes = CType(Me.NewRow, clsDrxPostcodes)
            Dim columnValuesArray() As Object = New Object() {PostcodeID, PostcodeNumber}
            rowxPostcodesRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowxPostcodesRow)
            Return rowxPostcodesRow
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into an instance from CreateInstance; InitVars then
        ''' points the clone's fields at the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As clsDtxPostcodes = CType(MyBase.Clone, clsDtxPostcodes)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As System.Data.DataTable
            Return New clsDtxPostcodes()
        End Function

        ''' <summary>
        ''' Looks columns up by name; a missing column leaves its field Nothing, and row properties
        ''' using it would then fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcPostcodeID = MyBase.Columns(FieldNamePostcodeID)
            Me.m_dcPostcodeNumber = MyBase.Columns(FieldNamePostcodeNumber)
        End Sub

        ''' <summary>
        ''' The order in which columns are added fixes the ItemArray order that AddxPostcodesRow
        ''' relies on.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcPostcodeID = New System.Data.DataColumn(FieldNamePostcodeID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcPostcodeID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcPostcodeID)

            Me.m_dcPostcodeNumber = New System.Data.DataColumn(FieldNamePostcodeNumber, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcPostcodeNumber.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcPostcodeNumber)
        End Sub

        Public Function NewxPostcodesRow() As clsDrxPostcodes
            Return CType(Me.NewRow, clsDrxPostcodes)
        End Function

        ''' <summary>
        ''' The base NewRow calls this, which is why casting NewRow results to clsDrxPostcodes
        ''' succeeds.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New clsDrxPostcodes(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrxPostcodes)
        End Function

        ''' <summary>
        ''' The base handler runs first. The typed event is raised only when a subscriber exists,
        ''' which skips building the event arguments otherwise. The three handlers below follow the
        ''' same pattern.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.xPostcodesRowChangedEvent) Is Nothing) Then
                RaiseEvent xPostcodesRowChanged(Me, New clsDtxPostcodesRowChangeEventArgs(CType(e.Row, clsDrxPostcodes), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.xPostcodesRowChangingEvent) Is Nothing) Then
                RaiseEvent xPostcodesRowChanging(Me, New clsDtxPostcodesRowChangeEventArgs(CType(e.Row, clsDrxPostcodes), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.xPostcodesRowDeletedEvent) Is Nothing) Then
                RaiseEvent xPostcodesRowDeleted(Me, New clsDtxPostcodesRowChangeEventArgs(CType(e.Row, clsDrxPostcodes), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.xPostcodesRowDeletingEvent) Is Nothing) Then
                RaiseEvent xPostcodesRowDeleting(Me, New clsDtxPostcodesRowChangeEventArgs(CType(e.Row, clsDrxPostcodes), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection immediately rather than marking it
        ''' Deleted.
        ''' </summary>
        Public Sub RemovexPostcodesRow(ByVal row As clsDrxPostcodes)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub xPostcodesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxPostcodesRowChangeEventArgs)

    End Class

    Friend Class clsDrxPostcodes
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Owning table, captured once at construction and used to reach the cached columns on
        ''' every property access.
        ''' </summary>
        Private m_dtxPostcodes As clsDtxPostcodes

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
                MyBase.New(rb)

            Me.m_dtxPostcodes = CType(Me.Table, clsDtxPostcodes)
            End Sub

        ''' <summary>
        ''' A row from NewxPostcodesRow whose ID was never set holds DBNull, and casting that to
        ''' Long throws.
        ''' </summary>
        Public Property PostcodeID() As Long
            Get
                Return CType(Me(Me.m_dtxPostcodes.PostcodeIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtxPostcodes.PostcodeIDColumn) = Value
            End Set
        End Property

        Public Property PostcodeNumber() As String
            Get
                Return CType(Me(Me.m_dtxPostcodes.PostcodeNumberColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtxPostcodes.PostcodeNumberColumn) = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Immutable pair of the typed row and the DataRowAction, handed to the table's typed events.
    ''' </summary>
    Friend Class clsDtxPostcodesRowChangeEventArgs
        Inherits System.EventArgs

        Private eventRow As clsDrxPostcodes
        Private eventAction As System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrxPostcodes, ByVal action As System.Data.DataRowAction)
                MyBase.New()

            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrxPostcodes
            Get
                Return Me.eventRow
                End Get
        End Property

        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
                End Get
        End Property
    End Class

End Class
