' Runs in the working folder of run.sh test: port1164 stands for port 0x48C, Com10 and Com11 are
' pseudo-terminals whose bytes land in Com10.log and Com11.log, and Com10.cts or Com11.cts holds CTS.
Public Class DrawerTests

    ' Gives up after 20 s, so that a window that never comes fails the test rather than hangs it.
    Private Shared Function Xdotool(ByVal arguments As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo("timeout", "20 xdotool " & arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ' The program starts with its window, and Exit ends it.
    <Fact>
    Public Sub StartShowsTheWindowAndExitEndsTheProgram()
        Dim exe As String = GetType(Form1).Assembly.Location
        ' Takes down the windows of the forms that the other tests closed.
        Application.DoEvents()
        Using program As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False})
            Dim window As String = Xdotool("search --sync --onlyvisible --name ""^615 Cash Drawer Test$""")
            Assert.NotEqual("", window)
            Dim exitButton As String = Xdotool("search --sync --onlyvisible --name ""^Exit$""")
            Xdotool("mousemove --window " & exitButton & " 10 10 click 1")
            Assert.True(program.WaitForExit(10000))
        End Using
    End Sub

    Private Shared Function ShowForm() As Form1
        Dim form As New Form1()
        form.Show()
        Return form
    End Function

    Private Shared Function Find(ByVal form As Form, ByVal name As String) As Control
        Return form.Controls.Find(name, True)(0)
    End Function

    Private Shared Sub Click(ByVal form As Form, ByVal name As String)
        DirectCast(Find(form, name), Button).PerformClick()
    End Sub

    ' Lets the 500 ms timers tick at least once.
    Private Shared Sub Pump()
        Dim until As DateTime = DateTime.Now.AddMilliseconds(1200)
        While DateTime.Now < until
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    Private Shared Function PortLines() As String()
        Return File.ReadAllLines("port1164")
    End Function

    ' Drawer 1 gets 4 then 0 on port 1164, and the status follows bit 64.
    <Fact>
    Public Sub OpenDrawer1DirectPulsesThePortAndStatusFollowsBit64()
        File.Delete("port1164")
        Using form As Form1 = ShowForm()
            Click(form, "Open1Direct")
            Assert.Equal(New String() {"4", "0"}, PortLines())
            Pump()
            Assert.Equal("Open", Find(form, "StatusDirect").Text)
            File.AppendAllText("port1164", "64" & vbLf)
            Pump()
            Assert.Equal("Closed", Find(form, "StatusDirect").Text)
            ' Only bit 64 counts, whatever the other bits are.
            File.AppendAllText("port1164", "191" & vbLf)
            Pump()
            Assert.Equal("Open", Find(form, "StatusDirect").Text)
            File.AppendAllText("port1164", "255" & vbLf)
            Pump()
            Assert.Equal("Closed", Find(form, "StatusDirect").Text)
        End Using
    End Sub

    ' Drawer 2 gets 8 then 0, and the serial status is cleared and stays so.
    <Fact>
    Public Sub OpenDrawer2DirectPulsesThePortAndStopsTheSerialStatus()
        File.Delete("port1164")
        Using form As Form1 = ShowForm()
            Click(form, "OpenCom10")
            Click(form, "Open2Direct")
            Assert.Equal(New String() {"8", "0"}, PortLines())
            Pump()
            Assert.Equal("", Find(form, "StatusComm").Text)
        End Using
    End Sub

    Private Shared Function ClickAndReadLog(ByVal form As Form, ByVal button As String, ByVal port As String) As String
        Dim before As Long = New FileInfo(port & ".log").Length
        Click(form, button)
        Thread.Sleep(200)
        Return File.ReadAllText(port & ".log").Substring(CInt(before))
    End Function

    ' Drawer 1 gets the byte 7 on COM10, and the status follows its CTS.
    <Fact>
    Public Sub OpenCom10WritesByte7AndStatusFollowsCts()
        File.Delete("Com10.cts")
        Using form As Form1 = ShowForm()
            Assert.Equal(Chr(7), ClickAndReadLog(form, "OpenCom10", "Com10"))
            Pump()
            Assert.Equal("Open", Find(form, "StatusComm").Text)
            File.WriteAllText("Com10.cts", "")
            Pump()
            Assert.Equal("Closed", Find(form, "StatusComm").Text)
            ' While COM10 is absent the status is cleared, and it comes back with the port.
            File.Move("Com10", "Com10.away")
            Try
                Pump()
                Assert.Equal("", Find(form, "StatusComm").Text)
            Finally
                File.Move("Com10.away", "Com10")
            End Try
            Pump()
            Assert.Equal("Closed", Find(form, "StatusComm").Text)
        End Using
        File.Delete("Com10.cts")
    End Sub

    ' Drawer 2 gets the byte 7 on COM11, the direct status is cleared and stays so, and the
    ' serial status follows COM11, not COM10.
    <Fact>
    Public Sub OpenCom11WritesByte7AndStatusFollowsCom11()
        File.Delete("Com11.cts")
        File.WriteAllText("Com10.cts", "")
        Using form As Form1 = ShowForm()
            ' With COM11 absent a click tells why in a message box, and the program goes on.
            File.Move("Com11", "Com11.away")
            Try
                Dim dismiss As New Thread(Sub() Xdotool("search --sync --onlyvisible --name ""^OK$"" mousemove --window %1 10 10 click 1"))
                dismiss.Start()
                Click(form, "OpenCom11")
                dismiss.Join()
            Finally
                File.Move("Com11.away", "Com11")
            End Try
            Click(form, "Open1Direct")
            Assert.Equal(Chr(7), ClickAndReadLog(form, "OpenCom11", "Com11"))
            Pump()
            Assert.Equal("", Find(form, "StatusDirect").Text)
            Assert.Equal("Open", Find(form, "StatusComm").Text)
        End Using
        File.Delete("Com10.cts")
    End Sub

End Class
