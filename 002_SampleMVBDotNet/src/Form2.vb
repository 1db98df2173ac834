' Windows form that reads and writes one 16-bit value on a device through a handle created when
' the form loads, with the target named by node and device text fields. The read, write and timer
' handlers share the handle, the buffer Data1 and the Node, Device and ErrMsg fields. Each of them
' exits early while the handle is zero. A nonzero return code is turned into text by
' EasyLoadErrorMessage and shown in a message box. Auto mode repeatedly reads the value,
' increments it and writes it back on a 500 ms timer.
Partial Public Class Form2

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private fAuto As Boolean
    ''' <summary>
    ''' Declares elements 0 and 1, but every call passes a count of 1, so only element 0 carries
    ''' data between a call and the text boxes.
    ''' </summary>
    Dim Data1(1) As Short
    Dim Node As String
    Dim Device As String
    Dim ErrMsg As String

    Dim hEasy As Long
    Dim lErr As Long

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Initial
        fAuto = False
        ' A zero handle means creation failed; the read, write and timer handlers then return
        ' without doing anything.
        hEasy = CreateProServerHandle
        If hEasy = 0 Then
            'Handle is invalid
            MsgBox("Can't create handle")
        Else
            Dim lRet As Long = EasySetWaitTypeM(hEasy, 2)
        End If

        'Timer for Auto Increment
        Timer1.Interval = 500

    End Sub

    Private Sub Read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Read.Click

        'Read data from device
        If hEasy = 0 Then
            Exit Sub
        End If

        Node = ReadNode.Text
        Device = ReadDevice.Text

        ' Both fields must be non-empty; "And" evaluates both comparisons, which is harmless here.
        If Node <> "" And Device <> "" Then
            lErr = ReadDevice16M(hEasy, Node, Device, Data1, 1)
            ' Any nonzero error code counts as True and selects the error branch.
            If lErr Then
                Dim bRet As Boolean = EasyLoadErrorMessage(lErr, ErrMsg)
                MsgBox("Read Error :" + ErrMsg)
            Else
                ReadAnser.Text = Str(Data1(0))
                MsgBox("Read Ok")
            End If
        Else
            MsgBox("Node or Device ?")
        End If

    End Sub

    Private Sub Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Write.Click

        'Write data to device
        If hEasy = 0 Then
            Exit Sub
        End If

        Node = WriteNode.Text
        Device = WriteDevice.Text

        ' A Short holds only -32768 to 32767, and the assignment below would fail outside them.
        If Val(WriteData.Text) > 32767 Then
            MsgBox("Write Error : WriteData <= 32767", MsgBoxStyle.Critical)
            Exit Sub
        ElseIf Val(WriteData.Text) < -32768 Then
            MsgBox("Write Error : WriteData >= -32768", MsgBoxStyle.Critical)
            Exit Sub
        Else
            ' Val returns a Double and the implicit conversion rounds, so "12.6" becomes 13; the
            ' range checks above keep the result inside Short.
            Data1(0) = Val(WriteData.Text)
        End If

        If Node <> "" And Device <> "" Then
            lErr = WriteDevice16M(hEasy, Node, Device, Data1, 1)
            If lErr Then
                Dim bRet As Boolean = EasyLoadErrorMessage(lErr, ErrMsg)
                MsgBox("Write Error :" + ErrMsg)
            Else
                MsgBox("Write Ok")
            End If
        Else
            MsgBox("Node or Device ?")
        End If

    End Sub

    Private Sub AutoBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoBtn.Click

        ' Guards against repeated clicks starting the timer again while auto mode is already on.
        If fAuto = False Then
            fAuto = True
            Timer1.Start()
        End If

    End Sub

    Private Sub StopBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopBtn.Click

        fAuto = False
        Timer1.Stop()

    End Sub

    ''' <summary>
    ''' End stops the whole process at once, so no further form events run.
    ''' </summary>
    Private Sub ExitBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitBtn.Click

        'Exit Program
        End

    End Sub

    Private Sub LoadBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadBtn.Click

        Dim bRet As Boolean

        'Load Network data
        If NetWorkProject.Text = "" Then
            'Visual Basic provides FileDialog Component
            Dim OpenFile As New System.Windows.Forms.OpenFileDialog()

            OpenFile.InitialDirectory = "c:\"
            OpenFile.Filter = "npj files (*.npj)|*.npj"
            OpenFile.FilterIndex = 2
            OpenFile.RestoreDirectory = True

            ' If the dialog is cancelled the text stays empty, and the load below is skipped.
            If OpenFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
                NetWorkProject.Text = OpenFile.FileName
            End If
        End If

        If NetWorkProject.Text <> "" Then
            lErr = EasyLoadNetworkProject(NetWorkProject.Text, 1)
            If lErr Then
                bRet = EasyLoadErrorMessage(lErr, ErrMsg)
                MsgBox("Load Error :" + ErrMsg)
            Else
                MsgBox("Load Ok")
            End If
        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Stopping first keeps ticks from piling up during a slow device call or an open message
        ' box. The timer is restarted at the end only if auto mode survived, so each cycle begins
        ' 500 ms after the previous one finishes.
        Timer1.Stop()

        If fAuto = False Then
            Exit Sub
        End If

        If hEasy = 0 Then
            Exit Sub
        End If

        Node = ReadNode.Text
        Device = ReadDevice.Text
        If Node = "" Or Device = "" Then
            MsgBox("Node or Device ?")
            fAuto = False
            Exit Sub
        End If

        lErr = ReadDevice16M(hEasy, Node, Device, Data1, 1)
        ' Wraps before incrementing so the +1 below cannot overflow a Short; a read of 32767 is
        ' shown as 0 and written back as 1. This check runs before the error check and only
        ' matters on success.
        If Data1(0) >= 32767 Then
            Data1(0) = 0
        End If
        Dim bRet As Boolean
        If lErr Then
            bRet = EasyLoadErrorMessage(lErr, ErrMsg)
            MsgBox("Read Error :" + ErrMsg)
            fAuto = False
            Exit Sub
        Else
            ReadAnser.Text = Str(Data1(0))
            Data1(0) = Data1(0) + 1
        End If

        Node = WriteNode.Text
        Device = WriteDevice.Text
        If Node = "" Or Device = "" Then
            MsgBox("Node or Device ?")
            fAuto = False
            Exit Sub
        End If

        lErr = WriteDevice16M(hEasy, Node, Device, Data1, 1)
        If lErr Then
            bRet = EasyLoadErrorMessage(lErr, ErrMsg)
            MsgBox("Write Error :" + ErrMsg)
            fAuto = False
            Exit Sub
        Else
            ' Shows the incremented value that was just written.
            WriteData.Text = Str(Data1(0))
        End If

        If fAuto Then
            Timer1.Start()
        End If


    End Sub

End Class
