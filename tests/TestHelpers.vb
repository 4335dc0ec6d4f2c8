' Helpers the test classes share: a scalar query on a database of the SQL Server stand-in, a unique name for
' rows a test adds, every control of a form, and the settings file the program uses.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms

Friend Module TestHelpers

    Friend Function Scalar(ByVal strConnection As String, ByVal strSql As String, ByVal ParamArray aspParams() As SqlParameter) As Object
        Using scConnection As New SqlConnection(strConnection)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Return scCommand.ExecuteScalar()
            End Using
        End Using
    End Function

    Friend Function Unique(ByVal strPrefix As String) As String
        Return strPrefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Friend Iterator Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        For Each child As Control In parent.Controls
            Yield child
            For Each grandChild In AllControls(child)
                Yield grandChild
            Next
        Next
    End Function

    ''' <summary>The settings file the program uses, asked of clsSettings itself.</summary>
    Friend Function SettingsFilePath() As String
        Return CStr(GetType(clsSettings).GetProperty("SettingsFile", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing, Nothing))
    End Function

End Module
