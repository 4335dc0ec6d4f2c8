' Builds SqlParameter objects for filtering item queries and defines a strongly typed DataTable,
' DataRow and event-args trio for the qItem result set. The parameter factories follow two
' patterns: the LIKE variants escape wildcard characters and wrap the text in percent signs, and
' the nullable variants turn Nothing into DBNull. The table creates its thirteen columns in a
' fixed order in InitClass, and AddqItemRow's positional value array depends on that order.
' InitVars re-binds the column fields by name after cloning or deserialization. Each row reaches
' its columns through its owning table, and the table's row-change overrides re-raise typed events
' with the row cast to clsDrqItem.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqItem
#Region " Where Clauses "

#Region " String "

    Friend Shared Function LikeParamItemNote(ByVal strItemNote As String) As SqlParameter
        ' Wraps the note in % for a contains-match after escaping LIKE metacharacters. "[" is
        ' replaced first so that the brackets added for % and _ are not escaped again. For
        ' example, "50%_off" becomes "%50[%][_]off%". Calling Replace on Nothing throws, so the
        ' caller must pass a string. The parameter is sent as VarChar, unlike the NVarChar
        ' brochure-link parameters.
        Return New SqlParameter With {.ParameterName = "@ItemNote", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strItemNote.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

#End Region ' String

#Region " Boolean "

    Friend Shared Function ParamItemIsActive(ByVal blnItemIsActive As Boolean) As SqlParameter
        ' Bit is the SQL type that matches a Boolean value; True is sent as 1 and False as 0.
        Return New SqlParameter With {.ParameterName = "@ItemIsActive", .SqlDbType = SqlDbType.Bit, .Value = blnItemIsActive}
    End Function

#End Region ' Boolean

#Region " Long "

    Friend Shared Function ParamCompanyID(ByVal lngCompanyID As Long) As SqlParameter
        ' BigInt matches the 64-bit Long, so any Long value fits without truncation.
        Return New SqlParameter With {.ParameterName = "@CompanyID", .SqlDbType = SqlDbType.BigInt, .Value = lngCompanyID}
    End Function

    Friend Shared Function ParamWarrantyID(ByVal lngWarrantyID As Long) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@WarrantyID", .SqlDbType = SqlDbType.BigInt, .Value = lngWarrantyID}
    End Function

    Friend Shared Function ParamLeadTimeID(ByVal lngLeadTimeID As Long) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@LeadTimeID", .SqlDbType = SqlDbType.BigInt, .Value = lngLeadTimeID}
    End Function

#End Region ' Long

#Region " Boolean "

    Friend Shared Function ParamItemIsTaxable(ByVal blnItemIsTaxable As Boolean) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@ItemIsTaxable", .SqlDbType = SqlDbType.Bit, .Value = blnItemIsTaxable}
    End Function

#End Region ' Boolean

#Region " Nullable Long "

    Friend Shared Function ParamItemTypeID(ByVal lngItemTypeID? As Long) As SqlParameter
        ' The function name is used as the result variable, so the parameter built here is what
        ' the function returns once the If below has set Value.
        ParamItemTypeID = New SqlParameter() With {.ParameterName = "@ItemTypeID", .SqlDbType = SqlDbType.BigInt}
        ' A missing value is sent as DBNull.Value, so the command receives an explicit SQL NULL
        ' rather than an unset parameter value.
        If Not lngItemTypeID.HasValue Then
            ParamItemTypeID.Value = DBNull.Value
        Else
            ' Boxing a Nullable(Of Long) that has a value stores the plain Long, which matches the
            ' BigInt type.
            ParamItemTypeID.Value = lngItemTypeID
        End If
    End Function

#End Region ' Nullable Long

#Region " Image "

    Friend Shared Function ParamItemImage(ByVal abytItemImage() As Byte) As SqlParameter
        ' The Image SQL type carries the raw byte array. The If below maps a Nothing array to SQL
        ' NULL, while an empty array is passed through as it is.
        ParamItemImage = New SqlParameter() With {.ParameterName = "@ItemImage", .SqlDbType = SqlDbType.Image}
        If abytItemImage Is Nothing Then
            ParamItemImage.Value = DBNull.Value
        Else
            ParamItemImage.Value = abytItemImage
        End If
    End Function

#End Region ' Image

#Region " Nullable String "

    Friend Shared Function ParamItemBrochureLink(ByVal strItemBrochureLink As String) As SqlParameter
        ' NVarChar keeps Unicode characters in the link. Nothing maps to SQL NULL, while an empty
        ' string is passed through as an empty value.
        ParamItemBrochureLink = New SqlParameter() With {.ParameterName = "@ItemBrochureLink", .SqlDbType = SqlDbType.NVarChar}
        If strItemBrochureLink Is Nothing Then
            ParamItemBrochureLink.Value = DBNull.Value
        Else
            ParamItemBrochureLink.Value = strItemBrochureLink
        End If
    End Function

    Friend Shared Function LikeParamItemBrochureLink(ByVal strItemBrochureLink As String) As SqlParameter
        ' Uses the same escaping and %...% wrapping as LikeParamItemNote. It shares the name
        ' "@ItemBrochureLink" with ParamItemBrochureLink, so one command can hold only one of the
        ' two. strItemBrochureLink must not be Nothing.
        Return New SqlParameter With {.ParameterName = "@ItemBrochureLink", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & strItemBrochureLink.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

#End Region ' Nullable String

#End Region ' Where Clauses

    ''' <summary>
    ''' A typed table for qItem rows. The columns are reachable through the ...Column properties,
    ''' and rows come back as clsDrqItem through the indexer and the row factory overrides.
    ''' </summary>
    Friend Class clsDtqItem
        Inherits TypedTableBase(Of clsDrqItem)

        ''' <summary>
        ''' The column fields are filled either by InitClass, which creates the columns, or by
        ''' InitVars, which looks existing columns up by name. Rows read them through the public
        ''' ...Column properties.
        ''' </summary>
        Private m_dcItemID As DataColumn
        Private m_dcItemCode As DataColumn
        Private m_dcItemDescription As DataColumn
        Private m_dcItemPrice As DataColumn
        Private m_dcItemNote As DataColumn
        Private m_dcItemIsActive As DataColumn
        Private m_dcCompanyID As DataColumn
        Private m_dcWarrantyID As DataColumn
        Private m_dcLeadTimeID As DataColumn
        Private m_dcItemIsTaxable As DataColumn
        Private m_dcItemTypeID As DataColumn
        Private m_dcItemImage As DataColumn
        Private m_dcItemBrochureLink As DataColumn

        ''' <summary>
        ''' InitClass runs between BeginInit and EndInit so that the column additions are treated as
        ''' one initialization step.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "qItem"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies the settings of an existing table, but takes CaseSensitive, Locale and Namespace
        ''' only where they differ from those of its DataSet. table.DataSet must therefore not be
        ''' Nothing. This constructor neither creates columns nor calls InitVars, so the column
        ''' properties stay Nothing until InitVars runs.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' The locales are compared by their string form, so two distinct CultureInfo objects
            ' that have the same name count as equal.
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
        ''' The base constructor restores the schema and data from the serialization info. InitVars
        ''' then points the column fields at the restored columns, because InitClass is not run on
        ''' this path.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

#Region " Public Properties "

        Public ReadOnly Property ItemIDColumn() As DataColumn
            Get
                Return Me.m_dcItemID
            End Get
        End Property

        Public ReadOnly Property ItemCodeColumn() As DataColumn
            Get
                Return Me.m_dcItemCode
            End Get
        End Property

        Public ReadOnly Property ItemDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcItemDescription
            End Get
        End Property

        Public ReadOnly Property ItemPriceColumn() As DataColumn
            Get
                Return Me.m_dcItemPrice
            End Get
        End Property

        Public ReadOnly Property ItemNoteColumn() As DataColumn
            Get
                Return Me.m_dcItemNote
            End Get
        End Property

        Public ReadOnly Property ItemIsActiveColumn() As DataColumn
            Get
                Return Me.m_dcItemIsActive
            End Get
        End Property

        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return Me.m_dcCompanyID
            End Get
        End Property

        Public ReadOnly Property WarrantyIDColumn() As DataColumn
            Get
                Return Me.m_dcWarrantyID
            End Get
        End Property

        Public ReadOnly Property LeadTimeIDColumn() As DataColumn
            Get
                Return Me.m_dcLeadTimeID
            End Get
        End Property

        Public ReadOnly Property ItemIsTaxableColumn() As DataColumn
            Get
                Return Me.m_dcItemIsTaxable
            End Get
        End Property

        Public ReadOnly Property ItemTypeIDColumn() As DataColumn
            Get
                Return Me.m_dcItemTypeID
            End Get
        End Property

        Public ReadOnly Property ItemImageColumn() As DataColumn
            Get
                Return Me.m_dcItemImage
            End Get
        End Property

        Public ReadOnly Property ItemBrochureLinkColumn() As DataColumn
            Get
                Return Me.m_dcItemBrochureLink
            End Get
        End Property

        ''' <summary>
        ''' Gives the number of rows currently in Rows. Rows that are marked Deleted but not yet
        ''' accepted are included.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the untyped row to clsDrqItem. This cast works because NewRowFromBuilder creates
        ''' every row of this table as that type. An out-of-range index throws from Rows.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrqItem
            Get
                Return CType(Me.Rows(index), clsDrqItem)
            End Get
        End Property

#End Region ' Public Properties

#Region " Public Events "

        ''' <summary>
        ''' The four typed events mirror the base row events and carry a clsDrqItem instead of a
        ''' plain DataRow; they are raised by the On... overrides below.
        ''' </summary>
        Public Event qItemRowChanging As qItemRowChangeEventHandler
        Public Event qItemRowChanged As qItemRowChangeEventHandler
        Public Event qItemRowDeleting As qItemRowChangeEventHandler
        Public Event qItemRowDeleted As qItemRowChangeEventHandler

#End Region ' Public Events

#Region " Public Delegates "

        ''' <summary>
        ''' Handler signature for the four typed row events; e carries the changed row and the
        ''' action.
        ''' </summary>
        Public Delegate Sub qItemRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtqItemRowChangeEventArgs)

#End Region ' Public Delegates

#Region " Public Methods "

        Public Overloads Sub AddqItemRow(ByVal row As clsDrqItem)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds a row from one value per column and adds it to the table. ItemTypeID is a plain
        ''' Long here, so this overload cannot leave that column null; call SetItemTypeIDNull on the
        ''' returned row to do that.
        ''' </summary>
        Public Overloads Function AddqItemRow(ByVal ItemID As Long, _
                                ByVal ItemCode As String, _
                                ByVal ItemDescription As String, _
                                ByVal ItemPrice As Decimal, _
                                ByVal ItemNote As String, _
                                ByVal ItemIsActive As Boolean, _
                                ByVal CompanyID As Long, _
                                ByVal WarrantyID As Long, _
                                ByVal LeadTimeID As Long, _
                                ByVal ItemIsTaxable As Boolean, _
                                ByVal ItemTypeID As Long, _
                                ByVal ItemImage() As Byte, _
                                ByVal ItemBrochureLink As String _
                                ) As clsDrqItem

            Dim rowqItemRow As clsDrqItem = CType(Me.NewRow, clsDrqItem)
            ' ItemArray assigns values by position, so this order must match the order in which
            ' InitClass adds the columns. Reordering either list would place values in the wrong
            ' columns or fail the type conversion.
            Dim columnValuesArray() As Object = New Object() {ItemID, _
                                    ItemCode, _
                                    ItemDescription, _
                                    ItemPrice, _
                                    ItemNote, _
                                    ItemIsActive, _
                                    CompanyID, _
                                    WarrantyID, _
                                    LeadTimeID, _
                                    ItemIsTaxable, _
                                    ItemTypeID, _
                                    ItemImage, _
                                    ItemBrochureLink _
                                    }
            rowqItemRow.ItemArray = columnValuesArray
            ' Adding the row raises the row-changing and row-changed notifications, so the typed
            ' qItemRowChanging and qItemRowChanged events fire here.
            Me.Rows.Add(rowqItemRow)
            Return rowqItemRow
        End Function

        Public Overrides Function Clone() As DataTable
            ' The base Clone builds the new table through CreateInstance and copies the schema
            ' onto it. InitVars is needed afterwards because the clone's column fields would
            ' otherwise still be Nothing.
            Dim cln As clsDtqItem = CType(MyBase.Clone, clsDtqItem)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Returning this type lets the base class's Clone and copy operations produce a clsDtqItem
        ''' rather than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtqItem()
        End Function

        ''' <summary>
        ''' Looks each column up by name in the existing Columns collection. A name that is not
        ''' present leaves its field Nothing, and the matching row property then fails on use.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcItemID = MyBase.Columns(FieldNameItemID)
            Me.m_dcItemCode = MyBase.Columns(FieldNameItemCode)
            Me.m_dcItemDescription = MyBase.Columns(FieldNameItemDescription)
            Me.m_dcItemPrice = MyBase.Columns(FieldNameItemPrice)
            Me.m_dcItemNote = MyBase.Columns(FieldNameItemNote)
            Me.m_dcItemIsActive = MyBase.Columns(FieldNameItemIsActive)
            Me.m_dcCompanyID = MyBase.Columns(FieldNameCompanyID)
            Me.m_dcWarrantyID = MyBase.Columns(FieldNameWarrantyID)
            Me.m_dcLeadTimeID = MyBase.Columns(FieldNameLeadTimeID)
            Me.m_dcItemIsTaxable = MyBase.Columns(FieldNameItemIsTaxable)
            Me.m_dcItemTypeID = MyBase.Columns(FieldNameItemTypeID)
            Me.m_dcItemImage = MyBase.Columns(FieldNameItemImage)
            Me.m_dcItemBrochureLink = MyBase.Columns(FieldNameItemBrochureLink)
        End Sub

        ''' <summary>
        ''' Creates the thirteen columns in the order that AddqItemRow relies on. The first ten
        ''' reject DBNull, and ItemTypeID, ItemImage and ItemBrochureLink allow it. Those three are
        ''' the only ones whose row properties have IsNull and SetNull helpers.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcItemID = New DataColumn(FieldNameItemID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcItemID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcItemID)
            Me.m_dcItemCode = New DataColumn(FieldNameItemCode, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcItemCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcItemCode)
            Me.m_dcItemDescription = New DataColumn(FieldNameItemDescription, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcItemDescription.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcItemDescription)
            Me.m_dcItemPrice = New DataColumn(FieldNameItemPrice, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcItemPrice.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcItemPrice)
            Me.m_dcItemNote = New DataColumn(FieldNameItemNote, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcItemNote.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcItemNote)
            Me.m_dcItemIsActive = New DataColumn(FieldNameItemIsActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcItemIsActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcItemIsActive)
            Me.m_dcCompanyID = New DataColumn(FieldNameCompanyID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyID)
            Me.m_dcWarrantyID = New DataColumn(FieldNameWarrantyID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcWarrantyID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcWarrantyID)
            Me.m_dcLeadTimeID = New DataColumn(FieldNameLeadTimeID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcLeadTimeID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcLeadTimeID)
            Me.m_dcItemIsTaxable = New DataColumn(FieldNameItemIsTaxable, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcItemIsTaxable.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcItemIsTaxable)
            Me.m_dcItemTypeID = New DataColumn(FieldNameItemTypeID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcItemTypeID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcItemTypeID)
            Me.m_dcItemImage = New DataColumn(FieldNameItemImage, GetType(Byte()), Nothing, System.Data.MappingType.Element)
            Me.m_dcItemImage.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcItemImage)
            Me.m_dcItemBrochureLink = New DataColumn(FieldNameItemBrochureLink, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcItemBrochureLink.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcItemBrochureLink)
        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so the cast to clsDrqItem always succeeds. The
        ''' returned row is detached until it is passed to AddqItemRow.
        ''' </summary>
        Public Function NewqItemRow() As clsDrqItem
            Return CType(Me.NewRow, clsDrqItem)
        End Function

        ''' <summary>
        ''' The base class calls this whenever it needs a row, which makes every row of this table a
        ''' clsDrqItem.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrqItem(builder)
        End Function

        ''' <summary>
        ''' Reports the row type to the base class so that typed row arrays are created as
        ''' clsDrqItem.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrqItem)
        End Function

        ''' <summary>
        ''' The base handler runs first, so subscribers to the untyped RowChanged event are notified
        ''' before the typed qItemRowChanged event fires. The same order applies to the three
        ''' overrides below.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.qItemRowChangedEvent) Is Nothing) Then
                RaiseEvent qItemRowChanged(Me, New clsDtqItemRowChangeEventArgs(CType(e.Row, clsDrqItem), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.qItemRowChangingEvent) Is Nothing) Then
                RaiseEvent qItemRowChanging(Me, New clsDtqItemRowChangeEventArgs(CType(e.Row, clsDrqItem), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.qItemRowDeletedEvent) Is Nothing) Then
                RaiseEvent qItemRowDeleted(Me, New clsDtqItemRowChangeEventArgs(CType(e.Row, clsDrqItem), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.qItemRowDeletingEvent) Is Nothing) Then
                RaiseEvent qItemRowDeleting(Me, New clsDtqItemRowChangeEventArgs(CType(e.Row, clsDrqItem), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Removes the row from Rows outright rather than marking it Deleted, so the row leaves the
        ''' table at once.
        ''' </summary>
        Public Sub RemoveqItemRow(ByVal row As clsDrqItem)
            Me.Rows.Remove(row)
        End Sub

#End Region ' Public Methods

    End Class

#Region " clsDrqItem "

    ''' <summary>
    ''' A typed row whose properties read and write the owning table's columns with casts to the
    ''' column types.
    ''' </summary>
    Friend Class clsDrqItem
        Inherits DataRow

        ''' <summary>
        ''' Caches the owning table so that each property can reach its DataColumn without casting
        ''' Me.Table again.
        ''' </summary>
        Private m_dtqItem As clsDtqItem

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The row builder has already attached the row to its table, so Table is set here. The
            ' cast succeeds because only clsDtqItem creates these rows.
            Me.m_dtqItem = CType(Me.Table, clsDtqItem)
        End Sub

#Region " Public Properties "

        Public Property ItemID() As Long
            Get
                ' ItemID does not allow DBNull, so once a row is stored the cast to Long does not
                ' meet a null value. This holds for the other non-nullable properties as well.
                Return CType(Me(Me.m_dtqItem.ItemIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtqItem.ItemIDColumn) = value
            End Set
        End Property

        Public Property ItemCode() As String
            Get
                Return CType(Me(Me.m_dtqItem.ItemCodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtqItem.ItemCodeColumn) = value
            End Set
        End Property

        Public Property ItemDescription() As String
            Get
                Return CType(Me(Me.m_dtqItem.ItemDescriptionColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtqItem.ItemDescriptionColumn) = value
            End Set
        End Property

        Public Property ItemPrice() As Decimal
            Get
                Return CType(Me(Me.m_dtqItem.ItemPriceColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtqItem.ItemPriceColumn) = value
            End Set
        End Property

        Public Property ItemNote() As String
            Get
                Return CType(Me(Me.m_dtqItem.ItemNoteColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtqItem.ItemNoteColumn) = value
            End Set
        End Property

        Public Property ItemIsActive() As Boolean
            Get
                Return CType(Me(Me.m_dtqItem.ItemIsActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtqItem.ItemIsActiveColumn) = value
            End Set
        End Property

        Public Property CompanyID() As Long
            Get
                Return CType(Me(Me.m_dtqItem.CompanyIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtqItem.CompanyIDColumn) = value
            End Set
        End Property

        Public Property WarrantyID() As Long
            Get
                Return CType(Me(Me.m_dtqItem.WarrantyIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtqItem.WarrantyIDColumn) = value
            End Set
        End Property

        Public Property LeadTimeID() As Long
            Get
                Return CType(Me(Me.m_dtqItem.LeadTimeIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtqItem.LeadTimeIDColumn) = value
            End Set
        End Property

        Public Property ItemIsTaxable() As Boolean
            Get
                Return CType(Me(Me.m_dtqItem.ItemIsTaxableColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtqItem.ItemIsTaxableColumn) = value
            End Set
        End Property

        Public Property ItemTypeID() As Long
            Get
                Try
                    ' The column allows DBNull, and casting DBNull to Long throws
                    ' InvalidCastException. That exception is rethrown as a StrongTypingException,
                    ' so callers should check IsItemTypeIDNull before reading.
                    Return CType(Me(Me.m_dtqItem.ItemTypeIDColumn), Long)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ItemTypeID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtqItem.ItemTypeIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Tests for DBNull without casting, so it can be called safely before the ItemTypeID
        ''' getter.
        ''' </summary>
        Public Function IsItemTypeIDNull() As Boolean
            Return Me.IsNull(Me.m_dtqItem.ItemTypeIDColumn)
        End Function

        Public Sub SetItemTypeIDNull()
            ' System.Convert.DBNull is the same value as DBNull.Value, so the column becomes null
            ' and IsItemTypeIDNull then returns True.
            Me(Me.m_dtqItem.ItemTypeIDColumn) = System.Convert.DBNull
        End Sub

        Public Property ItemImage() As Byte()
            Get
                Try
                    ' Casting DBNull to Byte() throws InvalidCastException, which is turned into a
                    ' StrongTypingException; check IsItemImageNull before reading.
                    Return CType(Me(Me.m_dtqItem.ItemImageColumn), Byte())
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ItemImage' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte())
                Me(Me.m_dtqItem.ItemImageColumn) = value
            End Set
        End Property

        Public Function IsItemImageNull() As Boolean
            Return Me.IsNull(Me.m_dtqItem.ItemImageColumn)
        End Function

        Public Sub SetItemImageNull()
            Me(Me.m_dtqItem.ItemImageColumn) = System.Convert.DBNull
        End Sub

        Public Property ItemBrochureLink() As String
            Get
                Try
                    ' A DBNull value cannot be cast to String, so the getter throws a
                    ' StrongTypingException; check IsItemBrochureLinkNull before reading.
                    Return CType(Me(Me.m_dtqItem.ItemBrochureLinkColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ItemBrochureLink' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtqItem.ItemBrochureLinkColumn) = value
            End Set
        End Property

        Public Function IsItemBrochureLinkNull() As Boolean
            Return Me.IsNull(Me.m_dtqItem.ItemBrochureLinkColumn)
        End Function

        Public Sub SetItemBrochureLinkNull()
            ' Stores DBNull, which the column accepts because InitClass set AllowDBNull to True
            ' for it.
            Me(Me.m_dtqItem.ItemBrochureLinkColumn) = System.Convert.DBNull
        End Sub

#End Region ' Public Properties

    End Class

#End Region ' clsDrqItem

#Region " clsDtqItemRowChangeEventArgs "

    ''' <summary>
    ''' Carries the typed row and the DataRowAction for the four typed table events. Both values are
    ''' fixed when the object is built and are read-only afterwards.
    ''' </summary>
    Friend Class clsDtqItemRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrqItem
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrqItem, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrqItem
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

#End Region ' clsDtqItemRowChangeEventArgs

End Class
