Imports System.Reflection

''' <summary>
''' Drives the program's dialogs the way a user would: a modal dialog runs its own message loop,
''' in which a timer finds it and answers it.
''' </summary>
Friend Module Dialogs

    ''' <summary>
    ''' Answers the first dialog of type T, with one of those titles where any are given, that shows.
    ''' </summary>
    Friend Sub WhenShown(Of T As Form)(ByVal answer As Action(Of T), ByVal ParamArray asTitles As String())
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim frm As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) asTitles.Length = 0 OrElse asTitles.Contains(f.Text))
                                   If frm IsNot Nothing AndAlso frm.Visible Then
                                       timer.Dispose()
                                       answer(frm)
                                   End If
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Closes the message box with one of those titles when it shows, and keeps its text.
    ''' </summary>
    Friend Function WhenMessageShown(ByVal ParamArray asTitles As String()) As List(Of String)
        Dim asMessages As New List(Of String)
        WhenShown(Of Form)(Sub(box)
                               ' Mono's message box draws its text, kept in a field of its own.
                               asMessages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                               box.Close()
                           End Sub, asTitles)
        Return asMessages
    End Function

    ''' <summary>
    ''' Calls one of frmMain's private methods, such as LoadXMLRenameOptions.
    ''' </summary>
    Friend Sub CallPrivate(ByVal frm As frmMain, ByVal sMethod As String, ByVal ParamArray args As Object())
        GetType(frmMain).GetMethod(sMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, args)
    End Sub

End Module
