' The jobs that both programs do alike, run for each form by Form1Tests and Form2Tests.
Public MustInherit Class SharedJobTests

    ''' <summary>
    ''' Each subclass returns a new form here, and each test hands it to a FormDriver that disposes
    ''' it.
    ''' </summary>
    Protected MustOverride Function NewForm() As Form

    <Fact>
    Public Sub StartThenReadShowsTheWord()
        Using f As New FormDriver(NewForm())
            ' No message box appears while the form just opens.
            Assert.Empty(f.Messages)
            f.LoadProject()
            f("ReadNode") = "PLC1"
            f("ReadDevice") = "D2"
            f.Click("Read")
            ' A word is shown with a leading space, so 0 appears as " 0".
            Assert.Equal(" 0", f("ReadAnser"))
            Assert.Equal({"Load Ok", "Read Ok"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub LoadTypedPathOrOneChosenInTheDialog()
        Using f As New FormDriver(NewForm())
            f.LoadProject()
            f.FileToOpen = FormDriver.ExampleProject
            ' If() falls back to the example project only on Nothing, so "" stays in the box. Load
            ' then opens a file dialog, which the driver's timer answers with FileToOpen, and that
            ' path ends up in the box.
            f.LoadProject("")
            Assert.Equal(FormDriver.ExampleProject, f("NetWorkProject"))
            Assert.Equal({"Load Ok", "Load Ok"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub LoadOfMissingFileFailsAndLeavesNoProject()
        Using f As New FormDriver(NewForm())
            ' Nothing is loaded after this failure, so the read reports a missing project rather
            ' than an unknown node or device.
            f.LoadProject("/nonexistent/missing.npj")
            f("ReadNode") = "PLC1"
            f("ReadDevice") = "D0"
            f.Click("Read")
            Assert.Equal({"Load Error :The network project file can't be opened", "Read Error :No network project is loaded"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ReadAsksForBothNamesAndFailsOnUnknownNode()
        Using f As New FormDriver(NewForm())
            f.LoadProject()
            f("ReadNode") = "PLC9"
            ' With the device box empty, the read stops at the question about names before PLC9 is
            ' looked up. Only the second click, with D0 filled in, reaches the node error.
            f.Click("Read")
            f("ReadDevice") = "D0"
            f.Click("Read")
            Assert.Equal({"Load Ok", "Node or Device ?", "Read Error :The node is not in the network project"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub WriteThenReadBack()
        Using f As New FormDriver(NewForm())
            f.LoadProject()
            ' The 41 written to D1 is read back from D1.
            f.WriteThenRead("41")
            Assert.Equal(" 41", f("ReadAnser"))
            Assert.Equal({"Load Ok", "Write Ok", "Read Ok"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AutoIncrementCountsUntilStop()
        Using f As New FormDriver(NewForm())
            f.LoadProject()
            f.WriteThenRead("5")
            f.Click("AutoBtn")
            ' Counting from 5, this waits up to five seconds for " 8". The 1.2 seconds without
            ' change after Stop show the counting ended, and the read answer trails the write box
            ' by one, at " 7".
            Assert.True(f.WaitFor(Function() f("WriteData") = " 8"))
            f.Click("StopBtn")
            Assert.False(f.WaitFor(Function() f("WriteData") <> " 8", 1.2))
            Assert.Equal(" 7", f("ReadAnser"))
        End Using
    End Sub
End Class
