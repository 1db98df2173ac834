Partial Class Form2
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Read As System.Windows.Forms.Button
    Friend WithEvents ExitBtn As System.Windows.Forms.Button
    Friend WithEvents Write As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NetWorkProject As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents StopBtn As System.Windows.Forms.Button
    Friend WithEvents AutoBtn As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents WriteData As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ReadAnser As System.Windows.Forms.TextBox
    Friend WithEvents ReadDevice As System.Windows.Forms.TextBox
    Friend WithEvents ReadNode As System.Windows.Forms.TextBox
    Friend WithEvents WriteNode As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LoadBtn As System.Windows.Forms.Button
    Friend WithEvents WriteDevice As System.Windows.Forms.TextBox

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.StopBtn = New System.Windows.Forms.Button
        Me.AutoBtn = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ReadAnser = New System.Windows.Forms.TextBox
        Me.Read = New System.Windows.Forms.Button
        Me.ReadDevice = New System.Windows.Forms.TextBox
        Me.ReadNode = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.WriteDevice = New System.Windows.Forms.TextBox
        Me.WriteNode = New System.Windows.Forms.TextBox
        Me.Write = New System.Windows.Forms.Button
        Me.WriteData = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.NetWorkProject = New System.Windows.Forms.TextBox
        Me.LoadBtn = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ExitBtn = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'StopBtn
        '
        Me.StopBtn.Location = New System.Drawing.Point(200, 263)
        Me.StopBtn.Name = "StopBtn"
        Me.StopBtn.Size = New System.Drawing.Size(152, 24)
        Me.StopBtn.TabIndex = 10
        Me.StopBtn.Text = "Stop"
        '
        'AutoBtn
        '
        Me.AutoBtn.Location = New System.Drawing.Point(8, 263)
        Me.AutoBtn.Name = "AutoBtn"
        Me.AutoBtn.Size = New System.Drawing.Size(152, 24)
        Me.AutoBtn.TabIndex = 9
        Me.AutoBtn.Text = "Auto Increment"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.Label1, Me.ReadAnser, Me.Read, Me.ReadDevice, Me.ReadNode})
        Me.GroupBox1.Location = New System.Drawing.Point(8, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(536, 72)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Read Device"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(152, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Device Name"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Node Name"
        '
        'ReadAnser
        '
        Me.ReadAnser.Location = New System.Drawing.Point(384, 40)
        Me.ReadAnser.Name = "ReadAnser"
        Me.ReadAnser.ReadOnly = True
        Me.ReadAnser.Size = New System.Drawing.Size(144, 19)
        Me.ReadAnser.TabIndex = 3
        Me.ReadAnser.Text = ""
        '
        'Read
        '
        Me.Read.Location = New System.Drawing.Point(280, 32)
        Me.Read.Name = "Read"
        Me.Read.Size = New System.Drawing.Size(88, 24)
        Me.Read.TabIndex = 2
        Me.Read.Text = "Read =>"
        '
        'ReadDevice
        '
        Me.ReadDevice.Location = New System.Drawing.Point(152, 40)
        Me.ReadDevice.Name = "ReadDevice"
        Me.ReadDevice.Size = New System.Drawing.Size(112, 19)
        Me.ReadDevice.TabIndex = 1
        Me.ReadDevice.Text = ""
        '
        'ReadNode
        '
        Me.ReadNode.Location = New System.Drawing.Point(24, 40)
        Me.ReadNode.Name = "ReadNode"
        Me.ReadNode.Size = New System.Drawing.Size(112, 19)
        Me.ReadNode.TabIndex = 0
        Me.ReadNode.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.WriteDevice, Me.WriteNode, Me.Write, Me.WriteData, Me.Label3, Me.Label4})
        Me.GroupBox2.Location = New System.Drawing.Point(8, 103)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(536, 72)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Write Device"
        '
        'WriteDevice
        '
        Me.WriteDevice.Location = New System.Drawing.Point(152, 40)
        Me.WriteDevice.Name = "WriteDevice"
        Me.WriteDevice.Size = New System.Drawing.Size(112, 19)
        Me.WriteDevice.TabIndex = 3
        Me.WriteDevice.Text = ""
        '
        'WriteNode
        '
        Me.WriteNode.Location = New System.Drawing.Point(24, 40)
        Me.WriteNode.Name = "WriteNode"
        Me.WriteNode.Size = New System.Drawing.Size(112, 19)
        Me.WriteNode.TabIndex = 2
        Me.WriteNode.Text = ""
        '
        'Write
        '
        Me.Write.Location = New System.Drawing.Point(280, 32)
        Me.Write.Name = "Write"
        Me.Write.Size = New System.Drawing.Size(88, 24)
        Me.Write.TabIndex = 3
        Me.Write.Text = "<= Write"
        '
        'WriteData
        '
        Me.WriteData.Location = New System.Drawing.Point(384, 40)
        Me.WriteData.Name = "WriteData"
        Me.WriteData.Size = New System.Drawing.Size(144, 19)
        Me.WriteData.TabIndex = 4
        Me.WriteData.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Node Name"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(152, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Device Name"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.AddRange(New System.Windows.Forms.Control() {Me.NetWorkProject, Me.LoadBtn})
        Me.GroupBox3.Location = New System.Drawing.Point(8, 191)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(536, 56)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Network Project"
        '
        'NetWorkProject
        '
        Me.NetWorkProject.Location = New System.Drawing.Point(24, 24)
        Me.NetWorkProject.Name = "NetWorkProject"
        Me.NetWorkProject.Size = New System.Drawing.Size(408, 19)
        Me.NetWorkProject.TabIndex = 4
        Me.NetWorkProject.Text = ""
        '
        'LoadBtn
        '
        Me.LoadBtn.Location = New System.Drawing.Point(448, 16)
        Me.LoadBtn.Name = "LoadBtn"
        Me.LoadBtn.Size = New System.Drawing.Size(72, 24)
        Me.LoadBtn.TabIndex = 7
        Me.LoadBtn.Text = "Load"
        '
        'Timer1
        '
        '
        'ExitBtn
        '
        Me.ExitBtn.Location = New System.Drawing.Point(392, 263)
        Me.ExitBtn.Name = "ExitBtn"
        Me.ExitBtn.Size = New System.Drawing.Size(152, 24)
        Me.ExitBtn.TabIndex = 11
        Me.ExitBtn.Text = "Exit"
        '
        'Form2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(552, 303)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.AutoBtn, Me.GroupBox1, Me.GroupBox2, Me.GroupBox3, Me.ExitBtn, Me.StopBtn})
        Me.Name = "Form2"
        Me.Text = "SampleMVBDotNet"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
