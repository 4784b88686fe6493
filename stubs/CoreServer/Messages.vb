' Stands in for the Core Server: the reply to each message the program sends, as frmMain.TCPResponse
' and the handlers it calls read it, with the figures worked out from the database.
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Text
Imports System.Xml.Linq

Module Messages

    ''' <summary>
    ''' Returns the reply to one message (its root element with the attributes the program reads),
    ''' or sets quit for QUIT, which has no reply.
    ''' </summary>
    Function Answer(ByVal message As String, ByRef quit As Boolean) As String
        Dim request As XElement
        Dim reply As XElement

        Try
            request = XElement.Parse(message)
        Catch ex As Exception
            Console.WriteLine("? " & message)
            Return ToAscii(New XElement("ERROR", New XAttribute("message", ex.Message)))
        End Try

        Dim name As String = request.Name.LocalName
        Dim stockCode As String = CStr(request.Attribute("stock_code"))

        Select Case name
            Case "QUIT"
                Console.WriteLine("< " & message)
                quit = True
                Return Nothing
            Case "VER"
                Dim v As Version = Reflection.Assembly.GetExecutingAssembly().GetName().Version
                reply = New XElement(name, New XAttribute("tcversion", v.Major & "." & v.Minor & "." & v.Build))
            Case "GETSERIALSTOTALS"
                reply = FromDatabase(name, Function(con) SerialsTotals(con, stockCode))
            Case "GETLOCATIONSTOTALS"
                reply = FromDatabase(name, Function(con) LocationsTotals(con, stockCode))
            Case "GETPRODUCTS", "GETSTOCKLEVELS"
                ' The ERP's tables are in the program's database already, so there is nothing to
                ' copy; the reply only tells the program that the task is done.
                reply = New XElement(name, New XAttribute("status", "complete"))
            Case "PRINTLABEL"
                reply = FromDatabase(name, Function(con) PrintLabel(con, request))
            Case "RESTARTSERVICE"
                reply = RestartService()
            Case Else
                reply = New XElement(name)
        End Select

        Dim text As String = ToAscii(reply)
        Console.WriteLine("< " & message & vbCrLf & "> " & text)
        Return text
    End Function

    ''' <summary>
    ''' Runs work on an open connection; a failure gives the element with an "error" attribute
    ''' only, which the handlers treat as a reply without figures.
    ''' </summary>
    Function FromDatabase(ByVal name As String, ByVal work As Func(Of SqlConnection, XElement)) As XElement
        Try
            Using con As New SqlConnection(ConnectionString)
                con.Open()
                Return work(con)
            End Using
        Catch ex As Exception
            Return New XElement(name, New XAttribute("error", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' GETSERIALSTOTALS: the ERP's quantity in stock against the serial numbers in stock (the
    ''' ERP's serials with stock left, plus the program's own in-stock serials that have no ERP
    ''' serial), and the product's serial scan mode. A code the ERP does not hold gets no item_type.
    ''' </summary>
    Function SerialsTotals(ByVal con As SqlConnection, ByVal stockCode As String) As XElement
        Dim reply As New XElement("GETSERIALSTOTALS", New XAttribute("stock_code", stockCode & ""))
        Dim item As Object() = ErpItem(con, stockCode)
        If item Is Nothing Then Return reply

        Dim serials As Integer = 0
        If String.Equals(CStr(item(2)), "SERIAL", StringComparison.OrdinalIgnoreCase) Then
            serials = CInt(Scalar(con, "SELECT COUNT(*) FROM ERP_TraceableItem WHERE ItemID = @ItemID AND QtyInStock > 0", "@ItemID", item(0)))
        End If
        serials += CInt(Scalar(con, "SELECT COUNT(*) FROM Serials WHERE Stock_Code = @Stock_Code AND In_Stock = 1 AND TraceableItemID IS NULL", "@Stock_Code", stockCode))

        reply.Add(New XAttribute("item_type", ItemTypeNumber(CStr(item(1)))))
        reply.Add(New XAttribute("qty_in_stock_sage", Number(ErpQuantity(con, item(0)))))
        reply.Add(New XAttribute("qty_in_stock_serials", serials))
        Dim scanMode As Object = Scalar(con, "SELECT Serial_ScanMode FROM Products WHERE Stock_Code = @Stock_Code", "@Stock_Code", stockCode)
        If scanMode IsNot Nothing AndAlso Not IsDBNull(scanMode) Then reply.Add(New XAttribute("serial_scanmode", CStr(scanMode)))
        Return reply
    End Function

    ''' <summary>
    ''' GETLOCATIONSTOTALS: the ERP's quantity in stock and location text, and the quantity still
    ''' waiting to be posted to the ERP: the adjustments of stock-take lines flagged for an ERP
    ''' update (StockTakeItemStatus FlaggedSageUpdate 4, FlaggedSageUpdatePerpetual 5). The program
    ''' sets the sum of its bins (table Stock) against these two and shows a Surplus or Unspecified
    ''' row for the difference.
    ''' </summary>
    Function LocationsTotals(ByVal con As SqlConnection, ByVal stockCode As String) As XElement
        Dim reply As New XElement("GETLOCATIONSTOTALS", New XAttribute("stock_code", stockCode & ""))
        Dim item As Object() = ErpItem(con, stockCode)
        If item Is Nothing Then Return reply

        Dim pendingQty As Object = Scalar(con, "SELECT ISNULL(SUM(SageAdjustment), 0) FROM StockTake_Items WHERE Stock_Code = @Stock_Code AND Status IN (4, 5)", "@Stock_Code", stockCode)
        reply.Add(New XAttribute("item_type", ItemTypeNumber(CStr(item(1)))))
        reply.Add(New XAttribute("qty_in_stock_sage", Number(ErpQuantity(con, item(0)))))
        reply.Add(New XAttribute("sagelocation", If(IsDBNull(item(3)), "", CStr(item(3)))))
        reply.Add(New XAttribute("qty_pending_sageupdate", Number(pendingQty)))
        Return reply
    End Function

    ''' <summary>
    ''' PRINTLABEL: queues the label in PrintQueue (RecType PRINTLABEL, Filename the template,
    ''' Value the rest of the request), where the Settings print-queue grid shows it unprinted.
    ''' </summary>
    Function PrintLabel(ByVal con As SqlConnection, ByVal request As XElement) As XElement
        Dim value As New StringBuilder
        For Each key As String In {"copies", "stock_code", "barcode", "serial_number", "printer"}
            Dim a As String = CStr(request.Attribute(key))
            If Not String.IsNullOrEmpty(a) Then value.Append(If(value.Length > 0, "; ", "") & key & "=" & a)
        Next

        Using cmd As New SqlCommand("INSERT INTO PrintQueue (RecType, Filename, Value) VALUES (@RecType, @Filename, @Value)", con)
            cmd.Parameters.AddWithValue("@RecType", "PRINTLABEL")
            cmd.Parameters.AddWithValue("@Filename", Left(CStr(request.Attribute("template")) & "", 255))
            cmd.Parameters.AddWithValue("@Value", Left(value.ToString(), 255))
            Return New XElement("PRINTLABEL", New XAttribute("queued", cmd.ExecuteNonQuery()))
        End Using
    End Function

    ''' <summary>
    ''' RESTARTSERVICE: there is no Windows service here, so the stand-in checks its database and
    ''' reports what the print queue holds; the program shows the "response" text.
    ''' </summary>
    Function RestartService() As XElement
        Dim response As String
        Try
            Using con As New SqlConnection(ConnectionString)
                con.Open()
                Dim waiting As Integer = CInt(Scalar(con, "SELECT COUNT(*) FROM PrintQueue WHERE ISNULL(IsPrinted, 'N') <> @Y", "@Y", "Y"))
                response = "Core Server restarted. " & waiting & " print queue entries are waiting."
            End Using
        Catch ex As Exception
            response = "Core Server restarted, but the database cannot be reached: " & ex.Message
        End Try
        Return New XElement("RESTARTSERVICE", New XAttribute("response", response))
    End Function

    ''' <summary>ItemID, ItemType, TraceableType and Location of the ERP's stock item, or Nothing.</summary>
    Function ErpItem(ByVal con As SqlConnection, ByVal stockCode As String) As Object()
        Using cmd As New SqlCommand("SELECT ItemID, ItemType, TraceableType, Location FROM ERP_StockItem WHERE Code = @Code", con)
            cmd.Parameters.AddWithValue("@Code", stockCode & "")
            Using rd As SqlDataReader = cmd.ExecuteReader()
                If Not rd.Read() Then Return Nothing
                Dim values(3) As Object
                rd.GetValues(values)
                Return values
            End Using
        End Using
    End Function

    ''' <summary>The ERP's quantity in stock of the item: the sum over its bins.</summary>
    Function ErpQuantity(ByVal con As SqlConnection, ByVal itemID As Object) As Object
        Return Scalar(con, "SELECT ISNULL(SUM(QtyInStock), 0) FROM ERP_BinItem WHERE ItemID = @ItemID", "@ItemID", itemID)
    End Function

    Function Scalar(ByVal con As SqlConnection, ByVal sql As String, ByVal param As String, ByVal value As Object) As Object
        Using cmd As New SqlCommand(sql, con)
            cmd.Parameters.AddWithValue(param, value)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>"0" for a stock item (the only type whose ERP figures the program shows).</summary>
    Function ItemTypeNumber(ByVal itemType As String) As String
        Select Case itemType.ToUpperInvariant()
            Case "STOCK-ITEM" : Return "0"
            Case "NON-STOCK-ITEM" : Return "1"
            Case Else : Return "2"
        End Select
    End Function

    Function Number(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return "0"
        Return Convert.ToDouble(value).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The reply as one line of ASCII: the client decodes ASCII, so other characters go as
    ''' character references.
    ''' </summary>
    Function ToAscii(ByVal reply As XElement) As String
        Dim text As String = reply.ToString(SaveOptions.DisableFormatting)
        Dim sb As New StringBuilder
        Dim i As Integer = 0
        Do While i < text.Length
            If AscW(text(i)) < 128 Then
                sb.Append(text(i))
            Else
                Dim code As Integer = Char.ConvertToUtf32(text, i)
                sb.Append("&#" & code & ";")
                If code > &HFFFF Then i += 1
            End If
            i += 1
        Loop
        Return sb.ToString()
    End Function

End Module
