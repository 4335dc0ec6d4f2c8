''' <summary>
''' Log-in dialog. DoLogin checks a user against xUsers/xPrivileges and, on success, sets the
''' g_*LoggedIn* globals. At start (blnLogout False) the remembered user name is filled in and
''' Cancel ends the program; after a logout (blnLogout True) the remembered log-in is forgotten and
''' Cancel keeps the current session.
''' </summary>
Public Class frmLogin

    Private m_blnLogout As Boolean

    Public Sub New(ByVal blnLogout As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        m_blnLogout = blnLogout

    End Sub

    ''' <summary>
    ''' Returns True and sets the logged-in globals when the name and password belong to an active
    ''' user. Otherwise returns False and shows why in the dialog.
    ''' </summary>
    Public Function DoLogin(ByVal strUserName As String, ByVal strPassword As String) As Boolean

        lblMessage.Text = ""
        Try
            Dim drLogon As DataRow = FindLogon(strUserName, strPassword, True)
            If drLogon Is Nothing Then
                If FindLogon(strUserName, strPassword, False) IsNot Nothing Then
                    lblMessage.Text = "This user is not active."
                Else
                    lblMessage.Text = "The user name or password is wrong."
                End If
                Return False
            End If

            g_lngLoggedInUserID = CLng(drLogon("UserID"))
            g_strLoggedInUsername = CStr(drLogon("UserName"))
            g_intLoggedInUserPrivLevel = CInt(drLogon("PrivilegeLevel"))
            g_strLoggedInFullname = GetFullName(g_lngLoggedInUserID, g_strLoggedInUsername)
            Return True

        Catch ex As Exception
            lblMessage.Text = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The log-on query compares with the database's collation; the password must also match
    ''' exactly.
    ''' </summary>
    Private Shared Function FindLogon(ByVal strUserName As String, ByVal strPassword As String, ByVal blnIsActive As Boolean) As DataRow

        For Each drRow As DataRow In clsDbxUsers.GetLogon(strUserName, strPassword, blnIsActive).Rows
            If String.Equals(CStr(drRow("UserPassword")), strPassword, StringComparison.Ordinal) Then Return drRow
        Next
        Return Nothing

    End Function

    ''' <summary>
    ''' The name of the contact linked to the user in qUserContact, else the user name.
    ''' </summary>
    Private Shared Function GetFullName(ByVal lngUserID As Long, ByVal strUserName As String) As String

        Dim drUserContact As clsDbqUserContact.clsDrqUserContact = clsDbqUserContact.GetDataRow(clsDbqUserContact.ParamUserID(lngUserID))
        If drUserContact IsNot Nothing Then
            Dim drContact As clsDbxContacts.clsDrxContacts = clsDbxContacts.GetDataRow(drUserContact.ContactID)
            If drContact IsNot Nothing Then
                Dim strFullName As String = (NothingToEmptyString(DBNullToNothing(drContact("ContactFirstName"))) & " " & NothingToEmptyString(DBNullToNothing(drContact("ContactLastName")))).Trim
                If strFullName <> "" Then Return strFullName
            End If
        End If
        Return strUserName

    End Function

#Region "Form Events"

    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If m_blnLogout Then
            ' A user who logged out is not logged back in automatically at the next start.
            If g_AppSettings.LoggedInRememberMe OrElse g_AppSettings.LoggedInPassword <> "" Then
                g_AppSettings.LoggedInPassword = ""
                g_AppSettings.LoggedInRememberMe = False
                g_AppSettings.SaveSettings()
            End If
            btnCancel.Text = "Cancel"
        Else
            txtUserName.Text = g_AppSettings.LoggedInUserName
            chkRememberMe.Checked = g_AppSettings.LoggedInRememberMe
            btnCancel.Text = "Exit"
        End If

    End Sub

    Private Sub frmLogin_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        If txtUserName.Text = "" Then
            txtUserName.Focus()
        Else
            txtPassword.Focus()
        End If

    End Sub

#End Region

#Region "Control Events"

    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click

        If DoLogin(txtUserName.Text, txtPassword.Text) Then
            If chkRememberMe.Checked Then
                g_AppSettings.LoggedInUserName = g_strLoggedInUsername
                g_AppSettings.LoggedInPassword = New clsSecurity().DESEncryptString(txtPassword.Text)
                g_AppSettings.LoggedInRememberMe = True
            Else
                g_AppSettings.LoggedInUserName = ""
                g_AppSettings.LoggedInPassword = ""
                g_AppSettings.LoggedInRememberMe = False
            End If
            g_AppSettings.SaveSettings()
            DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            txtPassword.Focus()
            txtPassword.SelectAll()
        End If

    End Sub

#End Region

End Class
