''' <summary>
''' Answers the modal dialogs that an action opens, in order, as a user would.
''' </summary>
Module Dialogs
    ''' <summary>Runs action; each answer gets the next modal form that appears and must close it.</summary>
    Sub Answering(ByVal action As Action, ByVal ParamArray answers() As Action(Of Form))
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim seen As New HashSet(Of Form)
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   Dim f = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(o) o.Modal AndAlso o.Visible AndAlso Not seen.Contains(o))
                                   If f IsNot Nothing AndAlso pending.Count > 0 Then
                                       seen.Add(f)
                                       pending.Dequeue()(f)
                                   End If
                               End Sub
            t.Start()
            action()
        End Using
        Assert.Empty(pending)
    End Sub

    ''' <summary>Clicks the dialog's button whose caption, without its access key, is text.</summary>
    Function Press(ByVal text As String) As Action(Of Form)
        Return Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Function

    ''' <summary>Remembers the dialog as "title: its buttons", then clicks text.</summary>
    Function Read(ByVal seen As List(Of String), ByVal text As String) As Action(Of Form)
        Return Sub(f)
                   seen.Add(f.Text & ": " & String.Join(" ", f.Controls.OfType(Of Button)().Select(Function(b) b.Text.Replace("&", ""))))
                   Press(text)(f)
               End Sub
    End Function
End Module
