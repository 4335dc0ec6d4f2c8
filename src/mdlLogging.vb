Option Explicit On
Imports System.IO
Imports System.Text

Module mdlLogging
    'These are used to decide where to log errors to
    Private Const LOG_EXCEPTION_DATABASE As Boolean = True
    Private Const LOG_EXCEPTION_FILE As Boolean = True
    Private Const LOG_EXCEPTION_EVENTLOG As Boolean = True
    Private Const LOG_EXCEPTION_USER As Boolean = True

    ''' <summary>
    ''' Sends details about a given exception to various places
    ''' in an attempt to let us find out what went wrong
    ''' </summary>
    ''' <param name="ex">The exception to report on</param>
    Public Sub ExceptionHandler(ByVal ex As System.Exception)
        'This function writes out the error to the 4 possible locations
        'NOTE: User can cancel the program at this point.

        Dim strError As String = CompileExceptionReport(ex)

        LogToDatabase(strError)
        LogToFile(strError)
        LogToEventLog(strError)
        LogToUser(strError)
    End Sub

    ''' <summary>
    ''' Works our the exception report which will be used to log errors
    ''' </summary>
    ''' <param name="ex">The caught exception</param>
    ''' <returns>String containing the exception report</returns>
    ''' <remarks>Will output the exception report, plus any inner exceptions</remarks>
    Private Function CompileExceptionReport(ByVal ex As Exception) As String
        Dim e As New StringBuilder
        e.AppendLine("Exception in " & ex.TargetSite.DeclaringType.FullName & "." & ex.TargetSite.Name)
        e.AppendLine("Exception: " & ex.GetType.ToString() & "(""" & ex.Message & """)")
        e.AppendLine("Assembley: " & ex.TargetSite.DeclaringType.AssemblyQualifiedName)
        Dim InnerEx As Exception = ex.InnerException
        While Not (InnerEx Is Nothing)
            e.AppendLine("Inner Exception: " & InnerEx.GetType.ToString() & "(""" & InnerEx.Message & """)")
            InnerEx = InnerEx.InnerException
        End While
        e.AppendLine("Stack Trace:")
        e.AppendLine(ex.StackTrace)

        Return e.ToString

    End Function

    ''' <summary>
    ''' Logs the exception to the database
    ''' </summary>
    ''' <param name="strErrorText">The string to log</param>
    Private Sub LogToDatabase(ByVal strErrorText As String)
        'This functions logs the error to a database table

        Try
            clsDbxErrorLogging.Insert(strErrorText, Now, g_strLoggedInUsername)
        Catch ex As Exception
            'Eat the exception when logging to the database
            'We don't want to throw another exception
            ' after all, we are trying to send information
            ' about an exception!
        End Try

    End Sub

    Private Sub LogToFile(ByVal strErrorText As String)
        'This functions logs the error to a text file in the directory
        'where the application is stored on the user's machine.
        'The file is errorlog.txt

        Dim fi As New System.IO.FileInfo(System.Windows.Forms.Application.ExecutablePath)
        Dim strFilename As String = System.IO.Path.Combine(fi.DirectoryName, "errorlog.txt")

        Try
            Using writer As New StreamWriter(strFilename, True)
                writer.WriteLine("--------------------------------------------")
                writer.WriteLine("Timestamp: " & Now())
                writer.WriteLine("")
                writer.WriteLine(strErrorText)
                writer.Close()
            End Using
        Catch ex As Exception
            'Eat the exception when logging to the file.
            'The folder may not be writable.
        End Try

    End Sub

    Private Sub LogToEventLog(ByVal strErrorText As String)
        Try
            'This function logs the error to the Application Log
            If Not System.Diagnostics.EventLog.SourceExists(System.Windows.Forms.Application.ProductName) Then
                System.Diagnostics.EventLog.CreateEventSource(System.Windows.Forms.Application.ProductName, "Application")
            End If

            System.Diagnostics.EventLog.WriteEntry(System.Windows.Forms.Application.ProductName, strErrorText, System.Diagnostics.EventLogEntryType.Error)

        Catch ex As Exception
            'Eat the exception when logging to the Event Log.
            'Chances are that it was a permision problem anyway.
        End Try

    End Sub

    ''' <summary>
    ''' Writes a log message and allow the user to quit the program if desired
    ''' </summary>
    ''' <param name="strErrorText">The message to log</param>
    Private Sub LogToUser(ByVal strErrorText As String)
        'This function displays the error to the user and then gives the
        'option of quiting the program or not.

        Dim iAns As Integer

        iAns = MsgBox("An application error has occured!" & vbCrLf & _
                    "Press Ok to continue or Cancel to close." & vbCrLf & vbCrLf & _
                    "Error information:" & vbCrLf & strErrorText, _
                    vbCritical + vbOKCancel, _
                    "Application Error!")

        If iAns = vbCancel Then
            End

        End If

    End Sub
End Module
