''' <summary>
''' Data access for the application's SQL Server database. Each method turns one request from the
''' rest of the program into stored-procedure calls or inline SQL, run over the single shared
''' connection CONN. Every public method follows the same cycle: OpenSQLConnection closes any
''' previous CONN and opens a new one from CONNECTION_SQL, the method builds and runs its commands,
''' and the connection is closed again before returning, so calls must not overlap or nest. Read
''' methods return DataTables, arrays or a single string, while the Write and Save methods send
''' values, many of them read straight from ffrmSettings controls, and map empty text and cleared
''' options to NULL or "N". Most failures are caught inside each method and show only as a default
''' return value, while server info messages collect in SQL_Print_Messages and the shared
''' EncryptedByteArray field carries encrypted bytes between the password and one-way methods.
''' </summary>
Public Class ClassSQL

    ''' <summary>
    ''' Replaces the shared CONN with a newly opened connection and returns True only when its State
    ''' reads Open afterwards. Any earlier connection is closed and dropped first, so each caller
    ''' starts on a fresh connection, and anything still using the old one loses it. On an exception
    ''' the error is reported through ErrorHandler_GeneralException, CONN is set to Nothing and
    ''' False is returned. The callers then skip their work, and their closing IsNothing(CONN) check
    ''' keeps them from touching the missing connection.
    ''' </summary>
    Function OpenSQLConnection() As Boolean
        Try
            If Not IsNothing(CONN) Then
                ' Only an open connection needs closing; in any other state the old reference is
                ' simply dropped before the new one is created.
                If CONN.State = ConnectionState.Open Then CONN.Close()
                CONN = Nothing
            End If

            CONN = New SqlClient.SqlConnection(CONNECTION_SQL)
            ' Open throws on a bad connection string or an unreachable server, and that lands in
            ' the Catch below rather than in the Else branch.
            CONN.Open()

            If CONN.State = ConnectionState.Open Then
                OpenSQLConnection = True
                ' The handler is attached to each new connection object only after it has opened,
                ' so every connection made here sends its informational messages to OnInfoMessage
                ' for as long as it lives.
                AddHandler CONN.InfoMessage, New SqlClient.SqlInfoMessageEventHandler(AddressOf OnInfoMessage)
            Else ' NO SQL CONNECTION
                OpenSQLConnection = False
            End If

        Catch ex As Exception
            OpenSQLConnection = False
            ErrorHandler_GeneralException(ex, "OpenSQLConnection")
            ' Clearing CONN here lets every caller's final IsNothing(CONN) test skip the Close
            ' after a failed open.
            CONN = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Collects the text of every informational message the server sends on the connection, such as
    ''' PRINT output, into the shared SQL_Print_Messages string, one SqlError at a time in the order
    ''' received. Nothing in this class clears that string, so messages from successive commands
    ''' keep adding to it.
    ''' </summary>
    Private Sub OnInfoMessage(ByVal sender As Object, ByVal args As SqlClient.SqlInfoMessageEventArgs)
        Dim err As SqlClient.SqlError
        Dim strTemp As String

        For Each err In args.Errors
            strTemp = err.Message

            ' Line feeds are removed first and carriage returns are then widened to CR LF. A
            ' message ending "Done" & vbCrLf becomes "Done" & vbCr and then "Done" & vbCrLf again,
            ' so normal line ends survive. A lone line feed disappears: "a" & vbLf & "b" becomes
            ' "ab".
            strTemp = strTemp.Replace(vbLf, "")
            strTemp = strTemp.Replace(vbCr, vbCrLf)

            ' Messages are appended with no separator, so two messages "x" and "y" that carry no
            ' trailing line break end up as "xy".
            SQL_Print_Messages &= strTemp
        Next
    End Sub

#Region "FUNCTIONS"

