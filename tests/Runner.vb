' Runs every public Sub of the classes whose names end in "Tests", each on a new form, and closes
' with the line "N passed, N failed".
Module Runner
    Public Failures As New List(Of String)
    Public Messages As New List(Of String)
    ' The file name that the next file dialog is answered with.
    Public Answer As String

    <STAThread>
    Function Main(args As String()) As Integer
        Dim watcher As New Timer With {.Interval = 100}
        AddHandler watcher.Tick, AddressOf AnswerDialogs
        watcher.Start()
        Dim passed, failed As Integer
        For Each t In GetType(Runner).Assembly.GetTypes().Where(Function(x) x.Name.EndsWith("Tests"))
            For Each m In t.GetMethods().Where(Function(x) x.DeclaringType Is t AndAlso x.GetParameters().Length = 0)
                If args.Length > 0 AndAlso Not m.Name.Contains(args(0)) Then Continue For
                Failures.Clear()
                Messages.Clear()
                Try
                    m.Invoke(Activator.CreateInstance(t), Nothing)
                Catch ex As Reflection.TargetInvocationException
                    Failures.Add(ex.InnerException.ToString())
                End Try
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    f.Close()
                    f.Dispose()
                Next
                GC.Collect()
                If Failures.Count = 0 Then
                    passed += 1
                    Console.WriteLine("ok    " & t.Name & "." & m.Name)
                Else
                    failed += 1
                    Console.WriteLine("FAIL  " & t.Name & "." & m.Name & vbLf & "      " & String.Join(vbLf & "      ", Failures))
                End If
            Next
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0, 0, 1)
    End Function

    ' A message box or file dialog pumps messages while it waits, so this timer reads the box's
    ' text and closes it, and answers a file dialog with Answer.
    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        Const Hidden = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            Dim field = f.GetType().GetField("msgbox_text", Hidden)
            If field IsNot Nothing Then
                Messages.Add(field.GetValue(f))
                f.DialogResult = DialogResult.OK
            End If
            Dim dialog = TryCast(f.GetType().GetField("owner", Hidden)?.GetValue(f), FileDialog)
            If dialog IsNot Nothing AndAlso f.Visible Then
                GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog).Text = Answer
                GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Hidden).Invoke(dialog, {Nothing, EventArgs.Empty})
            End If
        Next
    End Sub

    Function NewForm() As STEP_V1
        Dim form As New STEP_V1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Function HelpPage(form As STEP_V1) As String
        Return form.Controls.Find("RichTextBox101", True)(0).Text
    End Function

    Sub Check(condition As Boolean, what As String)
        If Not condition Then Failures.Add(what)
    End Sub

    Sub Same(expected As Object, actual As Object, what As String)
        If Not Object.Equals(expected, actual) Then Failures.Add(what & ": expected <" & CStr(expected) & "> but was <" & CStr(actual) & ">")
    End Sub
End Module
