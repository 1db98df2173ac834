' Drives a form of the programs as a person would: fills its boxes, clicks its buttons, and
' answers the message boxes and file dialogs that it opens, keeping the text of each message.
Friend Class FormDriver
    Implements IDisposable

    Private Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
    Public Shared ReadOnly ExampleProject As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/example.npj"))

    Private ReadOnly Form As Form
    Private WithEvents Answer As New Timer With {.Interval = 20}
    ''' <summary>The text of each message box shown, in order.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The file chosen in a file dialog that opens.</summary>
    Public FileToOpen As String

    Public Sub New(ByVal form As Form)
        Me.Form = form
        Answer.Start()
        form.Show()
    End Sub

    Default Public Property Box(ByVal name As String) As String
        Get
            Return Form.Controls.Find(name, True)(0).Text
        End Get
        Set(ByVal value As String)
            Form.Controls.Find(name, True)(0).Text = value
        End Set
    End Property

    Public Sub Click(ByVal button As String)
        CType(Form.Controls.Find(button, True)(0), Button).PerformClick()
    End Sub

    ''' <summary>Loads the network project in the box with a click on Load.</summary>
    Public Sub LoadProject(Optional ByVal file As String = Nothing)
        Box("NetWorkProject") = If(file, ExampleProject)
        Click("LoadBtn")
    End Sub

    ''' <summary>Writes the value to PLC1 D1 and reads it back, both boxes left on that device.</summary>
    Public Sub WriteThenRead(ByVal value As String)
        Box("WriteNode") = "PLC1"
        Box("WriteDevice") = "D1"
        Box("WriteData") = value
        Click("Write")
        Box("ReadNode") = "PLC1"
        Box("ReadDevice") = "D1"
        Click("Read")
    End Sub

    ''' <summary>Runs the form's events until the condition holds, for at most the given seconds.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 5) As Boolean
        Dim limit As Date = Now.AddSeconds(seconds)
        Do Until condition() OrElse Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return condition()
    End Function

    Private Sub Answer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Answer.Tick
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            Dim kind As Type = open.GetType()
            If kind.Name = "MessageBoxForm" Then
                Messages.Add(CStr(kind.GetField("msgbox_text", Hidden).GetValue(open)).TrimEnd(ChrW(0)))
                open.Close()
            ElseIf kind.Name = "DialogForm" Then
                Dim dialog As Object = kind.GetField("owner", Hidden).GetValue(open)
                Dim fields As Type = GetType(FileDialog)
                Dim fileName As ComboBox = CType(fields.GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox)
                Dim openButton As Button = CType(fields.GetField("openSaveButton", Hidden).GetValue(dialog), Button)
                ' Opens the file's folder first: the dialog refuses a file while the folder it shows
                ' doesn't exist, as its saved folder or ~/Desktop may not, and says so in a message
                ' box that this timer, busy in the click, can't answer.
                For Each typed As String In {IO.Path.GetDirectoryName(FileToOpen), FileToOpen}
                    fileName.Text = typed
                    openButton.PerformClick()
                Next
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Answer.Dispose()
        Form.Dispose()
        ' Lets the windows go from the screen now, before another test looks there.
        Application.DoEvents()
    End Sub
End Class
