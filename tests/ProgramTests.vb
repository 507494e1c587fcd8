''' <summary>
''' These tests first check that the built program starts and keeps running for at least five
''' seconds. They then drive Form1's buttons against a separate CrmService process and read the
''' reply that each button writes into RichTextBox1. CrmServiceFixture starts that service once for
''' all of ButtonTests, waits until it is listening, points AdvertisingURL at it, and kills it when
''' the tests finish. Every Click builds a new Form1, so the only state the tests share is the
''' service's in-memory data, which AddLead grows.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub ProgramKeepsItsWindowOpen()
        Dim program = Process.Start(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WindowsApplication2.exe"))
        Try
            ' WaitForExit returns True only if the program exits within five seconds, so False
            ' means it stayed open.
            Assert.False(program.WaitForExit(5000), "the program stopped at once")
        Finally
            ' Kills the program if it is still running, so it does not outlive the test.
            If Not program.HasExited Then program.Kill()
        End Try
    End Sub
End Class

''' <summary>
''' Starts the CRM service stand-in on a loopback port and points My.Settings.AdvertisingURL at it. The
''' setting is set here, as Mono's settings provider reads only the entry assembly's config file, which a test run lacks.
''' </summary>
Public Class CrmServiceFixture
    Implements IDisposable

    ''' <summary>
    ''' The address argument must match the host and port in the URL set below.
    ''' </summary>
    Private ReadOnly service As Process = Process.Start(New ProcessStartInfo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CrmService.exe"), "127.0.0.1:18080") With {.UseShellExecute = False, .RedirectStandardOutput = True})

    Public Sub New()
        ' The service prints its first line only after listener.Start(), so reading that line
        ' blocks until requests can be served.
        service.StandardOutput.ReadLine()
        ' Default is a Shared property, so it is read with Nothing as the target.
        Dim settings = GetType(WindowsApplication2.Form1).Assembly.GetType("WindowsApplication2.My.MySettings").GetProperty("Default").GetValue(Nothing)
        CType(settings, Configuration.SettingsBase)("AdvertisingURL") = "http://127.0.0.1:18080/crm/WS/proxy/CrmServiceV1.go"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The service loops forever and has no stop request, so killing it is the only way to end
        ' it.
        service.Kill()
    End Sub
End Class

Public Class ButtonTests
    Implements IClassFixture(Of CrmServiceFixture)

    Private Shared Function Click(button As String) As String
        Using form As New WindowsApplication2.Form1
            ' PerformClick does nothing while the button cannot be selected, which needs a visible
            ' form.
            form.Show()
            CType(form.Controls(button), Button).PerformClick()
            Return form.Controls("RichTextBox1").Text
        End Using
    End Function

    <Fact>
    Public Sub GetManufacturersListsTheMatchingOnes()
        Dim reply = Click("Button1")
        Assert.Contains("<Name>Ford</Name>", reply)
        Assert.Contains("<Name>Vauxhall</Name>", reply)
        Assert.DoesNotContain("Triumph", reply)
        Assert.DoesNotContain("Renault", reply)
    End Sub

    <Fact>
    Public Sub AddLeadAddsTheCustomer()
        Dim custid = XElement.Parse(Click("Button2")).<custid>.Value
        ' AddLead uses the largest existing custid plus one, and 10272393 already exists, so any
        ' new id is larger.
        Assert.True(CLng(custid) > 10272393)
        ' Single throws unless exactly one customer has the new id.
        Dim customer = XElement.Parse(Click("Button4")).<Customers>.<Customer>.Single(Function(c) c.<custid>.Value = custid)
        Assert.Equal("Sam Sample", customer.<forename>.Value & " " & customer.<lastname>.Value)
        Assert.Equal("Manchester", customer.<address>.<city>.Value)
    End Sub

    <Fact>
    Public Sub GetStockVehiclesListsTheStock()
        Dim reply = XElement.Parse(Click("Button3"))
        ' Assert.Equal compares the two sequences in order, so the stock must come back in this
        ' order.
        Assert.Equal({"303638", "303702"}, reply.<StockVehicles>.<Vehicle>.<slmid>.Select(Function(s) s.Value))
    End Sub

    <Fact>
    Public Sub GetCustomerShowsThatCustomer()
        Dim reply = XElement.Parse(Click("Button5"))
        Assert.Equal("10272393", reply.<Customer>.<custid>.Value)
        Assert.Equal("Doe", reply.<Customer>.<lastname>.Value)
    End Sub
End Class
