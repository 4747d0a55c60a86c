' The example host: it does the part of the diving-meet program that loads the library. Each line
' of standard input is a ProgId, a member and its arguments, separated by tabs; a member written
' Name= with one argument sets that property.
Imports System.Reflection
Imports System.Threading

Module Host

    ' Each ProgId is created once and kept, as the host keeps its objects for the whole run.
    Private ReadOnly Objects As New Dictionary(Of String, Object)

    ' The message loop runs for the whole run, as the host's does: lines are read on a background
    ' thread and each runs on this thread, one at a time.
    <STAThread>
    Sub Main()
        Dim context As New WindowsFormsSynchronizationContext()
        SynchronizationContext.SetSynchronizationContext(context)
        Dim reader As New Thread(Sub() ReadLines(context)) With {.IsBackground = True}
        reader.Start()
        Application.Run()
    End Sub

    Private Sub ReadLines(context As SynchronizationContext)
        Dim line As String = Console.ReadLine()
        Do While line IsNot Nothing
            context.Send(AddressOf RunLine, line)
            WaitWhileFormsAreOpen(context)
            line = Console.ReadLine()
        Loop
        WaitWhileFormsAreOpen(context)
        context.Send(Sub(state) Application.ExitThread(), Nothing)
    End Sub

    Private Sub RunLine(state As Object)
        Dim parts As String() = CStr(state).Split(ControlChars.Tab)
        If parts.Length < 2 Then Return
        Try
            Dim result As Object = CallMember(parts(0), parts(1), parts.Skip(2).Cast(Of Object)().ToArray())
            If result IsNot Nothing Then Console.WriteLine(result)
        Catch ex As Exception
            Console.WriteLine("Error: " & If(ex.InnerException, ex).Message)
        End Try
    End Sub

    ' Lets a download, its progress form and the dialogs finish before the next line.
    Private Sub WaitWhileFormsAreOpen(context As SynchronizationContext)
        Dim formsOpen As Boolean = True
        Do While formsOpen
            context.Send(Sub(state) formsOpen = Application.OpenForms.Count > 0, Nothing)
            If formsOpen Then Thread.Sleep(20)
        Loop
    End Sub

    Private Function CallMember(progId As String, member As String, args As Object()) As Object
        Dim target As Object = Nothing
        If Not Objects.TryGetValue(progId, target) Then
            target = CreateObject(progId)
            Objects(progId) = target
            Dim testEvent As EventInfo = target.GetType().GetEvent("TestEvent")
            If testEvent IsNot Nothing Then
                testEvent.AddEventHandler(target, [Delegate].CreateDelegate(testEvent.EventHandlerType,
                    GetType(Host).GetMethod(NameOf(OnTestEvent), BindingFlags.NonPublic Or BindingFlags.Static)))
            End If
        End If
        If member.EndsWith("=") Then
            CallByName(target, member.TrimEnd("="c), CallType.Let, args)
            Return Nothing
        End If
        Return CallByName(target, member, CallType.Method, args)
    End Function

    Private Sub OnTestEvent(sMessage As String)
        Console.WriteLine("TestEvent: " & sMessage)
    End Sub

End Module
