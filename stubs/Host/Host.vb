' The host's part of the stand-in, doing for the plug-in what AutoCAD does: loads the plug-in
' assembly, calls its IExtensionApplication.Initialize, opens a drawing from a plain text file
' (CivilHost.DrawingFile), runs the named CommandMethods, keeps modeless forms up with a message
' loop, calls Terminate and writes the drawing back to the same file.
' Usage: mono CivilHost.exe <plug-in dll> <drawing file> [--picks <file>] [COMMAND ...]
' With no command given, command names are read from standard input, one a line, until EOF.
Imports System.IO
Imports System.Reflection
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime

Public Module Host
    Public Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: mono CivilHost.exe <plug-in dll> <drawing file> [--picks <file>] [COMMAND ...]")
            Return 2
        End If
        Dim drawingPath = args(1), picksFile As String = Nothing
        Dim names As New List(Of String)
        For i = 2 To args.Length - 1
            If args(i) = "--picks" AndAlso i + 1 < args.Length Then
                picksFile = args(i + 1) : i += 1
            Else
                names.Add(args(i))
            End If
        Next

        Dim plugin = Assembly.LoadFrom(Path.GetFullPath(args(0)))
        ' As AutoCAD does, the plug-in's own folder serves the assemblies it references, whatever their version.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve,
            Function(sender, e)
                Dim file = Path.Combine(Path.GetDirectoryName(plugin.Location), New AssemblyName(e.Name).Name & ".dll")
                Return If(IO.File.Exists(file), Assembly.LoadFrom(file), Nothing)
            End Function
        Dim types As Type()
        Try
            types = plugin.GetTypes()
        Catch ex As ReflectionTypeLoadException
            types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
        End Try
        Dim commands As New Dictionary(Of String, MethodInfo)(StringComparer.OrdinalIgnoreCase)
        For Each t In types
            For Each m In t.GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static)
                For Each a In m.GetCustomAttributes(GetType(CommandMethodAttribute), False).Cast(Of CommandMethodAttribute)()
                    commands(a.GlobalName) = m
                Next
            Next
        Next

        ' A drawing is open when AutoCAD loads a plug-in, so the drawing comes first.
        Dim drawing = CivilHost.DrawingFile.Read(drawingPath)
        If picksFile IsNot Nothing Then CivilHost.Picks.LoadFile(picksFile)
        Application.DocumentManager.MdiActiveDocument = New Document(drawing)

        Dim appType = types.FirstOrDefault(Function(t) t.IsClass AndAlso Not t.IsAbstract AndAlso GetType(IExtensionApplication).IsAssignableFrom(t))
        Dim app = If(appType Is Nothing, Nothing, CType(Activator.CreateInstance(appType), IExtensionApplication))
        Run("Initialize", Sub() app?.Initialize())

        Dim source As IEnumerable(Of String) = If(names.Count > 0, names, StandardInput())
        For Each name In source.Select(Function(s) s.Trim()).Where(Function(s) s <> "")
            Console.WriteLine("Command: " & name)
            Dim m As MethodInfo = Nothing
            If Not commands.TryGetValue(name, m) Then
                Console.WriteLine("Unknown command: " & name)
                Continue For
            End If
            Run(name, Sub() m.Invoke(If(m.IsStatic, Nothing, Activator.CreateInstance(m.DeclaringType)), Nothing))
            ' Modeless forms stay up, with their messages handled, until the last one closes or hides.
            While Application.OpenForms.Any(Function(f) f.Visible)
                System.Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(10)
            End While
        Next

        Run("Terminate", Sub() app?.Terminate())
        CivilHost.DrawingFile.Write(drawing, drawingPath)
        Return 0
    End Function

    Private Iterator Function StandardInput() As IEnumerable(Of String)
        Dim line = Console.In.ReadLine()
        While line IsNot Nothing
            Yield line
            line = Console.In.ReadLine()
        End While
    End Function

    ''' <summary>Runs a step of the plug-in; an exception is printed with its stack and the host goes on.</summary>
    Private Sub Run(what As String, action As Action)
        Try
            action()
        Catch ex As Exception
            Dim inner = If(TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing, ex.InnerException, ex)
            Console.WriteLine(what & " failed: " & inner.ToString())
        End Try
    End Sub
End Module
