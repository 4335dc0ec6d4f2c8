' Helpers the test classes share: a scalar query on a database of the SQL Server stand-in, a unique name for
' rows a test adds, every control of a form, the settings file the program uses, and the answer to a message box.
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

    ''' <summary>Answers the next message box with this caption by clicking its button, as the user does.</summary>
    Friend Function AnswerMessageBox(ByVal strCaption As String, ByVal strButton As String) As Timer
        Dim tmrAnswer As New Timer With {.Interval = 200}
        AddHandler tmrAnswer.Tick,
            Sub()
                For Each frmOpen As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If frmOpen.Text <> strCaption Then Continue For
                    Dim btnAnswer = AllControls(frmOpen).OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = strButton)
                    If btnAnswer IsNot Nothing Then
                        tmrAnswer.Stop()
                        btnAnswer.PerformClick()
                        Return
                    End If
                Next
            End Sub
        tmrAnswer.Start()
        Return tmrAnswer
    End Function

End Module