#Region "DATA TABLES"

    ''' <summary>
    ''' Loads one result set, chosen by inAction, into a DataTable whose TableName is the enum
    ''' member's name, so SQLFetchTable.Users gives a table called "Users". Only the optional
    ''' arguments the chosen case reads are sent, and the rest are ignored. A table is returned on
    ''' every path: an empty, unnamed one if the connection cannot be opened, and whatever was built
    ''' before the failure if a later step throws, with the error reported through
    ''' ErrorHandler_GeneralException.
    ''' </summary>
    Function Fetch(ByVal inAction As SQLFetchTable, Optional ByVal inStockCode As String = "", Optional ByVal inOrderRouteID As Integer = -1, Optional ByVal inPIN As String = "", Optional ByVal inListID As Integer = -1, Optional ByVal inStockTakeID As Integer = -1, Optional ByVal inLocationID As String = "", Optional ByVal inLotNo As String = "", Optional ByVal inWarehouse As String = "") As DataTable
        Dim bolOpen As Boolean
        '-----------------------------------------
        Dim cmd As SqlClient.SqlCommand
        Dim adapter As SqlClient.SqlDataAdapter
        ' Starting with an empty table means a failed connection still returns a table without
        ' columns rather than Nothing, so callers can bind the result without a null check.
        Dim dt As New DataTable
        Dim Column As DataColumn
        '-----------------------------------------

        Try
            bolOpen = OpenSQLConnection()

            If bolOpen Then
                ' The placeholder is replaced so the result carries the fetch kind as its name.
                dt = New DataTable(inAction.ToString)
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                ' Stored procedure is the default type. Each case that runs inline SELECT text
                ' switches CommandType to Text itself, so a new text case must do the same, or the
                ' server will look for a procedure named after the SQL.
                cmd.CommandType = Data.CommandType.StoredProcedure


                Select Case inAction
                    Case SQLFetchTable.Settings
                        ' Only the settings rows whose RecType is 'TC' are returned.
                        cmd.CommandText = "SELECT * FROM Settings WHERE RecType = 'TC'"
                        cmd.CommandType = Data.CommandType.Text

                    Case SQLFetchTable.OrderRoutes
                        cmd.CommandText = "SELECT * FROM OrderRoute"
                        cmd.CommandType = Data.CommandType.Text

                    Case SQLFetchTable.Barcodes_Sage200_AllProducts
                        cmd.CommandText = "Sage200_Fetch_AllProducts"

                    Case SQLFetchTable.Barcodes_Sage200_ProductProperties
                        cmd.CommandText = "Sage200_Fetch_Barcodes"
                        ' Every per-product case sends inStockCode as @Stock_Code. With the
                        ' default "" the procedure receives an empty code, not NULL.
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)

                    Case SQLFetchTable.Locations_Sage200_List
                        cmd.CommandText = "Sage200_Fetch_Locations"
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)

                    Case SQLFetchTable.Locations_Sage200_Lots
                        cmd.CommandText = "Sage200_Fetch_LotsInStock"
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)

                    Case SQLFetchTable.TraceableItems
                        cmd.CommandText = "Sage200_Fetch_TraceableItems"
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)

                    Case SQLFetchTable.TraceableItemMovements
                        cmd.CommandText = "Sage200_Fetch_TraceableItemMovements"
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)
                        ' Movements are narrowed to one lot of one product, so this case needs
                        ' both inStockCode and inLotNo.
                        cmd.Parameters.AddWithValue("@LotNo", inLotNo)

                    Case SQLFetchTable.Barcodes_Sage200_Distinct_UnitOfStorage
                        cmd.CommandText = "Sage200_Select_Barcodes_Distinct_UnitOfStorage"

                    Case SQLFetchTable.Users
                        cmd.CommandText = "SELECT * FROM Users ORDER BY UserID"
                        cmd.CommandType = Data.CommandType.Text

                    Case SQLFetchTable.OrderRoute_Products
                        ' The route ID is an Integer written straight into the SQL text, so
                        ' inOrderRouteID 12 produces "... WHERE OrderRouteID = 12". Left at the
                        ' default -1, the query asks for route -1 and normally finds nothing.
                        cmd.CommandText = "SELECT * FROM OrderRoute_Products WHERE OrderRouteID = " & inOrderRouteID
                        cmd.CommandType = Data.CommandType.Text

                    Case SQLFetchTable.ProductProperties
                        cmd.CommandText = "Sage200_Fetch_ProductProperties"
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)

                    Case SQLFetchTable.Packs
                        cmd.CommandText = "Sage200_Fetch_Packs"
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)

                    Case SQLFetchTable.User
                        ' The query matches the PIN and keeps only rows whose AccountDisabled
                        ' holds some value other than 'Y'. Under SQL comparison rules a NULL in
                        ' that column also fails the <> test.
                        cmd.CommandText = "SELECT * FROM Users WHERE PIN = @PIN AND AccountDisabled <> 'Y'"
                        cmd.Parameters.AddWithValue("@PIN", inPIN)
                        cmd.CommandType = Data.CommandType.Text

                    Case SQLFetchTable.Perpetual_AllProducts
                        ' These list-wide procedures take no arguments, so every optional value
                        ' passed to Fetch is ignored for them.
                        cmd.CommandText = "Sage200_Fetch_AllStockListProducts"

                    Case SQLFetchTable.StockTake
                        cmd.CommandText = "Sage200_Fetch_StockTake_Headers"

                    Case SQLFetchTable.StockTake_Review
                        cmd.CommandText = "Sage200_Fetch_StockTake_Review"
                        ' Review rows are keyed by both the stock take and the list, so both IDs
                        ' must be passed; an ID left at -1 is sent as -1.
                        cmd.Parameters.AddWithValue("@StockTakeID", inStockTakeID)
                        cmd.Parameters.AddWithValue("@ListID", inListID)

                    Case SQLFetchTable.StockTake_SN_Review
                        cmd.CommandText = "Sage200_Fetch_StockTake_Serials_Review"
                        cmd.Parameters.AddWithValue("@StockTakeID", inStockTakeID)
                        cmd.Parameters.AddWithValue("@ListID", inListID)

                    Case SQLFetchTable.StockTakeLists_BuilderRows
                        cmd.CommandText = "Sage200_Fetch_StockListBuilder"

                    Case SQLFetchTable.StockTakeLists_BuilderGroupRows
                        cmd.CommandText = "Sage200_Fetch_StockListBuilder_GroupNames"

                    Case SQLFetchTable.StockTakeLists
                        cmd.CommandText = "Sage200_Fetch_StockTakeList"
                        ' The list-based cases from here on send only inListID, and with its
                        ' default of -1 they ask for list -1.
                        cmd.Parameters.AddWithValue("@ListID", inListID)

                    Case SQLFetchTable.StockTakePreview
                        cmd.CommandText = "Sage200_Fetch_StockTake_Preview"
                        cmd.Parameters.AddWithValue("@ListID", inListID)

                    Case SQLFetchTable.StockTakePreview_SN
                        cmd.CommandText = "Sage200_Fetch_StockTake_Serials_Preview"
                        cmd.Parameters.AddWithValue("@ListID", inListID)

                    Case SQLFetchTable.StockTakePreview_LotNo
                        cmd.CommandText = "Sage200_Fetch_StockTake_Batches_Preview"
                        cmd.Parameters.AddWithValue("@ListID", inListID)

                    Case SQLFetchTable.StockTakeLists_UnCountedProducts_Stock_Cat
                        cmd.CommandText = "Sage200_Select_StockTake_Distinct_Stock_Cat"
                        cmd.Parameters.AddWithValue("@ListID", inListID)

                    Case SQLFetchTable.StockTakeLists_UnCountedProducts_Dept_Number
                        cmd.CommandText = "Sage200_Select_StockTake_Distinct_Dept_Number"
                        cmd.Parameters.AddWithValue("@ListID", inListID)

                    Case SQLFetchTable.StockTakeLists_UnCountedProducts_Purchase_Ref
                        cmd.CommandText = "Sage200_Select_StockTake_Distinct_Purchase_Ref"
                        cmd.Parameters.AddWithValue("@ListID", inListID)

                    Case SQLFetchTable.StockTakeLists_UnCountedProducts_Location
                        cmd.CommandText = "Sage200_Select_StockTake_Distinct_SageLocation"
                        cmd.Parameters.AddWithValue("@ListID", inListID)

                    Case SQLFetchTable.SOP_ActiveOrders_All
                        cmd.CommandText = "Sage200_Fetch_SOP_List"
                        ' This case fills seven status slots, @Status1 to @Status7, with status
                        ' codes sent as text. The trailing notes give the meaning of each code.
                        cmd.Parameters.AddWithValue("@Status1", "0") '0 Quote.
                        cmd.Parameters.AddWithValue("@Status2", "1") '1 Active.
                        cmd.Parameters.AddWithValue("@Status3", "2") '2 In Progress.
                        cmd.Parameters.AddWithValue("@Status4", "4") '4 Part Despatched.
                        cmd.Parameters.AddWithValue("@Status5", "5") '5 On Stop.
                        cmd.Parameters.AddWithValue("@Status6", "6") '6 Awaiting Invoicing.
                        cmd.Parameters.AddWithValue("@Status7", "7") '7 Awaiting Payment.

                    Case SQLFetchTable.SOP_ActiveOrders_Awaiting
                        cmd.CommandText = "Sage200_Fetch_SOP_List"
                        ' Only four slots are added here. Slots that are not added are not sent at
                        ' all, so their values come from the procedure's own parameter defaults.
                        cmd.Parameters.AddWithValue("@Status2", "1") '1 Active.
                        cmd.Parameters.AddWithValue("@Status3", "2") '2 In Progress.
                        cmd.Parameters.AddWithValue("@Status5", "5") '5 On Stop.
                        cmd.Parameters.AddWithValue("@Status6", "6") '6 Awaiting Invoicing.

                    Case SQLFetchTable.SOP_ActiveOrders_Delivered
                        cmd.CommandText = "Sage200_Fetch_SOP_List"
                        ' The slot name carries no meaning of its own: status "4" goes into
                        ' @Status2 here, next to "5" and "6".
                        cmd.Parameters.AddWithValue("@Status2", "4") '4 Part Despatched.
                        cmd.Parameters.AddWithValue("@Status5", "5") '5 On Stop.
                        cmd.Parameters.AddWithValue("@Status6", "6") '6 Awaiting Invoicing.

                    Case SQLFetchTable.SOP_ActiveOrders_Routed
                        cmd.CommandText = "Sage200_Fetch_SOP_List_Routed"
                        cmd.Parameters.AddWithValue("@OrderRouteID", inOrderRouteID)
                        ' The SOP mode comes from the shared CURRENTUSERID_SOPMODE value, so
                        ' whatever it holds when Fetch runs shapes the routed list.
                        cmd.Parameters.AddWithValue("@SOPMode", CURRENTUSERID_SOPMODE)

                    Case SQLFetchTable.Barcodes_TradeCentre_AllProducts

                    Case SQLFetchTable.Stock_TradeCentre_AllProducts

                    Case SQLFetchTable.Locations_TradeCentre_AllLocations

                    Case SQLFetchTable.SalesReps
                        cmd.CommandType = Data.CommandType.Text
                        cmd.CommandText = "SELECT * FROM SalesReps"

                    Case SQLFetchTable.CrystalDefaultPrinters
                        cmd.CommandType = Data.CommandType.Text
                        cmd.CommandText = "SELECT * FROM CrystalDefaultPrinters"

                    Case SQLFetchTable.TaskScheduler
                        cmd.CommandType = Data.CommandType.Text
                        ' Adds a display column that joins TaskID and Description with ' - ',
                        ' returned next to every stored column.
                        cmd.CommandText = "SELECT *, TaskID + ' - ' + Description as 'TaskIDAndDescription' FROM TaskScheduler"

                    Case SQLFetchTable.StockTakeLists_UnCountedProducts_Locations
                        cmd.CommandText = "Sage200_Fetch_StockTake_Review_Locations"
                        cmd.Parameters.AddWithValue("@StockTakeID", inStockTakeID)
                        cmd.Parameters.AddWithValue("@ListID", inListID)

                    Case SQLFetchTable.Stock_TransitLocation
                        cmd.CommandText = "Sage200_Fetch_Stock_TransitLocation"
                        ' The transit location is sent as given; the default "" is passed as an
                        ' empty string.
                        cmd.Parameters.AddWithValue("@LocationID", inLocationID)

                    Case SQLFetchTable.Stock_TransitLocationList
                        cmd.CommandText = "Sage200_Fetch_Stock_TransitLocationList"

                    Case SQLFetchTable.StockActivity
                        cmd.CommandText = "Sage200_Fetch_StockActivity"
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)
                        cmd.Parameters.AddWithValue("@LocationID", inLocationID)

                    Case SQLFetchTable.Locations_KeyLookup
                        cmd.CommandText = "Sage200_Search_Location"
                        ' Searches one warehouse for a location ID, and both values are sent
                        ' exactly as given, empty strings included.
                        cmd.Parameters.AddWithValue("@Warehouse", inWarehouse)
                        cmd.Parameters.AddWithValue("@LocationID", inLocationID)

                    Case SQLFetchTable.PrintQueue
                        cmd.CommandText = "Sage200_Fetch_PrintQueue"

                    Case SQLFetchTable.Warehouses
                        cmd.CommandText = "Sage200_Fetch_Warehouses"
                        cmd.CommandType = Data.CommandType.StoredProcedure

                End Select

                ' Fill finds CONN already open and leaves it open afterwards, so the connection is
                ' closed only once, after the Try block.
                adapter = New SqlClient.SqlDataAdapter(cmd)
                adapter.Fill(dt)
                ' The command and adapter are released as soon as the rows are in the table, and
                ' the DataTable keeps its rows without them.
                cmd.Dispose()
                adapter.Dispose()
                cmd = Nothing
                adapter = Nothing

                ' Every successfully filled table gets two extra nullable text columns,
                ' FlagToDelete and FlagChanged, which exist only in memory. SavePacks, for one,
                ' skips rows whose FlagToDelete is "Y". A result set that already had a column of
                ' either name would make Add throw here.
                Column = New DataColumn("FlagToDelete")
                Column.DataType = Type.GetType("System.String")
                Column.AllowDBNull = True
                dt.Columns.Add(Column)

                Column = New DataColumn("FlagChanged")
                Column.DataType = Type.GetType("System.String")
                Column.AllowDBNull = True
                dt.Columns.Add(Column)

                ' The users grid ticks Admin and Disabled. Mono's check-box cells show and give only
                ' Booleans (not a TrueValue/FalseValue), so both are held as Booleans, their "Y"/"N"
                ' kept under IsAdminYN and AccountDisabledYN; WriteUsers stores them as "Y"/"N" again.
                If inAction = SQLFetchTable.Users Then
                    For Each name As String In {"IsAdmin", "AccountDisabled"}
                        ' The rename keeps the stored "Y"/"N" text in its original column under
                        ' the new name. A Boolean column then takes the old name, so code reading
                        ' row("IsAdmin") gets True or False. The False default applies to rows
                        ' added later, such as a new user entered in the grid.
                        dt.Columns(name).ColumnName &= "YN"
                        dt.Columns.Add(name, GetType(Boolean)).DefaultValue = False
                        For Each row As DataRow In dt.Rows
                            ' Each row's Boolean is taken from the renamed text column, and
                            ' ConvertToBoolean decides how values such as "Y", "N" or DBNull map.
                            row(name) = ConvertToBoolean(row(name & "YN"))
                        Next
                    Next
                    ' AcceptChanges marks every row Unchanged, so the values written during the
                    ' conversion do not count as edits, and RowState then shows only real user
                    ' changes.
                    dt.AcceptChanges()
                End If

            Else
                'NO CONNECTION
            End If

        Catch ex As Exception
            ' The error is reported but not rethrown, so the caller still receives a table. After
            ' a failed Fill that table lacks the two flag columns.
            ErrorHandler_GeneralException(ex, "Fetch")
        End Try

        ' This runs on every path, including after an exception, because the Catch above reports
        ' the error without rethrowing it.
        If Not IsNothing(CONN) Then CONN.Close()
        Return dt
    End Function

    ''' <summary>
    ''' Runs any SQL text or stored-procedure name from the caller and returns all of its rows in a
    ''' DataTable named "Items". It returns Nothing when the connection cannot be opened. An
    ''' exception during Fill is swallowed and the table is returned as far as it got, often empty,
    ''' so an empty table does not prove that the query found nothing. Unlike Fetch it adds no flag
    ''' columns and no parameters, so every value must already be part of inSQL.
    ''' </summary>
    Function GetSQLTable_DataTable(ByVal inSQL As String, ByVal inCommandType As CommandType) As DataTable
        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        Dim adapter As SqlClient.SqlDataAdapter
        Dim dt As New DataTable("Items")

        Try

            'OPEN SQL CONNECTION
            bolOpen = OpenSQLConnection()

            If bolOpen Then
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandText = inSQL
                cmd.CommandType = inCommandType

                adapter = New SqlClient.SqlDataAdapter(cmd)
                ' Fill leaves the already-open CONN open, and it is closed after the Try block on
                ' every path.
                adapter.Fill(dt)
                cmd.Dispose()
                adapter.Dispose()
                cmd = Nothing
                adapter = Nothing
            Else
                ' Nothing, rather than an empty table, is the only sign of a connection failure,
                ' so callers must test for it before using the result.
                dt = Nothing
            End If

        Catch ex As Exception
        End Try

        If Not IsNothing(CONN) Then
            CONN.Close()
        End If

        Return dt
    End Function

#End Region

#Region "STRING ARRAY"

    ''' <summary>
    ''' Runs the given SQL and returns the first column of every row as a String array, in row
    ''' order. A connection failure returns Nothing, and an empty result returns a zero-length
    ''' array. An exception while reading, such as a NULL or non-text value that GetString cannot
    ''' convert, is swallowed, and the values read before it are returned.
    ''' </summary>
    Function GetSQLTable_StringArray(ByVal inSQL As String, ByVal inCommandType As CommandType) As String()
        Dim strList As New ArrayList
        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Try
            bolOpen = OpenSQLConnection()

            If bolOpen Then
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandText = inSQL
                cmd.CommandType = inCommandType

                ' CloseConnection ties CONN to the reader: closing the reader below also closes
                ' the connection. The later CONN.Close then finds it already closed, which
                ' SqlConnection allows.
                dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                While dr.Read
                    ' Only column 0 is read, and any further columns in the query are ignored.
                    strList.Add(dr.GetString(0))
                End While

                dr.Close()
                dr.Dispose()

                cmd.Dispose() : cmd = Nothing
                dr = Nothing

            Else
                ' Nothing here is what tells the caller that the connection failed, as opposed to
                ' an empty result.
                strList = Nothing
            End If

        Catch ex As Exception
        End Try

        If Not IsNothing(CONN) Then CONN.Close()
        If Not IsNothing(strList) Then
            ' VB arrays are declared by upper bound, so Count - 1 gives exactly Count slots. Three
            ' rows give _array(2), with indexes 0 to 2, and zero rows give _array(-1), an empty
            ' array.
            Dim _array(strList.Count - 1) As String
            strList.CopyTo(_array)
            GetSQLTable_StringArray = _array
        Else
            GetSQLTable_StringArray = Nothing
        End If
    End Function

#End Region

#Region "DATE ARRAY"

    ''' <summary>
    ''' Works like GetSQLTable_StringArray but reads column 0 with GetDateTime, so that column must
    ''' hold a date or time type. A NULL or another type throws inside the Try, and the dates read
    ''' up to that point are returned. Nothing means the connection failed, and an empty array means
    ''' no rows.
    ''' </summary>
    Function GetSQLTable_DateArray(ByVal inSQL As String, ByVal inCommandType As CommandType) As Date()
        Dim dateList As New ArrayList
        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Try
            bolOpen = OpenSQLConnection()

            If bolOpen Then
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandText = inSQL
                cmd.CommandType = inCommandType

                ' As in the string version, closing the reader also closes CONN.
                dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                While dr.Read
                    dateList.Add(dr.GetDateTime(0))
                End While

                dr.Close()
                dr.Dispose()

                cmd.Dispose() : cmd = Nothing
                dr = Nothing

            Else
                dateList = Nothing
            End If
        Catch ex As Exception

        End Try

        If Not IsNothing(CONN) Then CONN.Close()
        If Not IsNothing(dateList) Then
            ' Count - 1 is the upper bound, so two dates fill _array(0) and _array(1).
            Dim _array(dateList.Count - 1) As Date
            dateList.CopyTo(_array)
            GetSQLTable_DateArray = _array
        Else
            GetSQLTable_DateArray = Nothing
        End If
    End Function

#End Region

#Region "STRING SQL"

    ''' <summary>
    ''' Returns one scalar value as a String for a named lookup. inStoredProcedure works as a key
    ''' that picks a case, and most cases replace the command with their own SQL text. Only the
    ''' optional arguments a case uses are sent, and counts come back as text, for example "3". The
    ''' result is Nothing when the connection fails, the key matches no case or the query finds no
    ''' row. It is "" when any step throws, so callers should treat both Nothing and "" as no
    ''' answer.
    ''' </summary>
    Function GetSQLString(ByVal inStoredProcedure As String,
                          Optional ByVal inBarcode As String = "",
                          Optional ByVal inSageUserID As String = "",
                          Optional ByVal inStockTakeID As Integer = -1,
                          Optional ByVal inStockCode As String = "",
                          Optional ByVal inReportName As String = "",
                          Optional ByVal inStockTakeName As String = "",
                          Optional ByVal inWarehouse As String = "",
                          Optional ByVal inSerialNumber As String = "") As String

        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        Dim SageCrypto As ClassDESCrypto
        '-----------------------------------
        Dim EncryptedString As String
        '-----------------------------------
        Dim ascii As System.Text.ASCIIEncoding
        '-----------------------------------

        Try
            bolOpen = OpenSQLConnection()

            If bolOpen Then
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandType = CommandType.StoredProcedure
                ' The key doubles as the default command text and type, so a key without its own
                ' text, such as "ValidateSerialNumber", runs a stored procedure of that same name.
                cmd.CommandText = inStoredProcedure

                ' Inside the With block the ".X" and "cmd.X" forms refer to the same command, and
                ' the cases mix both.
                With cmd
                    Select Case inStoredProcedure
                        Case "Sage200_Barcodes_Duplicates"
                            cmd.CommandText = "SELECT Count(Barcode) FROM Sage_Barcodes_Duplicates"
                            cmd.CommandType = CommandType.Text
                            ' ExecuteScalar returns the first column of the first row as an
                            ' Object. Assigning it to the String result converts it, so a count of
                            ' 3 becomes "3".
                            GetSQLString = cmd.ExecuteScalar

                        Case "CompanyName"
                            .CommandText = "SELECT CompanyName FROM Company"
                            .CommandType = CommandType.Text
                            GetSQLString = cmd.ExecuteScalar

                        Case "AdminCount"
                            ' The query counts users whose IsAdmin holds any value at all.
                            ' WriteUsers stores "Y" for admins and NULL otherwise, so with data
                            ' written that way this is the number of admins.
                            .CommandText = "SELECT Count(UserID) as 'AdminCount' FROM Users WHERE IsAdmin IS NOT NULL"
                            .CommandType = CommandType.Text
                            GetSQLString = cmd.ExecuteScalar

                        Case "Validate New Barcode"
                            ' Returns the stock code that owns inBarcode, or Nothing when the
                            ' barcode is unknown. The "ValidateBarcode" key below runs the same
                            ' query.
                            .CommandText = "SELECT Stock_Code FROM Barcodes WHERE Barcode = @Barcode"
                            .Parameters.AddWithValue("@Barcode", inBarcode)
                            .CommandType = CommandType.Text
                            GetSQLString = .ExecuteScalar

                        Case "SagePassword"
                            ' Reverses WriteSagePassword for the record type passed in
                            ' inSageUserID. The stored bytes are decoded as ASCII text, and that
                            ' text is decrypted with the same key string WriteSagePassword
                            ' encrypts with.
                            SageCrypto = New ClassDESCrypto

                            cmd.CommandText = "SELECT Admin_Value FROM Admin WHERE RecType = @RecType"
                            cmd.Parameters.AddWithValue("@RecType", inSageUserID)
                            cmd.CommandType = CommandType.Text
                            ' The bytes are held in the shared EncryptedByteArray field rather
                            ' than a local. WriteSagePassword and WriteOneWay assign the same
                            ' field.
                            EncryptedByteArray = cmd.ExecuteScalar

                            ' With no matching row ExecuteScalar gives Nothing and the empty Else
                            ' leaves the result at Nothing, so to the caller a missing password
                            ' looks the same as a failed connection.
                            If Not IsNothing(EncryptedByteArray) Then
                                ascii = New System.Text.ASCIIEncoding
                                EncryptedString = ascii.GetString(EncryptedByteArray)
                                GetSQLString = SageCrypto.TripleDESDecode(EncryptedString, "LINK")
                            Else
                            End If

                            SageCrypto = Nothing


                        Case "Sage200_ValidateStockTakeComplete"
                            cmd.CommandText = "Sage200_ValidateStockTakeComplete"
                            cmd.Parameters.AddWithValue("@StockTakeID", inStockTakeID)
                            ' The validation procedures return their answer as one value, which
                            ' reaches the caller as text.
                            GetSQLString = cmd.ExecuteScalar()

                        Case "Sage200_ValidateNewPerpetualStockTake"
                            cmd.CommandText = "Sage200_ValidateNewPerpetualStockTake"
                            ' This check takes no arguments, so every optional value is ignored.
                            GetSQLString = cmd.ExecuteScalar()

                        Case "Sage200_ValidateStockTakeName"
                            cmd.CommandText = "Sage200_ValidateStockTakeName"
                            cmd.Parameters.AddWithValue("@StockTakeName", inStockTakeName)
                            GetSQLString = cmd.ExecuteScalar()

                        Case "Sage200_Search_Products"
                            cmd.CommandText = "Sage200_Search_Products"
                            cmd.Parameters.AddWithValue("@Barcode", inBarcode)
                            cmd.Parameters.AddWithValue("@Warehouse", inWarehouse)
                            ' The location is fixed at "ROOT", and only the barcode and warehouse
                            ' change between calls.
                            cmd.Parameters.AddWithValue("@LocationID", "ROOT")
                            GetSQLString = cmd.ExecuteScalar()

                        Case "ValidateBarcode"
                            .CommandText = "SELECT Stock_Code FROM Barcodes WHERE Barcode = @Barcode"
                            .Parameters.AddWithValue("@Barcode", inBarcode)
                            .CommandType = CommandType.Text
                            GetSQLString = cmd.ExecuteScalar()

                        Case "ValidateSerialNumber"
                            ' This case sets no command text of its own, so the procedure run is
                            ' the one named by the key.
                            cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)
                            cmd.Parameters.AddWithValue("@Serial_Number", inSerialNumber)
                            GetSQLString = cmd.ExecuteScalar()

                        Case "Admin Label Printer"
                            ' Takes the label folder of the first enabled user in UserID order.
                            ' When no user qualifies, the result is Nothing.
                            cmd.CommandText = "SELECT TOP 1 BarTenderLabels_FolderName FROM Users WHERE AccountDisabled <> 'Y' ORDER BY UserID"
                            cmd.CommandType = CommandType.Text
                            GetSQLString = cmd.ExecuteScalar

                        Case "CrystalDefaultPrinter"
                            cmd.CommandText = "SELECT DefaultPrinter FROM CrystalDefaultPrinters WHERE ReportName = @ReportName"
                            ' Looks up the default printer that WriteCrystalDefaultPrinters stored
                            ' for one report name. A report with no entry returns Nothing.
                            cmd.Parameters.AddWithValue("@ReportName", inReportName)
                            cmd.CommandType = CommandType.Text
                            GetSQLString = cmd.ExecuteScalar()

                        Case "TaskSchedulerIsInstaller"
                            ' Returns the number of scheduled tasks as text, which is "0" when
                            ' there are none.
                            cmd.CommandText = "select COUNT(TaskID) from TaskScheduler"
                            cmd.CommandType = CommandType.Text
                            GetSQLString = cmd.ExecuteScalar()
                        ' An unknown key runs nothing and leaves the result at Nothing.
                        Case Else

                    End Select


                    ' Only the command needs disposing here, because the connection itself is
                    ' closed after the Try block on every path.
                    cmd.Dispose()
                    cmd = Nothing


                End With
            Else
                ' no sql connection
            End If

        Catch ex As Exception
            ' Any exception, including a NULL value that the String conversion rejects, turns into
            ' an empty result.
            GetSQLString = ""
        End Try

        If Not IsNothing(CONN) Then CONN.Close()
    End Function

#End Region

#Region "UPDATES"

#Region "BARCODES"

    ''' <summary>
    ''' Inserts, updates, deletes or relabels one barcode row, chosen by inAction and keyed on
    ''' inBarcode. Insert is the only action that sends inStockCode. Update changes quantity, set,
    ''' unit of storage and source for an existing barcode, and Update_Label changes only the label.
    ''' Nothing is reported back: the affected-row count stays local and exceptions are swallowed,
    ''' so the caller cannot tell whether the write happened.
    ''' </summary>
    Sub WriteBarcodes(ByVal inAction As SQLAction, _
                      ByVal inBarcode As String, _
             Optional ByVal inStockCode As String = "", _
             Optional ByVal inQtyDefault As Double = 0, _
             Optional ByVal inQtySet As String = "", _
             Optional ByVal inUnitOfStorage As Object = Nothing, _
             Optional ByVal inSource As String = "", _
             Optional ByVal inBarcode_Label As String = "")

        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        Dim intRecordsAffected As Integer
        '-----------------------------------------


        Try
            bolOpen = OpenSQLConnection()

            If bolOpen Then

                Select Case inAction
                    Case SQLAction.Insert
                        'Sage200_Insert_Barcode
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.CommandText = "Sage200_Insert_Barcode"
                        cmd.Parameters.AddWithValue("@Barcode", inBarcode)
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)
                        cmd.Parameters.AddWithValue("@Qty_Default", inQtyDefault)
                        cmd.Parameters.AddWithValue("@Qty_Set", inQtySet)

                        ' inUnitOfStorage is declared as Object so that a grid cell value can be
                        ' passed straight in. DBNull and an empty string both become a NULL unit
                        ' of storage, and any other value is sent as given.
                        If Not IsDBNull(inUnitOfStorage) Then
                            If inUnitOfStorage <> "" Then
                                cmd.Parameters.AddWithValue("@Unit_Of_Storage", inUnitOfStorage)
                            Else
                                cmd.Parameters.AddWithValue("@Unit_Of_Storage", DBNull.Value)
                            End If
                        Else
                            cmd.Parameters.AddWithValue("@Unit_Of_Storage", DBNull.Value)
                        End If

                        cmd.Parameters.AddWithValue("@Source", inSource)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.Update
                        'Sage200_Update_Barcode
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.CommandText = "Sage200_Update_Barcode"
                        cmd.Parameters.AddWithValue("@Barcode", inBarcode)
                        cmd.Parameters.AddWithValue("@Qty_Default", inQtyDefault)
                        cmd.Parameters.AddWithValue("@Qty_Set", inQtySet)

                        ' The same NULL rule as Insert applies, so clearing the unit of storage in
                        ' an update stores NULL rather than an empty string.
                        If Not IsDBNull(inUnitOfStorage) Then
                            If inUnitOfStorage <> "" Then
                                cmd.Parameters.AddWithValue("@Unit_Of_Storage", inUnitOfStorage)
                            Else
                                cmd.Parameters.AddWithValue("@Unit_Of_Storage", DBNull.Value)
                            End If
                        Else
                            cmd.Parameters.AddWithValue("@Unit_Of_Storage", DBNull.Value)
                        End If

                        cmd.Parameters.AddWithValue("@Source", inSource)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.Delete
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandType = Data.CommandType.Text
                        ' The delete is keyed on the barcode alone, so every row with that barcode
                        ' goes, whatever its stock code.
                        cmd.CommandText = "DELETE FROM Barcodes WHERE Barcode = @Barcode"
                        cmd.Parameters.AddWithValue("@Barcode", inBarcode)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.Update_Label
                        'Sage200_Update_Barcode_Label
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Update_Barcode_Label"
                        cmd.CommandType = CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@Barcode", inBarcode)

                        ' An empty label is stored as NULL, which clears the barcode's label.
                        If inBarcode_Label <> "" Then
                            cmd.Parameters.AddWithValue("@Barcode_Label", inBarcode_Label)
                        Else
                            cmd.Parameters.AddWithValue("@Barcode_Label", DBNull.Value)
                        End If

                        intRecordsAffected = cmd.ExecuteNonQuery
                End Select

                ' Each action builds its own command, and this single Dispose covers whichever
                ' case ran.
                cmd.Dispose()
                cmd = Nothing
            Else
                ' no sql connection
            End If

        Catch ex As Exception

        End Try

        If Not IsNothing(CONN) Then CONN.Close()
    End Sub

#End Region

