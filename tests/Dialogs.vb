''' <summary>
''' Answers the forms that a click opens and that would wait for a person. Each new message box is
''' accepted; each other new form goes to the next answer, run on the form's own thread, or is
''' closed when no answer is left. Returns the captions of the forms in the order they came up.
''' </summary>
Module Dialogs
    Function Answer(click As Action, ParamArray answers As Action(Of Form)()) As List(Of String)
        Dim captions As New List(Of String)
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim seen As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim failure As Exception = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso Not seen.Contains(f))
                If (top Is Nothing) Then Return
                seen.Add(top)
                captions.Add(top.Text)
                Dim reply As Action(Of Form) = Sub(f) f.Close()
                If (top.GetType.Name = "MessageBoxForm") Then
                    reply = Sub(f) f.AcceptButton.PerformClick()
                ElseIf (pending.Count > 0) Then
                    reply = pending.Dequeue
                End If
                top.BeginInvoke(Sub()
                                    Try
                                        reply(top)
                                    Catch ex As Exception
                                        failure = ex
                                        top.Close()
                                    End Try
                                End Sub)
            End Sub
        timer.Start()
        Try
            click()
        Finally
            timer.Dispose()
        End Try
        If (failure IsNot Nothing) Then Throw failure
        Return captions
    End Function

    ''' <summary>
    ''' Types path as the file name of an open or save dialog and accepts it.
    ''' </summary>
    Function ChooseFile(path As String) As Action(Of Form)
        Return Sub(f)
                   FileNameBox(f).Text = path
                   f.AcceptButton.PerformClick()
               End Sub
    End Function

    Function FileNameBox(dialog As Form) As ComboBox
        Return dialog.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
    End Function

    ''' <summary>
    ''' Fills the "Add new item" dialog and presses Add: kind is the start of a "Data type" entry.
    ''' </summary>
    Function NewItem(kind As String, offset As String, Optional length As String = Nothing) As Action(Of Form)
        Return Sub(f) AddItem(DirectCast(f, Frm_new_item), kind, offset, length)
    End Function

    Sub AddItem(dialog As Frm_new_item, kind As String, offset As String, Optional length As String = Nothing)
        dialog.cb_data_type.SelectedItem = dialog.cb_data_type.Items.Cast(Of Object).First(Function(i) i.ToString.StartsWith(kind))
        dialog.txtPageOffset.Text = offset
        If (length IsNot Nothing) Then dialog.uiLength.Text = length
        dialog.cmd_add.PerformClick()
    End Sub
End Module
