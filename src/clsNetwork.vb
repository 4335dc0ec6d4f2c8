Imports System
Imports System.Net
Imports System.Net.Sockets
Imports System.Net.NetworkInformation

#Region "IP Address"
Public Class clsNetwork

    Public Shared Function GetIPAddresses(ByVal strServerName As String) As DataSet
        Dim strIP As String
        Dim strSplit() As String
        Dim dsIP As DataSet

        Dim tblIP As New DataTable
        Dim colIP As New DataColumn
        Dim drvIP As DataRow

        colIP.DataType = System.Type.GetType("System.String")
        colIP.ColumnName = "IP Address"
        tblIP.Columns.Add(colIP)

        strIP = System.Net.Dns.GetHostAddresses(strServerName)(0).ToString
        strSplit = Split(strIP, ".")

        If My.Computer.Network.Ping(strIP, 200) Then
            For idx As Integer = 1 To 255
                strIP = strSplit(0) & "." & strSplit(1) & "." & strSplit(2) & "." & idx
                If My.Computer.Network.Ping(strIP, 500) Then
                    drvIP = tblIP.NewRow
                    drvIP.Item("IP Address") = strIP
                    tblIP.Rows.Add(drvIP)
                End If
            Next
            dsIP = New DataSet
            dsIP.Tables.Add(tblIP)
        Else
            dsIP = Nothing
        End If

        Return dsIP
    End Function
End Class
#End Region