#Region "PRODUCT PROPERTIES"

    ''' <summary>
    ''' Writes one product's label, serial, BOM and traceability options in a single
    ''' stored-procedure call keyed on inStockCode. Empty strings and False flags are sent as NULL,
    ''' and ticked flags as "Y", so this method never sends "" or "N" for these options. Nothing is
    ''' returned; failures are swallowed, and the connection is closed afterwards.
    ''' </summary>
    Sub SaveProductProperties( _
            ByVal inStockCode As String, _
            ByVal inShelfLabel As String, _
            ByVal inBarcodeLabel As String, _
            ByVal inSerialLabel As String, _
            ByVal inPOPPrintBarcodeLabel As Boolean, _
            ByVal inSerialScanMode As String, _
            ByVal inSerialGenerated As Boolean, _
            ByVal inBOMPrintBarcodeLabel As Boolean, _
            ByVal inBOM_KitWithOrder As Boolean, _
            ByVal inBOM_PreAssemble As Boolean, _
            ByVal inSerialMinLength As Integer, _
            ByVal inSerialMaxLength As Integer, _
            ByVal inTraceableItem_Mode As String, _
            ByVal inSOP_Picking As String, _
            ByVal inLotNo_SageColumn As String)

        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand

        ' The wait cursor is shown before the connection opens, so a slow open already appears
        ' busy.
        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Dim intRecordsAffected As Integer

            Try
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandText = "Sage200_WriteProductProperties"
                cmd.CommandType = Data.CommandType.StoredProcedure

                cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)

                If inBarcodeLabel <> "" Then
                    cmd.Parameters.AddWithValue("@Barcode_Label", inBarcodeLabel)
                Else
                    cmd.Parameters.AddWithValue("@Barcode_Label", DBNull.Value)
                End If

                If inShelfLabel <> "" Then
                    cmd.Parameters.AddWithValue("@Shelf_Label", inShelfLabel)
                Else
                    cmd.Parameters.AddWithValue("@Shelf_Label", DBNull.Value)
                End If

                If inSerialLabel <> "" Then
                    cmd.Parameters.AddWithValue("@Serial_Label", inSerialLabel)
                Else
                    cmd.Parameters.AddWithValue("@Serial_Label", DBNull.Value)
                End If

                ' A ticked option is stored as "Y" and a cleared one as NULL.
                ' @BOMPrintBarcodeLabel below follows the same rule.
                If inPOPPrintBarcodeLabel Then cmd.Parameters.AddWithValue("@POPPrintBarcodeLabel", "Y") Else cmd.Parameters.AddWithValue("@POPPrintBarcodeLabel", DBNull.Value)

                ' The generate flag is only kept together with a scan mode. With an empty scan
                ' mode both are NULL, even when inSerialGenerated is True.
                If inSerialScanMode <> "" Then
                    cmd.Parameters.AddWithValue("@Serial_ScanMode", inSerialScanMode)
                    If inSerialGenerated Then cmd.Parameters.AddWithValue("@Serial_GenerateMode", "Y") Else cmd.Parameters.AddWithValue("@Serial_GenerateMode", DBNull.Value)
                Else
                    cmd.Parameters.AddWithValue("@Serial_ScanMode", DBNull.Value)
                    cmd.Parameters.AddWithValue("@Serial_GenerateMode", DBNull.Value)
                End If

                If inBOMPrintBarcodeLabel Then cmd.Parameters.AddWithValue("@BOMPrintBarcodeLabel", "Y") Else cmd.Parameters.AddWithValue("@BOMPrintBarcodeLabel", DBNull.Value)

                ' Both BOM options share one column, and KIT WITH ORDER wins when both flags are
                ' True. When neither is set the column is NULL.
                If inBOM_KitWithOrder Then
                    cmd.Parameters.AddWithValue("@BOM_Kitting", "KIT WITH ORDER")
                ElseIf inBOM_PreAssemble Then
                    cmd.Parameters.AddWithValue("@BOM_Kitting", "PREASSEMBLE")
                Else
                    cmd.Parameters.AddWithValue("@BOM_Kitting", DBNull.Value)
                End If

                ' Serial lengths are always sent as numbers, 0 included; there is no NULL for
                ' them.
                cmd.Parameters.AddWithValue("@Serial_MinLength", inSerialMinLength)
                cmd.Parameters.AddWithValue("@Serial_MaxLength", inSerialMaxLength)

                ' The traceability mode and the lot-number column follow the empty-to-NULL rule.
                If inTraceableItem_Mode <> "" Then cmd.Parameters.AddWithValue("@TraceableItem_Mode", inTraceableItem_Mode) Else cmd.Parameters.AddWithValue("@TraceableItem_Mode", DBNull.Value)
                If inLotNo_SageColumn <> "" Then cmd.Parameters.AddWithValue("@LotNo_SageColumn", inLotNo_SageColumn) Else cmd.Parameters.AddWithValue("@LotNo_SageColumn", DBNull.Value)

                intRecordsAffected = cmd.ExecuteNonQuery
            Catch ex As Exception
            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
    End Sub

#End Region

#Region "ADVANCED SETTINGS"

    ''' <summary>
    ''' Saves the general advanced settings by reading each ffrmSettings control directly, so it
    ''' must run while that form holds the values being saved. Combos and boxes are sent as their
    ''' text, empty text often becomes NULL, and options become "Y" or, when cleared, "N" or NULL
    ''' depending on the setting. Returns True only when the procedure's return value is 1; a failed
    ''' connection, an exception or any other return value gives False.
    ''' </summary>
    Function SaveAdvancedSettings() As Boolean
        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        Dim bolResult As Boolean
        '-------------------------------------

        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Dim param As SqlClient.SqlParameter
            Dim iRecordsUpdated As Integer

            Try
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandText = "Sage200_Update_AdvancedSettings"
                cmd.CommandType = Data.CommandType.StoredProcedure

                cmd.Parameters.AddWithValue("@POPIncludeNonAlloc", ffrmSettings.ComboPOPIncludeNonAlloc.Text)
                cmd.Parameters.AddWithValue("@POPQuantityValidated", ffrmSettings.ComboPOPQuantityValidated.Text)

                cmd.Parameters.AddWithValue("@SOPSortOrder", ffrmSettings.ComboSOPSortOrder.Text)
                ' This save always clears the SOP fetch sort order.
                cmd.Parameters.AddWithValue("@SOPFetch_SortOrder", DBNull.Value)

                cmd.Parameters.AddWithValue("@POPFetch_SortOrder", ffrmSettings.ComboPOPFetchSortOrder.Text)

                If ffrmSettings.txtDNote_Filename.Text <> "" Then
                    cmd.Parameters.AddWithValue("@DNote_Filename", ffrmSettings.txtDNote_Filename.Text)
                Else
                    cmd.Parameters.AddWithValue("@DNote_Filename", DBNull.Value)
                End If

                If ffrmSettings.txtGRN_Filename.Text <> "" Then
                    cmd.Parameters.AddWithValue("@GRN_Filename", ffrmSettings.txtGRN_Filename.Text)
                Else
                    cmd.Parameters.AddWithValue("@GRN_Filename", DBNull.Value)
                End If

                ' IsNumeric accepts decimals, and CInt then rounds to a whole number. "2" sends 2,
                ' "2.6" sends 3, and blank or non-numeric text sends 0.
                If IsNumeric(ffrmSettings.txtDNote_NumberOfCopies.Text) Then
                    cmd.Parameters.AddWithValue("@DNote_NumberOfCopies", CInt(ffrmSettings.txtDNote_NumberOfCopies.Text))
                Else
                    cmd.Parameters.AddWithValue("@DNote_NumberOfCopies", 0)
                End If

                If IsNumeric(ffrmSettings.txtGRN_NumberOfCopies.Text) Then
                    cmd.Parameters.AddWithValue("@GRN_NumberOfCopies", CInt(ffrmSettings.txtGRN_NumberOfCopies.Text))
                Else
                    cmd.Parameters.AddWithValue("@GRN_NumberOfCopies", 0)
                End If

                cmd.Parameters.AddWithValue("@SOPAutoPrintShippingLabel", ffrmSettings.ComboSOPAutoPrintShippingLabel.Text)

                ' The serial format is kept only when its box is ticked and the text is not empty;
                ' otherwise NULL is sent.
                If ffrmSettings.CheckBox_SerialFormat.Checked Then
                    If ffrmSettings.txtSerialFormat.Text <> "" Then
                        cmd.Parameters.AddWithValue("@Serial_Format", ffrmSettings.txtSerialFormat.Text)
                    Else
                        cmd.Parameters.AddWithValue("@Serial_Format", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@Serial_Format", DBNull.Value)
                End If

                ' Unlike the format, the concatenated characters are sent as typed when ticked,
                ' even when the text is empty.
                If ffrmSettings.CheckBox_SerialConcatanatedChars.Checked Then
                    cmd.Parameters.AddWithValue("@Serial_ConcatanatedChars", ffrmSettings.txtSerial_ConcatanatedChars.Text)
                Else
                    cmd.Parameters.AddWithValue("@Serial_ConcatanatedChars", DBNull.Value)
                End If

                If ffrmSettings.txtInvoice_Filename.Text <> "" Then
                    cmd.Parameters.AddWithValue("@Invoice_Filename", ffrmSettings.txtInvoice_Filename.Text)
                Else
                    cmd.Parameters.AddWithValue("@Invoice_Filename", DBNull.Value)
                End If

                If IsNumeric(ffrmSettings.txtInvoice_NumberOfCopies.Text) Then
                    cmd.Parameters.AddWithValue("@Invoice_NumberOfCopies", CInt(ffrmSettings.txtInvoice_NumberOfCopies.Text))
                Else
                    cmd.Parameters.AddWithValue("@Invoice_NumberOfCopies", 0)
                End If

                ' The dropdown position picks the stored value: 0 gives NULL, 1 "DNOTE" and 2
                ' "DNOTE AND INVOICE". Any other index, such as -1 with nothing selected, adds no
                ' @VerifyDNote parameter at all.
                Select Case ffrmSettings.ComboSOPVerifyDNote.SelectedIndex
                    Case 0 : cmd.Parameters.AddWithValue("@VerifyDNote", DBNull.Value)
                    Case 1 : cmd.Parameters.AddWithValue("@VerifyDNote", "DNOTE")
                    Case 2 : cmd.Parameters.AddWithValue("@VerifyDNote", "DNOTE AND INVOICE")
                End Select

                If ffrmSettings.optPromptConsignmentRef.Checked Then
                    cmd.Parameters.AddWithValue("@PromptConsignmentRef", "Y")
                Else
                    cmd.Parameters.AddWithValue("@PromptConsignmentRef", "N")
                End If

                If ffrmSettings.ComboPOPShowNotes.Text <> "" Then
                    cmd.Parameters.AddWithValue("@POP_ShowNotes", ffrmSettings.ComboPOPShowNotes.Text)
                Else
                    cmd.Parameters.AddWithValue("@POP_ShowNotes", DBNull.Value)
                End If

                If ffrmSettings.ComboSOPShowNotes.Text <> "" Then
                    cmd.Parameters.AddWithValue("@SOP_ShowNotes", ffrmSettings.ComboSOPShowNotes.Text)
                Else
                    cmd.Parameters.AddWithValue("@SOP_ShowNotes", DBNull.Value)
                End If

                If ffrmSettings.optPromptConsignmentBeforeSavingSOP.Checked Then
                    cmd.Parameters.AddWithValue("@PromptConsignmentBeforeSavingSOP", "Y")
                Else
                    cmd.Parameters.AddWithValue("@PromptConsignmentBeforeSavingSOP", "N")
                End If

                If ffrmSettings.optPromptCourier.Checked Then
                    cmd.Parameters.AddWithValue("@PromptCourier", "Y")
                Else
                    cmd.Parameters.AddWithValue("@PromptCourier", "N")
                End If

                If ffrmSettings.optShowSOPRemaining.Checked Then
                    cmd.Parameters.AddWithValue("@ShowSOPRemaining", "Y")
                Else
                    cmd.Parameters.AddWithValue("@ShowSOPRemaining", "N")
                End If

                If ffrmSettings.optSOPUnAllocateRemaining.Checked Then
                    cmd.Parameters.AddWithValue("@SOP_UnAllocate_Remaining", "Y")
                Else
                    cmd.Parameters.AddWithValue("@SOP_UnAllocate_Remaining", "N")
                End If

                If ffrmSettings.optPromptConsignmentWeight.Checked Then
                    cmd.Parameters.AddWithValue("@PromptConsignmentWeight", "Y")
                Else
                    cmd.Parameters.AddWithValue("@PromptConsignmentWeight", "N")
                End If

                ' One column holds both the switch and the default count. Ticked with a default of
                ' 3 parcels stores 3, ticked with 0 stores "Y", and cleared stores NULL.
                If ffrmSettings.optPromptConsignmentNumberOfParcels.Checked Then
                    If ffrmSettings.txtDefaultNumberOfParcels.Value > 0 Then
                        cmd.Parameters.AddWithValue("@PromptConsignmentNumberOfParcels", ffrmSettings.txtDefaultNumberOfParcels.Value)
                    Else
                        cmd.Parameters.AddWithValue("@PromptConsignmentNumberOfParcels", "Y")
                    End If
                Else
                    cmd.Parameters.AddWithValue("@PromptConsignmentNumberOfParcels", DBNull.Value)
                End If

                If ffrmSettings.optLockSOP.Checked Then
                    cmd.Parameters.AddWithValue("@LockSOP", "Y")
                Else
                    cmd.Parameters.AddWithValue("@LockSOP", "N")
                End If

                If ffrmSettings.optLockPOP.Checked Then
                    cmd.Parameters.AddWithValue("@LockPOP", "Y")
                Else
                    cmd.Parameters.AddWithValue("@LockPOP", "N")
                End If

                If ffrmSettings.optHeldDespatch_UpdateInvoiceDate.Checked Then
                    cmd.Parameters.AddWithValue("@HeldDespatch_UpdateInvoiceDate", "Y")
                Else
                    cmd.Parameters.AddWithValue("@HeldDespatch_UpdateInvoiceDate", "N")
                End If

                If ffrmSettings.opt_PartDeliverRequiresPIN.Checked Then
                    cmd.Parameters.AddWithValue("@SOP_PartDeliverRequiresPIN", "Y")
                Else
                    cmd.Parameters.AddWithValue("@SOP_PartDeliverRequiresPIN", "N")
                End If

                cmd.Parameters.AddWithValue("@POPAllowAddOrderLines", ffrmSettings.ComboPOPAllowAddOrderLines.Text)

                ' This option, like @PromptGRN below, stores NULL rather than "N" when cleared.
                If ffrmSettings.opt_AlwaysHoldDespatchOnSOPsave.Checked Then
                    cmd.Parameters.AddWithValue("@AlwaysHoldDespatchOnSopSave", "Y")
                Else
                    cmd.Parameters.AddWithValue("@AlwaysHoldDespatchOnSopSave", DBNull.Value)
                End If


                ' The GDN invoice-write choice is stored in upper case, and empty text stores
                ' NULL.
                If ffrmSettings.ComboGDN_InvoiceWrite.Text <> "" Then
                    cmd.Parameters.AddWithValue("@GDN_InvoiceWrite", ffrmSettings.ComboGDN_InvoiceWrite.Text.ToUpper)
                Else
                    cmd.Parameters.AddWithValue("@GDN_InvoiceWrite", DBNull.Value)
                End If

                If ffrmSettings.optPromptGRN.Checked Then
                    cmd.Parameters.AddWithValue("@PromptGRN", "Y")
                Else
                    cmd.Parameters.AddWithValue("@PromptGRN", DBNull.Value)
                End If

                ' Both quantity-input modes are sent in upper case and are never NULL; empty text
                ' is sent as "".
                cmd.Parameters.AddWithValue("@POPItem_Qty_Input", ffrmSettings.ComboPOPItemQtyInput.Text.ToUpper)
                cmd.Parameters.AddWithValue("@SOPItem_Qty_Input", ffrmSettings.ComboSOPItemQtyInput.Text.ToUpper)

                ' A ReturnValue parameter receives the procedure's RETURN code once
                ' ExecuteNonQuery completes. It has to be added before the call runs and read
                ' after it.
                param = New SqlClient.SqlParameter("@ReturnValue", SqlDbType.Int)
                param.Direction = ParameterDirection.ReturnValue
                cmd.Parameters.Add(param)

                iRecordsUpdated = cmd.ExecuteNonQuery

                ' Only a return of exactly 1 counts as success; the row count in iRecordsUpdated
                ' plays no part.
                If cmd.Parameters("@ReturnValue").Value = 1 Then bolResult = True Else bolResult = False

            Catch ex As Exception

            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
        Return bolResult
    End Function

    ''' <summary>
    ''' Saves the location-related advanced settings from ffrmSettings. Dropdown positions become
    ''' fixed code words, and options become "Y" or "N". Locations_Label is always cleared. Success
    ''' again means a procedure return value of 1, and a failed connection or any exception gives
    ''' False.
    ''' </summary>
    Function SaveAdvancedSettings_Locations() As Boolean
        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        Dim bolResult As Boolean
        '-------------------------------------

        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Dim param As SqlClient.SqlParameter
            Dim iRecordsUpdated As Integer
            '--------------------------------------------
            'SOP Advanced Settings
            '--------------------------------------------
            Dim intIndex_SOPTray As Integer
            Dim intIndex_SOPJourney As Integer
            Dim intIndex_POPJourney As Integer
            Dim intIndex_SufficientStockLevels As Integer
            Dim intIndex_TraceableItem_QtyDefault As Integer


            Try
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandText = "Sage200_Update_AdvancedSettings_Locations"
                cmd.CommandType = Data.CommandType.StoredProcedure

                cmd.Parameters.AddWithValue("@Locations_Label", DBNull.Value)

                'SOP Advanced Settings
                intIndex_SOPTray = ffrmSettings.ComboSOPTray.SelectedIndex - 1

                ' The tray index is shifted down by one first, so the first dropdown entry maps to
                ' NULL. Position 1 becomes 0, "START", and position 4 becomes 3, "BOXSEQ".
                ' Position 0, and no selection (-1, shifted to -2), fall to NULL.
                Select Case intIndex_SOPTray
                    Case 0 : cmd.Parameters.AddWithValue("@SOP_Tray", "START")
                    Case 1 : cmd.Parameters.AddWithValue("@SOP_Tray", "FINISH")
                    Case 2 : cmd.Parameters.AddWithValue("@SOP_Tray", "USER")
                    Case 3 : cmd.Parameters.AddWithValue("@SOP_Tray", "BOXSEQ")
                    Case Else : cmd.Parameters.AddWithValue("@SOP_Tray", DBNull.Value)
                End Select

                intIndex_SOPJourney = ffrmSettings.ComboSOPJourney.SelectedIndex
                ' Only position 1 selects VERIFYBIN. Every other position, including no selection,
                ' stores LISTVIEW.
                If intIndex_SOPJourney = 1 Then
                    cmd.Parameters.AddWithValue("@SOPJourney", "VERIFYBIN")
                Else
                    cmd.Parameters.AddWithValue("@SOPJourney", "LISTVIEW")
                End If

                intIndex_POPJourney = ffrmSettings.ComboPOPJourney.SelectedIndex - 1
                ' This index is also shifted by one: position 1 gives PROMPTBIN and position 2
                ' PUTAWAY. Anything else, including the first entry and no selection, gives
                ' LISTVIEW.
                Select Case intIndex_POPJourney
                    Case 0 : cmd.Parameters.AddWithValue("@POPJourney", "PROMPTBIN")
                    Case 1 : cmd.Parameters.AddWithValue("@POPJourney", "PUTAWAY")
                    Case Else : cmd.Parameters.AddWithValue("@POPJourney", "LISTVIEW")
                End Select

                If ffrmSettings.optPromptStockMovementRef.Checked Then
                    cmd.Parameters.AddWithValue("@PromptStockMovementRef", "Y")
                Else
                    cmd.Parameters.AddWithValue("@PromptStockMovementRef", "N")
                End If

                intIndex_SufficientStockLevels = ffrmSettings.ComboSufficientStockLevels.SelectedIndex
                ' Position 1 stores "IGNORE EMPTY", and every other position stores "ANY".
                If intIndex_SufficientStockLevels = 1 Then
                    cmd.Parameters.AddWithValue("@SufficientStockLevelsOnly", "IGNORE EMPTY")
                Else
                    cmd.Parameters.AddWithValue("@SufficientStockLevelsOnly", "ANY")
                End If

                intIndex_TraceableItem_QtyDefault = ffrmSettings.ComboTraceableItem_QtyDefault_SOP.SelectedIndex
                ' Position 1 stores QTY_IN_STOCK, and any other position leaves the SOP default
                ' quantity NULL.
                If intIndex_TraceableItem_QtyDefault = 1 Then
                    cmd.Parameters.AddWithValue("@TraceableItem_QtyDefault_SOP", "QTY_IN_STOCK")
                Else
                    cmd.Parameters.AddWithValue("@TraceableItem_QtyDefault_SOP", DBNull.Value)
                End If


                If ffrmSettings.optStockMovementPermitZeroPriority.Checked Then
                    cmd.Parameters.AddWithValue("@StockMovement_Permit_ZeroPriority", "Y")
                Else
                    cmd.Parameters.AddWithValue("@StockMovement_Permit_ZeroPriority", "N")
                End If

                ' Both default priorities are sent as the raw box text, and any conversion to a
                ' number is left to the server.
                cmd.Parameters.AddWithValue("@NewLocations_DefaultPickingPriority", ffrmSettings.txtNewLocations_DefaultPickingPriority.Text)
                cmd.Parameters.AddWithValue("@NewLocations_DefaultPutAwayPriority", ffrmSettings.txtNewLocations_DefaultPutAwayPriority.Text)

                param = New SqlClient.SqlParameter("@ReturnValue", SqlDbType.Int)
                param.Direction = ParameterDirection.ReturnValue
                cmd.Parameters.Add(param)

                ' The row count is not used; success is judged from the return value alone.
                iRecordsUpdated = cmd.ExecuteNonQuery

                If cmd.Parameters("@ReturnValue").Value = 1 Then bolResult = True Else bolResult = False

            Catch ex As Exception

            End Try


        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
        Return bolResult
    End Function


    ''' <summary>
    ''' Saves the e-mail alert and despatch e-mail settings from ffrmSettings. Unlike the other
    ''' advanced-setting saves it adds no return-value parameter. It reports True only when
    ''' ExecuteNonQuery counts at least one row, so the -1 that ExecuteNonQuery gives when the
    ''' procedure reports no row counts also reads as False, as do a failed connection and any
    ''' exception.
    ''' </summary>
    Function SaveAdvancedSettings_Email() As Boolean
        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        Dim iRecordsUpdated As Integer
        '-------------------------------------

        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Try
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandText = "Sage200_Update_AdvancedSettings_Email"
                cmd.CommandType = Data.CommandType.StoredProcedure

                If ffrmSettings.optDespatchEmail_UseCustomersEmail.Checked Then
                    cmd.Parameters.AddWithValue("@DespatchEmail_Use_Customers_Email", "Y")
                Else
                    cmd.Parameters.AddWithValue("@DespatchEmail_Use_Customers_Email", "N")
                End If

                ' The sales-rep recipient choice is sent as the combo text, empty included.
                cmd.Parameters.AddWithValue("@DespatchEmail_SalesReps_ToCcBcc", ffrmSettings.comboDespatchEmail_SalesReps_ToCcBcc.Text)

                If ffrmSettings.txtSMTPServer.Text <> "" Then
                    cmd.Parameters.AddWithValue("@EmailAlert_SMTPserver", ffrmSettings.txtSMTPServer.Text)
                Else
                    cmd.Parameters.AddWithValue("@EmailAlert_SMTPserver", DBNull.Value)
                End If

                ' The port is sent as the numeric control's Value and is never NULL.
                cmd.Parameters.AddWithValue("@EmailAlert_SMTPport", ffrmSettings.txtSMTPport.Value)

                ' A user name is saved only when logon is ticked; otherwise NULL is sent.
                If ffrmSettings.optSMTPLogon.Checked Then
                    cmd.Parameters.AddWithValue("@EmailAlert_SMTPUserName", ffrmSettings.txtSMTPUserName.Text)
                Else
                    cmd.Parameters.AddWithValue("@EmailAlert_SMTPUserName", DBNull.Value)
                End If

                iRecordsUpdated = cmd.ExecuteNonQuery

            Catch ex As Exception

            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
        If iRecordsUpdated > 0 Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Saves the three BOM options from ffrmSettings, each as "Y" or "N", and returns True only
    ''' when the procedure returns 1. A failed connection or any exception returns False.
    ''' </summary>
    Function SaveAdvancedSettings_BOM() As Boolean
        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        Dim bolResult As Boolean
        '-------------------------------------

        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Dim param As SqlClient.SqlParameter
            Dim iRecordsUpdated As Integer

            Try
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandText = "Sage200_Update_AdvancedSettings_BOM"
                cmd.CommandType = Data.CommandType.StoredProcedure

                If ffrmSettings.optBOM_KitWithOrder_VerifyOnly.Checked Then
                    cmd.Parameters.AddWithValue("@BOM_KitWithOrder_VerifyOnly", "Y")
                Else
                    cmd.Parameters.AddWithValue("@BOM_KitWithOrder_VerifyOnly", "N")
                End If

                If ffrmSettings.optBOM_MakeFinalAssembliesOnly.Checked Then
                    cmd.Parameters.AddWithValue("@BOM_Make_Final_Assemblies_Only", "Y")
                Else
                    cmd.Parameters.AddWithValue("@BOM_Make_Final_Assemblies_Only", "N")
                End If

                If ffrmSettings.optSOPBOM_Enabled.Checked Then
                    cmd.Parameters.AddWithValue("@SOPBOM_Enabled", "Y")
                Else
                    cmd.Parameters.AddWithValue("@SOPBOM_Enabled", "N")
                End If


                param = New SqlClient.SqlParameter("@ReturnValue", SqlDbType.Int)
                param.Direction = ParameterDirection.ReturnValue
                cmd.Parameters.Add(param)

                iRecordsUpdated = cmd.ExecuteNonQuery

                If cmd.Parameters("@ReturnValue").Value = 1 Then bolResult = True Else bolResult = False

            Catch ex As Exception

            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
        Return bolResult
    End Function

