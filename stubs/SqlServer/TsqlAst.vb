' Stand-in for Microsoft SQL Server: the syntax tree of the T-SQL statements the parser understands.

' ---------------- expressions ----------------
Public MustInherit Class Expr
End Class

Public Enum LiteralKind
    Number
    Str
    NStr
    Null
    Binary
End Enum

Public Class LiteralExpr
    Inherits Expr
    Public Kind As LiteralKind
    Public Text As String
    Public Sub New(kind As LiteralKind, text As String)
        Me.Kind = kind
        Me.Text = text
    End Sub
End Class

Public Class ColumnExpr
    Inherits Expr
    ''' <summary>Name parts as written, e.g. {"dbo","qQuote","QuoteID"}; the last is the column.</summary>
    Public Parts As List(Of String)
    Public Sub New(parts As List(Of String))
        Me.Parts = parts
    End Sub
    Public ReadOnly Property Column As String
        Get
            Return Parts(Parts.Count - 1)
        End Get
    End Property
    Public ReadOnly Property Qualifier As String
        Get
            If Parts.Count < 2 Then Return Nothing
            Return Parts(Parts.Count - 2)
        End Get
    End Property
End Class

Public Class VarExpr
    Inherits Expr
    Public Name As String
    Public Sub New(name As String)
        Me.Name = name
    End Sub
End Class

Public Class GlobalExpr
    Inherits Expr
    Public Name As String
    Public Sub New(name As String)
        Me.Name = name
    End Sub
End Class

Public Class StarExpr
    Inherits Expr
    Public Qualifier As List(Of String)
End Class

Public Class UnaryExpr
    Inherits Expr
    Public Op As String
    Public Operand As Expr
    Public Sub New(op As String, operand As Expr)
        Me.Op = op
        Me.Operand = operand
    End Sub
End Class

Public Class BinaryExpr
    Inherits Expr
    Public Op As String
    Public Left As Expr
    Public Right As Expr
    Public Sub New(op As String, left As Expr, right As Expr)
        Me.Op = op
        Me.Left = left
        Me.Right = right
    End Sub
End Class

Public Class LikeExpr
    Inherits Expr
    Public Value As Expr
    Public Pattern As Expr
    Public Escape As Expr
    Public Negated As Boolean
End Class

Public Class InExpr
    Inherits Expr
    Public Value As Expr
    Public List As List(Of Expr)
    Public Query As QueryExpr
    Public Negated As Boolean
End Class

Public Class BetweenExpr
    Inherits Expr
    Public Value As Expr
    Public Low As Expr
    Public High As Expr
    Public Negated As Boolean
End Class

Public Class IsNullExpr
    Inherits Expr
    Public Value As Expr
    Public Negated As Boolean
End Class

Public Class ExistsExpr
    Inherits Expr
    Public Query As QueryExpr
End Class

Public Class SubqueryExpr
    Inherits Expr
    Public Query As QueryExpr
End Class

Public Class FuncExpr
    Inherits Expr
    Public Name As String
    Public Args As New List(Of Expr)
    Public Distinct As Boolean
    Public Star As Boolean
End Class

Public Class CastExpr
    Inherits Expr
    Public Value As Expr
    Public Target As TsqlType
    Public Style As Expr
    Public IsTry As Boolean
End Class

Public Class CaseExpr
    Inherits Expr
    Public Operand As Expr
    Public Whens As New List(Of Expr)
    Public Thens As New List(Of Expr)
    Public ElseExpr As Expr
End Class

Public Class ParenExpr
    Inherits Expr
    Public Inner As Expr
    Public Sub New(inner As Expr)
        Me.Inner = inner
    End Sub
End Class

' ---------------- queries ----------------
Public Class QueryExpr
    Public Cores As New List(Of SelectCore)
    ''' <summary>Set operators between cores: UNION, UNION ALL, EXCEPT, INTERSECT.</summary>
    Public SetOps As New List(Of String)
    Public OrderBy As New List(Of OrderItem)
End Class

Public Class SelectCore
    Public Distinct As Boolean
    Public Top As Expr
    Public TopPercent As Boolean
    Public Items As New List(Of SelectItem)
    Public IntoTable As List(Of String)
    Public From As New List(Of TableSource)
    Public Where As Expr
    Public GroupBy As New List(Of Expr)
    Public Having As Expr
End Class

Public Class SelectItem
    Public Value As Expr
    Public [Alias] As String
    ''' <summary>SELECT @v = expr</summary>
    Public AssignVar As String
End Class

Public Class OrderItem
    Public Value As Expr
    Public Desc As Boolean
End Class

Public MustInherit Class TableSource
End Class

Public Class NamedTable
    Inherits TableSource
    Public Parts As List(Of String)
    Public [Alias] As String
    Public ReadOnly Property Name As String
        Get
            Return Parts(Parts.Count - 1)
        End Get
    End Property
End Class

Public Class DerivedTable
    Inherits TableSource
    Public Query As QueryExpr
    Public [Alias] As String
End Class

Public Class JoinSource
    Inherits TableSource
    Public Left As TableSource
    Public Right As TableSource
    ''' <summary>INNER, LEFT, RIGHT, FULL or CROSS</summary>
    Public JoinType As String
    Public OnExpr As Expr
