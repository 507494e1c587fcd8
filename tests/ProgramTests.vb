Public Class StartTests

    <Fact>
    Public Sub ProgramKeepsItsWindowOpen()
        Dim program = Process.Start(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WindowsApplication2.exe"))
        Try
            Assert.False(program.WaitForExit(5000), "the program stopped at once")
        Finally
            If Not program.HasExited Then program.Kill()
        End Try
    End Sub
End Class
