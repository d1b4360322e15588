Imports System.Reflection

''' <summary>
''' Drives Form1 under Mono as a user would: shows it, and answers the modal message boxes and
''' file dialogs that a click opens.
''' </summary>
<Assembly: CollectionBehavior(CollectionBehavior.CollectionPerAssembly)>
Module Ui

    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Function ShowForm1() As ObjectPlacer.Form1
        Dim f As New ObjectPlacer.Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Sub Activate(ByVal f As Form)
        GetType(Form).GetMethod("OnActivated", Hidden).Invoke(f, New Object() {EventArgs.Empty})
    End Sub

    Function Field(ByVal o As Object, ByVal name As String) As Object
        Dim t As Type = o.GetType()
        Do While t.GetField(name, Hidden) Is Nothing
            t = t.BaseType
        Loop
        Return t.GetField(name, Hidden).GetValue(o)
    End Function

    ''' <summary>
    ''' Runs action. Each file dialog it opens gets the next answer as its path (Nothing cancels);
    ''' each message box is closed. Returns the texts of the message boxes, in order.
    ''' </summary>
    Function Answer(ByVal action As Action, ByVal ParamArray answers() As String) As List(Of String)
        Dim shown As New List(Of String)
        Dim nextAnswer As Integer = 0
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                For Each m As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                    Dim owner As FileDialog = TryCast(m.GetType().GetField("owner", Hidden)?.GetValue(m), FileDialog)
                    If owner Is Nothing Then
                        shown.Add(Field(m, "msgbox_text"))
                        m.Close()
                    ElseIf nextAnswer >= answers.Length OrElse answers(nextAnswer) Is Nothing Then
                        nextAnswer += 1
                        CType(Field(owner, "cancelButton"), Button).PerformClick()
                    Else
                        CType(Field(owner, "fileNameComboBox"), ComboBox).Text = answers(nextAnswer)
                        nextAnswer += 1
                        CType(Field(owner, "openSaveButton"), Button).PerformClick()
                    End If
                Next
            End Sub
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
        End Try
        Return shown
    End Function

    Sub Pump(ByVal until As Func(Of Boolean), Optional ByVal seconds As Double = 5)
        Dim stopAt As Date = Now.AddSeconds(seconds)
        Do Until until() OrElse Now > stopAt
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Function Names(ByVal items As IList) As String()
        Return items.Cast(Of Object).Select(Function(x) x.ToString()).ToArray()
    End Function

    Function TempFolder() As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "op-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(path)
        Return path
    End Function

End Module
