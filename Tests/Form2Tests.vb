' SampleMVBDotNet's jobs, through the real Form2 and the stand-in for ProEasy.DLL: those of
' SharedJobTests, and the ones below.
Public Class Form2Tests
    Inherits SharedJobTests

    ''' <summary>
    ''' Gives each test inherited from SharedJobTests a new Form2.
    ''' </summary>
    Protected Overrides Function NewForm() As Form
        Return New Form2()
    End Function

    <Fact>
    Public Sub WriteOutsideTheShortRangeIsRefused()
        Using f As New FormDriver(New Form2())
            f.LoadProject()
            ' 32768 and -32769 each lie one past an end of the short range. Form2 refuses each
            ' with its own message naming that bound, and each read after it still shows " 0".
            f.WriteThenRead("32768")
            f.WriteThenRead("-32769")
            Assert.Equal(" 0", f("ReadAnser"))
            Assert.Equal({"Load Ok", "Write Error : WriteData <= 32767", "Read Ok", "Write Error : WriteData >= -32768", "Read Ok"}, f.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AutoIncrementStartsAgainFromZeroAt32767()
        Using f As New FormDriver(New Form2())
            f.LoadProject()
            f.WriteThenRead("32767")
            Assert.Equal(" 32767", f("ReadAnser"))
            f.Click("AutoBtn")
            ' The step past 32767 starts again at 0. As in the shared count, the write box stays
            ' one ahead of the last value read, so the result is " 0" read and " 1" to write.
            Assert.True(f.WaitFor(Function() f("WriteData") <> "32767"))
            f.Click("StopBtn")
            Assert.Equal(" 0", f("ReadAnser"))
            Assert.Equal(" 1", f("WriteData"))
        End Using
    End Sub
End Class
