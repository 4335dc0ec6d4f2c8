' Gathers the application's database access into shared functions grouped by area: configuration
' settings, users, privileges, companies and company types, contacts, licences, departments,
' attachments, quotes, stages, items, quote lines, follow-ups and quote sections. Reads either
' build parameterized SQL and run it through SQLHelper.ExecuteDataSet or ExecuteScalar, or forward
' to table classes such as clsDbxUsers and clsDbqQuoteItem. Most writes forward to those classes'
' Insert, Update and Delete and turn any exception into a False return, so callers learn only
' whether the write worked. Only the configuration getter and setter open their own SqlConnection
' from g_strConnectionString, and the setter wraps its update-then-insert in one transaction.
' Failures are handled per method: rethrown, swallowed, passed to ExceptionHandler or shown in a
' message box, and in the last three cases a DataSet result comes back as Nothing.
Imports System.Data.SqlClient
Imports System.Data.OleDb

''' <summary>
''' Every member is Shared and the class declares no fields, so calls share no state beyond the
''' database. Methods can be called in any order. The Boolean Insert, Update and Delete wrappers
''' below all follow one pattern: True when the table class call returns, False when it throws. The
''' exception itself is dropped.
''' </summary>
Public Class clsDatabaseFunctions

#Region " Configurations "
    ''' <summary>
    ''' Each of the three filters goes through its clsDbxConfigurations LikeParam helper before the
    ''' query runs. The column name ConfigurationPC is passed as the first argument of
    ''' GetDataSetLikeSort, ahead of the filters. Nothing here catches errors, so any failure
    ''' reaches the caller.
    ''' </summary>
    Public Shared Function ConfigurationGetDataset(ByVal strKey As String, ByVal strValue As String, ByVal strPC As String) As DataSet
        Return clsDbxConfigurations.GetDataSetLikeSort("ConfigurationPC",
                            clsDbxConfigurations.LikeParamConfigurationKey(strKey),
                            clsDbxConfigurations.LikeParamConfigurationValue(strValue),
                            clsDbxConfigurations.LikeParamConfigurationPC(strPC))
    End Function
    ''' <summary>
    ''' Looks the key up twice on one open connection: first the row for Environment.MachineName,
    ''' then the row whose ConfigurationPC is the empty string. For example, if key K has one row
    ''' for this machine and one with an empty PC, the machine's value is returned and the empty-PC
    ''' row is never read. Nothing is returned when neither row exists, and also when any exception
    ''' occurs, because the Catch is empty and the function then falls through without a Return.
    ''' </summary>
    Public Shared Function ConfigurationGetValue(ByVal strKey As String) As String
        Try
            Dim strSQL As String
            Dim objKey As Object

            ' Try to get key associated to current PC
            strSQL = "SELECT ConfigurationValue FROM xConfigurations WHERE ConfigurationKey = @ConfigurationKey AND ConfigurationPC = @ConfigurationPC"
            ' One connection serves both lookups, and the Using block closes it whether the method
            ' returns a value or fails.
            Using cnnDB As New SqlConnection(g_strConnectionString)
                cnnDB.Open()

                Using cmdGet As New SqlCommand(strSQL, cnnDB)
                    With cmdGet.Parameters
                        .AddWithValue("@ConfigurationKey", strKey)
                        .AddWithValue("@ConfigurationPC", Environment.MachineName)
                    End With
                    ' ExecuteScalar gives Nothing only when no row matches. A row whose
                    ' ConfigurationValue is NULL gives DBNull instead, which skips the empty-PC
                    ' fallback. The CType below then throws, and the empty Catch turns that into a
                    ' Nothing result.
                    objKey = cmdGet.ExecuteScalar
                End Using

                ' If the key for this PC does not exist, try a global (empty) key
                If objKey Is Nothing Then
                    ' A second command is built instead of changing the first command's parameter,
                    ' so the same SQL runs with an empty PC value.
                    Using cmdGet As New SqlCommand(strSQL, cnnDB)
                        With cmdGet.Parameters
                            .AddWithValue("@ConfigurationKey", strKey)
                            .AddWithValue("@ConfigurationPC", "")
                        End With
                        objKey = cmdGet.ExecuteScalar
                    End Using
                End If

                'Return the key
                If Not objKey Is Nothing Then
                    ' Only a non-Nothing scalar reaches this cast, so the value is returned as
                    ' stored.
                    Return CType(objKey, String)
                End If
            End Using

        Catch Ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Always writes the row for this machine and never the global row. A global default can be
    ''' overridden per PC here but not changed. Errors are raised to the caller, so a failed save is
    ''' not taken for a saved value.
    ''' </summary>
    Public Shared Sub ConfigurationSetValue(ByVal strKey As String, ByVal strValue As String)
        Try
            Dim strSQL As String
            ' Holds the number of rows the UPDATE touched. Zero is the only value that leads to an
            ' insert.
            Dim lngRowCount As Integer
            Using cnnDB As New SqlConnection(g_strConnectionString)
                cnnDB.Open()

                ' This will ensure the insert and update are atomic
                Using tx As SqlTransaction = cnnDB.BeginTransaction()

                    ' Update the value if the key already exists for this PC
                    strSQL = "UPDATE xConfigurations SET ConfigurationValue = @ConfigurationValue " & _
                        "WHERE ConfigurationKey = @ConfigurationKey AND ConfigurationPC = @ConfigurationPC"
                    ' The command is enlisted in tx. A command on a connection with an open
                    ' transaction must be given that transaction, or SqlClient refuses to run it.
                    Using cmdUpdate As New SqlCommand(strSQL, cnnDB, tx)
                        With cmdUpdate.Parameters
                            .AddWithValue("@ConfigurationValue", strValue)
                            .AddWithValue("@ConfigurationKey", strKey)
                            .AddWithValue("@ConfigurationPC", Environment.MachineName)
                        End With
                        ' If duplicate rows exist for this key and machine, all of them are
                        ' updated and the count is above 1, so no insert follows.
                        lngRowCount = cmdUpdate.ExecuteNonQuery
                    End Using

                    ' Zero means no row exists for this key and machine. A row for the same key
                    ' under another PC or under an empty PC does not count here, so the insert
                    ' adds a machine row beside it.
                    If lngRowCount = 0 Then
                        ' If record does not exist for this PC, insert the value
                        strSQL = "INSERT INTO xConfigurations (ConfigurationKey, ConfigurationValue ,ConfigurationPC) " & _
                            "VALUES (@ConfigurationKey, @ConfigurationValue, @ConfigurationPC)"
                        Using cmdInsert As New SqlCommand(strSQL, cnnDB, tx)
                            With cmdInsert.Parameters
                                .AddWithValue("@ConfigurationKey", strKey)
                                .AddWithValue("@ConfigurationValue", strValue)
                                .AddWithValue("@ConfigurationPC", Environment.MachineName)
                            End With
                            cmdInsert.ExecuteNonQuery()
                        End Using
                    End If

                    ' Nothing is saved until this commit. If the update or insert throws first,
                    ' the Using block disposes tx without committing, and that rolls back the
                    ' update.
                    tx.Commit()
                End Using
            End Using
        Catch Ex As Exception
            ' The bare Throw passes the original exception up with its stack trace intact, as the
            ' summary above requires.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The Insert call takes key, PC, value, while this wrapper takes key, value, PC. The order is
    ''' switched here, so callers must not reorder to match Insert.
    ''' </summary>
    Public Shared Function ConfigurationInsert(ByVal strKey As String, ByVal strValue As String, ByVal strPC As String) As Boolean
        Try
            clsDbxConfigurations.Insert(strKey, strPC, strValue)
            ConfigurationInsert = True
        Catch Ex As Exception
            ConfigurationInsert = False
        End Try
    End Function
    ''' <summary>
    ''' The arguments are switched to key, PC, value here as well. Any failure, including a missing
    ''' row if Update throws for one, comes back only as False.
    ''' </summary>
    Public Shared Function ConfigurationUpdate(ByVal strKey As String, ByVal strValue As String, ByVal strPC As String) As Boolean
        Try
            clsDbxConfigurations.Update(strKey, strPC, strValue)
            ConfigurationUpdate = True
        Catch Ex As Exception
            ConfigurationUpdate = False
        End Try
    End Function

