Option Explicit On
Option Infer Off

Imports System.Data.SqlClient
Module modDbUpgrade
    ''
    '' To use this database upgrade module follow these instructions:
    '' 1) Replace all 'ABC' with the intials for your project
    '' 2) Replace all 'XYZ_VER' with the upgrade version number.  ie. 1.1.0.51 
    ''     Note that the otherwise used decimal point (.) is replaced by two underscores (_)
    ''     e.g. 1__0__0__51
    '' 3) Add modDb.vb module to your project
    '' 4) When deploying your your application ensure clsDatabase.dll is registered using 
    '' 5) regsvr32.exe on your application server
    '' 
    '' Variables:
    ''     Xn_V_vvvv__n_ss: Public constant, where n_ss denotes the patch number.
    ''         Vvvvv denotes the full version number
    ''         e.g. X1_V_1_0_0_672__01_00
    ''         
    ''         When adding a new string, note the version number and patch number.
    ''         e.g. X1_V_1_0_0_673__00_00
    ''
    ''     xDBTable: Stores the name of the table holding the database list
    ''         e.g. xDb, xDatabase
    ''
    ''     acaUPGRADE: Array of UpgradeAction to store the sequence of
    ''         actions to be taken for the database upgrade
    ''
    ''     strSQL_Upgrade_xxx: The SQL to be used for the upgrade process, where
    ''         xxx denotes Upgrade, GetDBVersion_Select, GetDBVersion_Update and GetDBVersion_Insert
    ''
    ''     
    ''
    ''' \brief   To get the the UpgradeDatabase that is configured with a list of database sections to be processed
    ''' 
    ''' \return  UpgradeDatabase
    ''' 
    ''' \exception   No.
    Public Function GetUpgradeDatabase() As UpgradeDatabase

        Const cstrTableBase As String = "xDBVersion"
        Const cstrDBVerPropertyName As String = "DatabaseVersion"

        ' All three statements address the single row whose Property is DatabaseVersion. Update
        ' and insert take the version as @Value.
        Const cstrSQL_UpgradeCheck As String = "SELECT [Value] FROM [" & cstrTableBase & "] WHERE [Property] = '" & cstrDBVerPropertyName & "'"
        Const cstrSQL_DBVer_Update As String = "UPDATE [" & cstrTableBase & "] SET [Value] = @Value WHERE [Property] = '" & cstrDBVerPropertyName & "'"
        Const cstrSQL_GetDBVer_Insert As String = "INSERT INTO [" & cstrTableBase & "] ([Property], [Value]) VALUES ('" & cstrDBVerPropertyName & "', @Value)"


        ' Array of upgrade versions
        Dim uaAllUpgradeVers As New List(Of UpgradeVersion)

        '----------------------------------------------------------------------
        '---------------------- Version 1.0.0.0 ---------------------------
        '----------------------------------------------------------------------

        uaAllUpgradeVers.Add(New UpgradeVersion("1.0.0.0", New UpgradeEntryVersion() _
                                               { _
                                                    New UpgradeTable("xDBVersion", _
                                                        New UpgradeEntryTable() { _
                                                            New UpgradeField("Property", SqlDbType.NVarChar, 50, -1, True, False, Nothing, False), _
                                                            New UpgradeField("Value", SqlDbType.NVarChar, 200, -1, False, False, Nothing, False) _
                                                        }) _
                                               }))


        '----------------------------------------------------------------------
        '---------------------- Version 2020.07.2901.0    ---------------------------
        '----------------------------------------------------------------------

        uaAllUpgradeVers.Add(New UpgradeVersion("2020.07.2901.0", New UpgradeEntryVersion() _
                                               {
                                                    New UpgradeTable("qQuoteSection", _
                                                        New UpgradeEntryTable() { _
                                                          New UpgradeField("QuoteID", SqlDbType.BigInt, "", -1, False, False, Nothing, False),
                                                          New UpgradeField("HideQuoteItemPrice", SqlDbType.Bit, "", -1, False, False, False, False) _
                                                        }),
                                                    New UpgradeTable("qQuote", _
                                                        New UpgradeEntryTable() {
                                                          New UpgradeField("ParentID", SqlDbType.BigInt, "", -1, False, True, Nothing, False),
                                                         New UpgradeField("RevisionNo", SqlDbType.Int, "", -1, False, True, Nothing, False),
                                                         New UpgradeField("RevisionIsActive", SqlDbType.Bit, "", -1, False, False, True, False)
                            }) _
                           }))


        ' Entries are listed in ascending version order, so add later versions after the last one.
        ' Keep the UpgradeProc after the qMessageType entry, because it inserts rows into that
        ' table.
        uaAllUpgradeVers.Add(New UpgradeVersion("2020.09.1401.0", New UpgradeEntryVersion() _
                                               {
                                                    New UpgradeTable("qMessageTemplate", _
                                                        New UpgradeEntryTable() {
                                                          New UpgradeField("MessageTypeID", SqlDbType.Int, "", -1, False, False, 1, False)
                        }),
                                                    New UpgradeTable("qMessageType", _
                                                        New UpgradeEntryTable() {
                                                         New UpgradeField("MessageTypeID", SqlDbType.Int, "", -1, True, False, Nothing, False),
                                                         New UpgradeField("Name", SqlDbType.NVarChar, 200, -1, False, True, Nothing, False)
                            }),
                                                    New UpgradeProc(AddressOf InsertDefalltValueForqMessageTypeTable)
                           }))

        ' The list is passed as an array together with the SQL used to read and write the stored
        ' version.
        Return New UpgradeDatabase(cstrSQL_UpgradeCheck, cstrSQL_DBVer_Update, cstrSQL_GetDBVer_Insert, uaAllUpgradeVers.ToArray)

    End Function


#Region " Upgrade Script Functions "


    Private Sub InsertqMessageTypeData(intID As Integer, strName As String, scConnection As SqlConnection)
        ' scConnection must already be open. This sub neither opens nor closes it, and
        ' ExecuteNonQuery requires an open connection.
        Dim strSQL As String = "INSERT INTO [qMessageType] ([MessageTypeID], [Name]) " &
        "VALUES(@MessageTypeID, @Name) "
        Using scCommand As New SqlCommand(strSQL, scConnection)
            scCommand.Parameters.Add(New SqlParameter("@MessageTypeID", intID))
            scCommand.Parameters.Add(New SqlParameter("@Name", strName))
            scCommand.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub InsertDefalltValueForqMessageTypeTable(ByVal scConnection As System.Data.SqlClient.SqlConnection)

        ' Exceptions are swallowed. If the first insert fails, e.g. because rows already exist,
        ' the second is skipped and the upgrade carries on without error.
        Try
            ' The IDs are fixed values, so running this again tries to insert the same IDs.
            InsertqMessageTypeData(1, "Quote Email Body", scConnection)
            InsertqMessageTypeData(2, "Email Template", scConnection)
        Catch ex As Exception

        End Try

    End Sub

#End Region

End Module
