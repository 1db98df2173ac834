Imports EasySampleVBDotNet

' EasySampleVBDotNet's jobs, through the real Form1 and the stand-ins for ProEasy.DLL and
' OleAut32.DLL.
Public Class Form1Tests

    <Fact>
    Public Sub LoadTypedPathOrOneChosenInTheDialog()
        Using f As New FormDriver(New Form1())
            f.LoadProject()
            f.FileToOpen = FormDriver.ExampleProject
            f.LoadProject("")
            Assert.Equal(FormDriver.ExampleProject, f("NetWorkProject"))
            Assert.Equal({"Load Ok", "Load Ok"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub LoadOfMissingFileFailsAndLeavesNoProject()
        Using f As New FormDriver(New Form1())
            f.LoadProject("/nonexistent/missing.npj")
            f("ReadNode") = "PLC1"
            f("ReadDevice") = "D0"
            f.Click("Read")
            Assert.Equal({"Load Error :The network project file can't be opened", "Read Error :No network project is loaded"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ReadShowsTheWordOrTheFirstCharacterOfAString()
        Using f As New FormDriver(New Form1())
            f.LoadProject()
            f("ReadNode") = "PLC1"
            f("ReadDevice") = "D0"
            f.Click("Read")
            Assert.Equal(" 0", f("ReadAnser"))
            f("ReadDevice") = "S0"
            f.Click("Read")
            Assert.Equal("H", f("ReadAnser"))
            Assert.Equal({"Load Ok", "Read Ok", "Read Ok"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ReadAsksForBothNamesAndFailsOnUnknownNode()
        Using f As New FormDriver(New Form1())
            f.LoadProject()
            f("ReadNode") = "PLC9"
            f.Click("Read")
            f("ReadDevice") = "D0"
            f.Click("Read")
            Assert.Equal({"Load Ok", "Node or Device ?", "Read Error :The node is not in the network project"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub WriteThenReadBack()
        Using f As New FormDriver(New Form1())
            f.LoadProject()
            f.WriteThenRead("41")
            Assert.Equal(" 41", f("ReadAnser"))
            Assert.Equal({"Load Ok", "Write Ok", "Read Ok"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub WriteOutOfAWordsRangeFails()
        Using f As New FormDriver(New Form1())
            f.LoadProject()
            f.WriteThenRead("40000")
            Assert.Equal(" 0", f("ReadAnser"))
            Assert.Equal({"Load Ok", "Write Error :The value is out of the device's range", "Read Ok"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AutoIncrementCountsUntilStop()
        Using f As New FormDriver(New Form1())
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
    Public Sub AutoIncrementStopsOnAString()
        Using f As New FormDriver(New Form1())
            f.LoadProject()
            f.WriteThenRead("5")
            f("ReadDevice") = "S0"
            f.Click("AutoBtn")
            Assert.True(f.WaitFor(Function() f.Messages.Count = 4))
            Assert.False(f.WaitFor(Function() f.Messages.Count > 4, 1.2))
            Assert.Equal("AutoMode Error", f.Messages(3))
            Assert.Equal("5", f("WriteData"))
        End Using
    End Sub
End Class
