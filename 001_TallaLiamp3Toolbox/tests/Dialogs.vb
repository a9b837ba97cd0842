Imports System.Reflection

''' <summary>
''' Drives the program's dialogs the way a user would: a modal dialog runs its own message loop,
''' in which a timer finds it and answers it.
''' </summary>
Friend Module Dialogs

    Friend Sub WhenShown(Of T As Form)(ByVal answer As Action(Of T))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim frm As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                   If frm IsNot Nothing AndAlso frm.Visible Then
                                       timer.Dispose()
                                       answer(frm)
                                   End If
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Calls one of frmMain's private methods, such as LoadXMLRenameOptions.
    ''' </summary>
    Friend Sub CallPrivate(ByVal frm As frmMain, ByVal sMethod As String, ByVal ParamArray args As Object())
        GetType(frmMain).GetMethod(sMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, args)
    End Sub

End Module
