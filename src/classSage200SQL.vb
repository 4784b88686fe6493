' Fetches the serial numbers for a stock code from the Sage 200 SQL database into a DataTable,
' using the shared CONN_SAGE200 connection. FetchSerialNumbers first calls
' OpenSQLConnection_Sage200, which replaces any existing connection with a newly opened one. Once
' the connection is open, OnInfoMessage is attached, so informational messages from the server,
' such as trigger output, are appended to SQL_Print_Messages.
Imports System.Data.SqlClient
Public Class classSage200SQL
    Public Function OpenSQLConnection_Sage200() As Boolean

        Try
            ' An earlier connection is closed and dropped, so each call works on a newly opened
            ' connection.
            If Not IsNothing(CONN_SAGE200) Then
                If CONN_SAGE200.State = ConnectionState.Open Then
                    CONN_SAGE200.Close()
                End If
                CONN_SAGE200 = Nothing
            End If

            CONN_SAGE200 = New SqlConnection(CONNECTIONSTRING_SAGE200)

            CONN_SAGE200.Open()

            If CONN_SAGE200.State = ConnectionState.Open Then
                OpenSQLConnection_Sage200 = True
                ' Now listen to info messages from SQL, in order to detect SQL Server Triggers
                AddHandler CONN_SAGE200.InfoMessage, AddressOf OnInfoMessage
            Else
                OpenSQLConnection_Sage200 = False
            End If

        Catch ex As Exception
            OpenSQLConnection_Sage200 = False
            Call ErrorHandler_GeneralException(ex, "OpenSQLConnection_Sage200")
            ' Clearing the field lets later code use IsNothing to tell that no connection exists.
            CONN_SAGE200 = Nothing
        End Try

    End Function

    Private Sub OnInfoMessage(sender As Object, args As SqlClient.SqlInfoMessageEventArgs)
        ' SQL Server trigger will throw these
        Dim str As String

        For Each e As SqlError In args.Errors
            str = e.Message
            ' Line feeds are stripped and then carriage returns become CRLF, so "a\r\nb" stays
            ' "a\r\nb" while a bare "a\nb" becomes "ab".
            str = str.Replace(vbLf, "")
            str = str.Replace(vbCr, vbCrLf)
            SQL_Print_Messages += str
        Next
    End Sub


    Public Function FetchSerialNumbers(inStockCode As String) As DataTable

        Dim ssq As SqlClient.SqlCommand
        Dim SqlDA As SqlClient.SqlDataAdapter
        ' Starting with an empty table means an empty table, not Nothing, is returned when the
        ' connection fails or the fill throws.
        Dim SerialTable As DataTable = New DataTable

        Try

            'Check/Open connection to sql DB
            If OpenSQLConnection_Sage200() = True Then

                SerialTable = New DataTable("Serials")


                '1) Get serial numbers.
                ssq = New SqlClient.SqlCommand
                ssq.Connection = CONN_SAGE200
                ssq.CommandType = CommandType.StoredProcedure
                ssq.CommandText = "BL_Sage200_Fetch_SerialNumbers"
                ssq.Parameters.AddWithValue("@Stock_Code", inStockCode)
                SqlDA = New SqlClient.SqlDataAdapter(ssq)
                SqlDA.Fill(SerialTable)
                ssq.Dispose()
                SqlDA.Dispose()
                ssq = Nothing
                SqlDA = Nothing

            Else
                'Could not open DB connection
                Exit Try
            End If


        Catch pEx As Exception
            'Process Error Exception

        End Try

        ' Both the failed-open exit and the swallowed exception fall through to this close.
        If Not IsNothing(CONN_SAGE200) Then
            CONN_SAGE200.Close()
        End If

        Return SerialTable

    End Function


End Class