#End Region

#Region "TRADE COUNTER SALES"

    Function SaveTradeCounterSalesSettings() As Boolean
        Dim cmd As SqlClient.SqlCommand
        '----------------------------------

        Cursor.Current = Cursors.WaitCursor

        If OpenSQLConnection() Then

            Try


            Catch ex As Exception
            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
    End Function


#End Region

#Region "SETTINGS"

    ''' <summary>
    ''' Saves the main settings from ffrmSettings in one procedure call and returns True only when
    ''' its return value is 1. Several box texts are converted with CInt inside the Try, so a
    ''' non-numeric decimal-places, refresh or port entry throws, nothing is saved and the result
    ''' stays False. Label dropdowns use the "[NONE]" entry to mean NULL, while most other text is
    ''' sent as typed.
    ''' </summary>
    Function SaveTCSettings() As Boolean
        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        '----------------------------------
        Dim param As SqlClient.SqlParameter
        Dim intRecordsUpdated As Integer = 0
        '----------------------------------
        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Try
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandText = "Sage200_WriteSettings"
                cmd.CommandType = Data.CommandType.StoredProcedure

                cmd.Parameters.AddWithValue("@SageVersion", ffrmSettings.ComboSageVersion.Text)

                cmd.Parameters.AddWithValue("@SageUser1", ffrmSettings.txtSageUser1.Text)
                cmd.Parameters.AddWithValue("@SageUser2", ffrmSettings.txtSageUser2.Text)

                ' Only the third user may be left blank, which stores NULL; the first two are
                ' always sent as typed.
                If ffrmSettings.txtSageUser3.Text <> "" Then
                    cmd.Parameters.AddWithValue("@SageUser3", ffrmSettings.txtSageUser3.Text)
                Else
                    cmd.Parameters.AddWithValue("@SageUser3", DBNull.Value)
                End If

                cmd.Parameters.AddWithValue("@AllowNegativeStock", ffrmSettings.ComboAllowNegativeStock.Text)

                cmd.Parameters.AddWithValue("@DefaultBarcode1", ffrmSettings.ComboDefaultBarcode1.Text)
                cmd.Parameters.AddWithValue("@DefaultBarcode2", ffrmSettings.ComboDefaultBarcode2.Text)

                cmd.Parameters.AddWithValue("@DefaultBarcodeFixed1", ffrmSettings.ComboDefaultBarcodeFixed1.Text)
                cmd.Parameters.AddWithValue("@DefaultBarcodeFixed2", ffrmSettings.ComboDefaultBarcodeFixed2.Text)

                cmd.Parameters.AddWithValue("@TCPServer", ffrmSettings.txtTCPServerAddress.Text)

                ' An empty port box sends 8558. A non-empty, non-numeric one makes CInt throw and
                ' abandons the save.
                If ffrmSettings.txtTCPServerPort.Text <> "" Then
                    cmd.Parameters.AddWithValue("@TCPPort", CInt(ffrmSettings.txtTCPServerPort.Text))
                Else
                    cmd.Parameters.AddWithValue("@TCPPort", 8558)
                End If

                ' Decimal places and the refresh interval have no blank fallback, so empty text in
                ' either box makes CInt throw and the save is abandoned.
                cmd.Parameters.AddWithValue("@DecimalPlaces", CInt(ffrmSettings.ComboDecimalPlaces.Text))
                cmd.Parameters.AddWithValue("@CEShortOrFull", ffrmSettings.ComboCEShortOrFull.Text)
                cmd.Parameters.AddWithValue("@SharedPath", ffrmSettings.txtSharedPath.Text)
                cmd.Parameters.AddWithValue("@TimerScreenRefresh", CInt(ffrmSettings.txtScreenRefresh.Text))

                ' Each label dropdown stores NULL for its "[NONE]" entry and the label name
                ' otherwise. An empty selection is sent as "", not NULL.
                If ffrmSettings.Combo_Default_Barcode_Label.Text <> "[NONE]" Then
                    cmd.Parameters.AddWithValue("@Default_Barcode_Label", ffrmSettings.Combo_Default_Barcode_Label.Text)
                Else
                    cmd.Parameters.AddWithValue("@Default_Barcode_Label", DBNull.Value)
                End If

                If ffrmSettings.Combo_Default_Shelf_Label.Text <> "[NONE]" Then
                    cmd.Parameters.AddWithValue("@Default_Shelf_Label", ffrmSettings.Combo_Default_Shelf_Label.Text)
                Else
                    cmd.Parameters.AddWithValue("@Default_Shelf_Label", DBNull.Value)
                End If

                If ffrmSettings.Combo_Default_Serial_Label.Text <> "[NONE]" Then
                    cmd.Parameters.AddWithValue("@Default_Serial_Label", ffrmSettings.Combo_Default_Serial_Label.Text)
                Else
                    cmd.Parameters.AddWithValue("@Default_Serial_Label", DBNull.Value)
                End If

                If ffrmSettings.Combo_Default_Despatch_Label.Text <> "[NONE]" Then
                    cmd.Parameters.AddWithValue("@Default_Despatch_Label", ffrmSettings.Combo_Default_Despatch_Label.Text)
                Else
                    cmd.Parameters.AddWithValue("@Default_Despatch_Label", DBNull.Value)
                End If

                If ffrmSettings.Combo_Shipping_Label.Text <> "[NONE]" Then
                    cmd.Parameters.AddWithValue("@Shipping_Label", ffrmSettings.Combo_Shipping_Label.Text)
                Else
                    cmd.Parameters.AddWithValue("@Shipping_Label", DBNull.Value)
                End If

                If ffrmSettings.Combo_Pallet_Label.Text <> "[NONE]" Then
                    cmd.Parameters.AddWithValue("@Pallet_Label", ffrmSettings.Combo_Pallet_Label.Text)
                Else
                    cmd.Parameters.AddWithValue("@Pallet_Label", DBNull.Value)
                End If

                ' A tick stores "Y", and a cleared box stores NULL.
                If ffrmSettings.CheckBox_BarTenderInstalledLocal.Checked Then
                    cmd.Parameters.AddWithValue("@BarTenderInstalledLocal", "Y")
                Else
                    cmd.Parameters.AddWithValue("@BarTenderInstalledLocal", DBNull.Value)
                End If

                cmd.Parameters.AddWithValue("@TapToSelect", ffrmSettings.ComboTapToSelect.Text)

                param = New SqlClient.SqlParameter("@ReturnValue", SqlDbType.Int)
                param.Direction = ParameterDirection.ReturnValue
                cmd.Parameters.Add(param)

                intRecordsUpdated = 0
                intRecordsUpdated = cmd.ExecuteNonQuery

                ' The parameter object is read directly here; it is the same object as
                ' cmd.Parameters("@ReturnValue").
                If param.Value = 1 Then
                    SaveTCSettings = True
                Else
                    SaveTCSettings = False
                End If

            Catch ex As Exception

            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
    End Function

#End Region

#Region "ORDER ROUTES"

    ''' <summary>
    ''' Saves one order route and then rewrites its product filter list. Returns the procedure's
    ''' return value, or 0 when the connection fails or the save throws. The product rewrite uses
    ''' the returned value, so a new route's products are kept under its new ID.
    ''' </summary>
    Function SaveOrderRoute(ByVal inOrderRouteID As Integer) As Integer
        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        '----------------------------------
        Dim param As SqlClient.SqlParameter
        Dim intRecordsUpdated As Integer = 0
        '----------------------------------
        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Try
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandText = "Sage200_WriteOrderRoute"
                cmd.CommandType = Data.CommandType.StoredProcedure

                cmd.Parameters.AddWithValue("@OrderRouteID", inOrderRouteID)

                cmd.Parameters.AddWithValue("@Description", ffrmSettings.txtOrderRouteDescription.Text)

                cmd.Parameters.AddWithValue("@SQL_SortOrder", ffrmSettings.txtOrderRouteSQLSortOrder.Text)

                ' Empty criteria are stored as NULL, while the sort order above is sent as typed,
                ' even when empty.
                If ffrmSettings.txtOrderRouteSQLCriteria.Text <> "" Then
                    cmd.Parameters.AddWithValue("@SQL_Criteria", ffrmSettings.txtOrderRouteSQLCriteria.Text)
                Else
                    cmd.Parameters.AddWithValue("@SQL_Criteria", DBNull.Value)
                End If

                'ORDER PRODUCTS
                If ffrmSettings.ListBoxOrderFilterProducts.Items.Count = 0 Then
                    ' With no products in the filter list the filtering mode is NULL, whatever the
                    ' combo shows.
                    cmd.Parameters.AddWithValue("@Product_filtering", DBNull.Value)
                Else
                    cmd.Parameters.AddWithValue("@Product_filtering", ffrmSettings.ComboOrderFilter.Text)
                End If

                ' Each of the three radio buttons sets both order-type flags, "Y" for an included
                ' type and NULL for an excluded one. If none is checked, neither parameter is
                ' added.
                If ffrmSettings.RadioButton_OrderRoutes_NewAndPart.Checked Then
                    cmd.Parameters.AddWithValue("@IncludeNewOrders", "Y")
                    cmd.Parameters.AddWithValue("@IncludePartOrders", "Y")
                End If
                If ffrmSettings.RadioButton_OrderRoutes_NewOnly.Checked Then
                    cmd.Parameters.AddWithValue("@IncludeNewOrders", "Y")
                    cmd.Parameters.AddWithValue("@IncludePartOrders", DBNull.Value)
                End If
                If ffrmSettings.RadioButton_OrderRoutes_PartOnly.Checked Then
                    cmd.Parameters.AddWithValue("@IncludeNewOrders", DBNull.Value)
                    cmd.Parameters.AddWithValue("@IncludePartOrders", "Y")
                End If

                ' The shortage options work the same way: ignore sends two NULLs, while
                ' one-in-stock and all-in-stock each set only their own flag to "Y".
                If ffrmSettings.RadioButton_OrderRoutes_IgnoreShortages.Checked Then
                    cmd.Parameters.AddWithValue("@Shortages_1inStock", DBNull.Value)
                    cmd.Parameters.AddWithValue("@Shortages_AllInStock", DBNull.Value)
                End If
                If ffrmSettings.RadioButton_OrderRoutes_1inStock.Checked Then
                    cmd.Parameters.AddWithValue("@Shortages_1inStock", "Y")
                    cmd.Parameters.AddWithValue("@Shortages_AllInStock", DBNull.Value)
                End If
                If ffrmSettings.RadioButton_OrderRoutes_AllInStock.Checked Then
                    cmd.Parameters.AddWithValue("@Shortages_1inStock", DBNull.Value)
                    cmd.Parameters.AddWithValue("@Shortages_AllInStock", "Y")
                End If

                ' The maximum is the numeric control's Value rounded to an Integer by CInt.
                cmd.Parameters.AddWithValue("@MaxOrders", CInt(ffrmSettings.txtMaxOrders.Value))

                If ffrmSettings.optConsolidatedPickingEnabled.Checked Then
                    ' The consolidation mode is the dropdown position minus one. Position 1 gives
                    ' DELADDR and position 2 gives COURIER. Any other position, including 0, gives
                    ' CUSTOMER, and with the option cleared the mode is NULL.
                    Select Case ffrmSettings.ComboConsolidatedPicking.SelectedIndex - 1
                        Case 0 : cmd.Parameters.AddWithValue("@ConsolidatedPicking", "DELADDR")
                        Case 1 : cmd.Parameters.AddWithValue("@ConsolidatedPicking", "COURIER")
                        Case Else : cmd.Parameters.AddWithValue("@ConsolidatedPicking", "CUSTOMER")
                    End Select
                Else
                    cmd.Parameters.AddWithValue("@ConsolidatedPicking", DBNull.Value)
                End If

                cmd.Parameters.AddWithValue("@Warehouse", ffrmSettings.txtOrderRouteWarehouse.Text)

                ' AddWithValue stores the SqlDbType value as the parameter's value here. Switching
                ' Direction to ReturnValue means that value is never sent, and the slot only
                ' receives the procedure's return.
                param = cmd.Parameters.AddWithValue("@RETURN_VALUE", SqlDbType.Int)
                param.Direction = ParameterDirection.ReturnValue

                Dim iRecordsAffected = cmd.ExecuteNonQuery
                SaveOrderRoute = cmd.Parameters("@RETURN_VALUE").Value
                ' inOrderRouteID is overwritten only here, so when the save throws before this
                ' line the product rewrite below still uses the ID that was passed in.
                inOrderRouteID = SaveOrderRoute

                ' Any count other than one shows an error box but does not stop the product
                ' rewrite. A procedure that reports no row counts gives -1 and triggers the box as
                ' well.
                If iRecordsAffected <> 1 Then
                    MessageBox.Show("Error with Save.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If


            Catch ex As Exception
            End Try

            '--------------------------------------------------------
            'WRITE ORDER ROUTE PRODUCTS
            '--------------------------------------------------------
            Dim tran As SqlClient.SqlTransaction = CONN.BeginTransaction()
            Try
                ' The delete and every insert share one transaction, so the route's product list
                ' is replaced as a whole or, on the first failure, left as it was.
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.Transaction = tran
                ' The route ID is written into the SQL text as an Integer, so route 7 gives "...
                ' WHERE OrderRouteID = 7". Each stock code travels as a parameter.
                cmd.CommandText = "DELETE FROM OrderRoute_Products WHERE OrderRouteID = " & inOrderRouteID
                cmd.CommandType = Data.CommandType.Text
                Dim iRecordsAffected = cmd.ExecuteNonQuery

                'INSERT NEW ROWS
                Dim i As Integer
                ' One INSERT is run per list entry, in list order, with the entry's ToString text
                ' as the stock code. Entries "A" and "B" for route 7 give two rows, (7, "A") and
                ' (7, "B").
                For i = 0 To ffrmSettings.ListBoxOrderFilterProducts.Items.Count - 1
                    cmd = New SqlClient.SqlCommand
                    cmd.Connection = CONN
                    cmd.Transaction = tran
                    cmd.CommandText = "INSERT INTO OrderRoute_Products (OrderRouteID, Stock_Code) VALUES (" & inOrderRouteID & ", @Stock_Code)"
                    cmd.Parameters.AddWithValue("@Stock_Code", ffrmSettings.ListBoxOrderFilterProducts.Items(i).ToString)
                    cmd.CommandType = Data.CommandType.Text
                    iRecordsAffected = cmd.ExecuteNonQuery
                Next
                tran.Commit()
            Catch ex As Exception
                ' After a failed commit, or a rollback on the server, the transaction no longer
                ' has a Connection, so Rollback is attempted only while the transaction is still
                ' live.
                If Not IsNothing(tran.Connection) Then tran.Rollback()
                ErrorHandler_GeneralException(ex, "SaveOrderRoute")
            End Try

        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
    End Function

    ''' <summary>
    ''' Writes every row of inDT through the user procedure, one call per row, whether or not the
    ''' row changed. It expects the Boolean IsAdmin and AccountDisabled columns that Fetch builds
    ''' for SQLFetchTable.Users and turns them back into text. No transaction is used: an exception
    ''' silently stops the loop, so earlier rows stay written and later ones are not.
    ''' </summary>
    Sub WriteUsers(ByVal inDT As DataTable)
        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        '----------------------------------
        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Dim dr As DataRow
            Dim intRecordsAffected As Integer

            Try
                For Each dr In inDT.Rows
                    cmd = New SqlClient.SqlCommand
                    cmd.Connection = CONN
                    cmd.CommandText = "Sage200_WriteUser"
                    cmd.CommandType = Data.CommandType.StoredProcedure

                    ' The remaining columns are passed as the row holds them, DBNull included.
                    cmd.Parameters.AddWithValue("@UserID", dr("UserID"))
                    cmd.Parameters.AddWithValue("@PIN", dr("PIN"))
                    ' A disabled account stores "Y" and an enabled one "N".
                    cmd.Parameters.AddWithValue("@AccountDisabled", If(dr("AccountDisabled"), "Y", "N"))
                    cmd.Parameters.AddWithValue("@SOPMode", dr("SOPMode"))
                    cmd.Parameters.AddWithValue("@PrinterName_DNote", dr("PrinterName_DNote"))
                    cmd.Parameters.AddWithValue("@BarTenderLabels_FolderName", dr("BarTenderLabels_FolderName"))
                    cmd.Parameters.AddWithValue("@GoodsIn_Location", dr("GoodsIn_Location"))
                    cmd.Parameters.AddWithValue("@HomeWarehouse", dr("HomeWarehouse"))

                    ' Admin is stored as "Y" or NULL, never "N", and that is the split the
                    ' "AdminCount" lookup in GetSQLString counts on.
                    If dr("IsAdmin") Then
                        cmd.Parameters.AddWithValue("@IsAdmin", "Y")
                    Else
                        cmd.Parameters.AddWithValue("@IsAdmin", DBNull.Value)
                    End If

                    intRecordsAffected = cmd.ExecuteNonQuery
                Next
            Catch ex As Exception
            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
    End Sub

    ''' <summary>
    ''' Deletes one user. Returns True when a row was deleted.
    ''' </summary>
    Function DeleteUser(ByVal inUserID As String) As Boolean
        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        Dim intRecordsAffected As Integer
        '----------------------------------
        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Try
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandText = "DELETE FROM Users WHERE UserID = @UserID"
                cmd.CommandType = Data.CommandType.Text
                cmd.Parameters.AddWithValue("@UserID", inUserID)
                intRecordsAffected = cmd.ExecuteNonQuery
            Catch ex As Exception
            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
        ' A failed connection or an exception leaves the count at 0 and returns False, the same as
        ' deleting an unknown ID.
        If intRecordsAffected > 0 Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Deletes a route, rewrites its SQL criteria and sort order, or runs the routed SOP list in
    ''' despatch mode, chosen by inAction. The result is True only when the delete or update touches
    ''' at least one row, or when the despatch run raises no SQL error. Every other path, including
    ''' a failed connection and an unhandled action, returns False.
    ''' </summary>
    Function WriteOrderRoutes(ByVal inAction As SQLAction,
                             ByVal inOrderRouteID As Integer,
                             Optional ByVal inSQL_Criteria As String = "",
                             Optional ByVal inSQL_SortOrder As String = "") As Boolean

        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        '----------------------------------
        Dim intRecordsAffected As Integer
        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Try
                Select Case inAction
                    Case SQLAction.Delete
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Delete_OrderRoute"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@OrderRouteID", inOrderRouteID)
                        intRecordsAffected = cmd.ExecuteNonQuery
                        If intRecordsAffected > 0 Then WriteOrderRoutes = True

                    Case SQLAction.Update_OrderRoute
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandType = Data.CommandType.Text
                        ' Empty criteria write a NULL literal into the statement, so the criteria
                        ' parameter is added only in the other branch.
                        If inSQL_Criteria <> "" Then
                            cmd.CommandText = "UPDATE OrderRoute SET SQL_Criteria = @SQL_Criteria, SQL_SortOrder = @SQL_SortOrder WHERE OrderRouteID = @OrderRouteID"
                            cmd.Parameters.AddWithValue("@SQL_Criteria", inSQL_Criteria)
                        Else
                            cmd.CommandText = "UPDATE OrderRoute SET SQL_Criteria = NULL, SQL_SortOrder = @SQL_SortOrder WHERE OrderRouteID = @OrderRouteID"
                        End If
                        cmd.Parameters.AddWithValue("@SQL_SortOrder", inSQL_SortOrder)
                        cmd.Parameters.AddWithValue("@OrderRouteID", inOrderRouteID)
                        intRecordsAffected = cmd.ExecuteNonQuery
                        If intRecordsAffected > 0 Then WriteOrderRoutes = True


                    Case SQLAction.Update_SOPMode
                        Try
                            cmd = New SqlClient.SqlCommand
                            cmd.Connection = CONN
                            ' Runs the same routed-list procedure that Fetch uses, but with SOP
                            ' mode "DESPATCH" and as a non-query, so any rows it returns are
                            ' discarded.
                            cmd.CommandText = "Sage200_Fetch_SOP_List_Routed"
                            cmd.CommandType = Data.CommandType.StoredProcedure
                            cmd.Parameters.AddWithValue("@OrderRouteID", inOrderRouteID)
                            cmd.Parameters.AddWithValue("@SOPMode", "DESPATCH")
                            intRecordsAffected = cmd.ExecuteNonQuery
                            ' Success here ignores the row count; reaching this line without an
                            ' exception is enough.
                            WriteOrderRoutes = True
                        Catch ex As SqlClient.SqlException
                            ' Only SqlException is caught here. Any other exception reaches the
                            ' outer Catch, and the result stays False there as well.
                            WriteOrderRoutes = False
                        End Try

                End Select
            Catch ex As Exception
            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
    End Function

#End Region

#Region "SAGE PASSWORD"

    ''' <summary>
    ''' Stores a password for one record type in the Admin table. The password is encrypted with
    ''' ClassDESCrypto.TripleDESEncode under the same key string that GetSQLString decodes with, the
    ''' encrypted text is turned into ASCII bytes, and those bytes replace any existing row. Returns
    ''' True when the insert adds a row, and False when the connection fails or anything throws.
    ''' </summary>
    Function WriteSagePassword(ByVal inRecType As String, ByVal inSagePassword As String) As Boolean
        '----------------------------------------
        Dim bolOpen As Boolean
        Dim SageCrypto As New ClassDESCrypto
        Dim cmd As New SqlClient.SqlCommand
        '----------------------------------------
        bolOpen = OpenSQLConnection()
        '----------------------------------------

        If bolOpen Then
            Dim intRecordsUpdated As Integer
            Dim Ascii As System.Text.ASCIIEncoding
            Dim p1 As SqlClient.SqlParameter
            Dim p2 As SqlClient.SqlParameter
            Dim EncryptedString As String

            Try
                Ascii = New System.Text.ASCIIEncoding
                EncryptedString = SageCrypto.TripleDESEncode(inSagePassword, "LINK")
                ' The ASCII bytes of the encrypted text are stored, not the text itself;
                ' GetSQLString turns them back into text before decrypting.
                EncryptedByteArray = Ascii.GetBytes(EncryptedString)

                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                ' The old row is removed by a separate statement with no transaction, so if the
                ' insert then throws, the record type is left with no row and the method returns
                ' False.
                cmd.CommandText = "DELETE FROM Admin WHERE RecType = @RecType"
                cmd.Parameters.AddWithValue("@RecType", inRecType)
                cmd.CommandType = Data.CommandType.Text
                intRecordsUpdated = cmd.ExecuteNonQuery

                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandText = "INSERT INTO Admin (RecType, Admin_Value ) VALUES (@p1, @p2)"
                cmd.CommandType = Data.CommandType.Text

                p1 = New SqlClient.SqlParameter
                p1.ParameterName = "@p1"
                p1.Value = inRecType

                p2 = New SqlClient.SqlParameter
                p2.ParameterName = "@p2"

                EncryptedByteArray = Ascii.GetBytes(EncryptedString)
                ' A byte-array value makes SqlClient send the parameter as binary, which is the
                ' form GetSQLString reads back.
                p2.Value = EncryptedByteArray

                cmd.Parameters.Add(p1)
                cmd.Parameters.Add(p2)

                intRecordsUpdated = 0
                intRecordsUpdated = cmd.ExecuteNonQuery
            Catch ex As Exception
            End Try

            If intRecordsUpdated > 0 Then
                WriteSagePassword = True
            Else
                WriteSagePassword = False
            End If
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
    End Function
#End Region

#Region "STOCK TAKE"
    ''' <summary>
    ''' Runs one stock-take write chosen by inAction and returns the row count from ExecuteNonQuery,
    ''' which may be -1 when a procedure reports none. A failed connection, an exception or an
    ''' unhandled action returns 0. Each case reads only the arguments it needs, and the review
    ''' cases turn sentinel values into database values: a quantity of -1 means no reviewed
    ''' quantity, an adjustment of 0 means none, and a Date of Nothing means no stock-take date.
    ''' </summary>
    Function WriteStockTake(ByVal inAction As SQLAction,
                   Optional ByVal inListID As Integer = -1,
                   Optional ByVal inStockTakeID As Integer = -1,
                   Optional ByVal inReviewStatus As StockTakeReviewStatus = StockTakeReviewStatus.NotStarted,
                   Optional ByVal inStockCode As String = "",
                   Optional ByVal inQtyActualReviewed As Double = -1,
                   Optional ByVal inSageAdjustment As Double = 0,
                   Optional ByVal inStatus As Integer = -1,
                   Optional ByVal inRecountsStockTakeName As String = "",
                   Optional ByVal inStatus_PO As StockTakeStatusPO = StockTakeStatusPO.None,
                   Optional ByVal inStockTakeDate As Date = Nothing,
                   Optional ByVal inNotes As String = "",
                   Optional ByVal inSerialID As Integer = -1,
                   Optional ByVal inSerialNumber As String = "",
                   Optional ByVal inLocationID As String = "",
                   Optional ByVal inBinAdjustment As Double = 0) As Integer
        Dim bolOpen As Boolean

        Dim cmd As SqlClient.SqlCommand
        '---------------------------------------------
        Dim intRecordsUpdated As Integer

        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Try
                Select Case inAction
                    Case SQLAction.Perpetual_ManagerFinish
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Update_StockTake_Finish_Perpetual"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@StockTakeID", inStockTakeID)
                        ' Finishing a perpetual take is keyed on both the take and the list.
                        cmd.Parameters.AddWithValue("@ListID", inListID)
                        intRecordsUpdated = cmd.ExecuteNonQuery

                    Case SQLAction.Perpetual_ManagerRefreshList
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Insert_StockTakeList_From_EmptyList"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@StockTakeID", inStockTakeID)
                        ' The list is refreshed through an insert procedure keyed on both the take
                        ' and the list.
                        cmd.Parameters.AddWithValue("@ListID", inListID)
                        intRecordsUpdated = cmd.ExecuteNonQuery

                    Case SQLAction.Delete
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Delete_StockTake"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@StockTakeID", inStockTakeID)
                        ' Deleting a take is keyed on the take ID alone.
                        intRecordsUpdated = cmd.ExecuteNonQuery

                    Case SQLAction.StockTake_StartReview
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Update_StockTake_StartReview"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@StockTakeID", inStockTakeID)
                        intRecordsUpdated = cmd.ExecuteNonQuery

                    Case SQLAction.StockTake
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Update_StockTake_SaveReview"
                        cmd.CommandType = Data.CommandType.StoredProcedure

                        cmd.Parameters.AddWithValue("@StockTakeID", inStockTakeID)
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)

                        ' A reviewed quantity of 0 or more is saved with the "Y" flag. The default
                        ' -1 sends a NULL flag with 0.0, so the flag alone tells "counted zero"
                        ' apart from "not counted".
                        If inQtyActualReviewed > -1 Then
                            cmd.Parameters.AddWithValue("@Qty_Actual_Save", "Y")
                            cmd.Parameters.AddWithValue("@Qty_Actual_Reviewed", inQtyActualReviewed)
                        Else
                            cmd.Parameters.AddWithValue("@Qty_Actual_Save", DBNull.Value)
                            cmd.Parameters.AddWithValue("@Qty_Actual_Reviewed", 0.0)
                        End If

                        ' Any non-zero adjustment, positive or negative, is saved with a "Y" flag,
                        ' and 0 sends a NULL flag.
                        If inSageAdjustment <> 0 Then
                            cmd.Parameters.AddWithValue("@Adjustment_Save", "Y")
                            cmd.Parameters.AddWithValue("@SageAdjustment", inSageAdjustment)
                        Else
                            cmd.Parameters.AddWithValue("@Adjustment_Save", DBNull.Value)
                            cmd.Parameters.AddWithValue("@SageAdjustment", 0.0)
                        End If

                        ' The status argument is remapped before saving. 3 becomes 6 (re-count)
                        ' when a recount name is given and 1 (review started) otherwise, both
                        ' clearing the date. 4 becomes 7 (completed) and keeps inStockTakeDate.
                        ' Any other value is sent unchanged with the date cleared. For example,
                        ' inStatus 3 with a recount name sends @Status 6.
                        Select Case inStatus
                            Case 3
                                ' Only whether a recount name is present matters; the name itself
                                ' is never sent.
                                If inRecountsStockTakeName <> "" Then
                                    cmd.Parameters.AddWithValue("@Status", 6)  '6 RE-COUNT
                                    cmd.Parameters.AddWithValue("@Stock_Take_Date", DBNull.Value) 'CLEAR DATE
                                Else
                                    cmd.Parameters.AddWithValue("@Status", 1) '1 REVIEW STARTED
                                    cmd.Parameters.AddWithValue("@Stock_Take_Date", DBNull.Value) 'CLEAR DATE
                                End If
                            Case 4
                                cmd.Parameters.AddWithValue("@Status", 7) ' 7 Stock Take Completed
                                cmd.Parameters.AddWithValue("@Stock_Take_Date", inStockTakeDate)
                            Case Else
                                cmd.Parameters.AddWithValue("@Status", inStatus)
                                cmd.Parameters.AddWithValue("@Stock_Take_Date", DBNull.Value) 'CLEAR DATE
                        End Select

                        ' None sends NULL, Overwrite_Existing sends 1 and
                        ' Update_QtyInStock_Remainder sends 2. Any other value adds no @Status_PO
                        ' parameter.
                        Select Case inStatus_PO
                            Case StockTakeStatusPO.None : cmd.Parameters.AddWithValue("@Status_PO", DBNull.Value)
                            Case StockTakeStatusPO.Overwrite_Existing : cmd.Parameters.AddWithValue("@Status_PO", 1)
                            Case StockTakeStatusPO.Update_QtyInStock_Remainder : cmd.Parameters.AddWithValue("@Status_PO", 2)
                        End Select

                        If inNotes <> "" Then
                            cmd.Parameters.AddWithValue("@Notes", inNotes)
                        Else
                            cmd.Parameters.AddWithValue("@Notes", DBNull.Value)
                        End If

                        intRecordsUpdated = cmd.ExecuteNonQuery


                    Case SQLAction.StockTake_Bins
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Update_StockTake_Bins_Review"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@StockTakeID", inStockTakeID)
                        cmd.Parameters.AddWithValue("@LocationID", inLocationID)
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)

                        ' Bin reviews use the same quantity and adjustment sentinels as the
                        ' product review above, but send inStatus unchanged.
                        If inQtyActualReviewed > -1 Then
                            cmd.Parameters.AddWithValue("@Qty_Actual_Save", "Y")
                            cmd.Parameters.AddWithValue("@Qty_Actual_Reviewed", inQtyActualReviewed)
                        Else
                            cmd.Parameters.AddWithValue("@Qty_Actual_Save", DBNull.Value)
                            cmd.Parameters.AddWithValue("@Qty_Actual_Reviewed", 0.0)
                        End If

                        If inBinAdjustment <> 0 Then
                            cmd.Parameters.AddWithValue("@Adjustment_Save", "Y")
                            cmd.Parameters.AddWithValue("@BinAdjustment", inBinAdjustment)
                        Else
                            cmd.Parameters.AddWithValue("@Adjustment_Save", DBNull.Value)
                            cmd.Parameters.AddWithValue("@BinAdjustment", 0.0)
                        End If

                        cmd.Parameters.AddWithValue("@Status", inStatus)

                        ' A Date of Nothing equals DateTime.MinValue, so the default means no date
                        ' and NULL is sent.
                        If inStockTakeDate <> Nothing Then
                            cmd.Parameters.AddWithValue("@Stock_Take_Date", inStockTakeDate)
                        Else
                            cmd.Parameters.AddWithValue("@Stock_Take_Date", DBNull.Value) 'CLEAR DATE
                        End If

                        ' The acting user comes from the shared CURRENTUSERID value, not from an
                        ' argument.
                        cmd.Parameters.AddWithValue("@UserID", CURRENTUSERID)

                        intRecordsUpdated = cmd.ExecuteNonQuery

                    Case SQLAction.StockTake_ReviewStatus
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Update_StockTakeHeader_ReviewStatus"
                        cmd.CommandType = Data.CommandType.StoredProcedure

                        cmd.Parameters.AddWithValue("@StockTakeID", inStockTakeID)

                        ' NotStarted, the default, matches no case, so no @ReviewStatus parameter
                        ' is added.
                        Select Case inReviewStatus
                            Case StockTakeReviewStatus.Complete
                                cmd.Parameters.AddWithValue("@ReviewStatus", "COMPLETE")

                            Case StockTakeReviewStatus.PartReviewed
                                cmd.Parameters.AddWithValue("@ReviewStatus", "PART REVIEWED")

                            Case StockTakeReviewStatus.BinsReviewed
                                cmd.Parameters.AddWithValue("@ReviewStatus", "BINS REVIEWED")

                        End Select

                        intRecordsUpdated = cmd.ExecuteNonQuery

                    Case SQLAction.Insert_StockTakeList_Stock_Code
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Insert_StockTakeList_Stock_Code"
                        cmd.CommandType = Data.CommandType.StoredProcedure

                        cmd.Parameters.AddWithValue("@ListID", inListID)
                        ' Adds a single stock code to the list.
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)

                        intRecordsUpdated = cmd.ExecuteNonQuery

                    Case SQLAction.StockTakeSN
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Update_StockTake_SaveReview_SN"
                        cmd.CommandType = Data.CommandType.StoredProcedure

                        cmd.Parameters.AddWithValue("@StockTakeID", inStockTakeID)
                        cmd.Parameters.AddWithValue("@ID", inSerialID)

                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)
                        cmd.Parameters.AddWithValue("@Serial_Number", inSerialNumber)

                        ' Statuses 1 and 2 send inStockTakeDate and 3 sends NULL. Any other value,
                        ' including the default -1, adds no @Stock_Take_Date parameter. This case
                        ' runs the save-review procedure and sends no @Status, unlike
                        ' WriteStockTakeSN.
                        Select Case inStatus
                            Case 1 : cmd.Parameters.AddWithValue("@Stock_Take_Date", inStockTakeDate) 'Valid.
                            Case 2 : cmd.Parameters.AddWithValue("@Stock_Take_Date", inStockTakeDate) 'Current Stock List.
                            Case 3 : cmd.Parameters.AddWithValue("@Stock_Take_Date", DBNull.Value) 'Null
                        End Select

                        If inNotes <> "" Then
                            cmd.Parameters.AddWithValue("@Notes", inNotes)
                        Else
                            cmd.Parameters.AddWithValue("@Notes", DBNull.Value)
                        End If

                        If inLocationID <> "" Then
                            cmd.Parameters.AddWithValue("@LocationID", inLocationID)
                        Else
                            cmd.Parameters.AddWithValue("@LocationID", DBNull.Value)
                        End If

                        intRecordsUpdated = cmd.ExecuteNonQuery

                End Select
            Catch ex As Exception
            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
        Return intRecordsUpdated
    End Function

    ''' <summary>
    ''' Saves the review result for one serial number of a stock take through the serials review
    ''' procedure. It returns ExecuteNonQuery's row count, or 0 on a failed connection, an exception
    ''' or any action other than StockTakeSN. The status is sent unchanged, a Date of Nothing
    ''' becomes NULL, and an empty location or empty notes become NULL.
    ''' </summary>
    Function WriteStockTakeSN(ByVal inAction As SQLAction,
                       ByVal inStockTakeID As Integer,
                       ByVal inStockCode As String,
                       ByVal inSerialID As Integer,
                       ByVal inSerialNumber As String,
                       ByVal inStatus As Integer,
                       Optional ByVal inStockTakeDate As Date = Nothing,
                       Optional ByVal inNotes As String = "",
                       Optional ByVal inLocationID As String = "") As Integer

        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        '----------------------------------

        Dim intRecordsUpdated As Integer

        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Try
                Select Case inAction
                    Case SQLAction.StockTakeSN
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Update_StockTake_Serials_Review"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@StockTakeID", inStockTakeID)
                        cmd.Parameters.AddWithValue("@ID", inSerialID)
                        cmd.Parameters.AddWithValue("@Status", inStatus)
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)
                        cmd.Parameters.AddWithValue("@Serial_Number", inSerialNumber)

                        If inStockTakeDate <> Nothing Then
                            cmd.Parameters.AddWithValue("@Stock_Take_Date", inStockTakeDate)
                        Else
                            cmd.Parameters.AddWithValue("@Stock_Take_Date", DBNull.Value)
                        End If

                        If inLocationID <> "" Then
                            cmd.Parameters.AddWithValue("@LocationID", inLocationID)
                        Else
                            cmd.Parameters.AddWithValue("@LocationID", DBNull.Value)
                        End If

                        If inNotes <> "" Then
                            cmd.Parameters.AddWithValue("@Notes", inNotes)
                        Else
                            cmd.Parameters.AddWithValue("@Notes", DBNull.Value)
                        End If

                        intRecordsUpdated = cmd.ExecuteNonQuery
                End Select
            Catch ex As Exception
            End Try
        End If

        If Not IsNothing(CONN) Then CONN.Close()
        Return intRecordsUpdated
    End Function

    ''' <summary>
    ''' Creates a stock-take header for one list with up to nine assigned counters and returns the
    ''' procedure's return value, or 0 when the connection fails or anything throws. Every counter
    ''' slot is filled the same way. A non-empty user ID is sent with status "NEW" and its notes,
    ''' with empty notes as NULL. An empty user ID sends NULL for the ID, the status and the notes,
    ''' so notes given for a blank user are dropped.
    ''' </summary>
    Function InsertNewStockTake(ByVal inStockTakeName As String,
                                ByVal inListID As Integer,
                                ByVal inUserID_1 As String,
                                ByVal inUserID_2 As String,
                                ByVal inUserID_3 As String,
                                ByVal inUserID_4 As String,
                                ByVal inUserID_5 As String,
                                ByVal inUserID_6 As String,
                                ByVal inUserID_7 As String,
                                ByVal inUserID_8 As String,
                                ByVal inUserID_9 As String,
                                ByVal inUserNotes_1 As String,
                                ByVal inUserNotes_2 As String,
                                ByVal inUserNotes_3 As String,
                                ByVal inUserNotes_4 As String,
                                ByVal inUserNotes_5 As String,
                                ByVal inUserNotes_6 As String,
                                ByVal inUserNotes_7 As String,
                                ByVal inUserNotes_8 As String,
                                ByVal inUserNotes_9 As String, _
                                ByVal inCreateSubTotal As String, _
                                ByVal inCountMultipleLocations As String) As Integer

        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        '----------------------------------

        Cursor.Current = Cursors.WaitCursor

        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Try
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandText = "Sage200_Insert_StockTake_Header"
                cmd.CommandType = Data.CommandType.StoredProcedure
                '----------------------------------------------------------------------
                cmd.Parameters.AddWithValue("@ListID", inListID)
                cmd.Parameters.AddWithValue("@StockTakeName", inStockTakeName)

                ' Only the exact text "Y" turns sub-totals on; "y", "N" and "" all send NULL.
                If inCreateSubTotal = "Y" Then
                    cmd.Parameters.AddWithValue("@CreateSubTotal", "Y")
                Else
                    cmd.Parameters.AddWithValue("@CreateSubTotal", DBNull.Value)
                End If

                ' For example, inUserID_1 "U1" with empty notes sends "U1", "NEW" and NULL for
                ' slot 1.
                If inUserID_1 <> "" Then
                    cmd.Parameters.AddWithValue("@UserID_1", inUserID_1)
                    cmd.Parameters.AddWithValue("@Status_1", "NEW")
                    If inUserNotes_1 <> "" Then
                        cmd.Parameters.AddWithValue("@UserNotes_1", inUserNotes_1)
                    Else
                        cmd.Parameters.AddWithValue("@UserNotes_1", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@UserID_1", DBNull.Value)
                    cmd.Parameters.AddWithValue("@Status_1", DBNull.Value)
                    cmd.Parameters.AddWithValue("@UserNotes_1", DBNull.Value)
                End If

                If inUserID_2 <> "" Then
                    cmd.Parameters.AddWithValue("@UserID_2", inUserID_2)
                    cmd.Parameters.AddWithValue("@Status_2", "NEW")
                    If inUserNotes_2 <> "" Then
                        cmd.Parameters.AddWithValue("@UserNotes_2", inUserNotes_2)
                    Else
                        cmd.Parameters.AddWithValue("@UserNotes_2", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@UserID_2", DBNull.Value)
                    cmd.Parameters.AddWithValue("@Status_2", DBNull.Value)
                    cmd.Parameters.AddWithValue("@UserNotes_2", DBNull.Value)
                End If

                If inUserID_3 <> "" Then
                    cmd.Parameters.AddWithValue("@UserID_3", inUserID_3)
                    cmd.Parameters.AddWithValue("@Status_3", "NEW")
                    If inUserNotes_3 <> "" Then
                        cmd.Parameters.AddWithValue("@UserNotes_3", inUserNotes_3)
                    Else
                        cmd.Parameters.AddWithValue("@UserNotes_3", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@UserID_3", DBNull.Value)
                    cmd.Parameters.AddWithValue("@Status_3", DBNull.Value)
                    cmd.Parameters.AddWithValue("@UserNotes_3", DBNull.Value)
                End If

                If inUserID_4 <> "" Then
                    cmd.Parameters.AddWithValue("@UserID_4", inUserID_4)
                    cmd.Parameters.AddWithValue("@Status_4", "NEW")
                    If inUserNotes_4 <> "" Then
                        cmd.Parameters.AddWithValue("@UserNotes_4", inUserNotes_4)
                    Else
                        cmd.Parameters.AddWithValue("@UserNotes_4", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@UserID_4", DBNull.Value)
                    cmd.Parameters.AddWithValue("@Status_4", DBNull.Value)
                    cmd.Parameters.AddWithValue("@UserNotes_4", DBNull.Value)
                End If

                If inUserID_5 <> "" Then
                    cmd.Parameters.AddWithValue("@UserID_5", inUserID_5)
                    cmd.Parameters.AddWithValue("@Status_5", "NEW")
                    If inUserNotes_5 <> "" Then
                        cmd.Parameters.AddWithValue("@UserNotes_5", inUserNotes_5)
                    Else
                        cmd.Parameters.AddWithValue("@UserNotes_5", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@UserID_5", DBNull.Value)
                    cmd.Parameters.AddWithValue("@Status_5", DBNull.Value)
                    cmd.Parameters.AddWithValue("@UserNotes_5", DBNull.Value)
                End If

                If inUserID_6 <> "" Then
                    cmd.Parameters.AddWithValue("@UserID_6", inUserID_6)
                    cmd.Parameters.AddWithValue("@Status_6", "NEW")
                    If inUserNotes_6 <> "" Then
                        cmd.Parameters.AddWithValue("@UserNotes_6", inUserNotes_6)
                    Else
                        cmd.Parameters.AddWithValue("@UserNotes_6", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@UserID_6", DBNull.Value)
                    cmd.Parameters.AddWithValue("@Status_6", DBNull.Value)
                    cmd.Parameters.AddWithValue("@UserNotes_6", DBNull.Value)
                End If

                If inUserID_7 <> "" Then
                    cmd.Parameters.AddWithValue("@UserID_7", inUserID_7)
                    cmd.Parameters.AddWithValue("@Status_7", "NEW")
                    If inUserNotes_7 <> "" Then
                        cmd.Parameters.AddWithValue("@UserNotes_7", inUserNotes_7)
                    Else
                        cmd.Parameters.AddWithValue("@UserNotes_7", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@UserID_7", DBNull.Value)
                    cmd.Parameters.AddWithValue("@Status_7", DBNull.Value)
                    cmd.Parameters.AddWithValue("@UserNotes_7", DBNull.Value)
                End If

                If inUserID_8 <> "" Then
                    cmd.Parameters.AddWithValue("@UserID_8", inUserID_8)
                    cmd.Parameters.AddWithValue("@Status_8", "NEW")
                    If inUserNotes_8 <> "" Then
                        cmd.Parameters.AddWithValue("@UserNotes_8", inUserNotes_8)
                    Else
                        cmd.Parameters.AddWithValue("@UserNotes_8", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@UserID_8", DBNull.Value)
                    cmd.Parameters.AddWithValue("@Status_8", DBNull.Value)
                    cmd.Parameters.AddWithValue("@UserNotes_8", DBNull.Value)
                End If

                If inUserID_9 <> "" Then
                    cmd.Parameters.AddWithValue("@UserID_9", inUserID_9)
                    cmd.Parameters.AddWithValue("@Status_9", "NEW")
                    If inUserNotes_9 <> "" Then
                        cmd.Parameters.AddWithValue("@UserNotes_9", inUserNotes_9)
                    Else
                        cmd.Parameters.AddWithValue("@UserNotes_9", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@UserID_9", DBNull.Value)
                    cmd.Parameters.AddWithValue("@Status_9", DBNull.Value)
                    cmd.Parameters.AddWithValue("@UserNotes_9", DBNull.Value)
                End If

                ' The multiple-location setting is sent as given, or as NULL when empty.
                If inCountMultipleLocations <> "" Then
                    cmd.Parameters.AddWithValue("@CountMultipleLocations", inCountMultipleLocations)
                Else
                    cmd.Parameters.AddWithValue("@CountMultipleLocations", DBNull.Value)
                End If

                '------------------------------------
                Dim param As SqlClient.SqlParameter
                param = cmd.Parameters.AddWithValue("@RETURN_VALUE", SqlDbType.Int)
                param.Direction = ParameterDirection.ReturnValue
                ' The row count from ExecuteNonQuery is assigned first and then replaced by the
                ' return value, so the function returns the procedure's result, not a count.
                InsertNewStockTake = cmd.ExecuteNonQuery
                InsertNewStockTake = cmd.Parameters("@RETURN_VALUE").Value

            Catch ex As Exception
            End Try
        End If

        If Not IsNothing(CONN) Then CONN.Close()
    End Function

#End Region

#Region "STOCK TAKE LIST BUILDER"

    ''' <summary>
    ''' Makes one change to stock-take list groups, lists or list filters, chosen by inAction. The
    ''' Integer returned depends on the case: Update_StockTakeListBuilder_Group and
    ''' Update_StockTakeList return the procedure's return value, and the others return the
    ''' ExecuteNonQuery row count. A failed connection, an exception or an unhandled action returns
    ''' 0.
    ''' </summary>
    Function WriteListBuilder(ByVal inAction As SQLAction, _
                              Optional ByVal inGroupID As Integer = -1, _
                              Optional ByVal inGroupName As String = "", _
                              Optional ByVal inListID As Integer = -1, _
                              Optional ByVal inListName As String = "", _
                              Optional ByVal inListType As StockTakeListType = StockTakeListType.Manager, _
                              Optional ByVal inSortOrder As String = "", _
                              Optional ByVal inStockCodes As String = "", _
                              Optional ByVal inPerpetual_ExcludePastDays As Integer = -1, _
                              Optional ByVal inAllBarcodesAreNonFixed As Boolean = False, _
                              Optional ByVal inStockCat As String = "", _
                              Optional ByVal inDeptNumber As String = "", _
                              Optional ByVal inSageLocation As String = "", _
                              Optional ByVal inPurchaseRef As String = "", _
                              Optional ByVal IsReplenishmentList As Boolean = False, _
                              Optional ByVal inDays As Integer = 0, _
                              Optional ByVal inMultiplier As Double = 0, _
                              Optional ByVal inMinLevel As Integer = 0, _
                              Optional ByVal inMaxLevel As Integer = 0, _
                              Optional ByVal inTransitLocation As String = "", _
                              Optional ByVal inPerpetual_Random_10 As Integer = -1) As Integer

        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        '------------------------------------
        Dim intRecordsAffected As Integer = 0
        '------------------------------------

        Cursor.Current = Cursors.WaitCursor

        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Try
                Select Case inAction
                    Case SQLAction.Delete_StockTakeList_Group
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        ' Group and list IDs in the inline DELETE and UPDATE text are written as
                        ' Integers, so group 5 gives "... WHERE GroupID = 5"; names travel as
                        ' parameters.
                        cmd.CommandText = "DELETE FROM StockTakeList_Groups WHERE GroupID = " & inGroupID
                        cmd.CommandType = Data.CommandType.Text

                        intRecordsAffected = cmd.ExecuteNonQuery()

                    Case SQLAction.Delete
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Delete_StockTakeList"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@ListID", inListID)
                        intRecordsAffected = cmd.ExecuteNonQuery()

                    Case SQLAction.Update_StockTakeListBuilder_Group
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_WriteStockTakeLists_Group"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        ' Only the group name is sent, and the return value read below replaces
                        ' the row count.
                        cmd.Parameters.AddWithValue("@GroupName", inGroupName)
                        Dim param As SqlClient.SqlParameter
                        param = cmd.Parameters.AddWithValue("@RETURN_VALUE", SqlDbType.Int)
                        param.Direction = ParameterDirection.ReturnValue
                        intRecordsAffected = cmd.ExecuteNonQuery()
                        intRecordsAffected = cmd.Parameters("@RETURN_VALUE").Value

                    Case SQLAction.UpdateGroupName
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "UPDATE StockTakeList_Groups SET GroupName = @GroupName WHERE GroupID = " & inGroupID
                        cmd.Parameters.AddWithValue("@GroupName", inGroupName)
                        cmd.CommandType = Data.CommandType.Text
                        intRecordsAffected = cmd.ExecuteNonQuery()

                    Case SQLAction.UpdateListName
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "UPDATE StockTakeLists SET ListName = @ListName WHERE ListID = " & inListID
                        cmd.Parameters.AddWithValue("@ListName", inListName)
                        cmd.CommandType = Data.CommandType.Text
                        intRecordsAffected = cmd.ExecuteNonQuery()

                    Case SQLAction.Update_StockTakeList
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_WriteStockTakeList"
                        cmd.CommandType = Data.CommandType.StoredProcedure

                        cmd.Parameters.AddWithValue("@ListID", inListID)
                        cmd.Parameters.AddWithValue("@ListName", inListName)

                        ' Each list type maps to a fixed code, with SerialNumber stored as "SN"
                        ' and LotNumbers as "BATCHES".
                        Select Case inListType
                            Case StockTakeListType.Blind : cmd.Parameters.AddWithValue("@ListType", "BLIND")
                            Case StockTakeListType.Empty : cmd.Parameters.AddWithValue("@ListType", "EMPTY")
                            Case StockTakeListType.Manager : cmd.Parameters.AddWithValue("@ListType", "MANAGER")
                            Case StockTakeListType.Perpetual : cmd.Parameters.AddWithValue("@ListType", "PERPETUAL")
                            Case StockTakeListType.SerialNumber : cmd.Parameters.AddWithValue("@ListType", "SN")
                            Case StockTakeListType.LotNumbers : cmd.Parameters.AddWithValue("@ListType", "BATCHES")
                        End Select

                        ' inStockCodes is sent as one string, or NULL when empty.
                        If inStockCodes <> "" Then
                            cmd.Parameters.AddWithValue("@StockCodes", inStockCodes)
                        Else
                            cmd.Parameters.AddWithValue("@StockCodes", DBNull.Value)
                        End If

                        cmd.Parameters.AddWithValue("@SortOrder", inSortOrder)
                        cmd.Parameters.AddWithValue("@GroupID", inGroupID)

                        ' This value is sent as given, so the default -1 reaches the procedure as
                        ' -1 rather than NULL.
                        cmd.Parameters.AddWithValue("@Perpetual_ExcludePastDays", inPerpetual_ExcludePastDays)

                        If inAllBarcodesAreNonFixed Then
                            cmd.Parameters.AddWithValue("@AllBarcodesAreNonFixed", "Y")
                        Else
                            cmd.Parameters.AddWithValue("@AllBarcodesAreNonFixed", "N")
                        End If

                        ' Unlike the past-days value, a random count of -1 or less is sent as
                        ' NULL.
                        If inPerpetual_Random_10 > -1 Then
                            cmd.Parameters.AddWithValue("@Perpetual_Random_10", inPerpetual_Random_10)
                        Else
                            cmd.Parameters.AddWithValue("@Perpetual_Random_10", DBNull.Value)
                        End If


                        Dim param As SqlClient.SqlParameter
                        ' Here the return parameter is added with its type rather than a value,
                        ' and its result replaces the row count below.
                        param = cmd.Parameters.Add("@RETURN_VALUE", SqlDbType.Int)
                        param.Direction = ParameterDirection.ReturnValue
                        intRecordsAffected = cmd.ExecuteNonQuery
                        intRecordsAffected = cmd.Parameters("@RETURN_VALUE").Value

                    Case SQLAction.Delete_StockTakeListStockCode
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Delete_StockTakeList_Stock_Code"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        ' Only the list ID is sent, so the procedure works on the list as a whole,
                        ' not on one code.
                        cmd.Parameters.AddWithValue("@ListID", inListID)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.Insert_Stock_Code
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Insert_StockTakeList_Stock_Code"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@ListID", inListID)
                        ' In this case inStockCodes carries a single stock code.
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCodes)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.Delete_StockTakeList_Stock_Cat
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Delete_StockTakeList_Stock_Cat"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        ' Each filter kind has a delete call keyed on the list alone and an insert
                        ' call that takes one value at a time.
                        cmd.Parameters.AddWithValue("@ListID", inListID)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.Delete_StockTakeList_Dept_Number
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Delete_StockTakeList_Dept_Number"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@ListID", inListID)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.Delete_StockTakeList_SageLocation
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Delete_StockTakeList_SageLocation"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@ListID", inListID)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.Delete_StockTakeList_Purchase_Ref
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Delete_StockTakeList_Purchase_Ref"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@ListID", inListID)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.Insert_StockTakeList_Stock_Cat
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Insert_StockTakeList_Stock_Cat"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@ListID", inListID)
                        cmd.Parameters.AddWithValue("@Stock_Cat", inStockCat)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.Insert_StockTakeList_Dept_Number
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Insert_StockTakeList_Dept_Number"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@ListID", inListID)
                        cmd.Parameters.AddWithValue("@Dept_Number", inDeptNumber)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.Insert_StockTakeList_SageLocation
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Insert_StockTakeList_SageLocation"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@ListID", inListID)
                        cmd.Parameters.AddWithValue("@SageLocation", inSageLocation)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.Insert_StockTakeList_Purchase_Ref
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Insert_StockTakeList_Purchase_Ref"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@ListID", inListID)
                        cmd.Parameters.AddWithValue("@Purchase_Ref", inPurchaseRef)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.Update_StockTakeList_Replenishment
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Update_StockTakeList_Replenishment"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@ListID", inListID)

                        ' For the replenishment settings the flag becomes "Y" or "N", the day
                        ' count, multiplier and levels are sent as given (0 included), and an
                        ' empty transit location becomes NULL.
                        If IsReplenishmentList Then
                            cmd.Parameters.AddWithValue("@IsReplenishment_List", "Y")
                        Else
                            cmd.Parameters.AddWithValue("@IsReplenishment_List", "N")
                        End If

                        cmd.Parameters.AddWithValue("@Sold_Days", inDays)
                        cmd.Parameters.AddWithValue("@Sold_Multiplier", inMultiplier)
                        cmd.Parameters.AddWithValue("@Min_Level", inMinLevel)
                        cmd.Parameters.AddWithValue("@Max_Level", inMaxLevel)

                        If inTransitLocation <> "" Then
                            cmd.Parameters.AddWithValue("@Transit_Location", inTransitLocation)
                        Else
                            cmd.Parameters.AddWithValue("@Transit_Location", DBNull.Value)
                        End If

                        intRecordsAffected = cmd.ExecuteNonQuery

                End Select
            Catch ex As Exception
            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
        Return intRecordsAffected
    End Function

