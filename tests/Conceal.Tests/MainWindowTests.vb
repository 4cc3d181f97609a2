''' <summary>The main window's own controls: side panels, options, minimize and the About item.</summary>
Public Class MainWindowTests

    ''' <summary>
    ''' Hidden forms stay in Application.OpenForms, so only visible ones of the given type count.
    ''' </summary>
    Private Shared Function IsOpen(ByVal kind As Type) As Boolean
        Return Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Visible AndAlso kind.IsInstanceOfType(f))
    End Function

    <Fact>
    Sub Hovering_shows_the_side_panels_clicking_pins_them_and_minimize_hides_them()
        Flow(Sub()
                 Dim F = Forms()
                 F.Form2.Show()
                 ' A MouseMove with no button pressed acts as a hover.
                 Dim hover As New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0)
                 ' Hovering over Button10 shows the text panel, Form1; hovering over Button9 shows
                 ' the folder panel, Form6.
                 Raise(F.Form2.Button10, "OnMouseMove", hover)
                 Assert.True(F.Form1.Visible)
                 Raise(F.Form2.Button9, "OnMouseMove", hover)
                 Assert.True(F.Form6.Visible)
                 ' A click pins Form6: it reaches full opacity and stays visible when the mouse
                 ' leaves.
                 Raise(F.Form2.Button9)
                 Assert.True(F.Form6.Opacity >= 0.9, "pinned Form6 at " & F.Form6.Opacity)
                 Raise(F.Form2.Button9, "OnMouseLeave")
                 Assert.True(F.Form6.Visible)

                 ' PictureBox1 minimizes the main window and hides both side panels with it.
                 Raise(F.Form2.PictureBox1)
                 Assert.False(F.Form1.Visible)
                 Assert.False(F.Form6.Visible)
             End Sub)
    End Sub

    <Fact>
    Sub Quitting_after_the_text_panel_was_shown_closes_every_window_without_a_late_message()
        Flow(Sub()
                 Dim F = Forms()
                 ' A running helper process named Encryption is ended with the program.
                 Dim helper = Path.Combine(TempDir(), "Encryption")
                 ' A copy of sleep under that name gives a running process named Encryption that
                 ' the quit must end within five seconds.
                 File.Copy("/bin/sleep", helper)
                 Dim running = Process.Start(helper, "60")
                 F.Form2.Show()
                 Raise(F.Form2.Button10, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0))
                 Assert.True(F.Form1.Visible)
                 ' Quitting asks first; SayYes answers Yes.
                 SayYes = True
                 Raise(F.Form2.PictureBox2)
                 Assert.False(IsOpen(GetType(Conceal.Form2)))
                 Assert.False(IsOpen(GetType(Conceal.Form1)))
                 ' The quit question must be the only message, so nothing appears after the
                 ' windows close.
                 Assert.Equal("Quit Conceal ?", ShownText().Trim())
                 Assert.True(running.WaitForExit(5000))
             End Sub)
    End Sub

    <Fact>
    Sub Options_button_shows_Form7_and_hides_it_again()
        Flow(Sub()
                 Dim F = Forms()
                 F.Form2.Show()
                 ' Button4 toggles Form7: the first click shows it, the second hides it.
                 Raise(F.Form2.Button4)
                 Assert.True(IsOpen(GetType(Conceal.Form7)))
                 Raise(F.Form2.Button4)
                 Assert.False(IsOpen(GetType(Conceal.Form7)))
             End Sub)
    End Sub

    <Fact>
    Sub About_hides_the_main_window_until_it_is_closed()
        Flow(Sub()
                 Dim F = Forms()
                 F.Form2.Show()
                 ' This menu item hides the main window and shows About_Conceal; PictureBox1 there
                 ' closes it and brings Form2 back.
                 F.Form2.MinimizeToolStripMenuItem.PerformClick()
                 Assert.False(F.Form2.Visible)
                 Assert.True(IsOpen(GetType(Conceal.About_Conceal)))
                 Raise(F.About_Conceal.PictureBox1)
                 Assert.False(IsOpen(GetType(Conceal.About_Conceal)))
                 Assert.True(F.Form2.Visible)
             End Sub)
    End Sub
End Class
