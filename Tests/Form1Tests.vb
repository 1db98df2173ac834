' EasySampleVBDotNet's jobs, through the real Form1 and the stand-ins for ProEasy.DLL and
' OleAut32.DLL: those of SharedJobTests, and the ones below.
Public Class Form1Tests
    Inherits SharedJobTests

    ''' <summary>
    ''' Gives each test inherited from SharedJobTests a new Form1.
    ''' </summary>
    Protected Overrides Function NewForm() As Form
        Return New Form1()
    End Function

    <Fact>
    Public Sub ReadShowsTheFirstCharacterOfAString()
        Using f As New FormDriver(New Form1())
            f.LoadProject()
            f("ReadNode") = "PLC1"
            f("ReadDevice") = "S0"
            ' S0 holds a string, and the answer box shows only its first character, "H", with no
            ' leading space.
            f.Click("Read")
            Assert.Equal("H", f("ReadAnser"))
            Assert.Equal({"Load Ok", "Read Ok"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub WriteOutOfAWordsRangeFails()
        Using f As New FormDriver(New Form1())
            f.LoadProject()
            ' Form1 does not check the range itself: the message for 40000 is the device's own
            ' refusal. The read that follows still succeeds and shows " 0".
            f.WriteThenRead("40000")
            Assert.Equal(" 0", f("ReadAnser"))
            Assert.Equal({"Load Ok", "Write Error :The value is out of the device's range", "Read Ok"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AutoIncrementStopsOnAString()
        Using f As New FormDriver(New Form1())
            f.LoadProject()
            f.WriteThenRead("5")
            f("ReadDevice") = "S0"
            f.Click("AutoBtn")
            ' The fourth message is the auto mode's error. The next 1.2 seconds without a fifth
            ' show that the mode stopped itself, and WriteData keeps the "5" typed.
            Assert.True(f.WaitFor(Function() f.Messages.Count = 4))
            Assert.False(f.WaitFor(Function() f.Messages.Count > 4, 1.2))
            Assert.Equal("AutoMode Error", f.Messages(3))
            Assert.Equal("5", f("WriteData"))
        End Using
    End Sub
End Class
