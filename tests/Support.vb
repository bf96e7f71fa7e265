Imports System.Reflection
Imports Microsoft.Win32

''' <summary>Shared steps of the tests: the registry, the forms' private state, the modal windows.</summary>
Module Support
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Removes the program's own keys, as on a machine where WCS never ran.</summary>
    Sub ClearRegistry()
        Registry.LocalMachine.DeleteSubKeyTree("Software\\WCS", False)
        Registry.LocalMachine.DeleteSubKeyTree("Software\\cwreg2", False)
    End Sub

    Function GetHidden(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, Hidden).GetValue(target)
    End Function

    Sub SetHidden(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, Hidden).SetValue(target, value)
    End Sub

    Function CallHidden(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Hidden).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Runs the action while each modal window that opens is noted and closed: a message box by
    ''' its text, another form by its type name, after <paramref name="answer"/> has had it.
    ''' </summary>
    Function Answering(ByVal action As Action, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Using watch As New Timer With {.Interval = 100}
            AddHandler watch.Tick,
                Sub()
                    For Each window As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If window.Modal AndAlso window.Visible AndAlso handled.Add(window) Then
                            Dim message As FieldInfo = window.GetType().GetField("msgbox_text", Hidden)
                            seen.Add(If(message Is Nothing, window.GetType().Name, CStr(message.GetValue(window))))
                            If message Is Nothing AndAlso answer IsNot Nothing Then answer(window)
                            window.Close()
                        End If
                    Next
                End Sub
            watch.Start()
            action()
        End Using
        Return seen
    End Function

    ''' <summary>Creates Form1 on a fresh registry and shows it, answering the trial message.</summary>
    Function OpenForm1() As Form1
        ClearRegistry()
        Dim form As New Form1
        Answering(Sub() form.Show())
        Return form
    End Function
End Module
