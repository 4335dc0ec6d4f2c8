Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Schema

Partial Friend NotInheritable Class clsDbxDefaults

    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtxDefaults, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxDefaults
        Dim sFilters As New List(Of String)

        '
        ' Build the filter
        '
        Try
            ' Create a temporary datatable to build up the rows to be returned
            Dim dtResult As New clsDtxDefaults

            For Each xsParam As SqlClient.SqlParameter In aspParams
                '
                ' All parameter names start with '@'
                '
                If (Not xsParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & xsParam.ParameterName)
                ElseIf TypeOf (xsParam.Value) Is String Then
                    sFilters.Add(xsParam.ParameterName.Substring(1) & " = '" & CStr(xsParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (xsParam.Value) Is Boolean Then
                    sFilters.Add(xsParam.ParameterName.Substring(1) & " = '" & CStr(CBool(xsParam.Value)) & "'")
                ElseIf TypeOf (xsParam.Value) Is Date Then
                    sFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, xsParam.ParameterName.Substring(1) & " = #{0}#", xsParam.Value))
                ElseIf IsNumeric(xsParam.Value) Then
                    sFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, xsParam.ParameterName.Substring(1) & " = {0}", xsParam.Value))
                ElseIf TypeOf (xsParam.Value) Is Guid Then
                    sFilters.Add(xsParam.ParameterName.Substring(1) & " = '" & CType(xsParam.Value, Guid).ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & xsParam.Value.GetType.ToString & "' on field [" & xsParam.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim xrTableRows() As clsDrxDefaults

            xrTableRows = CType(dtTable.Select(String.Join(" AND ", sFilters.ToArray)), clsDrxDefaults())
            If Not xrTableRows Is Nothing Then
                For Each xrTableRow As clsDrxDefaults In xrTableRows
                    dtResult.ImportRow(xrTableRow)
                Next
            End If

            ' Return the filtered DataTable
            Return dtResult

        Catch xx As System.Threading.ThreadAbortException

            Throw

        Catch xx As Exception

            Throw New ApplicationException("clsDbxDefaults.LookupDataTableFromTable: Error filtering data in table ""xDefaults"": " & xx.Message, xx)

        End Try
    End Function


    Friend Shared Function ParamDefaultID(ByVal lngDefaultID As Int64) As SqlClient.SqlParameter
        Dim xReturn As New SqlClient.SqlParameter
        xReturn.ParameterName = "@DefaultID"
        xReturn.SqlDbType = SqlDbType.BigInt
        xReturn.Value = lngDefaultID
        Return xReturn
    End Function


    Friend Shared Function ParamDefaultKey(ByVal strDefaultKey As String) As SqlClient.SqlParameter
        Dim xReturn As New SqlClient.SqlParameter
        xReturn.ParameterName = "@DefaultKey"
        xReturn.SqlDbType = SqlDbType.VarChar
        xReturn.Value = strDefaultKey
        Return xReturn
    End Function

    Friend Shared Function LikeParamDefaultKey(ByVal strDefaultKey As String) As SqlClient.SqlParameter
        Dim xReturn As New SqlClient.SqlParameter
        xReturn.ParameterName = "@DefaultKey"
        xReturn.SqlDbType = SqlDbType.VarChar
        xReturn.Value = "%" & strDefaultKey.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"
        Return xReturn
    End Function


    Friend Shared Function ParamDefaultValue(ByVal strDefaultValue As String) As SqlClient.SqlParameter
        Dim xReturn As New SqlClient.SqlParameter
        xReturn.ParameterName = "@DefaultValue"
        xReturn.SqlDbType = SqlDbType.VarChar
        xReturn.Value = strDefaultValue
        Return xReturn
    End Function

    Friend Shared Function LikeParamDefaultValue(ByVal strDefaultValue As String) As SqlClient.SqlParameter
        Dim xReturn As New SqlClient.SqlParameter
        xReturn.ParameterName = "@DefaultValue"
        xReturn.SqlDbType = SqlDbType.VarChar
        xReturn.Value = "%" & strDefaultValue.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"
        Return xReturn
    End Function


    Partial Friend Class clsDtxDefaults
        Inherits TypedTableBase(Of clsDrxDefaults)

        Private m_dcDefaultID As DataColumn

        Private m_dcDefaultKey As DataColumn

        Private m_dcDefaultValue As DataColumn


        Public Sub New()
            MyBase.New()
            Me.TableName = "xDefaults"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Friend Sub New(ByVal table As DataTable)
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

        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, _
            ByVal context As Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)
            Me.InitVars()
        End Sub


        Public ReadOnly Property DefaultIDColumn() As DataColumn
            Get
                Return Me.m_dcDefaultID
            End Get
        End Property

        Public ReadOnly Property DefaultKeyColumn() As DataColumn
            Get
                Return Me.m_dcDefaultKey
            End Get
        End Property

        Public ReadOnly Property DefaultValueColumn() As DataColumn
            Get
                Return Me.m_dcDefaultValue
            End Get
        End Property


        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property


        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrxDefaults
            Get
                Return CType(Me.Rows(index), clsDrxDefaults)
            End Get
        End Property

        Public Event xDefaultsRowChanging As xDefaultsRowChangeEventHandler

        Public Event xDefaultsRowChanged As xDefaultsRowChangeEventHandler

        Public Event xDefaultsRowDeleting As xDefaultsRowChangeEventHandler

        Public Event xDefaultsRowDeleted As xDefaultsRowChangeEventHandler

        Public Overloads Sub AddxDefaultsRow(ByVal row As clsDrxDefaults)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddxDefaultsRow(ByVal DefaultID As Int64, ByVal DefaultKey As String, ByVal DefaultValue As String) As clsDrxDefaults
            Dim rowxDefaultsRow As clsDrxDefaults = CType(Me.NewRow, clsDrxDefaults)
            rowxDefaultsRow.ItemArray = New Object() {DefaultID, DefaultKey, DefaultValue}
            Me.Rows.Add(rowxDefaultsRow)
            Return rowxDefaultsRow
        End Function

        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtxDefaults = CType(MyBase.Clone, clsDtxDefaults)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtxDefaults
        End Function

        Friend Sub InitVars()
            Me.m_dcDefaultID = Me.Columns(FieldNameDefaultID)
            Me.m_dcDefaultKey = Me.Columns(FieldNameDefaultKey)
            Me.m_dcDefaultValue = Me.Columns(FieldNameDefaultValue)
        End Sub

        Private Sub InitClass()
            Me.m_dcDefaultID = New DataColumn(FieldNameDefaultID, GetType(Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcDefaultID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcDefaultID)
            Me.m_dcDefaultKey = New DataColumn(FieldNameDefaultKey, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcDefaultKey.AllowDBNull = False
            Me.Columns.Add(Me.m_dcDefaultKey)
            Me.m_dcDefaultValue = New DataColumn(FieldNameDefaultValue, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcDefaultValue.AllowDBNull = False
            Me.Columns.Add(Me.m_dcDefaultValue)
        End Sub

        Public Function NewxDefaultsRow() As clsDrxDefaults
            Return CType(Me.NewRow, clsDrxDefaults)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrxDefaults(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrxDefaults)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.xDefaultsRowChangedEvent) Is Nothing) Then
                RaiseEvent xDefaultsRowChanged(Me, New clsDtxDefaultsRowChangeEventArgs(CType(e.Row, clsDrxDefaults), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.xDefaultsRowChangingEvent) Is Nothing) Then
                RaiseEvent xDefaultsRowChanging(Me, New clsDtxDefaultsRowChangeEventArgs(CType(e.Row, clsDrxDefaults), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.xDefaultsRowDeletedEvent) Is Nothing) Then
                RaiseEvent xDefaultsRowDeleted(Me, New clsDtxDefaultsRowChangeEventArgs(CType(e.Row, clsDrxDefaults), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.xDefaultsRowDeletingEvent) Is Nothing) Then
                RaiseEvent xDefaultsRowDeleting(Me, New clsDtxDefaultsRowChangeEventArgs(CType(e.Row, clsDrxDefaults), e.Action))
            End If
        End Sub

        Public Sub RemovexDefaultsRow(ByVal row As clsDrxDefaults)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub xDefaultsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxDefaultsRowChangeEventArgs)
    End Class


    Friend Class clsDrxDefaults
        Inherits System.Data.DataRow

        Private m_dtxDefaults As clsDtxDefaults

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtxDefaults = CType(Me.Table, clsDtxDefaults)
        End Sub

        Public Property DefaultID As Int64
            Get
                Return CType(Me(Me.m_dtxDefaults.DefaultIDColumn), Int64)
            End Get
            Set(ByVal value As Int64)
                Me(Me.m_dtxDefaults.DefaultIDColumn) = value
            End Set
        End Property

        Public Property DefaultKey As String
            Get
                Return CType(Me(Me.m_dtxDefaults.DefaultKeyColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtxDefaults.DefaultKeyColumn) = value
            End Set
        End Property

        Public Property DefaultValue As String
            Get
                Return CType(Me(Me.m_dtxDefaults.DefaultValueColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtxDefaults.DefaultValueColumn) = value
            End Set
        End Property

    End Class


    Friend Class clsDtxDefaultsRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrxDefaults

        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrxDefaults, ByVal action As DataRowAction)

            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrxDefaults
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

Friend Class clsDsxDefaults
    Inherits DataSet

    Private dtxDefaults As clsDbxDefaults.clsDtxDefaults
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("xDefaults")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbxDefaults.clsDtxDefaults(ds.Tables("xDefaults")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property xDefaults() As clsDbxDefaults.clsDtxDefaults
        Get
            Return Me.dtxDefaults
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal Value As SchemaSerializationMode)
            Me._schemaSerializationMode = Value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        Dim cln As clsDsxDefaults = CType(MyBase.Clone, clsDsxDefaults)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("xDefaults")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbxDefaults.clsDtxDefaults(ds.Tables("xDefaults")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        Dim stream As New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtxDefaults = CType(MyBase.Tables("xDefaults"), clsDbxDefaults.clsDtxDefaults)
        If (initTable = True) Then
            If (Not (Me.dtxDefaults) Is Nothing) Then
                Me.dtxDefaults.InitVars()
            End If
        End If
    End Sub

    <DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "xDefaults"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xDefaults.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtxDefaults = New clsDbxDefaults.clsDtxDefaults()
        MyBase.Tables.Add(Me.dtxDefaults)
    End Sub

    <DebuggerStepThrough()> _
    Private Function ShouldSerializexDefaults() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsxDefaults = New clsDsxDefaults()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As New System.IO.MemoryStream()
            Dim s2 As New System.IO.MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext()
                    schema = CType(schemas.Current, XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))

                            ' Lo intencional está en el bucle.
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub xDefaultsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbxDefaults.clsDtxDefaultsRowChangeEventArgs)

End Class
