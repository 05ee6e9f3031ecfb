Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's forms as a user would. tests/run gives the tests their own Mono registry
''' (HOME and MONO_REGISTRY_PATH), windir, and the stand-ins on PATH.
''' </summary>
Module Helpers
    Public Function openmain() As Main
        Dim form As New Main
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Sub pump(ByVal seconds As Double)
        Dim stopat As Date = Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop Until Now > stopat
    End Sub

    Public Sub scan(ByVal form As Main)
        form.Butscan.PerformClick()
        Dim stopat As Date = Now.AddSeconds(60)
        Do
            Application.DoEvents()
        Loop Until form.Butscan.Enabled Or Now > stopat
    End Sub

    Dim timers As New List(Of Timer)

    ''' <summary>
    ''' Runs action on the next dialog over Main that is ready for it, within five seconds.
    ''' </summary>
    Public Sub ondialog(ByVal ready As Func(Of Form, Boolean), ByVal action As Action(Of Form))
        ' a timer still waiting belongs to a dialog that did not come, as when nothing was ticked
        timers.ForEach(Sub(t) t.Stop())
        Dim timer As New Timer With {.Interval = 100}
        timers.Add(timer)
        Dim stopat As Date = Now.AddSeconds(5)
        AddHandler timer.Tick, Sub()
                                   If Now > stopat Then timer.Stop()
                                   For Each form As Form In Application.OpenForms
                                       If form.Modal And form.Visible AndAlso ready(form) Then
                                           timer.Stop()
                                           action(form)
                                           Exit Sub
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Dim answered As New HashSet(Of Form)

    ''' <summary>
    ''' Presses the button of that text in the next MessageBox, and returns a function that tells
    ''' the MessageBox's own text (Mono's msgbox_text) once it has been answered. Mono places a
    ''' MessageBox's buttons after showing it, and keeps an answered one open for a while.
    ''' </summary>
    Public Function answer(ByVal button As String) As Func(Of String)
        Dim shown As String = Nothing
        Dim find As Func(Of Form, Button) = Function(box) box.Controls.OfType(Of Button).FirstOrDefault(Function(c) c.Text = button)
        ondialog(Function(box) Not answered.Contains(box) AndAlso find(box) IsNot Nothing,
                 Sub(box)
                     answered.Add(box)
                     shown = field(box, "msgbox_text")
                     find(box).PerformClick()
                 End Sub)
        Return Function() shown
    End Function

    Public Function rows(ByVal form As Main) As List(Of String)
        Return form.LV.Items.Cast(Of ListViewItem).Select(Function(item) String.Join("|", item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToList
    End Function

    Public Function row(ByVal form As Main, ByVal key As String, Optional ByVal valuename As String = "") As ListViewItem
        Return form.LV.Items.Cast(Of ListViewItem).First(Function(item) String.Compare(item.SubItems(1).Text, key, True) = 0 And item.SubItems(2).Text = valuename)
    End Function

    ''' <summary>
    ''' Writes a value and closes the key, which under Mono also puts it on disk where reg.exe reads.
    ''' </summary>
    Public Sub setvalue(ByVal key As String, ByVal name As String, ByVal value As Object, Optional ByVal kind As RegistryValueKind = RegistryValueKind.String)
        Dim k As RegistryKey = gethive(key).CreateSubKey(getsubkey(key))
        If name IsNot Nothing Then k.SetValue(name, value, kind)
        k.Close()
    End Sub

    Public Function getvalue(ByVal key As String, ByVal name As String) As Object
        Dim k As RegistryKey = gethive(key).OpenSubKey(getsubkey(key))
        If k Is Nothing Then Return Nothing
        Return k.GetValue(name, Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames)
    End Function

    Public Function keyexists(ByVal key As String) As Boolean
        Return gethive(key).OpenSubKey(getsubkey(key)) IsNot Nothing
    End Function

    ''' <summary>
    ''' The key as reg.exe export writes it from disk, where other programs see the registry. Mono
    ''' keeps the keys a program has opened in memory, so a program does not see what reg.exe
    ''' import wrote into a key it holds open.
    ''' </summary>
    Public Function exported(ByVal key As String) As String
        Dim file As String = Path.GetTempFileName
        Shell("reg.exe export """ + key + """ """ + file + """", AppWinStyle.Hide, True)
        Return IO.File.ReadAllText(file)
    End Function

    Public Function field(ByVal form As Form, ByVal name As String) As Object
        Return form.GetType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function
End Module
