''' <summary>
''' Test form where each button posts one fixed request to the CRM service and shows the raw reply
''' in RichTextBox1. The URL is read from the setting My.Settings.AdvertisingURL; the credentials and
''' request code are repeated in all five handlers, so a change to them must be made in each.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Sends a Getmanufacturers request whose input gives country code UK and vehicle type 1, then
    ''' replaces the text in RichTextBox1 with the reply.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' The setting is read on each click rather than kept in a field, so every request uses the
        ' setting's current value.
        Dim AdvertisingURL As Object = My.Settings.AdvertisingURL
        ' These are declared as Object, so the concatenation and every call on xmlhttp below are
        ' late-bound and resolved only at run time.
        Dim xmlsecurity As Object
        Dim xmldata As Object
        Dim method As Object

        ' The security block carries the access code and the dealer code, and asks for XML output.
        xmlsecurity = "<SecurityData><AccessCode>YOUR_ACCESS_CODE</AccessCode><DealerCode>YOUR_DEALER_CODE</DealerCode><OutputType>XML</OutputType></SecurityData>"

        xmldata = "<InputParams><CountryCode>UK</CountryCode><VehicleType>1</VehicleType></InputParams>"
        method = "Getmanufacturers"

        Dim xmlhttp As Object
        ' CreateObject builds the COM XMLHTTP object from its ProgID. If that ProgID is not
        ' registered, this line throws and nothing is sent.
        xmlhttp = CreateObject("Microsoft.XMLHTTP")
        ' The third argument, False, makes the request synchronous. Send returns only after the
        ' reply has arrived, so responsetext can be read straight after it.
        xmlhttp.Open("POST", AdvertisingURL, False)
        ' This content type makes the server read the body as name=value pairs joined by &.
        xmlhttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
        ' The body has three fields, and the server chooses the operation from method. For
        ' example, this handler sends
        ' "xmlsecurity=<SecurityData>...&xmldata=<InputParams>...&method=Getmanufacturers".
        xmlhttp.Send("xmlsecurity=" & xmlsecurity & "&xmldata=" & xmldata & "&method=" & method)

        RichTextBox1.Text = xmlhttp.responsetext

    End Sub

    ''' <summary>
    ''' Sends an AddLead request whose xmldata is one Lead document holding customer details,
    ''' data-protection flags, marketing fields, a message and a Vehicle block.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim AdvertisingURL As Object = My.Settings.AdvertisingURL
        Dim xmlsecurity As Object
        Dim xmldata As Object
        Dim method As Object

        xmlsecurity = "<SecurityData><AccessCode>YOUR_ACCESS_CODE</AccessCode><DealerCode>YOUR_DEALER_CODE</DealerCode><OutputType>XML</OutputType></SecurityData>"

        ' The fragments are joined into a single string by & with _ line continuations. The spaces
        ' and vbTab characters between the tags become part of the value that is sent.
        xmldata = "<Lead>      <LeadType>Used Car Inquiry</LeadType>" & _
            "      <LeadSource>Website</LeadSource><Customer>" & _
            "      <customerurn>342343432</customerurn>" & _
            "      <customertype>1</customertype> " & _
            "      <title>Mr</title> " & _
            "      <forename>Sam</forename> " & _
            "      <lastname>Sample</lastname> " & _
            "      <homephone>2395550100</homephone> " & _
            "      <workphone>2395550101</workphone> " & _
            "      <mobilephone>2395550102</mobilephone> " & _
            "      <email>sam.sample@example.com</email> " & _
            "      <address>" & _
            "            <address1>1 Example Road</address1><address2>Sampleton</address2>" & _
            "            <city>Manchester</city>" & _
            "            <county>Greater Manchester</county>" & _
            "            <postcode>ZZ1 1ZZ</postcode>" & _
            "      </address>" & _
            "      <dpa>" & _
            "            <dpapostal>Y</dpapostal>" & _
            "            <dpasms>N</dpasms>" & _
            "            <dpatel>N</dpatel>" & _
            "            <dpaemail>Y</dpaemail>" & _
            "      </dpa>" & _
            "      <marketing>" & _
            "            <methodofcontact>Internet</methodofcontact>" & _
            "            <sourceofenquiry>Website Lead</sourceofenquiry>" & _
            "            <adcampaign>ADCAMP1</adcampaign>" & _
            "      </marketing>" & _
            "      <message>I want an estate car as I have a dog.</message></Customer><Vehicle>" & _
            vbTab & vbTab & "<slmid>303638</slmid>" & _
            vbTab & vbTab & "<newused>USED</newused>" & _
            vbTab & vbTab & "<fuel>Petrol</fuel>" & _
            vbTab & vbTab & "<color>Red</color> </Vehicle></Lead>      "
        ' AddLead selects the operation, and the Lead document above is its input.
        method = "AddLead"

        Dim xmlhttp As Object
        xmlhttp = CreateObject("Microsoft.XMLHTTP")
        xmlhttp.Open("POST", AdvertisingURL, False)
        xmlhttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
        xmlhttp.Send("xmlsecurity=" & xmlsecurity & "&xmldata=" & xmldata & "&method=" & method)

        RichTextBox1.Text = xmlhttp.responsetext

    End Sub

    ''' <summary>
    ''' Sends a GetStockVehicles request that has no input parameters.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Dim AdvertisingURL As Object = My.Settings.AdvertisingURL
        Dim xmlsecurity As Object
        Dim xmldata As Object
        Dim method As Object

        xmlsecurity = "<SecurityData><AccessCode>YOUR_ACCESS_CODE</AccessCode><DealerCode>YOUR_DEALER_CODE</DealerCode><OutputType>XML</OutputType></SecurityData>"

        ' With an empty xmldata, the body still contains the name xmldata= with nothing after it,
        ' followed by &method=.
        xmldata = ""
        method = "GetStockVehicles"

        Dim xmlhttp As Object
        xmlhttp = CreateObject("Microsoft.XMLHTTP")
        xmlhttp.Open("POST", AdvertisingURL, False)
        xmlhttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
        xmlhttp.Send("xmlsecurity=" & xmlsecurity & "&xmldata=" & xmldata & "&method=" & method)

        RichTextBox1.Text = xmlhttp.responsetext

    End Sub

    ''' <summary>
    ''' Sends a GetCustomerList request.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Dim AdvertisingURL As Object = My.Settings.AdvertisingURL
        Dim xmlsecurity As Object
        Dim xmldata As Object
        Dim method As Object

        xmlsecurity = "<SecurityData><AccessCode>YOUR_ACCESS_CODE</AccessCode><DealerCode>YOUR_DEALER_CODE</DealerCode><OutputType>XML</OutputType></SecurityData>"

        ' The criteria element is sent empty inside InputParams, so no filter value is passed to
        ' the request.
        xmldata = "<InputParams><criteria></criteria></InputParams>"
        method = "GetCustomerList"

        Dim xmlhttp As Object
        xmlhttp = CreateObject("Microsoft.XMLHTTP")
        xmlhttp.Open("POST", AdvertisingURL, False)
        xmlhttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
        xmlhttp.Send("xmlsecurity=" & xmlsecurity & "&xmldata=" & xmldata & "&method=" & method)

        RichTextBox1.Text = xmlhttp.responsetext

    End Sub

    ''' <summary>
    ''' Sends a GetCustomer request for the single customer id written into xmldata below.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        Dim AdvertisingURL As Object = My.Settings.AdvertisingURL
        Dim xmlsecurity As Object
        Dim xmldata As Object
        Dim method As Object

        xmlsecurity = "<SecurityData><AccessCode>YOUR_ACCESS_CODE</AccessCode><DealerCode>YOUR_DEALER_CODE</DealerCode><OutputType>XML</OutputType></SecurityData>"

        ' The custid value is fixed in the code, so asking for another customer means changing
        ' this string.
        xmldata = "<InputParams><custid>10272393</custid></InputParams>"
        method = "GetCustomer"

        Dim xmlhttp As Object
        xmlhttp = CreateObject("Microsoft.XMLHTTP")
        xmlhttp.Open("POST", AdvertisingURL, False)
        xmlhttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
        xmlhttp.Send("xmlsecurity=" & xmlsecurity & "&xmldata=" & xmldata & "&method=" & method)

        ' The reply is shown as is, whatever the server returned for this customer id.
        RichTextBox1.Text = xmlhttp.responsetext

    End Sub

End Class
