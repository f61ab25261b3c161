' Run as a program, the test assembly is the other program's window that a letter button
' types into: a captioned window with a text box, which writes "ready" and then each new text
' of the box to standard output.
Module Target

    Sub Main()
        Console.SetOut(New IO.StreamWriter(Console.OpenStandardOutput(), New Text.UTF8Encoding(False)) With {.AutoFlush = True})
        Dim box As New TextBox
        Dim window As New Form With {.Text = "Target", .StartPosition = FormStartPosition.Manual, .Location = New Drawing.Point(0, 0)}
        window.Controls.Add(box)
        AddHandler window.Shown, Sub() Console.WriteLine("ready")
        AddHandler box.TextChanged, Sub() Console.WriteLine(box.Text)
        Application.Run(window)
    End Sub

End Module
