<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.StatusDirect = New System.Windows.Forms.TextBox
        Me.Open2Direct = New System.Windows.Forms.Button
        Me.Open1Direct = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.StatusComm = New System.Windows.Forms.TextBox
        Me.OpenCom11 = New System.Windows.Forms.Button
        Me.OpenCom10 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPort10 = New System.IO.Ports.SerialPort(Me.components)
        Me.SerialPort11 = New System.IO.Ports.SerialPort(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.StatusDirect)
        Me.GroupBox1.Controls.Add(Me.Open2Direct)
        Me.GroupBox1.Controls.Add(Me.Open1Direct)
        Me.GroupBox1.Location = New System.Drawing.Point(27, 41)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(273, 166)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Use Direct I/O  Port 48C"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(118, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Status"
        '
        'StatusDirect
        '
        Me.StatusDirect.Location = New System.Drawing.Point(92, 111)
        Me.StatusDirect.Name = "StatusDirect"
        Me.StatusDirect.Size = New System.Drawing.Size(88, 20)
        Me.StatusDirect.TabIndex = 5
        '
        'Open2Direct
        '
        Me.Open2Direct.Location = New System.Drawing.Point(150, 40)
        Me.Open2Direct.Name = "Open2Direct"
        Me.Open2Direct.Size = New System.Drawing.Size(93, 35)
        Me.Open2Direct.TabIndex = 2
        Me.Open2Direct.Text = "Open Drawer 2"
        Me.Open2Direct.UseVisualStyleBackColor = True
        '
        'Open1Direct
        '
        Me.Open1Direct.Location = New System.Drawing.Point(33, 40)
        Me.Open1Direct.Name = "Open1Direct"
        Me.Open1Direct.Size = New System.Drawing.Size(93, 35)
        Me.Open1Direct.TabIndex = 1
        Me.Open1Direct.Text = "Open Drawer 1"
        Me.Open1Direct.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.StatusComm)
        Me.GroupBox2.Controls.Add(Me.OpenCom11)
        Me.GroupBox2.Controls.Add(Me.OpenCom10)
        Me.GroupBox2.Location = New System.Drawing.Point(367, 41)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(273, 166)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Use Comm Port 10 && 11"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(119, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Status"
        '
        'StatusComm
        '
        Me.StatusComm.Location = New System.Drawing.Point(92, 111)
        Me.StatusComm.Name = "StatusComm"
        Me.StatusComm.Size = New System.Drawing.Size(88, 20)
        Me.StatusComm.TabIndex = 7
        '
        'OpenCom11
        '
        Me.OpenCom11.Location = New System.Drawing.Point(151, 40)
        Me.OpenCom11.Name = "OpenCom11"
        Me.OpenCom11.Size = New System.Drawing.Size(93, 35)
        Me.OpenCom11.TabIndex = 3
        Me.OpenCom11.Text = "Open Drawer 2 Comm 11"
        Me.OpenCom11.UseVisualStyleBackColor = True
        '
        'OpenCom10
        '
        Me.OpenCom10.Location = New System.Drawing.Point(33, 40)
        Me.OpenCom10.Name = "OpenCom10"
        Me.OpenCom10.Size = New System.Drawing.Size(93, 35)
        Me.OpenCom10.TabIndex = 1
        Me.OpenCom10.Text = "Open Drawer 1 Comm 10"
        Me.OpenCom10.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(280, 255)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(108, 45)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Exit"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Timer2
        '
        Me.Timer2.Interval = 500
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(673, 312)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Form1"
        Me.Text = "615 Cash Drawer Test"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Open2Direct As System.Windows.Forms.Button
    Friend WithEvents Open1Direct As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents OpenCom11 As System.Windows.Forms.Button
    Friend WithEvents OpenCom10 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StatusDirect As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents StatusComm As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents SerialPort10 As System.IO.Ports.SerialPort
    Friend WithEvents SerialPort11 As System.IO.Ports.SerialPort

End Class
