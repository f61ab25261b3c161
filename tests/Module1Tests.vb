' Module1's jobs: a letter put into the window below the strip, and a window style described.
Public Class Module1Tests

    Private Shared Function Letter(ByVal strip As Accents, ByVal text As String) As Button
        Return strip.Controls.OfType(Of Button)().Single(Function(b) b.Text = text)
    End Function

    <Fact>
    Public Sub ClicksPutLettersIntoTheCaptionedWindowBelowInOrder()
        Dim typed As New Concurrent.ConcurrentQueue(Of String)
        Dim start As New ProcessStartInfo("mono", """" & GetType(Target).Assembly.Location & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8}
        Using program = Process.Start(start),
              untitled As New Form With {.StartPosition = FormStartPosition.Manual, .Location = New Drawing.Point(0, 300)},
              strip As New Accents
            AddHandler program.OutputDataReceived, Sub(sender, e) typed.Enqueue(e.Data)
            program.BeginOutputReadLine()
            Try
                AccentsTests.WaitFor(Function() typed.Contains("ready"))
                untitled.Show()
                strip.Show()
                strip.ComboBox1.SelectedIndex = 1
                Letter(strip, "é").PerformClick()
                AccentsTests.WaitFor(Function() typed.Contains("é"))
                strip.ComboBox1.SelectedIndex = 4
                Letter(strip, "ж").PerformClick()
                AccentsTests.WaitFor(Function() typed.Contains("éж"))
                Assert.Equal({"ready", "é", "éж"}, typed)
            Finally
                program.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub WithNoWindowBelowAClickSendsNothing()
        Using strip As New Accents
            strip.Show()
            Clipboard.SetText("kept")
            strip.Button1.PerformClick()
            Assert.Equal("kept", Clipboard.GetText())
            Assert.True(strip.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub StyleOptionsGiveOneCharacterAFlagInArrayOrder()
        Assert.Equal("00001000011100000000", Module1.getStyleOptions(&H10C00000))
    End Sub

End Class
