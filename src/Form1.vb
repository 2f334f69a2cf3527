' Drives two cash drawers, either through raw I/O port 1164 via inpout32 or through serial ports
' COM10 and COM11, and shows each drawer's state. Direct buttons pulse the port and start Timer1,
' which polls bit 64. Serial buttons send Chr(7) and start Timer2, which reads CTS. Each button
' stops the other path's timer and clears its label. A separate routine captures debug output into
' contents for CheckForJ2 to search.
Imports System
Imports System.IO
Imports System.Threading
Imports Microsoft.VisualBasic
Imports System.IO.Ports

Public Class Form1

    ''' <summary>
    ''' Only the serial buttons set these, always leaving exactly one True, so Timer2 polls just the
    ''' port last used.
    ''' </summary>
    Private dr1flag As Boolean
    Private dr2flag As Boolean

    Public Declare Function Inp Lib "inpout32.dll" Alias "Inp32" (ByVal PortAddress As Integer) As Integer
    Public Declare Sub Outp Lib "inpout32.dll" Alias "Out32" (ByVal PortAddress As Integer, ByVal Value As Integer)

    Private Sub Open1Direct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Open1Direct.Click
        Timer2.Stop()
        StatusComm.Text = ""
        Timer1.Start()
        ' Value 4 is held for 50 ms and then reset to 0, so each click gives one pulse.
        Outp(1164, 4)
        Thread.Sleep(50)
        Outp(1164, 0)
        'D4 Open Drawer A
        'D8 Open Drawer B
        'Port 1164 will open the drawers.

    End Sub

    Private Sub Open2Direct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Open2Direct.Click
        Timer2.Stop()
        StatusComm.Text = ""
        Timer1.Start()
        ' Same pulse as drawer A, but with value 8.
        Outp(1164, 8)
        Thread.Sleep(50)
        Outp(1164, 0)
    End Sub

    ''' <summary>
    ''' End stops the application at once, without raising form closing events.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        End
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim sensorBit As Integer

        ' A read of 71 (64+7) masks to 64 and shows Closed, while 7 masks to 0 and shows Open.
        sensorBit = Inp(1164) And 64

        If sensorBit = 64 Then
            StatusDirect.Text = "Closed"
        Else
            StatusDirect.Text = "Open"
        End If

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Names are set here, before any handler opens the ports.
        Me.SerialPort10.PortName = "Com10"
        Me.SerialPort11.PortName = "Com11"

    End Sub

    Private Sub OpenCom10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenCom10.Click

        dr1flag = True
        dr2flag = False
        Timer1.Stop()
        Timer2.Stop()
        StatusDirect.Text = ""

        ' Open Printer Serial Port
        Try
            Me.SerialPort10.Open()
            ' The port is closed right after the write so that Timer2 can reopen it on each tick.
            Me.SerialPort10.Write(Chr(7))
            Me.SerialPort10.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Timer2 starts even if the write failed, so the label stays blank while Open keeps
        ' failing.
        Timer2.Start()

    End Sub

    Private Sub OpenCom11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenCom11.Click
        dr2flag = True
        dr1flag = False
        Timer1.Stop()
        Timer2.Stop()
        StatusDirect.Text = ""

        ' Open Printer Serial Port
        Try
            Me.SerialPort11.Open()
            Me.SerialPort11.Write(Chr(7))
            Me.SerialPort11.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        Timer2.Start()

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' See If Its Closed
        If dr1flag Then
            ' The port is reopened on every 500 ms tick and closed again; while Open fails, because
            ' the COM port is absent or held by another process, the status is unknown and cleared.
            Try
                Me.SerialPort10.Open()
                If Me.SerialPort10.CtsHolding Then
                    StatusComm.Text = "Closed"
                Else
                    StatusComm.Text = "Open"
                End If
                Me.SerialPort10.Close()
            Catch ex As Exception
                StatusComm.Text = ""
            End Try
        End If
        ' At most one block runs, since the serial buttons never set both flags.
        If dr2flag Then
            Try
                Me.SerialPort11.Open()
                If Me.SerialPort11.CtsHolding Then
                    StatusComm.Text = "Closed"
                Else
                    StatusComm.Text = "Open"
                End If
                Me.SerialPort11.Close()
            Catch ex As Exception
                StatusComm.Text = ""
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Empty until ReadBiosMemory runs.
    ''' </summary>
    Dim contents As String = ""

    Private Sub ReadBiosMemory()

        ' Leftover files are removed so the script and its redirected output start fresh.
        If File.Exists("c:\j2temp.src") Then Kill("c:\j2temp.src")
        If File.Exists("c:\j2temp.xxx") Then Kill("c:\j2temp.xxx")

        Dim sw As New StreamWriter("c:\j2temp.src")

        sw.WriteLine("rds")
        sw.WriteLine("f000")
        sw.WriteLine("d0 ffff")
        sw.WriteLine("q")
        sw.Close()

        Dim i
        ' With Wait True and timeout -1, the call blocks until debug exits, so the output file is
        ' complete before it is read.
        Shell("debug < c:\j2temp.src > c:\j2temp.xxx", vbHide, True, -1)

        Dim sr As New StreamReader("c:\j2temp.xxx")
        Dim arr(65535) As Char
        Dim ident(100) As Char

        sr.ReadBlock(ident, 1, 33)
        Try
            ' Each pass discards 63 characters and keeps the next 16 at offset i. At i = 65536,
            ' ReadBlock throws because 65536+16 exceeds arr's length of 65536, which ends the loop
            ' in the Catch that closes the reader.
            For i = 0 To 1000000 Step 16
                sr.ReadBlock(ident, 1, 63)
                sr.ReadBlock(arr, i, 16)
            Next

        Catch ex As Exception
            sr.Close()
        End Try

        ' Any slots that were never filled stay null characters in the string.
        contents = arr

        If File.Exists("c:\j2temp.src") Then Kill("c:\j2temp.src")
        If File.Exists("c:\j2temp.xxx") Then Kill("c:\j2temp.xxx")

    End Sub

    Private Function CheckForJ2(ByVal what As String, ByVal jump As Byte, ByVal leng As Byte) As Boolean
        ' The result is True whenever what occurs anywhere in contents.
        Dim pos As Long = contents.IndexOf(what)
        If pos = -1 Then
            Return False
        Else
            Return True
        End If

    End Function

End Class
