''' <summary>
''' Drives forms the way a user does: mouse events through the control's own event wiring, and
''' modal dialogs answered from a timer while they are shown.
''' </summary>
Public Module UI
    Public Sub Mouse(ByVal c As Control, ByVal what As String, ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod("On" & what, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New MouseEventArgs(button, 1, x, y, 0)})
    End Sub

    ''' <summary>Runs answer on the first shown form of type T, once.</summary>
    Public Sub WhenShown(Of T As Form)(ByVal answer As Action(Of T))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                                   If f IsNot Nothing Then
                                       timer.Stop()
                                       answer(f)
                                   End If
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Clicks the button named answer on the next message box.</summary>
    Public Sub AnswerMessageBox(ByVal answer As String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name.Contains("MessageBox"))
                                   If f IsNot Nothing Then
                                       timer.Stop()
                                       f.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = answer).PerformClick()
                                   End If
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Closes every message box shown while action runs and returns their count.</summary>
    Public Function MessageBoxesDuring(ByVal action As Action) As Integer
        Dim count As Integer
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name.Contains("MessageBox")).ToList()
                                       count += 1
                                       f.Close()
                                   Next
                               End Sub
        timer.Start()
        action()
        timer.Stop()
        Return count
    End Function
End Module
