' Holds application-wide state as module-level variables: the database connection string, the
' logged-in user's details, the report and logo file names, the email template IDs and the BCC
' settings. It also defines a FormMode enum and small helpers that convert between DBNull, Nothing
' and .NET values when reading or writing data.
Imports System.Data.SqlClient

Public Module mdlDeclarations

#Region " Declarations "

    Public Enum FormMode
        Insert = 0
        Edit = 1
        [Select] = 2
    End Enum

    Public g_strConnectionString As String
    Public g_strLoggedInFullname As String
    Public g_strLoggedInUsername As String
    Public g_lngLoggedInUserID As Long
    Public g_intLoggedInUserPrivLevel As Integer

    Public g_strQuoteReportFileName As String = "rptQuotePreview.rpt"
    Public g_strCompanyLogoFilePath As String = "Company Logo.png"
    Public g_intEmailTemplateID As Integer = 0
    Public g_strEmailTemplateName As String = ""
    Public g_intEmailFollowupTemplateID As Integer = 0
    Public g_strEmailFollowupTemplateName As String = ""
    Public g_blnEnableBCCEmail As Boolean = False
    Public g_strBCCEmailAddress As String = ""


#End Region

#Region " Function Procedures "

    ''' <summary>
    ''' DBNull becomes Nothing; any other value, including Nothing, is returned unchanged.
    ''' </summary>
    Public Function DBNullToNothing(ByVal objValue As Object) As Object

        If TypeOf objValue Is DBNull Then
            Return Nothing
        Else
            Return objValue
        End If

    End Function

    ''' <summary>
    ''' Both Nothing and DBNull give an empty Nullable. Any other value is cast to T, and a value
    ''' that cannot be cast to T throws.
    ''' </summary>
    Public Function ObjectToDataNullable(Of T As Structure)(ByVal objValue As Object) As Nullable(Of T)

        If objValue Is Nothing OrElse TypeOf objValue Is DBNull Then
            Return Nothing
        Else
            Return CType(objValue, T)
        End If

    End Function

    ''' <summary>
    ''' Callers can then read Length or concatenate without first checking for Nothing.
    ''' </summary>
    Public Function NothingToEmptyString(ByVal strValue As String) As String

        If strValue Is Nothing Then
            Return String.Empty
        Else
            Return strValue
        End If

    End Function


#End Region

End Module
