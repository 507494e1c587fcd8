''' <summary>
''' Stand-in for the CRM web service that Form1 posts to, which can't be had here. It listens on a
''' loopback address and port (the first argument, 127.0.0.1:8080 by default) at the service's path,
''' reads the form fields xmlsecurity, xmldata and method, and answers in XML from CrmData.xml.
''' </summary>
Module CrmService

    Private ReadOnly Data As XElement = XElement.Load(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CrmData.xml"))
    Private ReadOnly CustomerFields As String() = {"title", "forename", "lastname", "homephone", "workphone", "mobilephone", "email", "address"}

    Sub Main(args As String())
        Dim listener As New Net.HttpListener
        listener.Prefixes.Add("http://" & If(args.Length > 0, args(0), "127.0.0.1:8080") & "/crm/WS/proxy/CrmServiceV1.go/")
        listener.Start()
        Console.WriteLine("Listening on " & listener.Prefixes.First())
        Do
            Dim context = listener.GetContext()
            Dim body = New IO.StreamReader(context.Request.InputStream).ReadToEnd()
            Dim reply = Text.Encoding.UTF8.GetBytes(Answer(Web.HttpUtility.ParseQueryString(body)).ToString())
            context.Response.ContentType = "text/xml; charset=utf-8"
            context.Response.OutputStream.Write(reply, 0, reply.Length)
            context.Response.Close()
        Loop
    End Sub

    Private Function Answer(form As Specialized.NameValueCollection) As XElement
        Try
            Dim security = XElement.Parse(form("xmlsecurity"))
            If security.<AccessCode>.Value = "" OrElse security.<DealerCode>.Value = "" Then
                Return Failure("The SecurityData lacks an AccessCode or a DealerCode")
            End If
            Select Case form("method")
                Case "Getmanufacturers"
                    Dim input = XElement.Parse(form("xmldata"))
                    Return <Response><Manufacturers><%= From m In Data.<Manufacturers>.<Manufacturer>
                                                        Where m.<CountryCode>.Value = input.<CountryCode>.Value AndAlso
                                                              m.<VehicleType>.Value = input.<VehicleType>.Value %></Manufacturers></Response>
                Case "AddLead"
                    Dim custid = Data.<Customers>.<Customer>.Max(Function(c) CLng(c.<custid>.Value)) + 1
                    Data.Element("Customers").Add(<Customer><custid><%= custid %></custid>
                                                      <%= From f In XElement.Parse(form("xmldata")).<Customer>.Elements()
                                                          Where CustomerFields.Contains(f.Name.LocalName) %></Customer>)
                    Return <Response><custid><%= custid %></custid></Response>
                Case "GetStockVehicles"
                    Return <Response><%= Data.<StockVehicles> %></Response>
                Case "GetCustomerList"
                    Return <Response><%= Data.<Customers> %></Response>
                Case "GetCustomer"
                    Dim custid = XElement.Parse(form("xmldata")).<custid>.Value
                    Dim found = Data.<Customers>.<Customer>.FirstOrDefault(Function(c) c.<custid>.Value = custid)
                    If found Is Nothing Then Return Failure("There is no customer " & custid)
                    Return <Response><%= found %></Response>
                Case Else
                    Return Failure("Unknown method " & form("method"))
            End Select
        Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is Xml.XmlException
            Return Failure(ex.Message)
        End Try
    End Function

    Private Function Failure(message As String) As XElement
        Return <Response><Error><%= message %></Error></Response>
    End Function
End Module