#End Region

#Region "Users"
    ''' <summary>
    ''' Every text filter sits inside '%' wrappers in the SQL, so each one matches any part of the
    ''' name or privilege description. The INNER JOIN drops users whose PrivilegeID has no
    ''' xPrivileges row. blnIsActive is matched exactly, so one call returns either active or
    ''' inactive users, never both. Rows are sorted by UserName and include the UserPassword column
    ''' as stored.
    ''' </summary>
    Public Shared Function UsersGetDataset(ByVal strName As String, ByVal strDescription As String, ByVal blnIsActive As Boolean) As DataSet
        Return SQLHelper.ExecuteDataSet("SELECT TM1.[UserID], TM1.[UserName], TM1.[UserPassword], T2.[PrivilegeDescription], TM1.[PrivilegeID], TM1.[UserIsActive] " & _
                  "FROM ([xUsers] TM1 INNER JOIN [xPrivileges] T2 ON T2.[PrivilegeID] = TM1.[PrivilegeID]) " & _
                  "WHERE (TM1.[UserName] like '%' + @strName + '%') AND (T2.[PrivilegeDescription] like '%' + @strDescription + '%') " & _
                  "AND (TM1.[UserIsActive] = @blnIsActive) ORDER BY TM1.[UserName] ASC", _
                    New SqlClient.SqlParameter("@strName", SQLHelper.EscapeLike(strName)),
                    New SqlClient.SqlParameter("@strDescription", SQLHelper.EscapeLike(strDescription)),
                    New SqlClient.SqlParameter("@blnIsActive", blnIsActive))
    End Function
    ''' <summary>
    ''' Overload with no filters; whatever clsDbxUsers.GetDataSet returns comes back unchanged.
    ''' </summary>
    Public Shared Function UsersGetDataset() As DataSet
        Return clsDbxUsers.GetDataSet()
    End Function

    ''' <summary>
    ''' Any exception from clsDbxUsers.Insert becomes False, so the caller cannot tell a duplicate
    ''' from a lost connection.
    ''' </summary>
    Public Shared Function UsersInsert(ByVal strName As String, ByVal strPassword As String, ByVal IsActive As Boolean, ByVal lngPrivilegeID As Long) As Boolean
        Try
            clsDbxUsers.Insert(strName, strPassword, IsActive, lngPrivilegeID)
            UsersInsert = True
        Catch ex As Exception
            UsersInsert = False
        End Try
    End Function
    ''' <summary>
    ''' The row is chosen by lngUserID, and every other field, the password included, is written
    ''' from the arguments.
    ''' </summary>
    Public Shared Function UsersUpdate(ByVal lngUserID As Long, ByVal strName As String, ByVal strPassword As String, ByVal IsActive As Boolean, ByVal lngPrivilegeID As Long) As Boolean
        Try
            clsDbxUsers.Update(lngUserID, strName, strPassword, IsActive, lngPrivilegeID)
            UsersUpdate = True
        Catch ex As Exception
            UsersUpdate = False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' The two conditions are joined by OR, so a row appears if either its level equals intLevel or
    ''' its description matches. If LikeParam wraps text in '%' as noted in QuoteGetDataset, a blank
    ''' strDesc matches every non-NULL description, and the level then filters nothing. On error,
    ''' ExceptionHandler runs and the function ends without a Return, giving Nothing.
    ''' </summary>
    Public Shared Function PrivilegeGetDatasetByLevelByDesc(ByVal intLevel As Integer, ByVal strDesc As String) As DataSet
        Dim strSQL As String = "SELECT PrivilegeID, PrivilegeDescription, PrivilegeLevel " & _
         "FROM xPrivileges WHERE PrivilegeLevel = @PrivilegeLevel OR PrivilegeDescription LIKE @PrivilegeDescription"

        Try
            Return SQLHelper.ExecuteDataSet(strSQL, _
                                               SQLHelper.CreateParam("@PrivilegeLevel", SqlDbType.Int, intLevel), _
                                               SQLHelper.CreateParam("@PrivilegeDescription", SqlDbType.NVarChar, SQLHelper.LikeParam(strDesc)))
        Catch Ex As Exception
            ' After the handler returns, control leaves the function with its default value
            ' Nothing, so callers must check the DataSet before using it.
            ExceptionHandler(Ex)
        End Try

    End Function

