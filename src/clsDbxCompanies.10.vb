Option Strict On
Option Explicit On
Partial Friend NotInheritable Class clsDbxCompanies

#Region " DataRow classes "

    Partial Friend Class clsDrxCompanies
        Inherits DataRow

        ''' <summary>
        ''' Typed access to one company record and to the details of a change made to such a record.
        ''' Each row property reads or writes one column, looked up through the column objects that
        ''' m_dtxCompanies exposes, so m_dtxCompanies must be set before any property is used.
        ''' Getters convert the stored Object to the property's declared type, and setters store the
        ''' value back through the DataRow indexer. The event-args class pairs a row with the
        ''' DataRowAction of a change, so a handler receives both in one object.
        ''' </summary>
        Public Property CompanyName As String
            Get
                ' These getters convert with CStr, CDate, CBool and CLng, which throw
                ' InvalidCastException when the field holds DBNull. Check an optional field for
                ' DBNull before reading it.
                Return CStr(Me(Me.m_dtxCompanies.CompanyNameColumn))
            End Get
            Set(Value As String)
                ' Writing through the DataRow indexer marks an Unchanged row as Modified. Like
                ' every setter here, it can throw if the value does not fit the column's DataType
                ' or constraints.
                Me(Me.m_dtxCompanies.CompanyNameColumn) = Value
            End Set
        End Property

        Public Property CompanyABN As String
            Get
                Return CStr(Me(Me.m_dtxCompanies.CompanyABNColumn))
            End Get
            Set(Value As String)
                Me(Me.m_dtxCompanies.CompanyABNColumn) = Value
            End Set
        End Property

        Public Property CompanyDate As Date
            Get
                Return CDate(Me(Me.m_dtxCompanies.CompanyDateColumn))
            End Get
            Set(Value As Date)
                Me(Me.m_dtxCompanies.CompanyDateColumn) = Value
            End Set
        End Property

        Public Property CompanyIsActive As Boolean
            Get
                ' The value is cast, not compared, so the column must hold a Boolean or something
                ' CBool can convert, such as a number where 0 gives False.
                Return CBool(Me(Me.m_dtxCompanies.CompanyIsActiveColumn))
            End Get
            Set(Value As Boolean)
                Me(Me.m_dtxCompanies.CompanyIsActiveColumn) = Value
            End Set
        End Property

        Public Property CompanyNote As String
            Get
                Return CStr(Me(Me.m_dtxCompanies.CompanyNoteColumn))
            End Get
            Set(Value As String)
                Me(Me.m_dtxCompanies.CompanyNoteColumn) = Value
            End Set
        End Property

        Public Property CompanyTypeID As Long
            Get
                Return CLng(Me(Me.m_dtxCompanies.CompanyTypeIDColumn))
            End Get
            Set(Value As Long)
                Me(Me.m_dtxCompanies.CompanyTypeIDColumn) = Value
            End Set
        End Property

        Public Property CompanyWebsite As String
            Get
                Return CStr(Me(Me.m_dtxCompanies.CompanyWebsiteColumn))
            End Get
            Set(Value As String)
                Me(Me.m_dtxCompanies.CompanyWebsiteColumn) = Value
            End Set
        End Property

    End Class

#End Region
#Region " DataTable row changed event classes "

    ''' <summary>
    ''' Carries the row and the action of a row change. Both are fixed at construction and exposed
    ''' read-only.
    ''' </summary>
    Friend Class clsDtxCompaniesRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrxCompanies
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Both arguments are stored exactly as passed, without null checks, so Row returns Nothing
        ''' if Nothing was given.
        ''' </summary>
        Public Sub New(row As clsDrxCompanies, action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row As clsDrxCompanies
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

#End Region

End Class
