' Stand-in for the item search SOAP service that src/Reference.vb calls (operationItemSearch,
' document/literal wrapped). It listens on http://127.0.0.1:<port>/ and answers each request
' from the catalogue file given as its second argument: the items whose name or caption holds
' every word of keyword and none of NGKeyword, within minPrice and maxPrice, ordered by sort.
Module ItemSearchService

    Sub Main(ByVal args() As String)
        Dim lines() As String = System.IO.File.ReadAllLines(args(1))
        Dim header() As String = lines(0).Split(ControlChars.Tab)
        Dim items = lines.Skip(1).Select(Function(l) l.Split(ControlChars.Tab)).ToList()
        Dim listener As New System.Net.HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Do
            Dim context As System.Net.HttpListenerContext = listener.GetContext()
            Try
                Dim param As XElement = XDocument.Load(context.Request.InputStream).Descendants("param").First()
                Dim body() As Byte = System.Text.Encoding.UTF8.GetBytes(Answer(param, header, items).ToString())
                context.Response.ContentType = "text/xml; charset=utf-8"
                context.Response.OutputStream.Write(body, 0, body.Length)
            Catch
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        Loop
    End Sub

    Function Answer(ByVal param As XElement, ByVal header() As String, ByVal items As List(Of String())) As XElement
        Dim keyword As String = param.Element("keyword")?.Value
        Dim found As New List(Of String())
        Dim status As String = "ClientError"
        If keyword <> "" AndAlso param.Element("developerId")?.Value <> "" Then
            Dim words() As String = keyword.Split(" "c, StringSplitOptions.RemoveEmptyEntries)
            Dim ngWords() As String = If(param.Element("NGKeyword")?.Value, "").Split(" "c, StringSplitOptions.RemoveEmptyEntries)
            Dim minPrice As Long = CLng(If(param.Element("minPrice")?.Value, "0"))
            Dim maxPrice As Long = CLng(If(param.Element("maxPrice")?.Value, Long.MaxValue.ToString()))
            Dim name As Integer = Array.IndexOf(header, "itemName")
            Dim caption As Integer = Array.IndexOf(header, "itemCaption")
            Dim price As Integer = Array.IndexOf(header, "itemPrice")
            For Each item As String() In items
                Dim text As String = item(name) & " " & item(caption)
                If words.All(Function(w) text.Contains(w)) AndAlso Not ngWords.Any(Function(w) text.Contains(w)) AndAlso
                   CLng(item(price)) >= minPrice AndAlso CLng(item(price)) <= maxPrice Then
                    found.Add(item)
                End If
            Next
            Select Case param.Element("sort")?.Value
                Case "+itemPrice"
                    found = found.OrderBy(Function(i) CLng(i(price))).ToList()
                Case "-itemPrice"
                    found = found.OrderByDescending(Function(i) CLng(i(price))).ToList()
            End Select
            status = If(found.Count = 0, "NotFound", "Success")
        End If
        Return <soap:Envelope xmlns:soap="http://schemas.xmlsoap.org/soap/envelope/">
                   <soap:Body>
                       <rws:operationItemSearchResponse xmlns:rws="http://soap.rws.rakuten.co.jp/">
                           <return>
                               <count><%= found.Count %></count>
                               <%= From item In found Select <itemArray><%= header.Select(Function(h, i) New XElement(h, item(i))) %></itemArray> %>
                               <status><%= status %></status>
                           </return>
                       </rws:operationItemSearchResponse>
                   </soap:Body>
               </soap:Envelope>
    End Function

End Module
