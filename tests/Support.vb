Imports System.Reflection
Imports Microsoft.Win32

''' <summary>Shared steps of the tests: the registry, the forms' private state, the modal windows, frames.</summary>
Module Support
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Private Const Statics As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Static

    ''' <summary>
    ''' Removes the program's own keys, as on a machine where WCS never ran. Mono caches each key
    ''' it opened by its folder and keeps a deleted one unopenable, so the cache is written out
    ''' and emptied, and the folders go.
    ''' </summary>
    Sub ClearRegistry()
        Dim handlers As Type = GetType(RegistryKey).Assembly.GetType("Microsoft.Win32.KeyHandler")
        Dim folders As Hashtable = CType(handlers.GetField("dir_to_handler", Statics).GetValue(Nothing), Hashtable)
        For Each handler As Object In folders.Values
            If handler IsNot Nothing Then handlers.GetMethod("Flush").Invoke(handler, Nothing)
        Next
        folders.Clear()
        CType(handlers.GetField("key_to_handler", Statics).GetValue(Nothing), Hashtable).Clear()
        For Each key As String In {"wcs", "cwreg2"}
            Dim folder As String = IO.Path.Combine(Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH"), "LocalMachine", "software", key)
            If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        Next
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
    ''' its text, another form by its type name.
    ''' </summary>
    Function Answering(ByVal action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Using watch As New Timer With {.Interval = 100}
            AddHandler watch.Tick,
                Sub()
                    For Each window As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If window.Modal AndAlso window.Visible AndAlso handled.Add(window) Then
                            Dim message As FieldInfo = window.GetType().GetField("msgbox_text", Hidden)
                            seen.Add(If(message Is Nothing, window.GetType().Name, CStr(message.GetValue(window))))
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

    ''' <summary>Form1 as Start leaves it with a working camera.</summary>
    Function StartedForm1() As Form1
        Dim form As Form1 = OpenForm1()
        form.btnStart.Enabled = False
        SetHidden(form, "WebCamError", False)
        Return form
    End Function

    ''' <summary>A dark 640 x 480 frame with a bright star of 3 x 3 pixels centred at (x, y).</summary>
    Function Frame(ByVal x As Integer, ByVal y As Integer) As Bitmap
        Dim picture As New Bitmap(640, 480)
        Using canvas As Graphics = Graphics.FromImage(picture)
            canvas.Clear(Color.Black)
            canvas.FillRectangle(Brushes.White, x - 1, y - 1, 3, 3)
        End Using
        Return picture
    End Function

    ''' <summary>The user clicks at (x, y) on a frame with the star there.</summary>
    Sub ClickStar(ByVal form As Form1, ByVal x As Integer, ByVal y As Integer)
        SetHidden(form, "bmpScreen", Frame(x, y))
        CallHidden(form, "Analysefenster_MouseDown", form.Analysefenster, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    ''' <summary>A frame with the star at (x, y) reaches the tracking, as Timer1 hands it on.</summary>
    Sub NextFrame(ByVal form As Form1, ByVal x As Integer, ByVal y As Integer)
        SetHidden(form, "bmpScreen", Frame(x, y))
        CallHidden(form, "FindCenter", CInt(GetHidden(form, "Last_X")) - 20, CInt(GetHidden(form, "Last_Y")) - 20)
    End Sub

    ''' <summary>Moves the start of the measurement back, so that the next frame lands after that many seconds.</summary>
    Sub SecondsMeasured(ByVal form As Form1, ByVal seconds As Double)
        SetHidden(form, "StartZeit", Date.Now.AddSeconds(-seconds - 0.2))
    End Sub

    Function Shown(ByVal form As Form1, ByVal x As Integer, ByVal y As Integer) As Color
        Return CType(form.Analysefenster.Image, Bitmap).GetPixel(x, y)
    End Function
End Module
