' Stand-in for System.Data.Sql.SqlDataSourceEnumerator, whose GetDataSources Mono leaves
' unimplemented; it is compiled into the program under the same full name. It asks the SQL Server
' Browser on this machine's loopback (SQL Server Resolution Protocol: CLNT_UCAST_EX on UDP port
' 1434) and lists each instance of its answer.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Namespace Global.System.Data.Sql

    Public NotInheritable Class SqlDataSourceEnumerator

        Public Shared ReadOnly Property Instance() As SqlDataSourceEnumerator
            Get
                Return New SqlDataSourceEnumerator
            End Get
        End Property

        Public Function GetDataSources() As DataTable
            Dim oTable As New DataTable("SqlDataSources")
            For Each sColumn As String In New String() {"ServerName", "InstanceName", "IsClustered", "Version"}
                oTable.Columns.Add(sColumn, GetType(String))
            Next

            Dim aAnswer As Byte()
            Using oClient As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
                oClient.Client.ReceiveTimeout = 1000
                oClient.Send(New Byte() {3}, 1, New IPEndPoint(IPAddress.Loopback, 1434))
                Try
                    aAnswer = oClient.Receive(Nothing)
                Catch ex As SocketException
                    Return oTable
                End Try
            End Using

            ' SVR_RESP: 0x05 and a two-byte length, then "key;value;...;;" for each instance.
            For Each sInstance As String In Encoding.ASCII.GetString(aAnswer, 3, aAnswer.Length - 3).Split(New String() {";;"}, StringSplitOptions.RemoveEmptyEntries)
                Dim aParts As String() = sInstance.Split(";"c)
                Dim oRow As DataRow = oTable.NewRow()
                For i As Integer = 0 To aParts.Length - 2 Step 2
                    If oTable.Columns.Contains(aParts(i)) Then oRow(aParts(i)) = aParts(i + 1)
                Next
                oTable.Rows.Add(oRow)
            Next
            Return oTable
        End Function

    End Class

End Namespace
