Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Interop
Imports FD = Forms_Definition.Forms_Definition

''' <summary>
''' Opens a drawing on the host stand-in, in a folder of its own with its own copy of the shipped
''' settings as Settings_Path, as the program finds them after installation.
''' </summary>
Public Module TestDrawing
    ''' <summary>Writes the drawing file (the host's format, see README) and opens it as the active drawing.</summary>
    Public Function Open(Optional lines As String = "") As AcadDocument
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "sl-test-" & Guid.NewGuid().ToString("N"))
        Dim settings = IO.Path.Combine(folder, "Settings")
        IO.Directory.CreateDirectory(settings)
        For Each f In IO.Directory.GetFiles(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Settings"))
            IO.File.Copy(f, IO.Path.Combine(settings, IO.Path.GetFileName(f)))
        Next
        Module1.Settings_Path = settings
        ' Each test starts with the program's forms as a new session of the host has them.
        For Each field In GetType(Forms_Definition.Forms_Definition).GetFields()
            CType(field.GetValue(Nothing), Form).Dispose()
            field.SetValue(Nothing, Activator.CreateInstance(field.FieldType))
        Next
        Dim file = IO.Path.Combine(folder, "Test.dwg")
        IO.File.WriteAllText(file, lines)
        CivilHost.Picks.Clear()
        Dim doc = CivilHost.DrawingFile.Read(file)
        Application.DocumentManager.MdiActiveDocument = New Document(doc)
        Return doc
    End Function

    ''' <summary>The sample drawing that ships beside the host, opened as Open does.</summary>
    Public Function OpenSample() As AcadDocument
        Return Open(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Sample.dwg")))
    End Function

    ''' <summary>
    ''' Grades a bay as a user does: New Bay (Feature Line) in the bay manager, natural surface
    ''' "Natural", hinge at the first vertex, hinge Z and grade typed, then the grade direction picked.
    ''' </summary>
    Public Sub Grade(bay As String, hingeZ As String, grade As String, direction As String)
        If FD.frm_Bay_Selection.IsDisposed Then FD.frm_Bay_Selection = New Bay_Selection()
        Dim s = FD.frm_Bay_Selection
        s.Init_Bay_Selection()
        Application.ShowModelessDialog(s)
        s.CommandButton8.PerformClick()
        FD.frm_Select_Object.Object_List.Text = bay
        FD.frm_Select_Object.CommandButton5.PerformClick()
        Dim g = FD.frm_Grade_Feature_Line
        g.Natural_Surface.Text = "Natural"
        g.Hinge_Point_Ch.SelectedIndex = 0
        g.Hinge_Point_Z.Text = hingeZ
        g.a_Grade.Text = grade
        ' A bay opened from the batch report leaves this button disabled in the shared form.
        g.CommandButton10.Enabled = True
        CivilHost.Picks.Add(direction)
        g.CommandButton10.PerformClick()
        g.Hide()
    End Sub

    ''' <summary>The drawing's per-drawing folder, where the program keeps its files.</summary>
    Public Function SL(doc As AcadDocument, file As String) As String
        Return IO.Path.Combine(doc.Path, "Test-SL", file)
    End Function
End Module
