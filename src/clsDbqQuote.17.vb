' Typed row access for the quote table: the nested row class wraps DataRow indexing so that each
' column is read and written as a .NET type through the column objects held in m_dtqQuote. The
' event-args class pairs such a row with the DataRowAction that affected it. Each column that may
' hold DBNull comes as a property, an IsXNull check and a SetXNull writer. Reading such a property
' while its cell is DBNull raises StrongTypingException, so callers should test IsXNull first.
' PaymentID, TradingNameID, QuoteEstSuccessRate and RevisionIsActive cast with no guard.
Partial Friend NotInheritable Class clsDbqQuote


    Partial Friend Class clsDrqQuote
        Inherits DataRow

        ''' <summary>
        ''' Unguarded cast: if the cell holds DBNull, CType raises InvalidCastException directly
        ''' rather than StrongTypingException. Assignment goes through the DataRow indexer, so the
        ''' column's type and constraints apply to the value.
        ''' </summary>
        Public Property PaymentID() As Long
            Get
                Return CType(Me(Me.m_dtqQuote.PaymentIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtqQuote.PaymentIDColumn) = value
            End Set
        End Property

        Public Property TradingNameID() As Long
            Get
                Return CType(Me(Me.m_dtqQuote.TradingNameIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtqQuote.TradingNameIDColumn) = value
            End Set
        End Property

        Public Property QuoteEstConversionDate() As Date
            Get
                ' CType of DBNull.Value to Date fails with InvalidCastException. The catch
                ' rethrows it as StrongTypingException with the cast error as the inner exception.
                Try
                    Return CType(Me(Me.m_dtqQuote.QuoteEstConversionDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'QuoteEstConversionDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtqQuote.QuoteEstConversionDateColumn) = value
            End Set
        End Property

        Public Function IsQuoteEstConversionDateNull() As Boolean
            Return Me.IsNull(Me.m_dtqQuote.QuoteEstConversionDateColumn)
        End Function

        Public Sub SetQuoteEstConversionDateNull()
            ' A DataRow marks a missing value with DBNull, not Nothing. After this call,
            ' IsQuoteEstConversionDateNull returns True and the getter throws.
            Me(Me.m_dtqQuote.QuoteEstConversionDateColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Like PaymentID, this has no null guard, so a DBNull cell fails the Short cast.
        ''' </summary>
        Public Property QuoteEstSuccessRate() As Short
            Get
                Return CType(Me(Me.m_dtqQuote.QuoteEstSuccessRateColumn), Short)
            End Get
            Set(ByVal value As Short)
                Me(Me.m_dtqQuote.QuoteEstSuccessRateColumn) = value
            End Set
        End Property

        Public Property QuoteActConversionDate() As Date
            Get
                Try
                    Return CType(Me(Me.m_dtqQuote.QuoteActConversionDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'QuoteActConversionDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtqQuote.QuoteActConversionDateColumn) = value
            End Set
        End Property

        Public Function IsQuoteActConversionDateNull() As Boolean
            Return Me.IsNull(Me.m_dtqQuote.QuoteActConversionDateColumn)
        End Function

        Public Sub SetQuoteActConversionDateNull()
            Me(Me.m_dtqQuote.QuoteActConversionDateColumn) = System.Convert.DBNull
        End Sub

        Public Property QuoteHeader() As String
            Get
                ' Same guard as the date columns: a DBNull cell surfaces as StrongTypingException
                ' instead of a cast error.
                Try
                    Return CType(Me(Me.m_dtqQuote.QuoteHeaderColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'QuoteHeader' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtqQuote.QuoteHeaderColumn) = value
            End Set
        End Property

        Public Function IsQuoteHeaderNull() As Boolean
            Return Me.IsNull(Me.m_dtqQuote.QuoteHeaderColumn)
        End Function

        Public Sub SetQuoteHeaderNull()
            Me(Me.m_dtqQuote.QuoteHeaderColumn) = System.Convert.DBNull
        End Sub

        Public Property ParentID() As Long
            Get
                ' For example, on a row whose ParentID cell is DBNull, IsParentIDNull returns True
                ' and this getter throws. After ParentID = 5 is assigned, the getter returns 5 and
                ' IsParentIDNull returns False.
                Try
                    Return CType(Me(Me.m_dtqQuote.ParentIDColumn), Long)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ParentID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtqQuote.ParentIDColumn) = value
            End Set
        End Property

        Public Function IsParentIDNull() As Boolean
            Return Me.IsNull(Me.m_dtqQuote.ParentIDColumn)
        End Function

        Public Sub SetParentIDNull()
            Me(Me.m_dtqQuote.ParentIDColumn) = System.Convert.DBNull
        End Sub

        Public Property RevisionNo() As Integer
            Get
                ' Same DBNull guard as ParentID, applied to the Integer cast.
                Try
                    Return CType(Me(Me.m_dtqQuote.RevisionNoColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RevisionNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtqQuote.RevisionNoColumn) = value
            End Set
        End Property

        Public Function IsRevisionNoNull() As Boolean
            Return Me.IsNull(Me.m_dtqQuote.RevisionNoColumn)
        End Function

        Public Sub SetRevisionNoNull()
            Me(Me.m_dtqQuote.RevisionNoColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Unguarded like PaymentID: a DBNull cell fails the Boolean cast with
        ''' InvalidCastException.
        ''' </summary>
        Public Property RevisionIsActive() As Boolean
            Get
                Return CType(Me(Me.m_dtqQuote.RevisionIsActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtqQuote.RevisionIsActiveColumn) = value
            End Set
        End Property

    End Class
    'End of qQuote DataRowClass

    Friend Class clsDtqQuoteRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Both fields are set only by the constructor and exposed through read-only properties, so
        ''' the event data cannot change after it is raised.
        ''' </summary>
        Private eventRow As clsDrqQuote
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrqQuote, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrqQuote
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
