Imports SampleMVBDotNet

' SampleMVBDotNet's jobs, through the real Form2 and the stand-in for ProEasy.DLL.
Public Class Form2Tests

    <Fact>
    Public Sub StartCreatesHandleThenReadAsksForBothNames()
        Using f As New FormDriver(New Form2())
            Assert.Empty(f.Messages)
            f("ReadNode") = "PLC1"
            f.Click("Read")
            Assert.Equal({"Node or Device ?"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub LoadTypedPathOrOneChosenInTheDialog()
        Using f As New FormDriver(New Form2())
            f.LoadProject()
            f.FileToOpen = FormDriver.ExampleProject
            f.LoadProject("")
            Assert.Equal(FormDriver.ExampleProject, f("NetWorkProject"))
            Assert.Equal({"Load Ok", "Load Ok"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub LoadOfMissingFileFailsAndLeavesNoProject()
        Using f As New FormDriver(New Form2())
            f.LoadProject("/nonexistent/missing.npj")
            f("ReadNode") = "PLC1"
            f("ReadDevice") = "D0"
            f.Click("Read")
            Assert.Equal({"Load Error :The network project file can't be opened", "Read Error :No network project is loaded"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ReadShowsTheWord()
        Using f As New FormDriver(New Form2())
            f.LoadProject()
            f("ReadNode") = "PLC1"
            f("ReadDevice") = "D2"
            f.Click("Read")
            Assert.Equal(" 0", f("ReadAnser"))
            Assert.Equal({"Load Ok", "Read Ok"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ReadOfUnknownNodeFails()
        Using f As New FormDriver(New Form2())
            f.LoadProject()
            f("ReadNode") = "PLC9"
            f("ReadDevice") = "D0"
            f.Click("Read")
            Assert.Equal({"Load Ok", "Read Error :The node is not in the network project"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub WriteThenReadBack()
        Using f As New FormDriver(New Form2())
            f.LoadProject()
            f.WriteThenRead("41")
            Assert.Equal(" 41", f("ReadAnser"))
            Assert.Equal({"Load Ok", "Write Ok", "Read Ok"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub WriteAbove32767IsRefused()
        Using f As New FormDriver(New Form2())
            f.LoadProject()
            f.WriteThenRead("32768")
            Assert.Equal(" 0", f("ReadAnser"))
            Assert.Equal({"Load Ok", "Write Error : WriteData <= 32767", "Read Ok"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AutoIncrementCountsUntilStop()
        Using f As New FormDriver(New Form2())
            f.LoadProject()
            f.WriteThenRead("5")
            f.Click("AutoBtn")
            Assert.True(f.WaitFor(Function() f("WriteData") = " 8"))
            f.Click("StopBtn")
            Assert.False(f.WaitFor(Function() f("WriteData") <> " 8", 1.2))
            Assert.Equal(" 7", f("ReadAnser"))
        End Using
    End Sub

    <Fact>
    Public Sub AutoIncrementStartsAgainFromZeroAt32767()
        Using f As New FormDriver(New Form2())
            f.LoadProject()
            f.WriteThenRead("32767")
            Assert.Equal(" 32767", f("ReadAnser"))
            f.Click("AutoBtn")
            Assert.True(f.WaitFor(Function() f("WriteData") <> "32767"))
            f.Click("StopBtn")
            Assert.Equal(" 0", f("ReadAnser"))
            Assert.Equal(" 1", f("WriteData"))
        End Using
    End Sub
End Class
