Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbxUsers

#Region "Private Methods"

    ''' <summary>
    ''' Selects a single row from the current data table using the specified filters.
    ''' </summary>
    ''' <param name="dtTable">Table to retrieve the row from.</param>
    ''' <param name="aspParams">Parameter values to use for filtering.</param>
    ''' <returns>A single row from the current datatable or Nothing if no 
    ''' rows match the filter.</returns>
    Friend Overloads Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbxUsers.clsDtxUsers,
                                                            ByVal ParamArray aspParams() As SqlParameter) _
                                                            As clsDbxUsers.clsDrxUsers
        ' Both lookup methods turn each SqlParameter into one DataTable filter clause, then AND
        ' the clauses together and pass them to DataTable.Select. The column name is the parameter
        ' name without its leading '@', so it must match a column of clsDtxUsers exactly.
        Dim adrxRows As clsDbxUsers.clsDrxUsers()
        Dim strFilter As List(Of String) = New List(Of String)
        Dim strFilterArray As String()

        Try
            ' With no parameters the joined filter is an empty string, and DataTable.Select then
            ' returns every row, so this method returns the table's first row.
            For Each oParam As SqlParameter In aspParams
                ' The '@' check comes first because Substring(1) below assumes that prefix. This
                ' throw is itself caught by the generic Catch and rewrapped with the method-name
                ' prefix.
                If Not oParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " &
                                                   "Parameter: " & oParam.ParameterName)
                ElseIf TypeOf oParam.Value Is String Then
                    ' The string branch must come before IsNumeric, because IsNumeric("42") is
                    ' True and would otherwise emit an unquoted number. Single quotes are doubled,
                    ' so ParamUserName("O'Brien") becomes UserName = 'O''Brien'.
                    strFilter.Add(oParam.ParameterName.Substring(1) & " = '" &
                        CType(oParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf oParam.Value Is Boolean Then
                    ' Boolean.ToString gives True or False, which the DataTable expression syntax
                    ' accepts without quotes, e.g. UserIsActive = True.
                    strFilter.Add(oParam.ParameterName.Substring(1) & " = " &
                        CType(oParam.Value, Boolean).ToString())
                ElseIf TypeOf oParam.Value Is DateTime Then
                    ' Dates go between # delimiters. They are formatted with the invariant culture
                    ' so the literal parses the same whatever the thread's current culture is.
                    strFilter.Add(String.Format(
                        CultureInfo.InvariantCulture.DateTimeFormat,
                        oParam.ParameterName.Substring(1) & " = #{0}#", oParam.Value))
                ElseIf IsNumeric(oParam.Value) Then
                    ' Invariant number formatting keeps a '.' decimal separator. For example,
                    ' ParamUserID(42) yields UserID = 42.
                    strFilter.Add(String.Format(
                        CultureInfo.InvariantCulture.NumberFormat,
                        oParam.ParameterName.Substring(1) & " = {0}", oParam.Value))
                ElseIf TypeOf oParam.Value Is System.Guid Then
                    ' A Guid is compared as its quoted string form, in the same way as the string
                    ' branch but without escaping.
                    strFilter.Add(oParam.ParameterName.Substring(1) & " = '" &
                        oParam.Value.ToString() & "'")
                Else
                    ' Any other value type is rejected rather than guessed at. The message names
                    ' the type and the column.
                    Throw New ApplicationException("Cannot select by data type '" &
                        oParam.Value.GetType().ToString() & "' on field [" &
                        oParam.ParameterName.Substring(1) & "]")
                End If
            Next
            strFilterArray = strFilter.ToArray()
            ' The cast to clsDrxUsers() works because the typed table reports clsDrxUsers from
            ' GetRowType, so Select builds its array with that row type. Two parameters give a
            ' filter such as UserID = 42 AND UserIsActive = True.
            adrxRows = CType(dtTable.Select(String.Join(" AND ", strFilterArray)),
                             clsDbxUsers.clsDrxUsers())
            ' Only the first match is returned. If more rows match, which one comes first depends
            ' on the table's row order.
            If adrxRows Is Nothing OrElse adrxRows.Length = 0 Then
                Return Nothing
            Else
                Return adrxRows(0)
            End If
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as-is so that it is not wrapped in an
            ' ApplicationException like the other errors.
            Throw
        Catch ex As System.Exception
            ' Every other failure, including this method's own throws and Select syntax errors, is
            ' wrapped with the method name, and the original is kept as InnerException.
            Throw New ApplicationException("clsDbxUsers.LookupDataRowFromTable: " &
                "Error filtering data in table ""xUsers"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects data from the current table and returns in as a new, temporary table.
    ''' </summary>
    ''' <param name="dtTable">Table to retrieve the row from.</param>
    ''' <param name="aspParams">Parameter values to use for filtering.</param>
    ''' <returns>The filtered datatable.</returns>
    Friend Overloads Shared Function LookupDataTableFromTable(ByVal dtTable As clsDbxUsers.clsDtxUsers,
                                                              ByVal ParamArray aspParams() As SqlParameter) _
                                                              As clsDbxUsers.clsDtxUsers
        Dim strFilter As List(Of String) = New List(Of String)
        Dim strFilterArray As String()
        Dim adrxRows As clsDbxUsers.clsDrxUsers()
        Dim dtNewTable As clsDbxUsers.clsDtxUsers
        Try
            ' The result is a fresh clsDtxUsers with the same columns, built by its constructor.
            ' Matched rows are copied into it, so edits to the result do not touch dtTable.
            dtNewTable = New clsDbxUsers.clsDtxUsers()

            ' This loop builds the filter with the same rules as LookupDataRowFromTable. A change
            ' to one method's type handling should be made in both.
            For Each oParam As SqlParameter In aspParams
                If Not oParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " &
                                                   "Parameter: " & oParam.ParameterName)
                ElseIf TypeOf oParam.Value Is String Then
                    strFilter.Add(oParam.ParameterName.Substring(1) & " = '" &
                        CType(oParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf oParam.Value Is Boolean Then
                    strFilter.Add(oParam.ParameterName.Substring(1) & " = " &
                        CType(oParam.Value, Boolean).ToString())
                ElseIf TypeOf oParam.Value Is DateTime Then
                    strFilter.Add(String.Format(
                        CultureInfo.InvariantCulture.DateTimeFormat,
                        oParam.ParameterName.Substring(1) & " = #{0}#", oParam.Value))
                ElseIf IsNumeric(oParam.Value) Then
                    strFilter.Add(String.Format(
                        CultureInfo.InvariantCulture.NumberFormat,
                        oParam.ParameterName.Substring(1) & " = {0}", oParam.Value))
                ElseIf TypeOf oParam.Value Is System.Guid Then
                    strFilter.Add(oParam.ParameterName.Substring(1) & " = '" &
                        oParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" &
                        oParam.Value.GetType().ToString() & "' on field [" &
                        oParam.ParameterName.Substring(1) & "]")
                End If
            Next
            strFilterArray = strFilter.ToArray()
            ' An empty parameter list gives an empty filter, which selects every row, so the whole
            ' table is copied.
            adrxRows = CType(dtTable.Select(String.Join(" AND ", strFilterArray)),
                             clsDbxUsers.clsDrxUsers())
            If Not adrxRows Is Nothing Then
                For Each dr As clsDbxUsers.clsDrxUsers In adrxRows
                    ' ImportRow copies each row's values and its row state into dtNewTable,
                    ' matching columns by name.
                    dtNewTable.ImportRow(dr)
                Next
            End If
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' Errors are wrapped just as in LookupDataRowFromTable. No partial table is returned
            ' when filtering fails.
            Throw New ApplicationException("clsDbxUsers.LookupDataTableFromTable: " &
                "Error filtering data in table ""xUsers"": " & ex.Message, ex)
        End Try
        ' A table with no matches comes back empty, not Nothing.
        Return dtNewTable
    End Function

#End Region

#Region "Param Methods"

    ''' <summary>
    ''' Each Param helper fixes the '@'-prefixed name and SQL type for one column. The name after
    ''' '@' equals the column name, so the same parameter works both as a SQL placeholder and as a
    ''' LookupDataRowFromTable/LookupDataTableFromTable filter.
    ''' </summary>
    Friend Shared Function ParamUserID(ByVal lngUserID As Long) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@UserID",
            .SqlDbType = SqlDbType.BigInt,
            .Value = lngUserID
        }
    End Function

    Friend Shared Function ParamUserName(ByVal strUserName As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@UserName",
            .SqlDbType = SqlDbType.VarChar,
            .Value = strUserName
        }
    End Function

    ''' <summary>
    ''' The value is wrapped in % wildcards, and the SQL Server LIKE metacharacters are escaped as
    ''' bracket classes. "[" is replaced first so the brackets added for % and _ are not escaped
    ''' again, e.g. "a_b%" becomes "%a[_]b[%]%". strUserName must not be Nothing, since Replace is
    ''' called on it.
    ''' </summary>
    Friend Shared Function LikeParamUserName(ByVal strUserName As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@UserName",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & strUserName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"
        }
    End Function

    Friend Shared Function ParamUserPassword(ByVal strUserPassword As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@UserPassword",
            .SqlDbType = SqlDbType.VarChar,
            .Value = strUserPassword
        }
    End Function

    ''' <summary>
    ''' The same wildcard wrapping and bracket escaping as LikeParamUserName, applied to the
    ''' password column.
    ''' </summary>
    Friend Shared Function LikeParamUserPassword(ByVal strUserPassword As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@UserPassword",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & strUserPassword.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"
        }
    End Function

    ''' <summary>
    ''' Mapped to SqlDbType.Bit. In a table lookup it takes the Boolean branch and produces a
    ''' True/False clause.
    ''' </summary>
    Friend Shared Function ParamUserIsActive(ByVal blnUserIsActive As Boolean) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@UserIsActive",
            .SqlDbType = SqlDbType.Bit,
            .Value = blnUserIsActive
        }
    End Function

    Friend Shared Function ParamPrivilegeID(ByVal lngPrivilegeID As Long) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@PrivilegeID",
            .SqlDbType = SqlDbType.BigInt,
            .Value = lngPrivilegeID
        }
    End Function