#End Region

    ''' <summary>
    ''' Asks the server for a stored procedure's parameter list and returns it in declaration order
    ''' without the return-value entry. DeriveParameters fills cmd.Parameters with the return value
    ''' first, so entries from index 1 onward are copied. Nothing is returned when the connection
    ''' fails or the procedure cannot be described.
    ''' </summary>
    Function GetStoredProcedureParams(ByVal inStoredProcName As String) As SqlClient.SqlParameter()
        Dim arrParams() As SqlClient.SqlParameter = Nothing
        Dim bolOpen As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim i As Integer
        Dim colParams As SqlClient.SqlParameterCollection = Nothing

        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        Dim SQLcb As SqlClient.SqlCommandBuilder
        Dim adapter As SqlClient.SqlDataAdapter

        If bolOpen Then
            Try
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandText = inStoredProcName
                cmd.CommandType = CommandType.StoredProcedure
                colParams = cmd.Parameters

                adapter = New SqlClient.SqlDataAdapter(cmd)
                SQLcb = New SqlClient.SqlCommandBuilder(adapter)
                ' DeriveParameters queries the server for the procedure's definition and replaces
                ' whatever the collection held.
                SqlClient.SqlCommandBuilder.DeriveParameters(cmd)
                colParams = cmd.Parameters

                'Skip the return value parameter
                ReDim arrParams(colParams.Count - 2)
                ' The ReDim bound of Count - 2 gives Count - 1 slots. Four derived entries (the
                ' return value plus three) fill arrParams(0) to arrParams(2).
                For i = 1 To colParams.Count - 1
                    ' The returned objects still belong to this command's collection. SqlClient
                    ' will not add a parameter that another collection already holds, so a caller
                    ' must copy them before attaching them elsewhere.
                    arrParams(i - 1) = colParams(i)
                Next

            Catch ex As Exception
            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
        Return arrParams
    End Function

