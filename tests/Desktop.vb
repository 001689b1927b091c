' The forms share one message loop and the probe's environment, so the tests run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's windows as a user would: their messages are pumped on the test's thread,
''' and a modal box is answered from a timer that ticks inside its loop.
''' </summary>
Module Desktop

    ''' <summary>Pumps messages until done holds; False when ten seconds pass first.</summary>
    Function WaitFor(ByVal done As Func(Of Boolean)) As Boolean
        Dim deadline = DateTime.Now.AddSeconds(10)
        Do Until done()
            If DateTime.Now > deadline Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Answers the next modal box that shows a button captioned button: fill gets the box first,
    ''' then the button is clicked. Returns the box's title and message.
    ''' </summary>
    Function Answer(ByVal button As String, Optional ByVal fill As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms
                    Dim target = Controls(box).OfType(Of Button).FirstOrDefault(Function(c) c.Text = button)
                    If target Is Nothing OrElse Not box.Modal Then Continue For
                    timer.Stop()
                    texts.Add(box.Text)
                    ' Mono's message box draws its text itself, from this field.
                    Dim message = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    If message IsNot Nothing Then texts.Add(message.GetValue(box))
                    If fill IsNot Nothing Then fill(box)
                    target.PerformClick()
                    Exit For
                Next
            End Sub
        timer.Start()
        Return texts
    End Function

    ''' <summary>Raises the Click event of a control that has no PerformClick, such as a label.</summary>
    Sub Click(ByVal target As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

End Module