#Region "Company"
    ''' <summary>
    ''' Looks a single company up by its ID through clsDbxCompanies. No Try here, so errors reach
    ''' the caller.
    ''' </summary>
    Public Shared Function CompanyGetDatasetByCompanyID(ByVal lngCompanyID As Long) As DataSet
        Return clsDbxCompanies.GetDataSet(lngCompanyID)
    End Function

    ''' <summary>
    ''' A null or empty strType leaves out the company-type filter. Otherwise the type name is
    ''' compared with LIKE and no '%' wrappers, so it must match the whole CompanyTypeName and not
    ''' just part of it. For example, "Supp" finds companies of type "Supp" but not of "Supplier",
    ''' while code and name still match any part. Both branches keep only companies with the given
    ''' active flag whose type has the given CompanyTypeShow value, sorted by CompanyName.
    ''' </summary>
    Public Shared Function CompanyGetDataset(ByVal strCode As String, ByVal strName As String, ByVal strType As String, ByVal blnIsActive As Boolean, ByVal blnShow As Boolean) As DataSet
        If String.IsNullOrEmpty(strType) Then
            Return SQLHelper.ExecuteDataSet("SELECT TM1.[CompanyID], TM1.[CompanyCode], TM1.[CompanyName], TM1.[CompanyABN], TM1.[CompanyDate], TM1.[CompanyIsActive], TM1.[CompanyNote], T2.[CompanyTypeName], TM1.[CompanyWebsite], TM1.[CompanyTypeID], T2.[CompanyTypeShow] " & _
                                       "FROM ([xCompanies] TM1 INNER JOIN [xCompanyTypes] T2 ON T2.[CompanyTypeID] = TM1.[CompanyTypeID]) " & _
                                       "WHERE (TM1.[CompanyCode] like '%' + @strCode + '%') AND (TM1.[CompanyName] like '%' + @strName + '%') AND (TM1.[CompanyIsActive] = @blnIsActive) " & _
                                       "AND (T2.[CompanyTypeShow] = @blnShow) " & _
                                       "ORDER BY TM1.[CompanyName] ASC", _
                                              New SqlClient.SqlParameter("@strCode", SQLHelper.EscapeLike(strCode)), _
                                                  New SqlClient.SqlParameter("@strName", SQLHelper.EscapeLike(strName)), _
                            New SqlClient.SqlParameter("@blnIsActive", blnIsActive), _
                                  New SqlClient.SqlParameter("@blnShow", blnShow))
        Else
            ' Same columns, joins and order as the branch above; the only change is the exact
            ' type-name condition and its extra parameter.
            Return SQLHelper.ExecuteDataSet("SELECT TM1.[CompanyID], TM1.[CompanyCode], TM1.[CompanyName], TM1.[CompanyABN], TM1.[CompanyDate], TM1.[CompanyIsActive], TM1.[CompanyNote], T2.[CompanyTypeName], TM1.[CompanyWebsite], TM1.[CompanyTypeID], T2.[CompanyTypeShow] " & _
                                        "FROM ([xCompanies] TM1 INNER JOIN [xCompanyTypes] T2 ON T2.[CompanyTypeID] = TM1.[CompanyTypeID]) " & _
                                        "WHERE (T2.[CompanyTypeName] like @strCompanyType) AND (TM1.[CompanyCode] like '%' + @strCode + '%') AND (TM1.[CompanyName] like '%' + @strName + '%') AND (TM1.[CompanyIsActive] = @blnIsActive) " & _
                                        "AND (T2.[CompanyTypeShow] = @blnShow) " & _
                                        "ORDER BY TM1.[CompanyName] ASC", _
                                                New SqlClient.SqlParameter("@strCompanyType", SQLHelper.EscapeLike(strType)), _
                                                    New SqlClient.SqlParameter("@strCode", SQLHelper.EscapeLike(strCode)), _
                                                    New SqlClient.SqlParameter("@strName", SQLHelper.EscapeLike(strName)), _
                             New SqlClient.SqlParameter("@blnIsActive", blnIsActive), _
                                   New SqlClient.SqlParameter("@blnShow", blnShow))
        End If


    End Function

    ''' <summary>
    ''' The caller supplies no date. Now, the local clock at the moment of the call, is passed in
    ''' the fourth position of clsDbxCompanies.Insert.
    ''' </summary>
    Public Shared Function CompanyInsert(ByVal strCode As String, ByVal strName As String, ByVal strABN As String, _
                                         ByVal blnIsActive As Boolean, ByVal strNote As String, ByVal lngCompanyTypeID As Long, ByVal strWebsite As String) As Boolean
        Try
            clsDbxCompanies.Insert(strCode, strName, strABN, Now, blnIsActive, strNote, lngCompanyTypeID, strWebsite)
            CompanyInsert = True
        Catch ex As Exception
            CompanyInsert = False
        End Try
    End Function
    ''' <summary>
    ''' Builds one Param object per field and hands them all to Update with the ID. The date passed
    ''' at insert time is not among them.
    ''' </summary>
    Public Shared Function CompanyUpdate(ByVal lngCompanyID As Long, ByVal strCode As String, ByVal strName As String, ByVal strABN As String, _
                                         ByVal blnIsActive As Boolean, ByVal strNote As String, ByVal lngCompanyTypeID As Long, ByVal strWebsite As String) As Boolean
        Try
            clsDbxCompanies.Update(lngCompanyID, _
                                   clsDbxCompanies.ParamCompanyCode(strCode), _
                                  clsDbxCompanies.ParamCompanyName(strName), _
                                  clsDbxCompanies.ParamCompanyABN(strABN), _
                                  clsDbxCompanies.ParamCompanyIsActive(blnIsActive), _
                                  clsDbxCompanies.ParamCompanyNote(strNote), _
                                  clsDbxCompanies.ParamCompanyTypeID(lngCompanyTypeID), _
                                  clsDbxCompanies.ParamCompanyWebsite(strWebsite))
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
#End Region

#Region "Company Type"
    ''' <summary>
    ''' Both the name filter and the show flag go through clsDbxCompanyTypes helpers. The name uses
    ''' the LikeParam helper and the show flag the exact ParamCompanyTypeShow helper.
    ''' </summary>
    Public Shared Function CompanyTypeGetDataset(ByVal strType As String, ByVal blnShow As Boolean) As DataSet
        Return clsDbxCompanyTypes.GetDataSetLike(clsDbxCompanyTypes.LikeParamCompanyTypeName(strType), _
                                                 clsDbxCompanyTypes.ParamCompanyTypeShow(blnShow))
    End Function
    ''' <summary>
    ''' The name and show flag are written as given. The code does not check here whether the name
    ''' already exists.
    ''' </summary>
    Public Shared Function CompanyTypeInsert(ByVal strName As String, ByVal blnShow As Boolean) As Boolean
        Try
            clsDbxCompanyTypes.Insert(strName, blnShow)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Only the type name is passed to Update, so the show flag chosen at insert cannot be changed
    ''' through this wrapper.
    ''' </summary>
    Public Shared Function CompanyTypeUpdate(ByVal lngCompanyTypeID As Long, ByVal strName As String) As Boolean
        Try
            clsDbxCompanyTypes.Update(lngCompanyTypeID, clsDbxCompanyTypes.ParamCompanyTypeName(strName))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Employee Contact"

    ''' <summary>
    ''' Returns every row of qUserContact that joins to an xContacts row, with no filter or sort.
    ''' The INNER JOIN leaves out links whose ContactID has no contact.
    ''' </summary>
    Public Shared Function GetEmployeeContact() As System.Data.DataSet

        Return SQLHelper.ExecuteDataSet("SELECT TM1.[UserContactID], TM1.[ContactID], T2.[ContactFirstName], T2.[ContactLastName] FROM ([qUserContact] TM1 INNER JOIN [xContacts] T2 ON T2.[ContactID] = TM1.[ContactID])")
    End Function

    ''' <summary>
    ''' Both key and value are matched as parts of the text through '%' wrappers, so blank arguments
    ''' return every licence with non-NULL key and value.
    ''' </summary>
    Public Shared Function LicenseGetDataset(ByVal strKey As String, ByVal strValue As String) As DataSet
        Return SQLHelper.ExecuteDataSet("SELECT TM1.[LicenseKey], TM1.[LicenseValue] " & _
                                        "FROM [xLicenses] TM1 " & _
                                        "WHERE (TM1.[LicenseKey] like '%' + @strKey + '%') AND (TM1.[LicenseValue] like '%' + @strValue + '%')", _
                                              New SqlClient.SqlParameter("@strKey", SQLHelper.EscapeLike(strKey)), _
                                              New SqlClient.SqlParameter("@strValue", SQLHelper.EscapeLike(strValue)))
    End Function
    ''' <summary>
    ''' Date.Now is passed as the third argument, so the caller supplies only key and value.
    ''' </summary>
    Public Shared Function LicenseInsert(ByVal strKey As String, ByVal strValue As String) As Boolean
        Try
            clsDbxLicenses.Insert(strKey, strValue, Date.Now)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The licence is found by strKey, and only its value is replaced through ParamLicenseValue.
    ''' </summary>
    Public Shared Function LicenseUpdate(ByVal strKey As String, ByVal strValue As String) As Boolean
        Try
            clsDbxLicenses.Update(strKey, clsDbxLicenses.ParamLicenseValue(strValue))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Department"
    ''' <summary>
    ''' Looks a single department up by ID through clsDbxDepartment, with no error handling.
    ''' </summary>
    Public Shared Function DepartmentGetDatasetByDepartmentID(ByVal lngDepartmentID As Long) As DataSet
        Return clsDbxDepartment.GetDataSet(lngDepartmentID)
    End Function

    ''' <summary>
    ''' On any error the empty Catch swallows the exception and ds stays Nothing. A Nothing result
    ''' is the only sign that the query failed, as distinct from a DataSet with no rows.
    ''' </summary>
    Public Shared Function DepartmentGetDataset(ByVal strDepartmentCode As String, ByVal strDepartmentName As String) As DataSet
        Dim ds As System.Data.DataSet = Nothing

        Try
            ds = SQLHelper.ExecuteDataSet("SELECT TM1.[DepartmentID], TM1.[DepartmentCode], TM1.[DepartmentName] " & _
                                            "FROM [xDepartment] TM1 " & _
                                            "WHERE (TM1.[DepartmentCode] like '%' + @strCode + '%') AND (TM1.[DepartmentName] like '%' + @strName + '%')", _
                                                    New SqlClient.SqlParameter("@strCode", SQLHelper.EscapeLike(strDepartmentCode)), _
                                                        New SqlClient.SqlParameter("@strName", SQLHelper.EscapeLike(strDepartmentName)))
        Catch ex As Exception

        End Try
        Return ds
    End Function
    ''' <summary>
    ''' The code and name are passed as given. Whether duplicates are refused depends on
    ''' clsDbxDepartment or the table, and either way a refusal comes back only as False.
    ''' </summary>
    Public Shared Function DepartmentInsert(ByVal strDepartmentCode As String, ByVal strDepartmentName As String) As Boolean
        Try
            clsDbxDepartment.Insert(strDepartmentCode, strDepartmentName)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The row is chosen by lngDepartmentID, and both code and name are overwritten.
    ''' </summary>
    Public Shared Function DepartmentUpdate(ByVal lngDepartmentID As Long, ByVal strDepartmentCode As String, ByVal strDepartmentName As String) As Boolean
        Try
            clsDbxDepartment.Update(lngDepartmentID, strDepartmentCode, strDepartmentName)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Attachment"
    ''' <summary>
    ''' Matches ForeignID exactly and returns attachments without their type description;
    ''' GetAttachment at the end of the class adds that description. On error the message goes to a
    ''' MessageBox, which needs a UI thread, and ds is returned as Nothing.
    ''' </summary>
    Public Shared Function AttachmentGetDataset(ByVal intForeignID As Integer) As DataSet
        Dim ds As System.Data.DataSet = Nothing

        Try
            ds = SQLHelper.ExecuteDataSet("SELECT TM1.[AttachmentID], TM1.[ForeignID], TM1.[AttachmentTypeID], TM1.[AttachmentFileName] " & _
                                     "FROM [xAttachment] TM1 " & _
                                     "WHERE TM1.[ForeignID] = @intForeignID", _
                                            New SqlClient.SqlParameter("@intForeignID", intForeignID))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' ForeignID is taken as a Short here, so it is limited to -32768 to 32767, while
    ''' AttachmentGetDataset takes an Integer and GetAttachment a Long. The arguments reach Insert
    ''' in the order ForeignID, file name, type.
    ''' </summary>
    Public Shared Function AttachmentInsert(ByVal strAttachmentFileName As String, ByVal lngAttachmentTypeID As Long, ByVal shtForeignID As Short) As Boolean
        Try
            clsDbxAttachment.Insert(shtForeignID, strAttachmentFileName, lngAttachmentTypeID)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes all three fields for the row lngAttachmentID, with the same Short range for ForeignID
    ''' as AttachmentInsert.
    ''' </summary>
    Public Shared Function AttachmentUpdate(ByVal lngAttachmentID As Long, ByVal strAttachmentFileName As String, ByVal lngAttachmentTypeID As Long, ByVal shtForeignID As Short) As Boolean
        Try
            clsDbxAttachment.Update(lngAttachmentID, shtForeignID, strAttachmentFileName, lngAttachmentTypeID)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only the file name goes to Update through ParamAttachmentFileName, so type and ForeignID are
    ''' not among the values passed.
    ''' </summary>
    Public Shared Function AttachmentUpdateFileName(ByVal lngAttachmentID As Long, ByVal strAttachmentFileName As String) As Boolean
        Try
            clsDbxAttachment.Update(lngAttachmentID, clsDbxAttachment.ParamAttachmentFileName(strAttachmentFileName))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Attachment Type"
    ''' <summary>
    ''' Description is matched as any part of the text. On error ExceptionHandler runs and ds stays
    ''' Nothing.
    ''' </summary>
    Public Shared Function AttachmentTypeGetDataset(ByVal strTypeDescription As String) As DataSet
        Dim ds As System.Data.DataSet = Nothing
        Try
            ds = SQLHelper.ExecuteDataSet("SELECT TM1.[AttachmentTypeID], TM1.[AttachmentTypeDescription] " & _
                                      "FROM [xAttachmentType] TM1 " & _
                                      "WHERE TM1.[AttachmentTypeDescription] like '%' + @strAttachmentTypeDescription + '%'", _
                                            New SqlClient.SqlParameter("@strAttachmentTypeDescription", SQLHelper.EscapeLike(strTypeDescription)))
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Passes the description straight to clsDbxAttachmentType.Insert; failure comes back as False.
    ''' </summary>
    Public Shared Function AttachmentTypeInsert(ByVal strTypeDescription As String) As Boolean
        Try
            clsDbxAttachmentType.Insert(strTypeDescription)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the description of row lngAttachmentTypeID.
    ''' </summary>
    Public Shared Function AttachmentTypeUpdate(ByVal lngAttachmentTypeID As Long, ByVal strTypeDescription As String) As Boolean
        Try
            clsDbxAttachmentType.Update(lngAttachmentTypeID, strTypeDescription)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Quote"
    ''' <summary>
    ''' Sums quantity times price over the quote's lines. For example, lines of 2 x 15.00 and 3 x
    ''' 4.50 give 43.50. WITH (NOLOCK) reads without taking shared locks, so the sum can include
    ''' rows that are not yet committed.
    ''' </summary>
    Public Shared Function QuoteGetTotalValue(ByVal lngQuoteID As Long) As Decimal
        Dim Value As Object
        Value = SQLHelper.ExecuteScalar("SELECT SUM([QuoteItemQty] * [QuoteItemPrice]) FROM [qQuoteItem] WITH (NOLOCK) WHERE [QuoteID] = @QuoteID", _
                                            SQLHelper.CreateParam("@QuoteID", SqlDbType.BigInt, lngQuoteID))
        ' SUM over no rows gives NULL, which arrives as DBNull. A quote with no lines, or an
        ' unknown QuoteID, therefore returns 0 rather than throwing on the cast below.
        If TypeOf Value Is DBNull Then
            Return 0
        Else
            Return CType(Value, Decimal)
        End If
    End Function

    Public Shared Function QuoteGetDataset(ByVal strQuoteNo As String, ByVal strCustomer As String, ByVal strCustomerFirstName As String, ByVal strCustomerLastName As String, ByVal strStage As String, ByVal dtFrom As Date, ByVal dtTo As Date, ByVal strItemCode As String, ByVal strItemDesc As String) As DataSet
        ' Each search text is escaped for LIKE and wrapped in '%', so a blank field becomes '%%'. That matches
        ' every non-NULL value and filters nothing else. Only the date part of dtFrom is sent, and
        ' dtTo covers its whole day. If the query throws, ds stays Nothing and callers must check for it.
        Dim ds As System.Data.DataSet = Nothing
        Try
            ' The inner query MyQuotes joins each quote to its lines and items so it can filter by
            ' item code and description. It yields one row per matching line, and DISTINCT folds
            ' them back into one row per quote. The INNER JOINs drop quotes with no lines, and
            ' quotes whose payment, referral or trading-name row is missing. Its QuoteTotalValue
            ' column is computed from QuoteGST, not from the line sums used by QuoteGetTotalValue
            ' and QuoteActiveGetDataset, so the two totals need not agree.
            ds = SQLHelper.ExecuteDataSet("SELECT DISTINCT MyQuotes.QuoteID, qQuote_1.QuoteNo, qQuote_1.RevisionNo, qQuote_1.QuoteDateTime, qQuote_1.QuoteEstConversionDate, qQuote_1.QuoteEstSuccessRate, " & _
                                              "qQuote_1.QuoteActConversionDate, xCompanies_1.CompanyName AS qQuoteCustomerCompanyCompanyName, xContacts_1.ContactFirstName AS qCustomerContactContactFirstName, " & _
                                              "xContacts_1.ContactLastName AS qCustomerContactContactLastName, " & _
                                              " qQuote_1.QuoteDescription, qQuote_1.QuoteGST * 10 AS QuoteTotalValue, MyQuotes.StageDescription, qQuote_1.QuoteColourLetterHead, qQuote_1.QuotePrintTermsConditions, " & _
                                              "qQuote_1.QuoteIsVerbal, qQuote_1.QuoteGST, qQuote_1.QuoteFreight, qQuote_1.QuoteProfIndemnity, qQuote_1.QuoteCurrencyVariation, " & _
                                              "dbo.qPayment.PaymentDescription, dbo.qReferral.ReferralDescription, qQuote_1.QuoteLostTo, qQuote_1.qQuoteCustomerCompanyCompanyID, qQuote_1.qCustomerContactContactID, " & _
                                              "qQuote_1.qEmployeeContactContactID, MyQuotes.QuoteIsActive, dbo.qTradingNames.TradingNameDescription, dbo.qTradingNames.TradingNameID, " & _
                                              "dbo.qPayment.PaymentID, MyQuotes.StageID, dbo.qReferral.ReferralID " & _
                                              "FROM (SELECT     dbo.qQuote.QuoteID, dbo.qQuote.QuoteNo, dbo.qQuote.QuoteDateTime, dbo.xCompanies.CompanyName, dbo.xContacts.ContactFirstName, dbo.xContacts.ContactLastName, dbo.qQuote.QuoteDescription, " & _
                                              "dbo.qItem.ItemCode, dbo.qItem.ItemDescription, dbo.qStage.StageDescription, dbo.qQuote.QuoteIsActive, dbo.qStage.StageID, dbo.qQuote.QuoteHeader " & _
                                              "FROM          dbo.qQuote INNER JOIN dbo.qQuoteItem ON dbo.qQuote.QuoteID = dbo.qQuoteItem.QuoteID INNER JOIN dbo.qItem ON dbo.qQuoteItem.ItemID = dbo.qItem.ItemID INNER JOIN " & _
                                              "dbo.xContacts ON dbo.qQuote.qCustomerContactContactID = dbo.xContacts.ContactID INNER JOIN dbo.xCompanies ON dbo.qQuote.qQuoteCustomerCompanyCompanyID = dbo.xCompanies.CompanyID INNER JOIN " & _
                                              "dbo.qStage ON dbo.qQuote.StageID = dbo.qStage.StageID " & _
                                              "WHERE      (dbo.qQuote.QuoteNo LIKE @QuoteNo) AND (dbo.qQuote.QuoteDateTime >= @QuoteDateTimeFrom) AND (dbo.xContacts.ContactFirstName LIKE @ContactFirstName) AND (dbo.xContacts.ContactLastName LIKE @ContactLastName) AND (dbo.qItem.ItemCode LIKE @ItemCode) AND " & _
                                              "(dbo.xCompanies.CompanyName LIKE @CompanyName) AND (dbo.qItem.ItemDescription LIKE @ItemDescription) AND (dbo.qQuote.QuoteDateTime < @QuoteDateTimeTo) AND (dbo.qStage.StageDescription LIKE @StageDescription) AND " & _
                                              "(dbo.qQuote.QuoteIsActive = 1) AND (dbo.qQuote.RevisionIsActive = 1)) AS MyQuotes INNER JOIN " & _
                                              "dbo.qQuote AS qQuote_1 ON MyQuotes.QuoteID = qQuote_1.QuoteID INNER JOIN " & _
                                              "dbo.xCompanies AS xCompanies_1 ON qQuote_1.qQuoteCustomerCompanyCompanyID = xCompanies_1.CompanyID INNER JOIN " & _
                                              "dbo.xContacts AS xContacts_1 ON qQuote_1.qCustomerContactContactID = xContacts_1.ContactID INNER JOIN " & _
                                              "dbo.qPayment ON qQuote_1.PaymentID = dbo.qPayment.PaymentID INNER JOIN " & _
                                              "dbo.qReferral ON qQuote_1.ReferralID = dbo.qReferral.ReferralID INNER JOIN " & _
                                              "dbo.qTradingNames ON qQuote_1.TradingNameID = dbo.qTradingNames.TradingNameID " & _
                                              "ORDER BY MyQuotes.QuoteID DESC", _
                                                   New SqlClient.SqlParameter("@QuoteNo", SQLHelper.LikeParam(strQuoteNo)), _
                                                   New SqlClient.SqlParameter("@QuoteDateTimeFrom", dtFrom.Date), _
                                                   New SqlClient.SqlParameter("@QuoteDateTimeTo", dtTo.Date.AddDays(1)), _
                                                   New SqlClient.SqlParameter("@ContactFirstName", SQLHelper.LikeParam(strCustomerFirstName)), _
                                                   New SqlClient.SqlParameter("@ContactLastName", SQLHelper.LikeParam(strCustomerLastName)), _
                                                   New SqlClient.SqlParameter("@ItemCode", SQLHelper.LikeParam(strItemCode)), _
                                                   New SqlClient.SqlParameter("@CompanyName", SQLHelper.LikeParam(strCustomer)), _
                                                   New SqlClient.SqlParameter("@ItemDescription", SQLHelper.LikeParam(strItemDesc)), _
                                                    New SqlClient.SqlParameter("@StageDescription", SQLHelper.LikeParam(strStage)))


        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' The LIKE text is sent as VarChar and wrapped in '%' inside the SQL, so each filter matches
    ''' any part of its field. No item filter exists here, and T8 is grouped to one row per QuoteID,
    ''' so the joins give at most one row per quote without DISTINCT. For example, a dtTo of some
    ''' day at 15:30 becomes midnight at the start of the next day. Only rows with both
    ''' QuoteIsActive and RevisionIsActive set appear, newest QuoteID first.
    ''' </summary>
    Public Shared Function QuoteActiveGetDataset(ByVal strQuoteNo As String, ByVal strCustomer As String, ByVal strCustomerFirstName As String, ByVal strCustomerLastName As String, ByVal strStage As String, ByVal dtFrom As Date, ByVal dtTo As Date) As DataSet
        ' The LEFT JOIN to the per-quote line totals keeps quotes that have no lines. Their
        ' QuoteTotalValue is DBNull, not 0. dtFrom keeps its time of day, and dtTo covers its
        ' whole day.
        Return SQLHelper.ExecuteDataSet("SELECT TM1.[QuoteID], TM1.[QuoteNo], TM1.[RevisionNo], TM1.[QuoteDateTime], TM1.[QuoteEstConversionDate], TM1.[QuoteEstSuccessRate], TM1.[QuoteActConversionDate], T7.[CompanyName] AS qQuoteCustomerCompanyCompanyName, T6.[ContactFirstName] AS qCustomerContactContactFirstName, T6.[ContactLastName] AS qCustomerContactContactLastName, TM1.[QuoteDescription], T2.[StageDescription], TM1.[QuoteColourLetterHead], TM1.[QuotePrintTermsConditions], TM1.[QuoteIsVerbal], TM1.[QuoteGST], TM1.[QuoteFreight], TM1.[QuoteProfIndemnity], TM1.[QuoteCurrencyVariation], T4.[PaymentDescription], T3.[ReferralDescription], TM1.[QuoteLostTo], TM1.[qQuoteCustomerCompanyCompanyID] AS qQuoteCustomerCompanyCompanyID, TM1.[qCustomerContactContactID] AS qCustomerContactContactID, TM1.[qEmployeeContactContactID], TM1.[QuoteIsActive], T5.[TradingNameDescription], TM1.[StageID], TM1.[ReferralID], TM1.[PaymentID], TM1.[TradingNameID], T8.[QuoteTotalValue], TM1.[QuoteHeader] " & _
                                              "FROM (((((([qQuote] TM1 INNER JOIN [qStage] T2 ON T2.[StageID] = TM1.[StageID]) INNER JOIN [qReferral] T3 ON T3.[ReferralID] = TM1.[ReferralID]) INNER JOIN [qPayment] T4 ON T4.[PaymentID] = TM1.[PaymentID]) INNER JOIN [qTradingNames] T5 ON T5.[TradingNameID] = TM1.[TradingNameID]) INNER JOIN [xContacts] T6 ON T6.[ContactID] = TM1.[qCustomerContactContactID]) INNER JOIN [xCompanies] T7 ON T7.[CompanyID] = TM1.[qQuoteCustomerCompanyCompanyID]) LEFT JOIN (SELECT [QuoteID], SUM([QuoteItemQty] * [QuoteItemPrice]) AS QuoteTotalValue FROM [qQuoteItem] GROUP BY [QuoteID]) T8 ON T8.[QuoteID] = TM1.[QuoteID] " & _
                                              "WHERE (TM1.[QuoteNo] like '%' + @strQuoteNo + '%') AND (T7.[CompanyName] like '%' + @strCustomer + '%') AND (T6.[ContactFirstName] like '%' + @strCustomerFirstName + '%') AND (T6.[ContactLastName] like '%' + @strCustomerLastName + '%') AND (T2.[StageDescription] like '%' + @strStage + '%') AND (TM1.[QuoteIsActive] = 1) AND (TM1.[RevisionIsActive] = 1) AND (TM1.[QuoteDateTime] >= @dtFrom AND TM1.[QuoteDateTime] < @dtTo) " & _
                                              "ORDER BY TM1.[QuoteID] DESC", _
                                                   SQLHelper.CreateParam("@strQuoteNo", SqlDbType.VarChar, SQLHelper.EscapeLike(strQuoteNo)), _
                                                   SQLHelper.CreateParam("@strCustomer", SqlDbType.VarChar, SQLHelper.EscapeLike(strCustomer)), _
                                                   SQLHelper.CreateParam("@strCustomerFirstName", SqlDbType.VarChar, SQLHelper.EscapeLike(strCustomerFirstName)), _
                                                  SQLHelper.CreateParam("@strCustomerLastName", SqlDbType.VarChar, SQLHelper.EscapeLike(strCustomerLastName)), _
                                                  SQLHelper.CreateParam("@strStage", SqlDbType.VarChar, SQLHelper.EscapeLike(strStage)), _
                                                  SQLHelper.CreateParam("@dtFrom", SqlDbType.DateTime2, dtFrom), _
                                                  SQLHelper.CreateParam("@dtTo", SqlDbType.DateTime2, dtTo.Date.AddDays(1)))
    End Function
    ''' <summary>
    ''' Unlike the other quote searches, this one has no active or revision filter. Both ends are
    ''' inclusive, and dtTo is compared as passed, time included: a dtTo at midnight admits only
    ''' quotes stamped at exactly that moment of that day.
    ''' </summary>
    Public Shared Function QuoteGetAllQuoteID(ByVal dtFrom As Date, ByVal dtTo As Date) As DataSet
        Return SQLHelper.ExecuteDataSet("SELECT TM1.[QuoteID], TM1.[QuoteDateTime] " & _
                                        "FROM [qQuote] TM1 " & _
                                        "WHERE TM1.[QuoteDateTime] >= @dtFrom and TM1.[QuoteDateTime] <= @dtTo", _
                                            SQLHelper.CreateParam("@dtFrom", SqlDbType.DateTime2, dtFrom), _
                                            SQLHelper.CreateParam("@dtTo", SqlDbType.DateTime2, dtTo))
    End Function