End Class

Public Class ParenSource
    Inherits TableSource
    Public Inner As TableSource
End Class

' ---------------- statements ----------------
Public MustInherit Class Statement
    Public Line As Integer
End Class

Public Class SelectStatement
    Inherits Statement
    Public Query As QueryExpr
End Class

Public Class InsertStatement
    Inherits Statement
    Public Table As List(Of String)
    Public Columns As List(Of String)
    Public Rows As List(Of List(Of Expr))
    Public Query As QueryExpr
    Public DefaultValues As Boolean
End Class

Public Class UpdateStatement
    Inherits Statement
    Public Target As List(Of String)
    Public SetColumns As New List(Of List(Of String))
    Public SetValues As New List(Of Expr)
    Public From As New List(Of TableSource)
    Public Where As Expr
End Class

Public Class DeleteStatement
    Inherits Statement
    Public Table As List(Of String)
    Public From As New List(Of TableSource)
    Public Where As Expr
End Class

Public Class ColumnDefinition
    Public Name As String
    Public Type As TsqlType
    Public Nullable As Boolean? = Nothing
    Public Identity As Boolean
    Public Seed As Long = 1
    Public Increment As Long = 1
    Public DefaultExpr As Expr
    Public DefaultText As String
    Public DefaultName As String
    Public PrimaryKey As Boolean
    Public PrimaryKeyName As String
    Public PrimaryKeyClustered As Boolean = True
    Public Unique As Boolean
    Public UniqueName As String
    ''' <summary>Column-level CHECK constraints: (name or Nothing, "(expression)").</summary>
    Public Checks As New List(Of Tuple(Of String, String))
End Class

Public Class ConstraintDefinition
    ''' <summary>PRIMARY KEY, UNIQUE, FOREIGN KEY, CHECK, DEFAULT</summary>
    Public Kind As String
    Public Name As String
    Public Columns As New List(Of String)
    Public Clustered As Boolean?
    Public RefTable As String
    Public RefColumns As New List(Of String)
    Public CheckText As String
    Public DefaultExpr As Expr
    Public DefaultText As String
    Public ForColumn As String
End Class

Public Class CreateTableStatement
    Inherits Statement
    Public Table As List(Of String)
    Public Columns As New List(Of ColumnDefinition)
    Public Constraints As New List(Of ConstraintDefinition)
End Class

Public Class AlterTableStatement
    Inherits Statement
    Public Table As List(Of String)
    ''' <summary>ADD, ALTER COLUMN, DROP COLUMN, DROP CONSTRAINT, NOCHECK</summary>
    Public Action As String
    Public AddColumns As New List(Of ColumnDefinition)
    Public AddConstraints As New List(Of ConstraintDefinition)
    Public AlterColumn As ColumnDefinition
    Public DropNames As New List(Of String)
    Public IfExists As Boolean
End Class

Public Class DropStatement
    Inherits Statement
    ''' <summary>TABLE, VIEW, INDEX, DATABASE</summary>
    Public Kind As String
    Public Names As New List(Of List(Of String))
    Public IndexTables As New List(Of List(Of String))
    Public IfExists As Boolean
End Class

Public Class TruncateStatement
    Inherits Statement
    Public Table As List(Of String)
End Class

Public Class CreateIndexStatement
    Inherits Statement
    Public Name As String
    Public Table As List(Of String)
    Public Columns As New List(Of String)
    Public Unique As Boolean
    Public Clustered As Boolean
End Class

Public Class CreateViewStatement
    Inherits Statement
    Public Name As List(Of String)
    Public Query As QueryExpr
    Public Text As String
    Public ColumnNames As List(Of String)
End Class

Public Class CreateDatabaseStatement
    Inherits Statement
    Public Name As String
End Class

Public Class AlterDatabaseStatement
    Inherits Statement
    Public Name As String
End Class

Public Class UseStatement
    Inherits Statement
    Public Name As String
End Class

Public Class SetOptionStatement
    Inherits Statement
    Public Options As New List(Of String)
    Public Value As String
    Public Table As List(Of String)
End Class

Public Class SetVariableStatement
    Inherits Statement
    Public Name As String
    Public Op As String
    Public Value As Expr
End Class

Public Class DeclareStatement
    Inherits Statement
    Public Names As New List(Of String)
    Public Types As New List(Of TsqlType)
    Public Values As New List(Of Expr)
End Class

Public Class TransactionStatement
    Inherits Statement
    ''' <summary>BEGIN, COMMIT, ROLLBACK, SAVE</summary>
    Public Action As String
    Public Name As String
End Class

Public Class IfStatement
    Inherits Statement
    Public Condition As Expr
    Public ThenPart As Statement
    Public ElsePart As Statement
End Class

Public Class BlockStatement
    Inherits Statement
    Public Body As New List(Of Statement)
End Class

Public Class PrintStatement
    Inherits Statement
    Public Value As Expr
End Class

Public Class ExecStatement
    Inherits Statement
    Public Name As List(Of String)
    Public Args As New List(Of Expr)
    Public ArgNames As New List(Of String)
End Class

Public Class ReturnStatement
    Inherits Statement
End Class
