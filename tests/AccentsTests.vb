' The jobs of the strip, driven through the program's own Accents form and Module1 on the X
' display that the tests run on.
Public Class AccentsTests

    ' Lets the form's events run until done() holds, or ten seconds pass.
    Friend Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim until = DateTime.Now.AddSeconds(10)
        Do Until done() OrElse DateTime.Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Private Shared Function TrayIcon(ByVal strip As Accents) As NotifyIcon
        Return GetType(Accents).GetField("myIcon", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(strip)
    End Function

    Private Shared Function Letters(ByVal strip As Accents) As Button()
        Return strip.Controls.OfType(Of Button)().OrderBy(Function(b) b.Left).ToArray()
    End Function

    ' Raises an event of a control, or of the tray icon, as the display would.
    Private Shared Sub Raise(ByVal target As Object, ByVal name As String, Optional ByVal button As MouseButtons = MouseButtons.None)
        target.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {New MouseEventArgs(button, 1, 5, 5, 0)})
    End Sub

    <Fact>
    Public Sub StartMakesTheStripTheMainFormWithGermanLettersAndATrayIcon()
        Dim strip As Accents = Nothing, icon As NotifyIcon = Nothing, text As String = Nothing
        Dim look As EventHandler = Sub()
                                       If strip IsNot Nothing Then Return
                                       strip = Application.OpenForms.OfType(Of Accents)().Single()
                                       icon = TrayIcon(strip)
                                       text = String.Concat(Letters(strip).Select(Function(b) b.Text))
                                       strip.Close()
                                   End Sub
        AddHandler Application.Idle, look
        Try
            Call New Global.Accent.My.MyApplication().Run(New String() {})
        Finally
            RemoveHandler Application.Idle, look
        End Try
        Assert.Equal("German", strip.ComboBox1.Text)
        Assert.Equal("ÄÖÜßäöü", text)
        Assert.Same(strip.Icon, icon.Icon)
        Assert.Equal(strip.Text, icon.Text)
        Assert.Same(strip.ContextMenuStrip1, icon.ContextMenuStrip)
    End Sub

    <Fact>
    Public Sub ChoosingALetterSetRebuildsTheButtonsAndFitsTheWidth()
        Using strip As New Accents
            strip.Show()
            strip.ComboBox1.SelectedIndex = 3
            Assert.Equal(48, Letters(strip).Length)
            strip.ComboBox1.SelectedIndex = 0
            Dim buttons = Letters(strip)
            Assert.Equal("ÄÖÜßäöü", String.Concat(buttons.Select(Function(b) b.Text)))
            Assert.Same(strip.Button1, buttons(0))
            For i = 1 To buttons.Length - 1
                Assert.Equal(buttons(i - 1).Right, buttons(i).Left)
            Next
            Assert.Equal(buttons.Last().Right, strip.Width)
        End Using
    End Sub

    <Fact>
    Public Sub RightClickOnTheListShowsTheMenu()
        Using strip As New Accents
            strip.Show()
            Raise(strip.ComboBox1, "OnMouseUp", MouseButtons.Left)
            Assert.False(strip.ContextMenuStrip1.Visible)
            Raise(strip.ComboBox1, "OnMouseUp", MouseButtons.Right)
            Assert.True(strip.ContextMenuStrip1.Visible)
            Assert.Equal({"Hide", "Move", "Exit"}, strip.ContextMenuStrip1.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text))
        End Using
    End Sub

    <Fact>
    Public Sub HideAndShowByTheItemAndByTheTrayIcon()
        Using strip As New Accents
            strip.Show()
            strip.HideToolStripMenuItem.PerformClick()
            Assert.False(strip.Visible)
            Assert.False(strip.MoveToolStripMenuItem.Enabled)
            Assert.Equal("Show", strip.HideToolStripMenuItem.Text)
            Raise(TrayIcon(strip), "OnDoubleClick")
            Assert.True(strip.Visible)
            Assert.True(strip.MoveToolStripMenuItem.Enabled)
            Assert.Equal("Hide", strip.HideToolStripMenuItem.Text)
        End Using
    End Sub

    <Fact>
    Public Sub MoveModeFollowsTheMouseUntilAClickOnTheList()
        Using strip As New Accents
            strip.Show()
            strip.Location = New Drawing.Point(20, 30)
            strip.MoveToolStripMenuItem.PerformClick()
            Assert.Equal(ComboBoxStyle.Simple, strip.ComboBox1.DropDownStyle)
            Assert.Equal(New Drawing.Point(70, 42), Cursor.Position)
            Cursor.Position = New Drawing.Point(250, 112)
            Raise(strip.ComboBox1, "OnMouseMove")
            Assert.Equal(New Drawing.Point(200, 100), strip.Location)
            Cursor.Position = New Drawing.Point(350, 212)
            Raise(strip, "OnMouseLeave")
            Assert.Equal(New Drawing.Point(300, 200), strip.Location)
            Raise(strip.ComboBox1, "OnMouseUp", MouseButtons.Left)
            Assert.Equal(ComboBoxStyle.DropDownList, strip.ComboBox1.DropDownStyle)
            Cursor.Position = New Drawing.Point(450, 312)
            Raise(strip.ComboBox1, "OnMouseMove")
            Assert.Equal(New Drawing.Point(300, 200), strip.Location)
        End Using
    End Sub

    ' Answers the question that Exit asks with the button named answer, and returns its
    ' caption.
    Private Shared Function ExitAnswered(ByVal strip As Accents, ByVal answer As String) As String
        Dim caption As String = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot strip)
                                   If box Is Nothing Then Return
                                   timer.Stop()
                                   caption = box.Text
                                   box.Controls.OfType(Of Button)().Single(Function(b) b.Text = answer).PerformClick()
                               End Sub
        timer.Start()
        strip.ExitToolStripMenuItem.PerformClick()
        timer.Dispose()
        Return caption
    End Function

    <Fact>
    Public Sub ExitAsksAndOnlyOkDisposesTheStripAndItsTrayIcon()
        Dim strip As New Accents
        strip.Show()
        Assert.Equal("Åcçênts", ExitAnswered(strip, "Cancel"))
        Assert.False(strip.IsDisposed)
        Assert.True(TrayIcon(strip).Visible)
        ExitAnswered(strip, "OK")
        Assert.True(strip.IsDisposed)
        Assert.False(TrayIcon(strip).Visible)
    End Sub

End Class