#Region "PACKS"

    ''' <summary>
    ''' Replaces every pack row for one outer stock code inside one transaction. It deletes the
    ''' existing rows for inStockCode and inserts one row for each DataTable row not marked for
    ''' deletion. The outer code inserted comes from each row's Outer_Stock_Code column, not from
    ''' inStockCode. A failed insert rolls everything back and is reported, while a failed delete is
    ''' swallowed and the inserts still run.
    ''' </summary>
    Sub SavePacks(ByVal inStockCode As String, ByVal inDT As DataTable)
        Dim bolOpen As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()
        If bolOpen Then
            Dim dr As DataRow
            Dim intRecordsAffected As Integer
            Dim bolSave As Boolean
            Dim dblQtyPack As Double
            Dim tran As SqlClient.SqlTransaction = CONN.BeginTransaction()

            Try
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.Transaction = tran
                cmd.CommandText = "DELETE FROM PACKS WHERE Outer_Stock_Code = @Outer_Stock_Code"
                cmd.Parameters.AddWithValue("@Outer_Stock_Code", inStockCode)
                cmd.CommandType = Data.CommandType.Text
                intRecordsAffected = cmd.ExecuteNonQuery
            Catch ex As Exception
            End Try

            Try
                For Each dr In inDT.Rows
                    bolSave = True
                    ' Rows whose FlagToDelete, the column Fetch adds to every table, is "Y" are
                    ' left out; NULL or any other value keeps the row.
                    If Not IsDBNull(dr("FlagToDelete")) Then
                        If dr("FlagToDelete") = "Y" Then
                            bolSave = False
                        End If
                    End If

                    If bolSave Then
                        ' A blank pack quantity is saved as 1.
                        If IsDBNull(dr("Qty_Pack")) Then
                            dblQtyPack = 1
                        Else
                            dblQtyPack = dr("Qty_Pack")
                        End If

                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandType = Data.CommandType.Text
                        cmd.Transaction = tran
                        cmd.CommandText = "INSERT INTO PACKS (Outer_Stock_Code, Inner_Stock_Code, Qty_Pack) " & _
                                          " VALUES (@Outer_Stock_Code, @Inner_Stock_Code, @Qty_Pack)"
                        cmd.Parameters.AddWithValue("@Outer_Stock_Code", dr("Outer_Stock_Code").ToString)
                        cmd.Parameters.AddWithValue("@Inner_Stock_Code", dr("Inner_Stock_Code").ToString)
                        cmd.Parameters.AddWithValue("@Qty_Pack", dblQtyPack)
                        intRecordsAffected = cmd.ExecuteNonQuery
                    End If
                Next
                ' Committing only after the loop means the delete and every insert succeed or are
                ' undone together.
                tran.Commit()
            Catch ex As Exception
                If Not IsNothing(tran.Connection) Then tran.Rollback()
                ErrorHandler_GeneralException(ex, "SavePacks")
            End Try
        End If

        If Not IsNothing(CONN) Then CONN.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Sets the priority of one sales order through a single procedure call. Nothing is returned,
    ''' and failures are swallowed.
    ''' </summary>
    Sub SaveOrderPriority(ByVal inOrderNumber As String, _
                          ByVal inPriority As Integer)
        Dim bolOpen As Boolean
        Dim cmd As New SqlClient.SqlCommand
        '-------------------------------------------

        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Dim intRecordsAffected As Integer

            Try
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandText = "Sage200_Update_SOP_Priority_Order"
                cmd.CommandType = Data.CommandType.StoredProcedure

                cmd.Parameters.AddWithValue("@Order_Number", inOrderNumber)
                cmd.Parameters.AddWithValue("@Priority", inPriority)

                intRecordsAffected = cmd.ExecuteNonQuery
            Catch ex As Exception

            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
    End Sub

    ''' <summary>
    ''' Runs one stock or location change chosen by inAction and returns ExecuteNonQuery's row
    ''' count, which is 0 on failure or for an unhandled action. Corrections and movements record
    ''' the shared CURRENTUSERID as the acting user. Only the arguments a case reads are sent, and
    ''' the rest are ignored.
    ''' </summary>
    Function WriteStock(ByVal inAction As SQLAction,
                        ByVal inStockCode As String,
                        ByVal inLocationID As String,
               Optional ByVal inLocationID_MoveTo As String = "",
               Optional ByVal inQty As Double = 0,
               Optional ByVal inRef As String = "",
               Optional ByVal inCostPrice As Double = 0,
               Optional ByVal inSalesPrice As Double = 0,
               Optional ByVal inDetails As String = "",
               Optional ByVal inPickingPriority As Integer = 0,
               Optional ByVal inPutAwayPriority As Integer = 0,
               Optional ByVal inWarehouse As String = "") As Integer

        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        '------------------------------------
        Dim intRecordsAffected As Integer
        '------------------------------------
        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Try
                Select Case inAction

                    Case SQLAction.Update_Location_Priorities
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.CommandText = "Sage200_Update_Stock_Priorities"
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)
                        cmd.Parameters.AddWithValue("@LocationID", inLocationID)
                        cmd.Parameters.AddWithValue("@PickingPriority", inPickingPriority)
                        cmd.Parameters.AddWithValue("@PutAwayPriority", inPutAwayPriority)
                        intRecordsAffected = cmd.ExecuteNonQuery


                    Case SQLAction.Insert_Stock_TransitLocation
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.CommandText = "Sage200_Insert_TransitLocation"
                        ' Transit locations are added and removed per warehouse, with inLocationID
                        ' used as the transit location ID.
                        cmd.Parameters.AddWithValue("@Warehouse", inWarehouse)
                        cmd.Parameters.AddWithValue("@TransitLocationID", inLocationID)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.Delete_Stock_TransitLocation
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.CommandText = "Sage200_Delete_TransitLocation"
                        cmd.Parameters.AddWithValue("@Warehouse", inWarehouse)
                        cmd.Parameters.AddWithValue("@TransitLocationID", inLocationID)
                        intRecordsAffected = cmd.ExecuteNonQuery


                    Case SQLAction.Update_Product_StockLocation
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        ' This action runs two procedures in turn, the first for one stock code
                        ' and the second with no parameters. The count returned is the second
                        ' call's.
                        cmd.CommandText = "Sage200_Update_Products_FirstPickingLocation"
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)
                        intRecordsAffected = cmd.ExecuteNonQuery

                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.CommandText = "Sage200_Update_Products_DefaultPutAwayLocation"
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.Delete_Product_ReplinishmentLocation
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.CommandText = "Sage200_Update_Products_User_ReplenishmentLocation"
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)

                        ' An empty inLocationID is sent as NULL, and any other value as given.
                        If inLocationID <> "" Then
                            cmd.Parameters.AddWithValue("@ReplenishmentLocation", inLocationID)
                        Else
                            cmd.Parameters.AddWithValue("@ReplenishmentLocation", DBNull.Value)
                        End If

                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.StockCorrectionIn, SQLAction.StockCorrectionOut
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.CommandText = "Sage200_Update_Stock"
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)
                        cmd.Parameters.AddWithValue("@LocationID", inLocationID)
                        ' Both corrections share one procedure and differ only in @Type: "ZI" for
                        ' StockCorrectionIn and "ZO" for StockCorrectionOut. The quantity is sent
                        ' as given for both.
                        cmd.Parameters.AddWithValue("@Type", IIf(inAction = SQLAction.StockCorrectionIn, "ZI", "ZO"))
                        cmd.Parameters.AddWithValue("@Qty", inQty)
                        cmd.Parameters.AddWithValue("@Reference", inRef)
                        cmd.Parameters.AddWithValue("@Details", inDetails)
                        cmd.Parameters.AddWithValue("@UserID", CURRENTUSERID)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.StockMovement
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.CommandText = "Sage200_Update_Stock_Movement"
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)
                        cmd.Parameters.AddWithValue("@LocationID", inLocationID)
                        ' A movement sends both the source and the destination location together
                        ' with the quantity moved.
                        cmd.Parameters.AddWithValue("@LocationID_MoveTo", inLocationID_MoveTo)
                        cmd.Parameters.AddWithValue("@Qty", inQty)
                        cmd.Parameters.AddWithValue("@Reference", inRef)
                        cmd.Parameters.AddWithValue("@Details", inDetails)
                        cmd.Parameters.AddWithValue("@UserID", CURRENTUSERID)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.DeleteLocation
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.CommandText = "Sage200_Delete_Stock_Location"
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)
                        ' Deletes one product's record at one location, keyed on both values.
                        cmd.Parameters.AddWithValue("@LocationID", inLocationID)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.DeleteActivity
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.CommandText = "Sage200_Delete_StockActivity"
                        cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)
                        cmd.Parameters.AddWithValue("@LocationID", inLocationID)
                        intRecordsAffected = cmd.ExecuteNonQuery

                End Select
            Catch ex As Exception
            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
        Return intRecordsAffected
    End Function

    '-------------------------
    'TRACEABLE ITEMS
    '-------------------------
    Function WriteTraceableItem(ByVal inAction As SQLAction, _
                                ByVal inStockCode As String, _
                                ByVal inLotNo As String, _
                       Optional ByVal inLotNo_To As String = "", _
                       Optional ByVal inAttribute1 As String = "", _
                       Optional ByVal inAttribute4 As Date = Nothing, _
                       Optional ByVal inAttribute7 As Double = 0, _
                       Optional ByVal inCostPrice As Double = -1, _
                       Optional ByVal IsOnHold As Boolean = False, _
                       Optional ByVal inQty As Double = 0, _
                       Optional ByVal inReference As String = "") As Boolean


        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        '------------------------------------
        Dim intRecordsAffected As Integer
        '------------------------------------
        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Try
                ' Stock code and lot number are added before the action is known, because every
                ' action needs both. Each case then sets its procedure and adds its own arguments,
                ' and an action with no case runs nothing.
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandType = Data.CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("@Stock_Code", inStockCode)
                cmd.Parameters.AddWithValue("@LotNo", inLotNo)

                Select Case inAction

                    Case SQLAction.Insert
                        cmd.CommandText = "Sage200_Insert_TraceableItem"
                        ' A cost price below zero (the default -1) means none was given.
                        If inCostPrice >= 0 Then cmd.Parameters.AddWithValue("@Last_Cost_Price", inCostPrice) Else cmd.Parameters.AddWithValue("@Last_Cost_Price", DBNull.Value)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.StockCorrectionIn
                        cmd.CommandText = "Sage200_TraceableItem_StockCorrectionIn"
                        ' A correction in sends the quantity and reference as given, with the same
                        ' cost-price rule as Insert.
                        cmd.Parameters.AddWithValue("@Qty", inQty)
                        cmd.Parameters.AddWithValue("@Reference", inReference)
                        If inCostPrice >= 0 Then cmd.Parameters.AddWithValue("@Last_Cost_Price", inCostPrice) Else cmd.Parameters.AddWithValue("@Last_Cost_Price", DBNull.Value)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.UpdateTraceableItem
                        cmd.CommandText = "Sage200_Update_TraceableItem"
                        cmd.Parameters.AddWithValue("@Attribute_1", inAttribute1)
                        ' An empty date box reaches here as Nothing (01/01/0001) and is stored as
                        ' NULL.
                        If inAttribute4 <> Nothing Then cmd.Parameters.AddWithValue("@Attribute_4", inAttribute4) Else cmd.Parameters.AddWithValue("@Attribute_4", DBNull.Value)
                        ' Attribute 7 is always sent, 0 included.
                        cmd.Parameters.AddWithValue("@Attribute_7", inAttribute7)
                        intRecordsAffected = cmd.ExecuteNonQuery

                    Case SQLAction.RenameLotNo
                        cmd.CommandText = "Sage200_Rename_TraceableItem_LotNo"
                        ' Renames lot inLotNo to inLotNo_To for the given stock code.
                        cmd.Parameters.AddWithValue("@LotNo_To", inLotNo_To)
                        intRecordsAffected = cmd.ExecuteNonQuery

                End Select
            Catch ex As Exception
            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
        ' A call that wrote no row (ExecuteNonQuery then gives -1) returns False.
        Return intRecordsAffected > 0
    End Function
#Region "SALES REPS"
    ''' <summary>
    ''' Replaces the whole SalesReps table: it deletes every row and then inserts the reps from
    ''' inDT. Rows with a null or empty Name or EmailAddress are skipped. The first failed insert
    ''' ends the loop and the whole replacement is rolled back, leaving the table as it was.
    ''' </summary>
    Sub WriteSalesReps(ByVal inDT As DataTable)
        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        '----------------------------------
        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Dim dr As DataRow
            Dim intRecordsAffected As Integer

            ' The transaction is started before the Try so that the Catch can roll it back.
            Dim tran As SqlClient.SqlTransaction = CONN.BeginTransaction()
            Try
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.Transaction = tran
                cmd.CommandText = "DELETE FROM SalesReps"
                cmd.CommandType = Data.CommandType.Text
                intRecordsAffected = cmd.ExecuteNonQuery
                'INSERT NEW
                For Each dr In inDT.Rows
                    If Not IsDBNull(dr("Name")) And Not IsDBNull(dr("EmailAddress")) Then
                        ' The text test runs only after both NULL tests have passed, so comparing
                        ' a DBNull with "" never happens.
                        If dr("Name") <> "" And dr("EmailAddress") <> "" Then
                            cmd = New SqlClient.SqlCommand
                            cmd.Connection = CONN
                            cmd.CommandType = Data.CommandType.Text
                            cmd.Transaction = tran
                            cmd.CommandText = "INSERT INTO SalesReps (Name, EmailAddress) " & _
                                              " VALUES (@Name, @EmailAddress)"
                            cmd.Parameters.AddWithValue("@Name", dr("Name"))
                            cmd.Parameters.AddWithValue("@EmailAddress", dr("EmailAddress"))
                            intRecordsAffected = cmd.ExecuteNonQuery
                        End If
                    End If
                Next
                tran.Commit()
            Catch ex As Exception
                If Not IsNothing(tran.Connection) Then tran.Rollback()
                ErrorHandler_GeneralException(ex, "WriteSalesReps")
            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
    End Sub
