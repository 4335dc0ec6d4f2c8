Option Explicit On
Option Infer Off

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection


Public Class clsMethods


    '' Purpose :- To return the current application path
    ''
    '' Inputs  :- None
    '' Outputs :- String Value
    ''
    '' Notes   :- None
    ''
    Public Shared Function GetAppPath() As String
        ' This is the folder of the file holding this assembly, not the current working directory.
        Return New FileInfo(Assembly.GetExecutingAssembly().Location).DirectoryName
    End Function


    '' Purpose :- To build the database connection string
    ''
    '' Inputs  :- True is using windows account
    ''         :- Server name
    ''         :- Database name
    ''
    ''         :- Following only need to be specified if using UserID/Pwd
    ''         :- Username
    ''         :- Userpwd
    ''
    '' Outputs :- The connection string, or an empty string when server or database is missing
    ''
    '' Notes   :- None
    ''
    Public Shared Function BuildConnectionString(ByVal blnUseWindowAuth As Boolean, ByVal strServerName As String,
                                                 ByVal strDBName As String, ByVal strConnectionTimeout As String, Optional ByVal strUsername As String = "", Optional ByVal strUserPass As String = "")

        Dim strConnString As String = ""
        ' And evaluates both sides. An empty server or database name gives "", and Nothing for
        ' either throws.
        If strServerName.Length > 0 And strDBName.Length > 0 Then

            If blnUseWindowAuth = True Then
                strConnString = "Data Source=" + strServerName + "; Initial Catalog=" + strDBName + "; Integrated Security=true;Connection Timeout=" + strConnectionTimeout
            Else

                ' Values go into the string exactly as given, with no quoting or escaping.
                strConnString = "Data Source=" + strServerName + "; Initial Catalog=" + strDBName + "; User ID=" + strUsername + "; Password=" + strUserPass + ";Connection Timeout=" + strConnectionTimeout

            End If

        End If
        Return strConnString

    End Function


    '' Purpose :- To build the database ODBC connection string
    ''
    '' Inputs  :- ODBC DSN
    ''         :- UserName
    ''         :- User Password
    ''
    '' Outputs :- The ODBC connection string
    ''
    '' Notes   :- None
    ''
    Public Shared Function BuildODBCConnectionString(ByVal strDSN As String,
                                                 ByVal strUserID As String, ByVal strUserPass As String)
        Return "DSN=" + strDSN + "; Uid=" + strUserID + "; Pwd=" + strUserPass

    End Function

    '' Purpose :- Replace common character subs in database entries
    ''
    '' Inputs  :- String to be encoded
    '' Outputs :- String containing replaced characters.
    ''
    '' Notes   :- None
    ''
    Public Shared Function EncodeEntry(ByVal strEntry As String) As String
        ' The & must be replaced first. Otherwise the ampersands added by later replacements would
        ' be encoded again, e.g. "<" would become "&amp;lt;".
        Return strEntry.Replace("&", "&amp;").Replace("""", "&quot;").Replace("'", "&apos;").Replace("<", "&lt;").Replace(">", "&gt;")
    End Function

    '' Purpose :- Writes a line to a specific text file,
    ''
    '' Inputs  :- 'strCSVContent' a string containing the contents of the CSV
    ''         :- 'strDestinationFilePath' the destination to write the file to 
    ''         :- 'blnAppend' value indicating whether or not to append the content to
    ''             the file or overwrite the file
    ''
    ''          
    '' Outputs :- None
    ''
    '' Notes   :- None
    ''
    Public Shared Sub WriteToFile(ByVal strCSVContent As String,
                                  ByVal strDestinationFilePath As String,
                                  ByVal blnAppend As Boolean)

        ' Write the string to a file.
        Using file As StreamWriter = New StreamWriter(strDestinationFilePath, blnAppend)


            file.Write(strCSVContent)

            file.Dispose()
            file.Close()
        End Using


    End Sub

    ''' <summary>
    ''' The result is widened to Decimal. Text that is not a whole Int32 gives 0, e.g. "42" -&gt; 42
    ''' but "1.5" -&gt; 0.
    ''' </summary>
    Public Shared Function ParseInteger(strValue As Object) As Decimal

        Dim output As Integer = 0
        Try
            If Integer.TryParse(strValue, output) Then
                Return output
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Any parse failure returns 0, so a real zero and bad input look the same to callers.
    ''' </summary>
    Public Shared Function ParseLong(strValue As Object) As Long

        Try
            Return Long.Parse(strValue)
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' -1 means no rounding. Rounding is away from zero at the midpoint: 2.5 with 0 places -&gt; 3,
    ''' and -2.5 -&gt; -3.
    ''' </summary>
    Public Shared Function ParseDecimal(strValue As Object, Optional intDecimalPlaces As Integer = -1) As Decimal

        Dim output As Decimal = 0

        Try

            output = Decimal.Parse(strValue)

            If intDecimalPlaces <> -1 Then
                output = Math.Round(output, intDecimalPlaces, MidpointRounding.AwayFromZero)
            End If

        Catch ex As Exception
            ' Any parse or rounding failure gives 0.
            output = 0
        End Try

        Return CDec(output)

    End Function

    Public Shared Function ParseBoolean(strValue As Object) As Boolean

        ' Only a boxed Boolean keeps its value. The text "True", Nothing, or 1 all give False.
        If TypeOf strValue Is Boolean Then
            Return CBool(strValue)
        Else
            Return False
        End If

    End Function

    Public Shared Function ParseDate(strValue As Object) As Date

        Try

            Return Date.Parse(strValue)
        Catch ex As Exception
            ' Unparsable input gives the current time, which callers cannot tell apart from a real
            ' date.
            Return Date.Now
        End Try

    End Function

    Public Shared Sub DeleteOldReportFiles()

        Dim strTempPath As String
        strTempPath = System.IO.Path.GetTempPath

        Dim dir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(strTempPath)
        ' Only *.rpt files directly in the temp folder are matched. Subfolders are not searched.
        For Each filePDF As System.IO.FileInfo In dir.GetFiles("*.rpt")
            Try
                ' A file that is locked or in use is left in place, and the loop moves on.
                System.IO.File.Delete(filePDF.FullName)
            Catch ex As Exception
            End Try
        Next

    End Sub

End Class
