Public Class Accents

    Private buttonArray() As Button, myIcon As NotifyIcon, MoveMe As Boolean

    Private Sub Accents_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReDim buttonArray(0)
        buttonArray(0) = Button1
        ' Setting the index raises SelectedIndexChanged, which builds the letter buttons, so
        ' buttonArray must already hold Button1 by this point.
        ComboBox1.SelectedIndex = 0
        Me.Height = ComboBox1.Height
        myIcon = New NotifyIcon()
        myIcon.Icon = Me.Icon
        myIcon.ContextMenuStrip = ContextMenuStrip1
        myIcon.Text = Me.Text
        myIcon.Visible = True
        AddHandler myIcon.DoubleClick, AddressOf ToggleVisiblity
    End Sub

    Private Sub selectLanguage(ByVal lang As Integer)
        ' The single-space default means an unknown index still yields one button and the
        ' array is never shrunk below one element.
        Dim lg As String = " "
        Select Case lang
            Case 0
                lg = "ÄÖÜßäöü"
            Case 1
                lg = "ÀÂÇÉÈÊËÎÏÔÛÙÜŸàâçéèêëîïôûùüÿ"
            Case 2
                lg = "ÆØÅÄÂÉÈÊÖÓÒÔæøåäâéèêöóòô"
            Case 3
                lg = "ΑΒΓΔΕΖΗΘΙΚΛΜΝΞΟΠΡΣΤΥΦΧΨΩαβγδεζηθικλμνξοπρστυφχψω"
            Case 4
                lg = "АБВГДЕЖЗИЙКЛМНОПРСТУФХЦЧШЩЪЫЬЭЮЯабвгдежзийклмнопрстуфхцчшщъыьэюя"
        End Select
        For i = 0 To lg.Length - 1

            ' The array grows one slot at a time, so element i-1 always exists to copy its
            ' layout from, starting with Button1 at index 0.
            If buttonArray.GetUpperBound(0) < i Then
                ReDim Preserve buttonArray(i)
                buttonArray(i) = New Button()
                buttonArray(i).Left = buttonArray(i - 1).Left + buttonArray(i - 1).Width
                buttonArray(i).Top = buttonArray(i - 1).Top
                buttonArray(i).Width = buttonArray(i - 1).Width
                buttonArray(i).Font = buttonArray(i - 1).Font
                buttonArray(i).Height = buttonArray(i - 1).Height
                buttonArray(i).TextAlign = buttonArray(i - 1).TextAlign
                buttonArray(i).Padding = buttonArray(i - 1).Padding
                AddHandler buttonArray(i).Click, AddressOf buttonClick
                Me.Controls.Add(buttonArray(i))
            End If
            buttonArray(i).Text = lg(i)
        Next
        ' Extra buttons from a longer set are taken off the form and disposed, and the array is
        ' cut to the new set's length.
        If buttonArray.GetUpperBound(0) > lg.Length - 1 Then
            For i = lg.Length To buttonArray.GetUpperBound(0)
                Me.Controls.Remove(buttonArray(i))
                buttonArray(i).Dispose()
            Next
            ReDim Preserve buttonArray(lg.Length - 1)
        End If
        ' For example, German has 7 letters: Button1 sits at 100 with width 17, so the last
        ' button is at 202 and the width is 219.
        Me.Width = buttonArray(buttonArray.GetUpperBound(0)).Left + Button1.Width
    End Sub

    Private Sub ComboBox1_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.MouseClick, ComboBox1.Click
        ' Any click on the combo box ends move mode.
        If MoveMe Then
            MoveMe = Not MoveMe
            ComboBox1.DropDownStyle = ComboBoxStyle.DropDownList
            ComboBox1.Height = Me.Height
            buttonArray(0).Focus()
        End If
    End Sub

    Private Sub ComboBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.MouseLeave
        If MoveMe Then
            Me.Left = MousePosition.X - 50
            Me.Top = MousePosition.Y - 12
        End If
    End Sub

    Private Sub ComboBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox1.MouseMove
        If MoveMe Then
            Me.Left = MousePosition.X - 50
            Me.Top = MousePosition.Y - 12
        End If
    End Sub

    Private Sub ComboBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox1.MouseUp
        ' The right-click menu is offered only outside move mode.
        If Not (MoveMe) Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ContextMenuStrip1.Show(ComboBox1, e.X, e.Y)
            End If
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        selectLanguage(ComboBox1.SelectedIndex)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        buttonClick(sender, e)
    End Sub

    Private Sub buttonClick(ByVal sender As Button, ByVal e As System.EventArgs)
        DoIt(Me.Handle, sender.Text)
    End Sub

    Private Sub Accents_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' The tray icon is not one of the form's controls, so it is hidden here when the form
        ' goes away.
        myIcon.Visible = False
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        If MessageBox.Show("Exit " & Me.Text & "?", Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
            Me.Dispose()
        End If
    End Sub

    Private Sub HideToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HideToolStripMenuItem.Click
        ToggleVisiblity()
    End Sub

    Private Sub MoveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoveToolStripMenuItem.Click
        ' The cursor is placed 50 and 12 pixels into the form, the same offsets the move
        ' handlers subtract, so the form stays put under the cursor.
        MoveMe = True
        ComboBox1.DropDownStyle = ComboBoxStyle.Simple
        buttonArray(0).Focus()
        ComboBox1.Height = Me.Height
        Cursor.Position = New Point(Me.Left + 50, Me.Top + 12)
    End Sub

    Private Sub Accents_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ComboBox1_MouseLeave(sender, e)
    End Sub

    Public Sub ToggleVisiblity()
        ' The first item's text is the visibility state. The items are Hide, Move and Exit in
        ' that order, and Move is disabled while hidden.
        If ContextMenuStrip1.Items(0).Text = "Hide" Then
            Me.Visible = False
            ContextMenuStrip1.Items(1).Enabled = False
            ContextMenuStrip1.Items(0).Text = "Show"
        Else
            Me.Visible = True
            ContextMenuStrip1.Items(1).Enabled = True
            ContextMenuStrip1.Items(0).Text = "Hide"
        End If
    End Sub

End Class