#End Region

#Region "CRYSTAL DEFAULT PRINTERS"
    ''' <summary>
    ''' Replaces the whole default-printer table with the rows of inDT inside one transaction. All
    ''' existing rows are deleted, and each row with a non-empty report name and printer is inserted
    ''' together with its document type. A failure anywhere rolls back to the previous contents and
    ''' is reported through ErrorHandler_GeneralException.
    ''' </summary>
    Sub WriteCrystalDefaultPrinters(ByVal inDT As DataTable)
        Dim bolOpen As Boolean
        Dim cmd As SqlClient.SqlCommand
        '----------------------------------
        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Dim dr As DataRow
            Dim intRecordsAffected As Integer

            Dim tran As SqlClient.SqlTransaction = CONN.BeginTransaction()
            Try
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.Transaction = tran
                cmd.CommandText = "DELETE FROM CrystalDefaultPrinters"
                cmd.CommandType = Data.CommandType.Text
                intRecordsAffected = cmd.ExecuteNonQuery
                'INSERT NEW
                For Each dr In inDT.Rows
                    ' Rows missing a report name or a printer, whether NULL or empty, are skipped
                    ' rather than saved.
                    If Not IsDBNull(dr("ReportName")) And Not IsDBNull(dr("DefaultPrinter")) Then
                        If dr("ReportName") <> "" And dr("DefaultPrinter") <> "" Then
                            cmd = New SqlClient.SqlCommand
                            cmd.Connection = CONN
                            cmd.CommandType = Data.CommandType.Text
                            cmd.Transaction = tran
                            cmd.CommandText = "INSERT INTO CrystalDefaultPrinters (ReportName, DefaultPrinter, DocumentType) " & _
                                              " VALUES (@ReportName, @DefaultPrinter, @DocumentType)"
                            cmd.Parameters.AddWithValue("@ReportName", dr("ReportName"))
                            cmd.Parameters.AddWithValue("@DefaultPrinter", dr("DefaultPrinter"))
                            ' DocumentType may be missing: ToString turns DBNull into "", which is
                            ' stored as an empty string rather than NULL.
                            cmd.Parameters.AddWithValue("@DocumentType", dr("DocumentType").ToString)
                            intRecordsAffected = cmd.ExecuteNonQuery
                        End If
                    End If
                Next
                tran.Commit()
            Catch ex As Exception
                If Not IsNothing(tran.Connection) Then tran.Rollback()
                ErrorHandler_GeneralException(ex, "WriteCrystalDefaultPrinters")
            End Try

        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
    End Sub
