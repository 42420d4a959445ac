''' <summary>
''' Answers the modal boxes that the program opens, in their order, from a timer of the test's
''' thread, and keeps the text of each box.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Friend ReadOnly Texts As New List(Of String)
    Private ReadOnly answers As Queue(Of Action(Of Form))
    Private ReadOnly known As New HashSet(Of Form)
    Private WithEvents tmrAnswer As New Timer With {.Interval = 50}

    Sub New(ParamArray answers() As Action(Of Form))
        Me.answers = New Queue(Of Action(Of Form))(answers)
        known.UnionWith(Application.OpenForms.Cast(Of Form))
        tmrAnswer.Start()
    End Sub

    ''' <summary>Types sText in the box's text field (when given), then presses sButton.</summary>
    Shared Function Press(sButton As String, Optional sText As String = Nothing) As Action(Of Form)
        Return Sub(f)
                   If sText IsNot Nothing Then AllControls(f).OfType(Of TextBox).First.Text = sText
                   AllControls(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = sButton).PerformClick()
               End Sub
    End Function

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(child) AllControls(child).Concat({child}))
    End Function

    'The answer runs from the box's queue, not in the tick: a box it opens gets its own tick.
    Private Sub tmrAnswer_Tick(sender As Object, e As EventArgs) Handles tmrAnswer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
            If Not f.Visible OrElse Not known.Add(f) Then Continue For
            Dim msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Texts.Add(If(msg Is Nothing, f.Text, CStr(msg.GetValue(f))))
            Dim answer As Action(Of Form) = If(answers.Count > 0, answers.Dequeue(), Sub(box) box.Close())
            f.BeginInvoke(New MethodInvoker(Sub()
                                                Try
                                                    answer(f)
                                                Catch ex As Exception
                                                    Texts.Add("failed: " & ex.Message)
                                                    f.Close()
                                                End Try
                                            End Sub))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrAnswer.Dispose()
    End Sub
End Class
