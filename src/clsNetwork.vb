Imports System.IO.Ports

Public Class clsNetwork
    ''' <summary>
    ''' Returns Nothing if the host name cannot be read, because the exception is swallowed and
    ''' strHostName stays unassigned.
    ''' </summary>
    Public Shared Function GetMachineName() As String
        Dim strHostName As String
        Try
            strHostName = System.Net.Dns.GetHostName
        Catch ex As Exception

        End Try
        Return strHostName
    End Function
    Public Shared Function GetMachineIPAddress() As String
        Dim strHostName As String
        Dim strIPAddress As String
        Dim strIPNumber As String = ""
        Dim i As Integer
        Dim j As Integer
        Dim blnFound As Boolean
        Dim strReturnString As String = ""
        Dim addresses() As System.Net.IPAddress
        blnFound = False
        Try
            strHostName = System.Net.Dns.GetHostName
            addresses = System.Net.Dns.GetHostAddresses(strHostName)

            'Get the first valid IP address
            For i = 0 To addresses.Length - 1
                strIPNumber = addresses(i).ToString
                strIPNumber = Replace(strIPNumber, ".", "")
                blnFound = True
                For j = 0 To strIPNumber.Length - 1
                    If Not IsNumeric(Mid(strIPNumber, j + 1, 1)) Then
                        blnFound = False
                        Exit For
                    End If
                Next
                If blnFound Then
                    Exit For
                End If
            Next

            ' Reuses index i from the loop. When no address qualifies, i is past the end, the
            ' lookup throws, and an empty string is returned.
            strIPAddress = System.Net.Dns.GetHostAddresses(strHostName)(i).ToString()
            strReturnString = strIPAddress
        Catch ex As Exception

        End Try
        Return strReturnString
    End Function
    Public Shared Function GetIPAddresses(ByVal strServerName As String) As DataSet
        Dim dsIPAddress As DataSet
        'Create data table
        Dim dt As New DataTable
        Dim dc As DataColumn
        Dim dr As DataRow
        Dim strCurrentIP As String
        Dim strTemp() As String
        Dim i As Integer
        'setup the schema
        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "IP Address"
        dt.Columns.Add(dc)

        strCurrentIP = Array.Find(System.Net.Dns.GetHostAddresses(strServerName), Function(ip) ip.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork).ToString()
        strTemp = Split(strCurrentIP, ".")

        ' A 200 ms ping to the server's first IPv4 address decides whether to scan at all. With no
        ' reply the result is Nothing, not an empty DataSet.
        If My.Computer.Network.Ping(strCurrentIP, 200) Then
            For i = 1 To 255
                strCurrentIP = strTemp(0) & "." & strTemp(1) & "." & strTemp(2) & "." & i
                If My.Computer.Network.Ping(strCurrentIP, 500) Then
                    dr = dt.NewRow
                    dr.Item("IP Address") = strCurrentIP
                    dt.Rows.Add(dr)
                End If
            Next
            dsIPAddress = New DataSet
            dsIPAddress.Tables.Add(dt)
        Else
            dsIPAddress = Nothing
        End If

        Return dsIPAddress
    End Function
End Class