#End Region

    ''' <summary>
    ''' Runs a single parameterised query against the database and returns an untyped DataTable. It
    ''' holds only active or only inactive users, as blnIsActive selects, whose name and password
    ''' both match exactly; no match gives an empty table.
    ''' </summary>
    Friend Overloads Shared Function GetLogon(ByVal strName As String,
                                              ByVal strPassword As String,
                                              ByVal blnIsActive As Boolean) As DataTable
        Dim strSQL As String, dt As DataTable
        Try
            ' The column list adds PrivilegeLevel and PrivilegeDescription from xPrivileges. The
            ' result therefore has more columns than clsDtxUsers and is returned as a plain
            ' DataTable.
            strSQL = "SELECT TM1.[UserID], T2.[PrivilegeLevel], " &
                     "T2.[PrivilegeDescription], TM1.[UserIsActive], " &
                     "TM1.[PrivilegeID], TM1.[UserPassword], TM1.[UserName]"
            strSQL &= " FROM ([xUsers] TM1"
            strSQL &= " INNER JOIN [xPrivileges] T2 ON T2.[PrivilegeID] = TM1.[PrivilegeID])"
            ' The inner join means a user whose PrivilegeID has no row in xPrivileges is never
            ' returned, even with matching credentials.
            strSQL &= " WHERE (TM1.[UserName] = @UserName) AND (TM1.[UserPassword] = @UserPassword) AND (TM1.[UserIsActive] = @UserIsActive)"

            ' The connection string comes from the shared g_strConnectionString. The Using blocks
            ' dispose the connection, command and adapter even when Fill throws.
            Using oCn As SqlConnection = New SqlConnection(g_strConnectionString)
                oCn.Open()
                Using oCmd As SqlCommand = New SqlCommand(strSQL, oCn)
                    ' Thirty seconds before the command times out, which surfaces as an exception
                    ' wrapped below.
                    oCmd.CommandTimeout = 30

                    ' The SqlParameter(name, value) constructor infers each SQL type from the .NET
                    ' value here, unlike the Param helpers, which set SqlDbType explicitly.
                    oCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@UserName", strName))
                    oCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@UserPassword", strPassword))
                    oCmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@UserIsActive", blnIsActive))
                    Using oDa As SqlDataAdapter = New SqlDataAdapter(oCmd)
                        dt = New System.Data.DataTable("xUsers")
                        ' Fill opens no connection of its own here because oCn is already open,
                        ' and it adds the result columns to dt from the query's schema.
                        oDa.Fill(dt)
                    End Using
                End Using
                oCn.Close()
            End Using

        Catch ex As Exception
            ' Any failure, from opening the connection to Fill, is rethrown with the method name,
            ' so the Return below is reached only after a successful Fill.
            Throw New ApplicationException("clsDbxUsers.GetLogon: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' A strongly typed DataTable for xUsers. Its five columns are created in InitClass, and the
    ''' m_dc fields give clsDrxUsers direct access to them without name lookups.
    ''' </summary>
    Friend Class clsDtxUsers
        Inherits System.Data.TypedTableBase(Of clsDrxUsers)

        ''' <summary>
        ''' These fields must always point at columns of this table's own Columns collection.
        ''' InitClass or InitVars sets them, depending on how the table was created.
        ''' </summary>
        Private m_dcUserID As System.Data.DataColumn
        Private m_dcUserName As System.Data.DataColumn
        Private m_dcUserPassword As System.Data.DataColumn
        Private m_dcUserIsActive As System.Data.DataColumn
        Private m_dcPrivilegeID As System.Data.DataColumn

        ''' <summary>
        ''' The table is named xUsers, and the columns are built between BeginInit and EndInit so
        ''' they are added as one initialisation step.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "xUsers"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from another table, but no columns and no rows. The table
        ''' must belong to a DataSet, because its DataSet is read to decide which settings differ
        ''' and need copying.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' During deserialisation the base constructor restores the columns. InitVars then binds
        ''' the fields to them by name, because InitClass is not run on this path.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property UserIDColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcUserID
            End Get
        End Property

        Public ReadOnly Property UserNameColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcUserName
            End Get
        End Property

        Public ReadOnly Property UserPasswordColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcUserPassword
            End Get
        End Property

        Public ReadOnly Property UserIsActiveColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcUserIsActive
            End Get
        End Property

        Public ReadOnly Property PrivilegeIDColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcPrivilegeID
            End Get
        End Property

        ''' <summary>
        ''' The number of rows in the table, including any marked as deleted but not yet accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' An index outside the row range throws from the Rows collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrxUsers
            Get
                Return CType(Me.Rows(index), clsDrxUsers)
            End Get
        End Property

        ''' <summary>
        ''' These typed events fire after the base DataTable events and carry the row already cast
        ''' to clsDrxUsers, as raised by the On… overrides below.
        ''' </summary>
        Public Event xUsersRowChanging As xUsersRowChangeEventHandler

        Public Event xUsersRowChanged As xUsersRowChangeEventHandler

        Public Event xUsersRowDeleting As xUsersRowChangeEventHandler

        Public Event xUsersRowDeleted As xUsersRowChangeEventHandler

        Public Overloads Sub AddxUsersRow(ByVal row As clsDrxUsers)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The values are assigned through ItemArray, so their order must match the column order
        ''' set up in InitClass: UserID, UserName, UserPassword, UserIsActive, PrivilegeID.
        ''' </summary>
        Public Overloads Function AddxUsersRow(ByVal UserID As Long, ByVal UserName As String, ByVal UserPassword As String,
                                               ByVal UserIsActive As Boolean, ByVal PrivilegeID As Long) As clsDrxUsers
            Dim rowxUsersRow As clsDrxUsers = CType(Me.NewRow, clsDrxUsers)
            Dim columnValuesArray() As Object = New Object() {UserID, UserName, UserPassword, UserIsActive, PrivilegeID}
            rowxUsersRow.ItemArray = columnValuesArray
            ' Adding the row raises the RowChanging/RowChanged events and applies the AllowDBNull
            ' rules set on each column.
            Me.Rows.Add(rowxUsersRow)
            Return rowxUsersRow
        End Function

        ''' <summary>
        ''' After the base Clone copies the structure into a CreateInstance result, InitVars rebinds
        ''' the fields to the clone's own columns. Without it the fields could refer to columns that
        ''' are not in the clone's Columns collection.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As clsDtxUsers = CType(MyBase.Clone, clsDtxUsers)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Overridden so that Clone and the other base-class copies produce a clsDtxUsers rather
        ''' than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable
            Return New clsDtxUsers()
        End Function

        ''' <summary>
        ''' Looks up each column by the FieldName constants. A column missing under that name leaves
        ''' its field Nothing, and the matching row property then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcUserID = MyBase.Columns(FieldNameUserID)
            Me.m_dcUserName = MyBase.Columns(FieldNameUserName)
            Me.m_dcUserPassword = MyBase.Columns(FieldNameUserPassword)
            Me.m_dcUserIsActive = MyBase.Columns(FieldNameUserIsActive)
            Me.m_dcPrivilegeID = MyBase.Columns(FieldNamePrivilegeID)
        End Sub

        ''' <summary>
        ''' Every column is created with AllowDBNull False, so each of the five values must be set
        ''' before a row can be added.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcUserID = New System.Data.DataColumn(FieldNameUserID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcUserID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcUserID)
            Me.m_dcUserName = New System.Data.DataColumn(FieldNameUserName, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcUserName.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcUserName)
            Me.m_dcUserPassword = New System.Data.DataColumn(FieldNameUserPassword, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcUserPassword.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcUserPassword)
            Me.m_dcUserIsActive = New System.Data.DataColumn(FieldNameUserIsActive, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcUserIsActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcUserIsActive)
            Me.m_dcPrivilegeID = New System.Data.DataColumn(FieldNamePrivilegeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcPrivilegeID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcPrivilegeID)
        End Sub

        ''' <summary>
        ''' The new row is detached; it joins the table only through AddxUsersRow.
        ''' </summary>
        Public Function NewxUsersRow() As clsDrxUsers
            Return CType(Me.NewRow, clsDrxUsers)
        End Function

        ''' <summary>
        ''' DataTable calls this whenever it creates a row, which is why every row in this table is
        ''' a clsDrxUsers.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New clsDrxUsers(builder)
        End Function

        ''' <summary>
        ''' DataTable uses this type when it builds row arrays, such as the results of Select, which
        ''' the lookup methods cast to clsDrxUsers().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrxUsers)
        End Function

        ''' <summary>
        ''' The base handler runs first so that ordinary RowChanged subscribers are notified before
        ''' the typed event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent xUsersRowChanged(Me, New clsDtxUsersRowChangeEventArgs(CType(e.Row, clsDrxUsers), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent xUsersRowChanging(Me, New clsDtxUsersRowChangeEventArgs(CType(e.Row, clsDrxUsers), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent xUsersRowDeleted(Me, New clsDtxUsersRowChangeEventArgs(CType(e.Row, clsDrxUsers), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent xUsersRowDeleting(Me, New clsDtxUsersRowChangeEventArgs(CType(e.Row, clsDrxUsers), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table at once rather than marking it Deleted, so no
        ''' deletion is recorded for a later update.
        ''' </summary>
        Public Sub RemovexUsersRow(ByVal row As clsDrxUsers)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' The signature shared by all four typed row events.
        ''' </summary>
        Public Delegate Sub xUsersRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxUsersRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' A typed row whose properties read and write the five xUsers columns through the owning
    ''' table's column objects.
    ''' </summary>
    Friend Class clsDrxUsers
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Cached at construction from the table that built the row, so each property access goes
        ''' straight to that table's column fields.
        ''' </summary>
        Private m_dtxUsers As clsDtxUsers

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtxUsers = CType(Me.Table, clsDtxUsers)
        End Sub

        ''' <summary>
        ''' The getters cast the stored value directly. Reading a column of a new row before it has
        ''' been set fails, because the value is DBNull at that point.
        ''' </summary>
        Public Property UserID() As Long
            Get
                Return CType(Me(Me.m_dtxUsers.UserIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtxUsers.UserIDColumn) = value
            End Set
        End Property

        Public Property UserName() As String
            Get
                Return CType(Me(Me.m_dtxUsers.UserNameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtxUsers.UserNameColumn) = value
            End Set
        End Property

        Public Property UserPassword() As String
            Get
                Return CType(Me(Me.m_dtxUsers.UserPasswordColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtxUsers.UserPasswordColumn) = value
            End Set
        End Property

        Public Property UserIsActive() As Boolean
            Get
                Return CType(Me(Me.m_dtxUsers.UserIsActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtxUsers.UserIsActiveColumn) = value
            End Set
        End Property

        Public Property PrivilegeID() As Long
            Get
                Return CType(Me(Me.m_dtxUsers.PrivilegeIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtxUsers.PrivilegeIDColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' An immutable holder passing the affected typed row and the DataRowAction to the typed row
    ''' event handlers.
    ''' </summary>
    Friend Class clsDtxUsersRowChangeEventArgs
        Inherits System.EventArgs

        Private eventRow As clsDrxUsers
        Private eventAction As System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrxUsers, ByVal action As System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrxUsers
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
