' Appends each given line to a fixed log file, creating the file if it is missing.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.IO

Public Class clsLog

    Private Const LOG_FILE As String = "C:\Temp\CyrofenQuotationManager.log"

    Public Shared Sub WriteLog(ByVal strLine As String)

        ' Throws if the folder does not exist; no exception is caught here.
        Using fs As New FileStream(LOG_FILE, FileMode.Append, FileAccess.Write)
            Using sr As New StreamWriter(fs)
                sr.WriteLine(strLine)
            End Using
        End Using
    End Sub

End Class
