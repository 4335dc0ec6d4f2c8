Option Strict Off
Option Explicit On

Partial Public Class dsQuoteItemsReport
    Inherits Global.System.Data.DataSet
    
    Partial Public Class dtQuoteRow
        Inherits Global.System.Data.DataRow
        
        Private tabledtQuote As dtQuoteDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientCompanyName() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientCompanyNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientCompanyName' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientCompanyNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientCompanyABN() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientCompanyABNColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientCompanyABN' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientCompanyABNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientCompanyDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientCompanyDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientCompanyDate' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientCompanyDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientCompanyNote() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientCompanyNoteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientCompanyNote' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientCompanyNoteColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientCompanyWebsite() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientCompanyWebsiteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientCompanyWebsite' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientCompanyWebsiteColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientCompanyTypeID() As Long
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientCompanyTypeIDColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientCompanyTypeID' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientCompanyTypeIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientCompanyTypeName() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientCompanyTypeNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientCompanyTypeName' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientCompanyTypeNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientContactID() As Long
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientContactIDColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientContactID' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientContactIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientContactCode() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientContactCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientContactCode' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientContactCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientContactPosition() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientContactPositionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientContactPosition' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientContactPositionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientContactFirstName() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientContactFirstNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientContactFirstName' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientContactFirstNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientContactLastName() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientContactLastNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientContactLastName' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientContactLastNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientContactInitials() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientContactInitialsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientContactInitials' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientContactInitialsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientContactPhone1() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientContactPhone1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientContactPhone1' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientContactPhone1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientContactPhone2() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientContactPhone2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientContactPhone2' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientContactPhone2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientContactMobile() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientContactMobileColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientContactMobile' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientContactMobileColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientContactFax() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientContactFaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientContactFax' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientContactFaxColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientContactEmail() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientContactEmailColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientContactEmail' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientContactEmailColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientContactNote() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientContactNoteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientContactNote' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientContactNoteColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClientContactPicture() As Byte()
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ClientContactPictureColumn),Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClientContactPicture' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ClientContactPictureColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmployeeContactID() As Long
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.EmployeeContactIDColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmployeeContactID' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.EmployeeContactIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmployeeContactCode() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.EmployeeContactCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmployeeContactCode' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.EmployeeContactCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmployeeContactPosition() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.EmployeeContactPositionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmployeeContactPosition' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.EmployeeContactPositionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmployeeContactFirstName() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.EmployeeContactFirstNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmployeeContactFirstName' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.EmployeeContactFirstNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmployeeContactLastName() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.EmployeeContactLastNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmployeeContactLastName' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.EmployeeContactLastNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmployeeContactInitials() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.EmployeeContactInitialsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmployeeContactInitials' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.EmployeeContactInitialsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmployeeContactPhone1() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.EmployeeContactPhone1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmployeeContactPhone1' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.EmployeeContactPhone1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmployeeContactPhone2() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.EmployeeContactPhone2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmployeeContactPhone2' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.EmployeeContactPhone2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmployeeContactMobile() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.EmployeeContactMobileColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmployeeContactMobile' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.EmployeeContactMobileColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmployeeContactFax() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.EmployeeContactFaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmployeeContactFax' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.EmployeeContactFaxColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmployeeContactEmail() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.EmployeeContactEmailColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmployeeContactEmail' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.EmployeeContactEmailColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmployeeContactNote() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.EmployeeContactNoteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmployeeContactNote' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.EmployeeContactNoteColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmployeeContactPicture() As Byte()
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.EmployeeContactPictureColumn),Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmployeeContactPicture' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.EmployeeContactPictureColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property StageID() As Long
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.StageIDColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StageID' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.StageIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property StageDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.StageDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StageDescription' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.StageDescriptionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ReferralID() As Long
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ReferralIDColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ReferralID' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ReferralIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ReferralDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.ReferralDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ReferralDescription' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.ReferralDescriptionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PaymentID() As Long
            Get
                Try 
                    Return CType(Me(Me.tabledtQuote.PaymentIDColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PaymentID' in table 'dtQuote' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledtQuote.PaymentIDColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