#End Region

#Region "Stage"
    ''' <summary>
    ''' Returns the stage row for lngStageID through clsDbqStage, with no error handling.
    ''' </summary>
    Public Shared Function StageGetDatasetByStageID(ByVal lngStageID As Long) As DataSet
        Return clsDbqStage.GetDataSet(lngStageID)
    End Function

    ''' <summary>
    ''' Only stages with StageIsActive set to True are returned, whatever the description. The
    ''' description goes through LikeParamStageDescription, and "StageID" is passed first to
    ''' GetDataSetLikeSort.
    ''' </summary>
    Public Shared Function StageGetDataset(ByVal strStageDescription As String) As DataSet
        Return clsDbqStage.GetDataSetLikeSort( _
            "StageID", _
            clsDbqStage.LikeParamStageDescription(strStageDescription), _
            clsDbqStage.ParamStageIsActive(True))
    End Function
    ''' <summary>
    ''' Inserts only when no stage has exactly this description; otherwise nothing is written and
    ''' True is still returned. For example, calling it twice with "Won" creates one row, and both
    ''' calls return True. The check and the insert are separate calls, so the existing row's active
    ''' flag is left as it was.
    ''' </summary>
    Public Shared Function StageInsert(ByVal strStageDescription As String, ByVal blnStageIsActive As Boolean) As Boolean
        Try
            If clsDbqStage.GetDataRow(clsDbqStage.ParamStageDescription(strStageDescription)) Is Nothing Then
                clsDbqStage.Insert(strStageDescription, blnStageIsActive)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Overwrites description and active flag for lngStageID, without the duplicate check that
    ''' StageInsert makes.
    ''' </summary>
    Public Shared Function StageUpdate(ByVal lngStageID As Long, ByVal strStageDescription As String, ByVal blnStageIsActive As Boolean) As Boolean
        Try
            clsDbqStage.Update(lngStageID, strStageDescription, blnStageIsActive)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Item"
    ''' <summary>
    ''' Returns the item row for lngItemID through clsDbqItem.
    ''' </summary>
    Public Shared Function ItemGetDatasetByItemID(ByVal lngItemID As Long) As DataSet
        Return clsDbqItem.GetDataSet(lngItemID)
    End Function

    ''' <summary>
    ''' Matches ItemCode exactly, not with LIKE, and returns every item with that code. The DataSet
    ''' holds more than one row if codes repeat. No Try, so errors reach the caller.
    ''' </summary>
    Public Shared Function ItemGetDatasetByItemCode(ByVal strItemCode As String) As DataSet
        Return SQLHelper.ExecuteDataSet("SELECT [ItemID], [ItemCode] FROM [qItem] WHERE [ItemCode] = @ItemCode", _
                                        SQLHelper.CreateParam("@ItemCode", SqlDbType.VarChar, strItemCode))
    End Function

    Public Shared Function ItemGetDataset(ByVal strItemCode As String, _
                                          ByVal strItemDescription As String, ByVal strSupplier As String) As DataSet
        ' The LEFT JOIN to qItemType keeps items with no type; their ItemTypeName comes back as
        ' DBNull. The INNER JOINs to the supplier company, warranty and lead time drop items
        ' missing any of those rows. Only active items are returned, and with no ORDER BY the row
        ' order is whatever the server chooses.
        Return SQLHelper.ExecuteDataSet("SELECT TM1.[ItemID], TM1.[ItemCode], TM1.[ItemDescription], T5.[ItemTypeName], TM1.[ItemPrice], TM1.[ItemNote], TM1.[ItemIsActive], T4.[LeadTimeDescription], T3.[WarrantyDescription], T2.[CompanyName], TM1.[ItemIsTaxable], TM1.[CompanyID], TM1.[WarrantyID], TM1.[LeadTimeID], TM1.[ItemTypeID], TM1.[ItemImage] " & _
                                        "FROM (((([qItem] TM1 INNER JOIN [xCompanies] T2 ON T2.[CompanyID] = TM1.[CompanyID]) INNER JOIN [qWarranty] T3 ON T3.[WarrantyID] = TM1.[WarrantyID]) INNER JOIN [qLeadTime] T4 ON T4.[LeadTimeID] = TM1.[LeadTimeID]) LEFT JOIN [qItemType] T5 ON T5.[ItemTypeID] = TM1.[ItemTypeID]) " & _
                                        "WHERE (TM1.[ItemCode] like '%' + @strItemCode + '%') AND (TM1.[ItemDescription] like '%' + @strItemDescription + '%') AND (T2.[CompanyName] like '%' + @strSupplier + '%') AND (TM1.[ItemIsActive] = 1)", _
                                            SQLHelper.CreateParam("@strItemCode", SqlDbType.VarChar, SQLHelper.EscapeLike(strItemCode)), _
                                            SQLHelper.CreateParam("@strItemDescription", SqlDbType.VarChar, SQLHelper.EscapeLike(strItemDescription)), _
                                            SQLHelper.CreateParam("@strSupplier", SqlDbType.VarChar, SQLHelper.EscapeLike(strSupplier)))
    End Function
#End Region

#Region "Quote Item"

    ''' <summary>
    ''' Returns the line's qLeadLeadTimeID as a Long. Both a missing line and any exception return
    ''' 0, so callers cannot tell a lookup failure from a stored 0.
    ''' </summary>
    Public Shared Function GetLeadTimeValueByQuoteItemID(ByVal lngQuoteItem As Long) As Long
        Try
            Dim drLine As clsDbqQuoteItem.clsDrqQuoteItem
            drLine = clsDbqQuoteItem.GetDataRow(lngQuoteItem)
            If Not drLine Is Nothing Then
                Return drLine.qLeadLeadTimeID
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' INNER JOINs to qLeadTime and qQuoteSection leave out lines whose qLeadLeadTimeID is NULL or
    ''' whose section row is missing. QuoteItemGetDatasetForUpdateLeadID lists exactly the NULL
    ''' lead-time lines. QuoteItemTotalPrice is price times quantity per line; for example, 3 at
    ''' 12.50 gives 37.50. No ORDER BY, and on error ExceptionHandler runs and ds stays Nothing.
    ''' </summary>
    Public Shared Function QuoteItemGetByQuoteIDDataset(ByVal longQuoteID As Long) As DataSet
        Dim ds As System.Data.DataSet = Nothing
        Try
            ds = SQLHelper.ExecuteDataSet("SELECT     dbo.qQuoteItem.QuoteItemID, dbo.qItem.ItemCode, dbo.qQuoteItem.QuoteItemDescription, dbo.qQuoteItem.QuoteItemQty, " & _
                                       "dbo.qQuoteItem.QuoteItemPrice, dbo.qQuoteItem.QuoteItemPrice * dbo.qQuoteItem.QuoteItemQty AS QuoteItemTotalPrice, " & _
                                       "dbo.qWarranty.WarrantyDescription, dbo.qItem.ItemID, dbo.qQuoteItem.QuoteID, dbo.qLeadTime.LeadTimeDescription, dbo.qQuoteSection.QuoteSectionID, dbo.qLeadTime.LeadTimeID " & _
                                    "FROM         dbo.qQuoteItem INNER JOIN " & _
                                    "dbo.qLeadTime ON dbo.qQuoteItem.qLeadLeadTimeID = dbo.qLeadTime.LeadTimeID INNER JOIN " & _
                                    "dbo.qQuoteSection ON dbo.qQuoteItem.QuoteSectionID = dbo.qQuoteSection.QuoteSectionID INNER JOIN " & _
                                       "dbo.qItem ON dbo.qQuoteItem.ItemID = dbo.qItem.ItemID INNER JOIN " & _
                                       "dbo.qWarranty ON dbo.qItem.WarrantyID = dbo.qWarranty.WarrantyID " & _
                                     "WHERE(dbo.qQuoteItem.QuoteID = @QuoteID)", _
                                        SQLHelper.CreateParam("@QuoteID", SqlDbType.BigInt, longQuoteID))
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
        Return ds
    End Function


    ''' <summary>
    ''' QuoteSectionID is read from the line itself and no join to qQuoteSection is made, so unlike
    ''' the by-quote query a line whose section row is missing still appears. A NULL lead time still
    ''' excludes the line.
    ''' </summary>
    Public Shared Function QuoteItemGetByQuoteItemIDDataset(ByVal longQuoteItemID As Long) As DataSet
        Dim ds As System.Data.DataSet = Nothing
        Try
            ds = SQLHelper.ExecuteDataSet("SELECT     dbo.qQuoteItem.QuoteItemID, dbo.qItem.ItemCode, dbo.qQuoteItem.QuoteItemDescription, dbo.qQuoteItem.QuoteItemQty, " & _
                                       "dbo.qQuoteItem.QuoteItemPrice, dbo.qQuoteItem.QuoteItemPrice * dbo.qQuoteItem.QuoteItemQty AS QuoteItemTotalPrice, " & _
                                       "dbo.qWarranty.WarrantyDescription, dbo.qItem.ItemID, dbo.qQuoteItem.QuoteID, dbo.qLeadTime.LeadTimeDescription, dbo.qQuoteItem.QuoteSectionID, dbo.qLeadTime.LeadTimeID " & _
                                    "FROM         dbo.qQuoteItem INNER JOIN " & _
                                    "dbo.qLeadTime ON dbo.qQuoteItem.qLeadLeadTimeID = dbo.qLeadTime.LeadTimeID INNER JOIN " & _
                                       "dbo.qItem ON dbo.qQuoteItem.ItemID = dbo.qItem.ItemID INNER JOIN " & _
                                       "dbo.qWarranty ON dbo.qItem.WarrantyID = dbo.qWarranty.WarrantyID " & _
                                     "WHERE(dbo.qQuoteItem.QuoteItemID = @QuoteItemID)", _
                                        SQLHelper.CreateParam("@QuoteItemID", SqlDbType.BigInt, longQuoteItemID))
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Lists every quote line with a NULL qLeadLeadTimeID, together with the LeadTimeID of its
    ''' item. The two IDs match the arguments of QuoteItemLeadTimeIDUpdate, so each row can fill in
    ''' the missing lead time from the item. Lines whose item row is missing are left out by the
    ''' INNER JOIN.
    ''' </summary>
    Public Shared Function QuoteItemGetDatasetForUpdateLeadID() As DataSet
        Dim ds As System.Data.DataSet = Nothing
        Try
            ds = SQLHelper.ExecuteDataSet("SELECT     dbo.qQuoteItem.QuoteItemID, dbo.qQuoteItem.ItemID, dbo.qItem.LeadTimeID " & _
                                       "FROM         dbo.qQuoteItem INNER JOIN " & _
                                       "dbo.qItem ON dbo.qQuoteItem.ItemID = dbo.qItem.ItemID " & _
                                        "WHERE(dbo.qQuoteItem.qLeadLeadTimeID Is NULL)")
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Same columns as the by-quote query but filtered by section. The INNER JOINs still drop lines
    ''' with a NULL lead time or a missing item or warranty.
    ''' </summary>
    Public Shared Function QuoteItemGetDatasetBySectionID(ByVal longQuoteSectionID As Long) As DataSet
        Dim ds As System.Data.DataSet = Nothing
        Try
            ds = SQLHelper.ExecuteDataSet("SELECT     dbo.qQuoteItem.QuoteItemID, " & _
                                       "dbo.qItem.ItemCode, dbo.qQuoteItem.QuoteItemQty, dbo.qQuoteItem.QuoteItemDescription, dbo.qQuoteItem.QuoteItemPrice, " & _
                                       "dbo.qQuoteItem.QuoteItemPrice * dbo.qQuoteItem.QuoteItemQty AS QuoteItemTotalPrice, dbo.qItem.ItemID, dbo.qQuoteItem.QuoteID, dbo.qQuoteItem.QuoteSectionID, dbo.qLeadTime.LeadTimeDescription, dbo.qWarranty.WarrantyDescription, dbo.qLeadTime.LeadTimeID " & _
                                    "FROM         dbo.qQuoteItem INNER JOIN " & _
                                    "dbo.qLeadTime ON dbo.qQuoteItem.qLeadLeadTimeID = dbo.qLeadTime.LeadTimeID INNER JOIN " & _
                                       "dbo.qItem ON dbo.qQuoteItem.ItemID = dbo.qItem.ItemID INNER JOIN " & _
                                       "dbo.qWarranty ON dbo.qItem.WarrantyID = dbo.qWarranty.WarrantyID WHERE(dbo.qQuoteItem.QuoteSectionID = @QuoteSectionID)", _
                                        SQLHelper.CreateParam("@QuoteSectionID", SqlDbType.BigInt, longQuoteSectionID))
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Deletes one line by ID; the quote and its section rows are not touched here.
    ''' </summary>
    Public Shared Function QuoteItemDelete(ByVal lngQuoteItemID As Long) As Boolean
        Try
            clsDbqQuoteItem.Delete(lngQuoteItemID)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes description, price, quantity and lead time for one line, each through its own Param
    ''' helper. Section, item and quote stay as they are.
    ''' </summary>
    Public Shared Function QuoteItemUpdate(ByVal lngQuoteItemID As Long, _
                                           ByVal strQuoteItemDescription As String, _
                                         ByVal decQuoteItemPrice As Decimal, _
                                         ByVal intQuoteItemQty As Integer, ByVal lngLeadTimeID As Long) As Boolean
        Try
            clsDbqQuoteItem.Update(lngQuoteItemID, _
                                   clsDbqQuoteItem.ParamQuoteItemDescription(strQuoteItemDescription), _
                                   clsDbqQuoteItem.ParamQuoteItemPrice(decQuoteItemPrice), _
                                  clsDbqQuoteItem.ParamQuoteItemQty(intQuoteItemQty), _
                                              clsDbqQuoteItem.ParamqLeadLeadTimeID(lngLeadTimeID))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Changes only the lead time of one line. This is the write that fills the NULLs listed by
    ''' QuoteItemGetDatasetForUpdateLeadID.
    ''' </summary>
    Public Shared Function QuoteItemLeadTimeIDUpdate(ByVal lngQuoteItemID As Long, ByVal lngLeadTimeID As Long) As Boolean
        Try
            clsDbqQuoteItem.Update(lngQuoteItemID, clsDbqQuoteItem.ParamqLeadLeadTimeID(lngLeadTimeID))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Moves one line to another section by rewriting only its QuoteSectionID.
    ''' </summary>
    Public Shared Function QuoteItemUpdateQuoteSectionID(ByVal lngQuoteItemID As Long, ByVal lngQuoteSectionID As Long) As Boolean
        Try
            clsDbqQuoteItem.Update(lngQuoteItemID, clsDbqQuoteItem.ParamQuoteSectionID(lngQuoteSectionID))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Quote followup"
    ''' <summary>
    ''' Returns one follow-up row by its own ID.
    ''' </summary>
    Public Shared Function QuoteFollowupGetDataset(ByVal lngQuoteFollowupID As Long) As DataSet
        Return clsDbqQuoteFollowup.GetDataSet(lngQuoteFollowupID)
    End Function
    ''' <summary>
    ''' Returns every follow-up whose QuoteID equals lngQuoteID, through ParamQuoteID.
    ''' </summary>
    Public Shared Function QuoteFollowupGetDatasetByQuoteID(ByVal lngQuoteID As Long) As DataSet
        Return clsDbqQuoteFollowup.GetDataSet(clsDbqQuoteFollowup.ParamQuoteID(lngQuoteID))
    End Function
    ''' <summary>
    ''' Date and time arrive as strings and are passed on as given; any parsing or checking is left
    ''' to clsDbqQuoteFollowup. Insert takes note, person, QuoteID, date, time, so the order differs
    ''' from this wrapper's parameters.
    ''' </summary>
    Public Shared Function QuoteFollowupInsert(ByVal strQuoteFollowupDate As String, ByVal strQuoteFollowupTime As String, ByVal strQuoteFollowupNote As String, ByVal strQuoteFollowupPerson As String, ByVal lngQuoteID As Long) As Boolean
        Try
            clsDbqQuoteFollowup.Insert(strQuoteFollowupNote, strQuoteFollowupPerson, lngQuoteID, strQuoteFollowupDate, strQuoteFollowupTime)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Removes one follow-up by ID; failure comes back only as False.
    ''' </summary>
    Public Shared Function QuoteFollowupDelete(ByVal lngQuoteFollowupID As Long) As Boolean
        Try
            clsDbqQuoteFollowup.Delete(lngQuoteFollowupID)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Only the note is rewritten; date, time, person and quote stay as stored.
    ''' </summary>
    Public Shared Function QuoteFollowupUpdate(ByVal lngQuoteFollowupID As Long, ByVal strQuoteFollowupNote As String) As Boolean
        Try
            clsDbqQuoteFollowup.Update(lngQuoteFollowupID, clsDbqQuoteFollowup.ParamQuoteFollowupNote(strQuoteFollowupNote))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Quote Section"
    ''' <summary>
    ''' Returns one section row by ID through clsDbqQuoteSection.
    ''' </summary>
    Public Shared Function QuoteSectionGetDatasetBySectionID(ByVal lngQuoteSectionID As Long) As DataSet
        Return clsDbqQuoteSection.GetDataSet(lngQuoteSectionID)
    End Function

    ''' <summary>
    ''' No return type is declared, so the function returns Object holding a DataSet or Nothing. It
    ''' lists sections across all quotes that have no lines: the LEFT JOIN leaves QuoteItemID NULL
    ''' only where no line exists. GROUP BY folds the rows to one per section. The quote is also
    ''' LEFT JOINed, so a section whose quote row is missing appears with a NULL QuoteID.
    ''' </summary>
    Public Shared Function GetEmptyQuoteSection()
        Dim ds As System.Data.DataSet = Nothing
        Try
            ds = SQLHelper.ExecuteDataSet("SELECT dbo.qQuoteSection.QuoteSectionSubTotal AS SectionSubTotal, dbo.qQuoteSection.QuoteSectionDesc AS SectionDesc, " & _
                                "dbo.qQuoteSection.QuoteSectionCode AS SectionCode, dbo.qQuoteSection.QuoteSectionID AS SectionID, dbo.qQuote.QuoteID " & _
                                "FROM dbo.qQuoteSection LEFT OUTER JOIN " & _
                                    "dbo.qQuoteItem ON dbo.qQuoteSection.QuoteSectionID = dbo.qQuoteItem.QuoteSectionID LEFT OUTER JOIN " & _
                                        "dbo.qQuote ON dbo.qQuoteSection.QuoteID = dbo.qQuote.QuoteID " & _
                                        "WHERE dbo.qQuoteItem.QuoteItemID IS NULL " & _
                                        "GROUP BY dbo.qQuoteSection.QuoteSectionSubTotal, dbo.qQuoteSection.QuoteSectionDesc, " & _
                                                "dbo.qQuoteSection.QuoteSectionCode, dbo.qQuoteSection.QuoteSectionID, dbo.qQuote.QuoteID")
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Returns -1 when no section has this exact code. There is no Try, so errors reach the caller,
    ''' unlike the neighbouring wrappers.
    ''' </summary>
    Public Shared Function QuoteSectionGetID(ByVal strSectionCode As String) As Long
        Dim drSection As clsDbqQuoteSection.clsDrqQuoteSection
        QuoteSectionGetID = -1

        drSection = clsDbqQuoteSection.GetDataRow(clsDbqQuoteSection.ParamQuoteSectionCode(strSectionCode))
        If Not drSection Is Nothing Then
            QuoteSectionGetID = drSection.QuoteSectionID
        End If

    End Function
    ''' <summary>
    ''' Deletes the section row only; this wrapper does not touch lines still pointing at it.
    ''' </summary>
    Public Shared Function QuoteSectionDelete(ByVal longQuoteSectionID As Long) As Boolean
        Try
            clsDbqQuoteSection.Delete(longQuoteSectionID)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' The INNER JOIN adds the type description, so an attachment whose type row is missing is left
    ''' out. AttachmentGetDataset would still return it. ForeignID is passed as a Long, and errors
    ''' reach the caller.
    ''' </summary>
    Public Shared Function GetAttachment(ByVal lngForeignID As Long) As DataSet
        Return SQLHelper.ExecuteDataSet("SELECT TM1.[AttachmentID], TM1.[AttachmentFileName], T2.[AttachmentTypeDescription], TM1.[AttachmentTypeID], TM1.[ForeignID] " & _
                                        "FROM ([xAttachment] TM1 INNER JOIN [xAttachmentType] T2 ON T2.[AttachmentTypeID] = TM1.[AttachmentTypeID]) " & _
                                        "WHERE TM1.[ForeignID] = @intForeignID", _
                                         New System.Data.SqlClient.SqlParameter("@intForeignID", lngForeignID))
    End Function


End Class
