' Strongly typed row for the xAddresses table: each property reads or writes one cell through the
' column objects exposed by the owning clsDtxAddresses, casting the stored value to Long or
' String.
Partial Friend Class clsDbxAddresses
	Partial Friend Class clsDrxAddresses
		Inherits DataRow

		Private m_dtxAddresses As clsDtxAddresses

		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)

			' The owning table is cached once here, and the cast requires the row's table to be a
			' clsDtxAddresses.
			m_dtxAddresses = CType(Me.Table, clsDtxAddresses)
		End Sub

		Public Property AddressID() As Long
			Get
				' A cell still holding DBNull, such as on a new row not yet given this value,
				' makes this cast throw InvalidCastException.
				Return CType(Me(m_dtxAddresses.AddressIDColumn), Long)
			End Get
			Set(ByVal Value As Long)
				Me(m_dtxAddresses.AddressIDColumn) = Value
			End Set
		End Property

		Public Property AddressLine1() As String
			Get
				Return CType(Me(m_dtxAddresses.AddressLine1Column), String)
			End Get
			Set(ByVal Value As String)
				Me(m_dtxAddresses.AddressLine1Column) = Value
			End Set
		End Property

		Public Property AddressLine2() As String
			Get
				Return CType(Me(m_dtxAddresses.AddressLine2Column), String)
			End Get
			Set(ByVal Value As String)
				Me(m_dtxAddresses.AddressLine2Column) = Value
			End Set
		End Property

		Public Property SuburbID() As Long
			Get
				Return CType(Me(m_dtxAddresses.SuburbIDColumn), Long)
			End Get
			Set(ByVal Value As Long)
				Me(m_dtxAddresses.SuburbIDColumn) = Value
			End Set
		End Property

		Public Property StateID() As Long
			Get
				Return CType(Me(m_dtxAddresses.StateIDColumn), Long)
			End Get
			Set(ByVal Value As Long)
				Me(m_dtxAddresses.StateIDColumn) = Value
			End Set
		End Property

		Public Property AddressTypeID() As Long
			Get
				Return CType(Me(m_dtxAddresses.AddressTypeIDColumn), Long)
			End Get
			Set(ByVal Value As Long)
				Me(m_dtxAddresses.AddressTypeIDColumn) = Value
			End Set
		End Property

		Public Property PostcodeID() As Long
			Get
				Return CType(Me(m_dtxAddresses.PostcodeIDColumn), Long)
			End Get
			Set(ByVal Value As Long)
				Me(m_dtxAddresses.PostcodeIDColumn) = Value
			End Set
		End Property

	End Class
End Class
