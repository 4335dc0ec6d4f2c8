' Reads a company's active contacts from SQL Server into an untyped DataSet, and defines a
' strongly typed contacts table, its row type and its row-change event arguments for handling
' contact records in memory. The typed table either builds or re-binds seventeen cached DataColumn
' fields. Each typed row reads and writes its values through the column properties of the table
' that created it. Row changes pass through the table's overridden notification methods, which
' raise the standard DataTable events first and then the typed events. The query result and the
' typed table have different column sets, so neither is filled directly from the other here.
Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbxContacts

    ''' <summary>
    ''' Returns a new DataSet holding one table named "xContacts" with the active contacts of the
    ''' given company. Any failure while connecting, querying or filling comes back as an
    ''' ApplicationException, so callers get either a filled DataSet or an exception and never a
    ''' partial result.
    ''' </summary>
    Friend Shared Function GetContactByCompanyID(ByVal lngCompanyID As Long) As DataSet

        Try

            ' The result carries SalutationName from xSalutation rather than the contact's
            ' SalutationID. It also leaves out Initials, IsActive, CompanyID, DepartmentID and
            ' Picture, so its columns do not match clsDtxContacts.
            Dim strSQL As String = "SELECT xContacts.[ContactID], xContacts.[ContactCode], xContacts.[ContactPosition], xSalutation.[SalutationName], xContacts.[ContactFirstName], xContacts.[ContactLastName], xContacts.[ContactPhone1], "
            strSQL += " xContacts.[ContactPhone2], xContacts.[ContactMobile], xContacts.[ContactFax], xContacts.[ContactEmail], xContacts.[ContactNote]"
            strSQL += " FROM [xContacts] xContacts"
            ' Because this is an INNER JOIN, a contact whose SalutationID has no matching
            ' xSalutation row is dropped. For example, an active contact of company 42 with
            ' SalutationID 3 is omitted when no xSalutation row has ID 3.
            strSQL += " INNER JOIN [xSalutation] ON xSalutation.[SalutationID] = xContacts.[SalutationID] "
            ' The company ID is bound as a parameter rather than concatenated into the text. Only
            ' rows flagged active (ContactIsActive = 1) are returned, so a company with no active
            ' contacts gives an empty result rather than an error.
            strSQL += " WHERE (xContacts.[CompanyID] = @CompanyID) AND xContacts.[ContactIsActive]=1"

            ' The Using blocks dispose the command, adapter and connection even when an exception
            ' is thrown part way, before the Catch wraps it.
            Using cn As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(g_strConnectionString)

                cn.Open()

                Using cm As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, cn)
                    ' The command is abandoned with an exception after 30 seconds, which the Catch
                    ' below turns into an ApplicationException.
                    cm.CommandTimeout = 30
                    ' The parameter's SQL type is inferred from the Long value passed in.
                    cm.Parameters.Add(New SqlParameter("@CompanyID", lngCompanyID))

                    Using da As SqlDataAdapter = New SqlDataAdapter(cm)
                        ' Assigning to the function name sets the return value. Each call builds a
                        ' fresh DataSet, so callers never share one.
                        GetContactByCompanyID = New DataSet
                        ' Fill uses the connection that is already open and leaves it open. The
                        ' table name "xContacts" is how callers find the rows in the returned
                        ' DataSet.
                        da.Fill(GetContactByCompanyID, "xContacts")
                    End Using

                End Using

                ' Closing here is redundant with the Using disposal but harmless.
                cn.Close()

            End Using

        Catch ex As Exception
            ' The original exception is kept as InnerException. Its message is appended to a fixed
            ' prefix so the table involved shows in logs.
            Throw New ApplicationException("clsDbxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Strongly typed DataTable of contacts whose row objects are clsDrxContacts. Its seventeen
    ''' column fields must be set, either by InitClass when the table is built or by InitVars when
    ''' columns already exist, before any typed row property is used.
    ''' </summary>
    Friend Class clsDtxContacts
        Inherits TypedTableBase(Of clsDrxContacts)

        ''' <summary>
        ''' Cached column references used by the Column properties and, through them, by every
        ''' clsDrxContacts accessor. They stay Nothing until InitClass or InitVars runs.
        ''' </summary>
        Private m_dcContactID As DataColumn
        Private m_dcContactCode As DataColumn
        Private m_dcContactPosition As DataColumn
        Private m_dcContactFirstName As DataColumn
        Private m_dcContactLastName As DataColumn
        Private m_dcContactInitials As DataColumn
        Private m_dcContactPhone1 As DataColumn
        Private m_dcContactPhone2 As DataColumn
        Private m_dcContactMobile As DataColumn
        Private m_dcContactFax As DataColumn
        Private m_dcContactEmail As DataColumn
        Private m_dcContactNote As DataColumn
        Private m_dcContactIsActive As DataColumn
        Private m_dcSalutationID As DataColumn
        Private m_dcCompanyID As DataColumn
        Private m_dcDepartmentID As DataColumn
        Private m_dcContactPicture As DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "xContacts"
            ' BeginInit and EndInit bracket InitClass so the columns are added as one
            ' initialization.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies the table-level settings of another table without creating columns. The source
        ''' table must belong to a DataSet, because its settings are compared with that DataSet's.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' Case sensitivity, locale and namespace are copied only when the source overrides its
            ' DataSet's value; otherwise they are left to come from the DataSet this table joins.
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
        ''' The base constructor restores the columns from the serialized data. InitVars then points
        ''' the cached fields at those restored columns.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property ContactIDColumn() As DataColumn
            Get
                Return Me.m_dcContactID
            End Get
        End Property

        Public ReadOnly Property ContactCodeColumn() As DataColumn
            Get
                Return Me.m_dcContactCode
            End Get
        End Property

        Public ReadOnly Property ContactPositionColumn() As DataColumn
            Get
                Return Me.m_dcContactPosition
            End Get
        End Property

        Public ReadOnly Property ContactFirstNameColumn() As DataColumn
            Get
                Return Me.m_dcContactFirstName
            End Get
        End Property

        Public ReadOnly Property ContactLastNameColumn() As DataColumn
            Get
                Return Me.m_dcContactLastName
            End Get
        End Property

        Public ReadOnly Property ContactInitialsColumn() As DataColumn
            Get
                Return Me.m_dcContactInitials
            End Get
        End Property

        Public ReadOnly Property ContactPhone1Column() As DataColumn
            Get
                Return Me.m_dcContactPhone1
            End Get
        End Property

        Public ReadOnly Property ContactPhone2Column() As DataColumn
            Get
                Return Me.m_dcContactPhone2
            End Get
        End Property

        Public ReadOnly Property ContactMobileColumn() As DataColumn
            Get
                Return Me.m_dcContactMobile
            End Get
        End Property

        Public ReadOnly Property ContactFaxColumn() As DataColumn
            Get
                Return Me.m_dcContactFax
            End Get
        End Property

        Public ReadOnly Property ContactEmailColumn() As DataColumn
            Get
                Return Me.m_dcContactEmail
            End Get
        End Property

        Public ReadOnly Property ContactNoteColumn() As DataColumn
            Get
                Return Me.m_dcContactNote
            End Get
        End Property

        Public ReadOnly Property ContactIsActiveColumn() As DataColumn
            Get
                Return Me.m_dcContactIsActive
            End Get
        End Property

        Public ReadOnly Property SalutationIDColumn() As DataColumn
            Get
                Return Me.m_dcSalutationID
            End Get
        End Property

        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return Me.m_dcCompanyID
            End Get
        End Property

        Public ReadOnly Property DepartmentIDColumn() As DataColumn
            Get
                Return Me.m_dcDepartmentID
            End Get
        End Property

        Public ReadOnly Property ContactPictureColumn() As DataColumn
            Get
                Return Me.m_dcContactPicture
            End Get
        End Property

        ''' <summary>
        ''' Row count of the table, including rows marked Deleted but not yet accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Typed indexer. An index outside 0 to Count - 1 throws from Rows, and the cast succeeds
        ''' because NewRowFromBuilder makes every row a clsDrxContacts.
        ''' </summary>
        Public Overloads Default ReadOnly Property Item(ByVal index As Integer) As clsDrxContacts
            Get
                Return CType(Me.Rows(index), clsDrxContacts)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the DataTable row events, raised from the overridden On… methods
        ''' below after the untyped events.
        ''' </summary>
        Public Event xContactsRowChanging As xContactsRowChangeEventHandler

        Public Event xContactsRowChanged As xContactsRowChangeEventHandler

        Public Event xContactsRowDeleting As xContactsRowChangeEventHandler

        Public Event xContactsRowDeleted As xContactsRowChangeEventHandler

        ''' <summary>
        ''' Adds a row created by NewxContactsRow. Every column except ContactPicture must hold a
        ''' value first, or Rows.Add throws NoNullAllowedException.
        ''' </summary>
        Public Overloads Sub AddxContactsRow(ByVal row As clsDrxContacts)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and adds a row in one step and returns it, so the Row… events fire for it
        ''' during the call.
        ''' </summary>
        Public Overloads Function AddxContactsRow(ByVal ContactID As Long, ByVal ContactCode As String, ByVal ContactPosition As String, ByVal ContactFirstName As String, ByVal ContactLastName As String, _
                                                  ByVal ContactInitials As String, ByVal ContactPhone1 As String, ByVal ContactPhone2 As String, ByVal ContactMobile As String, ByVal ContactFax As String, _
                                                  ByVal ContactEmail As String, ByVal ContactNote As String, ByVal ContactIsActive As Boolean, ByVal SalutationID As Long, ByVal CompanyID As Long, _
                                                  ByVal DepartmentID As Long, ByVal ContactPicture As Byte()) As clsDrxContacts

            Dim rowclsDrxContacts As clsDrxContacts = CType(Me.NewRow, clsDrxContacts)
            ' The values are matched to columns by position, so this order must stay identical to
            ' the order of the column additions in InitClass. For example, the first argument,
            ' ContactID = 5, goes into column 0.
            Dim columnValuesArray() As Object = New Object() {ContactID, ContactCode, ContactPosition, ContactFirstName, ContactLastName, _
                                                              ContactInitials, ContactPhone1, ContactPhone2, ContactMobile, ContactFax, _
                                                              ContactEmail, ContactNote, ContactIsActive, SalutationID, CompanyID, _
                                                              DepartmentID, ContactPicture}
            rowclsDrxContacts.ItemArray = columnValuesArray
            ' Adding validates the non-null and type constraints. A failure throws here and leaves
            ' the row detached.
            Me.Rows.Add(rowclsDrxContacts)

            Return rowclsDrxContacts

        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a table made by CreateInstance. InitVars then
        ''' re-points the cached fields at the clone's own columns so its accessors do not use the
        ''' source table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtxContacts = CType(MyBase.Clone, clsDtxContacts)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' Lets base DataTable operations such as Clone produce this typed table instead of a
            ' plain DataTable.
            Return New clsDtxContacts()
        End Function

        ''' <summary>
        ''' Binds the cached fields to columns that already exist by looking them up with the
        ''' FieldName… constants. A name that is not present leaves its field Nothing, and the
        ''' matching row properties then fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcContactID = MyBase.Columns(FieldNameContactID)
            Me.m_dcContactCode = MyBase.Columns(FieldNameContactCode)
            Me.m_dcContactPosition = MyBase.Columns(FieldNameContactPosition)
            Me.m_dcContactFirstName = MyBase.Columns(FieldNameContactFirstName)
            Me.m_dcContactLastName = MyBase.Columns(FieldNameContactLastName)
            Me.m_dcContactInitials = MyBase.Columns(FieldNameContactInitials)
            Me.m_dcContactPhone1 = MyBase.Columns(FieldNameContactPhone1)
            Me.m_dcContactPhone2 = MyBase.Columns(FieldNameContactPhone2)
            Me.m_dcContactMobile = MyBase.Columns(FieldNameContactMobile)
            Me.m_dcContactFax = MyBase.Columns(FieldNameContactFax)
            Me.m_dcContactEmail = MyBase.Columns(FieldNameContactEmail)
            Me.m_dcContactNote = MyBase.Columns(FieldNameContactNote)
            Me.m_dcContactIsActive = MyBase.Columns(FieldNameContactIsActive)
            Me.m_dcSalutationID = MyBase.Columns(FieldNameSalutationID)
            Me.m_dcCompanyID = MyBase.Columns(FieldNameCompanyID)
            Me.m_dcDepartmentID = MyBase.Columns(FieldNameDepartmentID)
            Me.m_dcContactPicture = MyBase.Columns(FieldNameContactPicture)
        End Sub

        ''' <summary>
        ''' Creates the seventeen columns with their types and nullability. The order of the
        ''' Columns.Add calls fixes the ItemArray positions used by AddxContactsRow.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcContactID = New DataColumn(FieldNameContactID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcContactID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcContactID)
            Me.m_dcContactCode = New DataColumn(FieldNameContactCode, GetType(String), Nothing, MappingType.Element)
            Me.m_dcContactCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcContactCode)
            Me.m_dcContactPosition = New DataColumn(FieldNameContactPosition, GetType(String), Nothing, MappingType.Element)
            Me.m_dcContactPosition.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcContactPosition)
            Me.m_dcContactFirstName = New DataColumn(FieldNameContactFirstName, GetType(String), Nothing, MappingType.Element)
            Me.m_dcContactFirstName.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcContactFirstName)
            Me.m_dcContactLastName = New DataColumn(FieldNameContactLastName, GetType(String), Nothing, MappingType.Element)
            Me.m_dcContactLastName.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcContactLastName)
            Me.m_dcContactInitials = New DataColumn(FieldNameContactInitials, GetType(String), Nothing, MappingType.Element)
            Me.m_dcContactInitials.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcContactInitials)
            Me.m_dcContactPhone1 = New DataColumn(FieldNameContactPhone1, GetType(String), Nothing, MappingType.Element)
            Me.m_dcContactPhone1.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcContactPhone1)
            Me.m_dcContactPhone2 = New DataColumn(FieldNameContactPhone2, GetType(String), Nothing, MappingType.Element)
            Me.m_dcContactPhone2.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcContactPhone2)
            Me.m_dcContactMobile = New DataColumn(FieldNameContactMobile, GetType(String), Nothing, MappingType.Element)
            Me.m_dcContactMobile.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcContactMobile)
            Me.m_dcContactFax = New DataColumn(FieldNameContactFax, GetType(String), Nothing, MappingType.Element)
            Me.m_dcContactFax.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcContactFax)
            Me.m_dcContactEmail = New DataColumn(FieldNameContactEmail, GetType(String), Nothing, MappingType.Element)
            Me.m_dcContactEmail.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcContactEmail)
            Me.m_dcContactNote = New DataColumn(FieldNameContactNote, GetType(String), Nothing, MappingType.Element)
            Me.m_dcContactNote.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcContactNote)
            Me.m_dcContactIsActive = New DataColumn(FieldNameContactIsActive, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcContactIsActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcContactIsActive)
            Me.m_dcSalutationID = New DataColumn(FieldNameSalutationID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcSalutationID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSalutationID)
            Me.m_dcCompanyID = New DataColumn(FieldNameCompanyID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcCompanyID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyID)
            Me.m_dcDepartmentID = New DataColumn(FieldNameDepartmentID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcDepartmentID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcDepartmentID)
            ' ContactPicture is the only column that allows DBNull. That is why only it has
            ' IsContactPictureNull and SetContactPictureNull on the row type.
            Me.m_dcContactPicture = New DataColumn(FieldNameContactPicture, GetType(System.Byte()), Nothing, MappingType.Element)
            Me.m_dcContactPicture.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcContactPicture)
        End Sub

        ''' <summary>
        ''' Returns a detached row with this table's schema. It is not part of Rows until passed to
        ''' AddxContactsRow.
        ''' </summary>
        Public Function NewxContactsRow() As clsDrxContacts
            Return CType(Me.NewRow, clsDrxContacts)
        End Function

        ''' <summary>
        ''' NewRow routes through here, so every row this table creates is a clsDrxContacts. The
        ''' casts in Item, NewxContactsRow and the event overrides rely on this.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrxContacts(builder)
        End Function

        ''' <summary>
        ''' Tells the base class the row type, for example when it builds typed row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrxContacts)
        End Function

        ''' <summary>
        ''' The base call runs first so the standard RowChanged handlers see the change before the
        ''' typed handlers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The typed event is raised only when a handler is attached, so no event-args object
            ' is built otherwise.
            If (Not (Me.xContactsRowChangedEvent) Is Nothing) Then
                RaiseEvent xContactsRowChanged(Me, New clsDtxContactsRowChangeEventArgs(CType(e.Row, clsDrxContacts), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before a change is committed. An exception thrown from a handler propagates out
        ''' of the base processing and prevents the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.xContactsRowChangingEvent) Is Nothing) Then
                RaiseEvent xContactsRowChanging(Me, New clsDtxContactsRowChangeEventArgs(CType(e.Row, clsDrxContacts), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.xContactsRowDeletedEvent) Is Nothing) Then
                RaiseEvent xContactsRowDeleted(Me, New clsDtxContactsRowChangeEventArgs(CType(e.Row, clsDrxContacts), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as the change events: the base RowDeleting runs first, then the typed event
        ''' with the row cast to clsDrxContacts.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.xContactsRowDeletingEvent) Is Nothing) Then
                RaiseEvent xContactsRowDeleting(Me, New clsDtxContactsRowChangeEventArgs(CType(e.Row, clsDrxContacts), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Takes the row out of the collection rather than marking it Deleted, so there is no
        ''' deleted row left in the table afterwards.
        ''' </summary>
        Public Sub RemovexContactsRow(ByVal row As clsDrxContacts)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Signature shared by all four typed row events.
        ''' </summary>
        Public Delegate Sub xContactsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxContactsRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row whose properties read and write the columns of the clsDtxContacts that created it,
    ''' with casts to each column's type.
    ''' </summary>
    Friend Class clsDrxContacts
        Inherits DataRow

        Private m_dtxContacts As clsDtxContacts

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The table is cached once. This cast holds because rows are only built by
            ' clsDtxContacts.NewRowFromBuilder.
            Me.m_dtxContacts = CType(Me.Table, clsDtxContacts)
        End Sub

        ''' <summary>
        ''' As with the other non-picture getters, reading before a value is set (for example on a
        ''' fresh row from NewxContactsRow) finds DBNull, and the CType throws InvalidCastException.
        ''' </summary>
        Public Property ContactID() As Long
            Get
                Return CType(Me(Me.m_dtxContacts.ContactIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtxContacts.ContactIDColumn) = Value
            End Set
        End Property

        Public Property ContactCode() As String
            Get
                Return CType(Me(Me.m_dtxContacts.ContactCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtxContacts.ContactCodeColumn) = Value
            End Set
        End Property

        Public Property ContactPosition() As String
            Get
                Return CType(Me(Me.m_dtxContacts.ContactPositionColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtxContacts.ContactPositionColumn) = Value
            End Set
        End Property

        Public Property ContactFirstName() As String
            Get
                Return CType(Me(Me.m_dtxContacts.ContactFirstNameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtxContacts.ContactFirstNameColumn) = Value
            End Set
        End Property

        Public Property ContactLastName() As String
            Get
                Return CType(Me(Me.m_dtxContacts.ContactLastNameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtxContacts.ContactLastNameColumn) = Value
            End Set
        End Property

        Public Property ContactInitials() As String
            Get
                Return CType(Me(Me.m_dtxContacts.ContactInitialsColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtxContacts.ContactInitialsColumn) = Value
            End Set
        End Property

        Public Property ContactPhone1() As String
            Get
                Return CType(Me(Me.m_dtxContacts.ContactPhone1Column), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtxContacts.ContactPhone1Column) = Value
            End Set
        End Property

        Public Property ContactPhone2() As String
            Get
                Return CType(Me(Me.m_dtxContacts.ContactPhone2Column), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtxContacts.ContactPhone2Column) = Value
            End Set
        End Property

        Public Property ContactMobile() As String
            Get
                Return CType(Me(Me.m_dtxContacts.ContactMobileColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtxContacts.ContactMobileColumn) = Value
            End Set
        End Property

        Public Property ContactFax() As String
            Get
                Return CType(Me(Me.m_dtxContacts.ContactFaxColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtxContacts.ContactFaxColumn) = Value
            End Set
        End Property

        Public Property ContactEmail() As String
            Get
                Return CType(Me(Me.m_dtxContacts.ContactEmailColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtxContacts.ContactEmailColumn) = Value
            End Set
        End Property

        Public Property ContactNote() As String
            Get
                Return CType(Me(Me.m_dtxContacts.ContactNoteColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtxContacts.ContactNoteColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Stored as Boolean in this table, whereas the query above filters the database column
        ''' with the value 1.
        ''' </summary>
        Public Property ContactIsActive() As Boolean
            Get
                Return CType(Me(Me.m_dtxContacts.ContactIsActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtxContacts.ContactIsActiveColumn) = Value
            End Set
        End Property

        Public Property SalutationID() As Long
            Get
                Return CType(Me(Me.m_dtxContacts.SalutationIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtxContacts.SalutationIDColumn) = Value
            End Set
        End Property

        Public Property CompanyID() As Long
            Get
                Return CType(Me(Me.m_dtxContacts.CompanyIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtxContacts.CompanyIDColumn) = Value
            End Set
        End Property

        Public Property DepartmentID() As Long
            Get
                Return CType(Me(Me.m_dtxContacts.DepartmentIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtxContacts.DepartmentIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Use IsContactPictureNull before reading. A DBNull value fails the cast, and the getter
        ''' rethrows that as StrongTypingException with the cast error as InnerException.
        ''' </summary>
        Public Property ContactPicture() As Byte()
            Get
                Try
                    Return CType(Me(Me.m_dtxContacts.ContactPictureColumn), System.Byte())
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ContactPicture' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Byte())
                Me(Me.m_dtxContacts.ContactPictureColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' The only null check the row offers, since every other column rejects DBNull once the row
        ''' is in the table.
        ''' </summary>
        Public Function IsContactPictureNull() As Boolean
            Return Me.IsNull(Me.m_dtxContacts.ContactPictureColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull rather than an empty array, so IsContactPictureNull returns True
        ''' afterwards.
        ''' </summary>
        Public Sub SetContactPictureNull()
            Me(Me.m_dtxContacts.ContactPictureColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Event data for the typed row events: the affected row and the DataRowAction, for example Add
    ''' when a row is added or Change when a field is set. Both are fixed when constructed.
    ''' </summary>
    Friend Class clsDtxContactsRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrxContacts
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrxContacts, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrxContacts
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

End Class
