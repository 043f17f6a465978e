Imports System.Reflection
Imports System.Windows.Forms

Public Module TestDialogs

    ''' <summary>Runs the action while closing every dialog it opens; returns each dialog's texts.</summary>
    Public Function Dialogs(action As Action) As List(Of String)
        Dim lstTexts As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread, so it fires while a modal dialog opened by
        ' action runs its message loop.
        Using tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                                     ' ToList copies the modal forms first, since closing one
                                     ' changes OpenForms during the loop.
                                     For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                         Dim fldText = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                         ' When msgbox_text is missing or holds Nothing, the texts
                                         ' of the form's direct child controls are joined with
                                         ' spaces instead.
                                         lstTexts.Add(If(fldText?.GetValue(f), String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text))))
                                         f.Close()
                                     Next
                                 End Sub
            tmr.Start()
            action()
        End Using
        Return lstTexts
    End Function

End Module