#End Region

#Region "TASK SCHEDULER"
    ''' <summary>
    ''' Deletes a scheduled task, or inserts or updates one through a single write procedure, and
    ''' returns True only when a row is affected. Optional text left empty is sent as NULL, Boolean
    ''' options as "Y" or "N", and the percentages as NULL when -1 or below. Unlike most methods
    ''' here, an exception is shown to the user in a message box, and the result stays False.
    ''' </summary>
    Function WriteTaskScheduler(ByVal inAction As SQLAction, _
                                ByVal inTaskID As String, _
                                Optional ByVal inTaskType As String = "", _
                                Optional ByVal inDescription As String = "", _
                                Optional ByVal inEmail_To As String = "", _
                                Optional ByVal inEmail_CC As String = "", _
                                Optional ByVal inEmail_Bcc As String = "", _
                                Optional ByVal inEmail_Subject As String = "", _
                                Optional ByVal inEmail_Body As String = "", _
                                Optional ByVal inEmail_From As String = "", _
                                Optional ByVal inEmail_From_DisplayName As String = "", _
                                Optional ByVal inEmail_SalesReps_ToCcBcc As String = "", _
                                Optional ByVal inEmail_Attachments_GDN As Boolean = False, _
                                Optional ByVal inEmail_Attachments_Invoice As Boolean = False, _
                                Optional ByVal inPrinterName As String = "", _
                                Optional ByVal inArchive_Folder As String = "", _
                                Optional ByVal inCrystal_DataSource As String = "", _
                                Optional ByVal inCrystal_ReportFilename As String = "", _
                                Optional ByVal inCurrency As String = "", _
                                Optional ByVal inCurrency_Variation_Percent As Double = -1, _
                                Optional ByVal inCurrency_Add_Percent As Double = -1, _
                                Optional ByVal inSQLStoredProcedure As String = "", _
                                Optional ByVal inDT As DataTable = Nothing, _
                                Optional ByVal inExportFilename As String = "", _
                                Optional ByVal inExportFiletype As String = "", _
                                Optional ByVal inOutputFilename As String = "", _
                                Optional ByVal inOutputFilenameAppendDateTime As Boolean = False) As Boolean

        Dim bolOpen As Boolean
        '-------------------------------------------
        Dim cmd As SqlClient.SqlCommand
        '-------------------------------------------
        Dim intRecordsAffected As Integer
        '-------------------------------------------

        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Try
                Select Case inAction

                    Case SQLAction.Delete
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_Delete_TaskScheduler"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@TaskID", inTaskID)
                        intRecordsAffected = cmd.ExecuteNonQuery
                        If intRecordsAffected > 0 Then WriteTaskScheduler = True

                    ' Insert and Update take the same path; the procedure decides between them by
                    ' TaskID.
                    Case SQLAction.Insert, SQLAction.Update
                        cmd = New SqlClient.SqlCommand
                        cmd.Connection = CONN
                        cmd.CommandText = "Sage200_WriteTaskScheduler"
                        cmd.CommandType = Data.CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@TaskID", inTaskID)
                        cmd.Parameters.AddWithValue("@TaskType", inTaskType)
                        cmd.Parameters.AddWithValue("@Description", inDescription)


                        If inEmail_From <> "" Then
                            cmd.Parameters.AddWithValue("@Email_From", inEmail_From)
                        Else
                            cmd.Parameters.AddWithValue("@Email_From", DBNull.Value)
                        End If

                        If inEmail_From_DisplayName <> "" Then
                            cmd.Parameters.AddWithValue("@Email_From_DisplayName", inEmail_From_DisplayName)
                        Else
                            cmd.Parameters.AddWithValue("@Email_From_DisplayName", DBNull.Value)
                        End If

                        If inEmail_To <> "" Then
                            cmd.Parameters.AddWithValue("@Email_To", inEmail_To)
                        Else
                            cmd.Parameters.AddWithValue("@Email_To", DBNull.Value)
                        End If

                        If inEmail_CC <> "" Then
                            cmd.Parameters.AddWithValue("@Email_Cc", inEmail_CC)
                        Else
                            cmd.Parameters.AddWithValue("@Email_Cc", DBNull.Value)
                        End If

                        If inEmail_Bcc <> "" Then
                            cmd.Parameters.AddWithValue("@Email_Bcc", inEmail_Bcc)
                        Else
                            cmd.Parameters.AddWithValue("@Email_Bcc", DBNull.Value)
                        End If

                        If inEmail_Subject <> "" Then
                            cmd.Parameters.AddWithValue("@Email_Subject", inEmail_Subject)
                        Else
                            cmd.Parameters.AddWithValue("@Email_Subject", DBNull.Value)
                        End If

                        If inEmail_Body <> "" Then
                            cmd.Parameters.AddWithValue("@Email_Body", inEmail_Body)
                        Else
                            cmd.Parameters.AddWithValue("@Email_Body", DBNull.Value)
                        End If

                        If inEmail_Attachments_GDN Then
                            cmd.Parameters.AddWithValue("@Email_Attachments_GDN", "Y")
                        Else
                            cmd.Parameters.AddWithValue("@Email_Attachments_GDN", "N")
                        End If

                        If inEmail_Attachments_Invoice Then
                            cmd.Parameters.AddWithValue("@Email_Attachments_Invoice", "Y")
                        Else
                            cmd.Parameters.AddWithValue("@Email_Attachments_Invoice", "N")
                        End If

                        If inEmail_SalesReps_ToCcBcc <> "" Then
                            cmd.Parameters.AddWithValue("@Email_SalesReps_ToCcBcc", inEmail_SalesReps_ToCcBcc)
                        Else
                            cmd.Parameters.AddWithValue("@Email_SalesReps_ToCcBcc", DBNull.Value)
                        End If

                        If inPrinterName <> "" Then
                            cmd.Parameters.AddWithValue("@PrinterName", inPrinterName)
                        Else
                            cmd.Parameters.AddWithValue("@PrinterName", DBNull.Value)
                        End If

                        If inArchive_Folder <> "" Then
                            cmd.Parameters.AddWithValue("@Archive_Folder", inArchive_Folder)
                        Else
                            cmd.Parameters.AddWithValue("@Archive_Folder", DBNull.Value)
                        End If

                        If inCrystal_DataSource <> "" Then
                            cmd.Parameters.AddWithValue("@Crystal_DataSource", inCrystal_DataSource)
                        Else
                            cmd.Parameters.AddWithValue("@Crystal_DataSource", DBNull.Value)
                        End If

                        If inCrystal_ReportFilename <> "" Then
                            cmd.Parameters.AddWithValue("@Crystal_ReportFilename", inCrystal_ReportFilename)
                        Else
                            cmd.Parameters.AddWithValue("@Crystal_ReportFilename", DBNull.Value)
                        End If

                        If inCurrency <> "" Then
                            cmd.Parameters.AddWithValue("@Currency", inCurrency)
                        Else
                            cmd.Parameters.AddWithValue("@Currency", DBNull.Value)
                        End If

                        ' Any percentage above -1 is saved, so 0 and -0.5 are stored while the
                        ' default -1 gives NULL.
                        If inCurrency_Variation_Percent > -1 Then
                            cmd.Parameters.AddWithValue("@Currency_Variation_Percent", inCurrency_Variation_Percent)
                        Else
                            cmd.Parameters.AddWithValue("@Currency_Variation_Percent", DBNull.Value)
                        End If

                        If inCurrency_Add_Percent > -1 Then
                            cmd.Parameters.AddWithValue("@Currency_Add_Percent", inCurrency_Add_Percent)
                        Else
                            cmd.Parameters.AddWithValue("@Currency_Add_Percent", DBNull.Value)
                        End If

                        ' The procedure name is stored only for "STORED PROC" tasks, and every
                        ' other task type clears it.
                        Select Case inTaskType
                            Case "STORED PROC"
                                cmd.Parameters.AddWithValue("@SQL_StoredProcedure", inSQLStoredProcedure)
                            Case Else
                                cmd.Parameters.AddWithValue("@SQL_StoredProcedure", DBNull.Value)
                        End Select

                        ' inDT supplies the procedure's arguments as Name/Value rows, numbered
                        ' from 1 in row order, so two rows send @SQL_ParamName_1,
                        ' @SQL_ParamValue_1, @SQL_ParamName_2 and @SQL_ParamValue_2. A row with a
                        ' NULL name sends both as NULL, and a NULL or empty value sends NULL.
                        ' Slots beyond the row count are not sent.
                        If Not IsNothing(inDT) Then
                            Dim i As Integer
                            For i = 1 To inDT.Rows.Count
                                If Not IsDBNull(inDT.Rows(i - 1)("Name")) Then
                                    cmd.Parameters.AddWithValue("@SQL_ParamName_" & i.ToString, inDT.Rows(i - 1)("Name"))
                                    If Not IsDBNull(inDT.Rows(i - 1)("Value")) Then
                                        If inDT.Rows(i - 1)("Value") <> "" Then
                                            cmd.Parameters.AddWithValue("@SQL_ParamValue_" & i.ToString, inDT.Rows(i - 1)("Value"))
                                        Else
                                            cmd.Parameters.AddWithValue("@SQL_ParamValue_" & i.ToString, DBNull.Value)
                                        End If
                                    Else
                                        cmd.Parameters.AddWithValue("@SQL_ParamValue_" & i.ToString, DBNull.Value)
                                    End If
                                Else
                                    cmd.Parameters.AddWithValue("@SQL_ParamName_" & i.ToString, DBNull.Value)
                                    cmd.Parameters.AddWithValue("@SQL_ParamValue_" & i.ToString, DBNull.Value)
                                End If
                            Next
                        End If

                        'IF EXPORT TO
                        If inExportFilename <> "" Then
                            cmd.Parameters.AddWithValue("@ExportFilename", inExportFilename)
                        Else
                            cmd.Parameters.AddWithValue("@ExportFilename", DBNull.Value)
                        End If

                        If inExportFiletype <> "" Then
                            cmd.Parameters.AddWithValue("@ExportFiletype", inExportFiletype)
                        Else
                            cmd.Parameters.AddWithValue("@ExportFiletype", DBNull.Value)
                        End If

                        'IF PRINT
                        If inOutputFilename <> "" Then
                            cmd.Parameters.AddWithValue("@Output_FileName", inOutputFilename)
                        Else
                            cmd.Parameters.AddWithValue("@Output_FileName", DBNull.Value)
                        End If

                        ' Appending the date and time is stored as "Y" or "N", never NULL.
                        If inOutputFilenameAppendDateTime Then
                            cmd.Parameters.AddWithValue("@Output_Filename_AppendDateTime", "Y")
                        Else
                            cmd.Parameters.AddWithValue("@Output_Filename_AppendDateTime", "N")
                        End If

                        intRecordsAffected = cmd.ExecuteNonQuery
                        If intRecordsAffected > 0 Then WriteTaskScheduler = True

                End Select
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
    End Function

#End Region

#Region "PRINT QUEUE"
    ''' <summary>
    ''' Deletes a print-queue entry or resets its error state, by ID. Nothing is returned, and
    ''' failures are swallowed.
    ''' </summary>
    Sub WritePrintQueue(ByVal inAction As SQLAction, _
                        ByVal inID As Integer)

        Dim bolOpen As Boolean
        '-------------------------------------------
        Dim cmd As SqlClient.SqlCommand
        '-------------------------------------------
        Dim intRecordsAffected As Integer
        '-------------------------------------------

        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            Try
                cmd = New SqlClient.SqlCommand
                cmd.Connection = CONN
                cmd.CommandType = Data.CommandType.StoredProcedure

                Select Case inAction
                    Case SQLAction.Delete
                        cmd.CommandText = "Sage200_Delete_PrintQueue"
                        cmd.Parameters.AddWithValue("@ID", inID)
                    Case SQLAction.Reset
                        cmd.CommandText = "Sage200_Update_PrintQueue_ResetError"
                        cmd.Parameters.AddWithValue("@ID", inID)
                End Select
                intRecordsAffected = cmd.ExecuteNonQuery

            Catch ex As Exception

            End Try
        Else
            ' no sql connection
        End If

        If Not IsNothing(CONN) Then CONN.Close()
    End Sub

#End Region

#Region "ONE WAY"
    ''' <summary>
    ''' Replaces the 'ONEWAY' row in the Admin table with the given serial, stored as ASCII bytes in
    ''' Admin_Value, plus a single byte of 1 in Admin_Desc. Unlike the other methods it has no Try
    ''' block, so a database error reaches the caller. It also does not close CONN, which stays open
    ''' until the next OpenSQLConnection call closes it. Returns True when the insert adds a row,
    ''' and False when the connection cannot be opened.
    ''' </summary>
    Function WriteOneWay(ByVal strOneWaySerial As String) As Boolean

        Dim ascii As New System.Text.ASCIIEncoding

        Dim bolOpen As Boolean

        Dim cmd As SqlClient.SqlCommand
        Dim param As SqlClient.SqlParameter
        '---------------------------------

        Dim intRecordsUpdated As Integer
        '---------------------------------

        Cursor.Current = Cursors.WaitCursor
        bolOpen = OpenSQLConnection()

        If bolOpen Then
            cmd = New SqlClient.SqlCommand
            cmd.Connection = CONN
            cmd.CommandText = "DELETE FROM Admin WHERE RecType = 'ONEWAY'"
            cmd.CommandType = Data.CommandType.Text
            ' Delete and insert are separate statements with no transaction, so if the insert
            ' throws after the delete, no ONEWAY row is left.
            intRecordsUpdated = cmd.ExecuteNonQuery()

            cmd = New SqlClient.SqlCommand
            cmd.Connection = CONN
            cmd.CommandText = "INSERT INTO Admin (RecType, Admin_Value, Admin_Desc) VALUES (@p1, @p2, @p3)"
            cmd.CommandType = Data.CommandType.Text
            cmd.Parameters.AddWithValue("@p1", "ONEWAY")
            cmd.Parameters.AddWithValue("@p3", New Byte() {1})

            param = New SqlClient.SqlParameter
            param.ParameterName = "@p2"
            ' ASCIIEncoding turns any character outside 7-bit ASCII into "?", so only a plain
            ' ASCII serial is stored unchanged.
            EncryptedByteArray = ascii.GetBytes(strOneWaySerial)
            param.Value = EncryptedByteArray

            cmd.Parameters.Add(param)

            intRecordsUpdated = cmd.ExecuteNonQuery

        End If

        If intRecordsUpdated > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#End Region

#End Region

End Class
