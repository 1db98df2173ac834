' Lets the user read and write single device values through the ProEasy library, using node and
' device names typed into text boxes, after loading an .npj network project. Each handler puts its
' inputs in the shared Node, Device, lErr and ErrMsg fields and turns any nonzero ProEasy return
' code into a message box through EasyLoadErrorMessage. In auto mode, Timer1 repeatedly reads a
' value, adds one and writes the result to the write device. An empty name, a failed call or a
' character value turns auto mode off.
Partial Public Class Form1

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' STAThread puts the UI thread in a single-threaded apartment, which Windows Forms dialogs
    ''' such as OpenFileDialog need; Application.Run pumps messages until the form closes.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New Form1())
    End Sub

    ''' <summary>
    ''' Gates the timer loop: AutoBtn sets it, while StopBtn and every failure path in Timer1_Tick
    ''' clear it.
    ''' </summary>
    Private fAuto As Boolean
    Private Node As String
    Private Device As String
    Private ErrMsg As String
    Private BoolErr As Boolean
    Private lErr As Integer

    'Timer Tick Event
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stopping first keeps another tick from starting while a MsgBox is open, because MsgBox
        ' keeps pumping messages, including timer ticks.
        Timer1.Stop()
        If (fAuto = False) Then Exit Sub
        'Read
        Node = ReadNode.Text
        Device = ReadDevice.Text
        If (Node = "" Or Device = "") Then
            MsgBox("Node or Device ?")
            fAuto = False
            Exit Sub
        End If
        Dim ReadData
        ' ReadData comes back indexable, with the value at index 0, which is what the rest of this
        ' handler uses.
        lErr = ProEasy.ReadDeviceVariant(Node, Device, ReadData, 1, ProEasy.EASY_AppKind_NULL)
        If (lErr <> 0) Then
            BoolErr = ProEasy.EasyLoadErrorMessage(lErr, ErrMsg)
            MsgBox("Read Error :" & ErrMsg)
            fAuto = False
            Exit Sub
        End If
        ' A character value cannot be incremented, so auto mode ends here instead of failing at
        ' the addition below.
        If (ReadData(0).GetType().FullName = "System.Char") Then
            MsgBox("AutoMode Error")
            fAuto = False
            Exit Sub
        End If
        ' Str pads non-negative numbers with a leading space: a read of 41 shows " 41", and 42 is
        ' then written.
        ReadAnser.Text = Str(ReadData(0))
        ReadData(0) = ReadData(0) + 1

        'Write
        Node = WriteNode.Text
        Device = WriteDevice.Text
        If (Node = "" Or Device = "") Then
            MsgBox("Node or Device ?")
            fAuto = False
            Exit Sub
        End If
        lErr = ProEasy.WriteDeviceVariant(Node, Device, ReadData, 1, ProEasy.EASY_AppKind_NULL)
        If (lErr <> 0) Then
            BoolErr = ProEasy.EasyLoadErrorMessage(lErr, ErrMsg)
            MsgBox("Write Error :" & ErrMsg)
            fAuto = False
            Exit Sub
        End If
        WriteData.Text = Str(ReadData(0))

        ' The timer restarts only after both transfers finish, so the 500 ms interval runs from
        ' the end of one cycle to the start of the next.
        If (fAuto = False) Then Exit Sub
        Timer1.Start()
    End Sub

    'Load Form
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        fAuto = False
        Timer1.Interval = 500
    End Sub

    'Read Button Click Event
    Private Sub Read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Read.Click
        Node = ReadNode.Text
        Device = ReadDevice.Text
        If (Node <> "" And Device <> "") Then
            Dim ReadData
            lErr = ProEasy.ReadDeviceVariant(Node, Device, ReadData, 1, ProEasy.EASY_AppKind_NULL)
            If (lErr <> 0) Then
                BoolErr = ProEasy.EasyLoadErrorMessage(lErr, ErrMsg)
                MsgBox("Read Error :" & ErrMsg)
            Else
                ' Characters are shown as they are, while numbers go through Str.
                If (ReadData(0).GetType().FullName = "System.Char") Then
                    ReadAnser.Text = ReadData(0)
                Else
                    ReadAnser.Text = Str(ReadData(0))
                End If
                MsgBox("Read Ok")
            End If
        Else
            MsgBox("Node or Device ?")
        End If
    End Sub

    'Write Button Click Event
    Private Sub Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Write.Click
        Node = WriteNode.Text
        Device = WriteDevice.Text
        Dim WriteValue As Object
        ' Val reads only the leading numeric part of the text, so "12abc" writes 12, and text with
        ' no leading number writes 0.
        WriteValue = Val(WriteData.Text)
        If (Node <> "" And Device <> "") Then
            lErr = ProEasy.WriteDeviceVariant(Node, Device, WriteValue, 1, ProEasy.EASY_AppKind_NULL)
            If (lErr <> 0) Then
                BoolErr = ProEasy.EasyLoadErrorMessage(lErr, ErrMsg)
                MsgBox("Write Error :" & ErrMsg)
            Else
                MsgBox("Write Ok")
            End If
        Else
            MsgBox("Node or Device ?")
        End If
    End Sub

    'AutoMode Start Event
    Private Sub AutoBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoBtn.Click
        ' A second click while running changes nothing, so the timer is not restarted mid-cycle.
        If (fAuto = True) Then Exit Sub
        fAuto = True
        Timer1.Start()
    End Sub

    'AutoMode Stop Event
    Private Sub StopBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopBtn.Click
        fAuto = False
        Timer1.Stop()
    End Sub

    'Exit
    Private Sub ExitBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitBtn.Click
        End
    End Sub

    'Load Network Project button click Event
    Private Sub LoadBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadBtn.Click
        ' The file dialog opens only when the path box is empty, and a typed path is used
        ' directly.
        If (NetWorkProject.Text = "") Then
            Dim dlg As OpenFileDialog = New OpenFileDialog()
            dlg.InitialDirectory = "c:\"
            dlg.Filter = "npj files (*.npj)|*.npj"
            dlg.FilterIndex = 2
            dlg.RestoreDirectory = True
            If (dlg.ShowDialog() = DialogResult.OK) Then
                NetWorkProject.Text = dlg.FileName
            End If
        End If
        If (NetWorkProject.Text <> "") Then
            ' A nonzero result is an error code that EasyLoadErrorMessage turns into readable
            ' text.
            lErr = ProEasy.EasyLoadNetworkProject(NetWorkProject.Text, 1)
            If (lErr <> 0) Then
                BoolErr = ProEasy.EasyLoadErrorMessage(lErr, ErrMsg)
                MsgBox("Load Error :" & ErrMsg)
            Else
                MsgBox("Load Ok")
            End If
        End If
    End Sub
End Class
