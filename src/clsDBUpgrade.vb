' Applies the configured upgrade definition to the database at the shared connection string.
Option Explicit On
Option Strict On
Option Infer Off

Public Class clsDBUpgrade


    Public Shared Sub CheckDatabaseVersion()

        Try

            Dim dbUpgrade As UpgradeDatabase = GetUpgradeDatabase()
            DoUpgradeDatabase(g_strConnectionString, dbUpgrade)

        Catch ex As Exception

            ' Keeps only the original exception's type name and message; no inner exception is
            ' attached.
            Throw New Exception("Failed to check/upgrade database. " & vbNewLine & vbNewLine & "Exception: " & ex.GetType().ToString() & vbNewLine & "Message: " & ex.Message)

        End Try

    End Sub

End Class
