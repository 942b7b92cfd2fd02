<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives forms the way a user would: shown modally, clicked through their own buttons, read back
''' from what they show.
''' </summary>
Module Ui

    ''' <summary>
    ''' Shows the form modally, runs Steps once it is on screen, closes it if Steps left it open,
    ''' and returns its DialogResult.
    ''' </summary>
    Function Drive(ByVal Form As Form, ByVal Steps As Action) As DialogResult
        AddHandler Form.Shown, Sub()
                                   Steps()
                                   If Form.Visible Then Form.Close()
                               End Sub
        Return Form.ShowDialog()
    End Function

    Function Find(Of T As Control)(ByVal Parent As Control, ByVal Name As String) As T
        Return CType(Parent.Controls.Find(Name, True).Single, T)
    End Function

    Function FindButton(ByVal Parent As Control, ByVal Text As String) As Button
        Return Descendants(Parent).OfType(Of Button).Single(Function(B) B.Text = Text)
    End Function

    Function Descendants(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(C) {C}.Concat(Descendants(C)))
    End Function

    ''' <summary>
    ''' All the text that the control and its visible children show.
    ''' </summary>
    Function ShownText(ByVal Parent As Control) As String
        Return String.Join(vbLf, {Parent}.Concat(Descendants(Parent)).Where(Function(C) C.Visible).Select(Function(C) C.Text))
    End Function

    ''' <summary>
    ''' Runs Action, closing each message box that it opens, and returns "caption: text" of each.
    ''' </summary>
    Function MessageBoxes(ByVal Action As Action) As List(Of String)
        Dim Seen As New List(Of String)
        Dim Closer As New Timer With {.Interval = 50}
        AddHandler Closer.Tick, Sub()
                                    For Each Box As Form In Application.OpenForms.Cast(Of Form).Where(Function(F) F.GetType.Name = "MessageBoxForm").ToList
                                        ' Mono's message box draws its text itself; it holds it in this field.
                                        Seen.Add(Box.Text & ": " & CStr(Box.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Box)))
                                        Box.Close()
                                    Next
                                End Sub
        Closer.Start()
        Action()
        Closer.Stop()
        Return Seen
    End Function

End Module
