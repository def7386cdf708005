' Stand-in for AutoCAD's managed API (acmgd/accoremgd/acdbmgd): ApplicationServices, DatabaseServices,
' EditorInput and Runtime, with only the members the plug-in calls. AutoCAD itself is not rebuilt:
' the documents are in-memory drawings (AcadDocument) that CivilHost.DrawingFile reads.
Imports System.Collections
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Namespace Autodesk.AutoCAD.Runtime
    ''' <summary>Marks a command; the host runs the method by its global name.</summary>
    <AttributeUsage(AttributeTargets.Method, AllowMultiple:=True)>
    Public Class CommandMethodAttribute
        Inherits Attribute
        Public ReadOnly Property GlobalName As String
        Public Sub New(globalName As String)
            Me.GlobalName = globalName
        End Sub
    End Class

    ''' <summary>The host creates the class implementing it and calls Initialize when it loads the plug-in.</summary>
    Public Interface IExtensionApplication
        Sub Initialize()
        Sub Terminate()
    End Interface
End Namespace

Namespace Autodesk.AutoCAD.ApplicationServices
    Public NotInheritable Class Application
        Private Shared ReadOnly _documents As New DocumentCollection
        ''' <summary>Forms shown modeless; the host's message loop runs while one is open.</summary>
        Public Shared ReadOnly OpenForms As New List(Of Form)

        Public Shared ReadOnly Property DocumentManager As DocumentCollection
            Get
                Return _documents
            End Get
        End Property

        Public Shared ReadOnly Property AcadApplication As Object
            Get
                Return _documents.MdiActiveDocument.AcadDocument.Application
            End Get
        End Property

        ''' <summary>The other forms come back enabled also when the dialog ends by hiding itself (Mono leaves them disabled then).</summary>
        Public Shared Function ShowModalDialog(form As Form) As DialogResult
            Dim enabled = System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form AndAlso f.Enabled).ToList()
            Dim result = form.ShowDialog()
            enabled.ForEach(Sub(f) f.Enabled = True)
            Return result
        End Function

        Public Shared Sub ShowModelessDialog(form As Form)
            If Not OpenForms.Contains(form) Then
                OpenForms.Add(form)
                AddHandler form.FormClosed, Sub() OpenForms.Remove(form)
                AddHandler form.VisibleChanged, Sub() If Not form.Visible Then OpenForms.Remove(form)
            End If
            form.Show()
        End Sub
    End Class

    Public Class DocumentCollection
        Public Property MdiActiveDocument As Document
    End Class

    Public Class Document
        Friend ReadOnly AcadDocument As Autodesk.AutoCAD.Interop.AcadDocument
        Public ReadOnly Property Database As DatabaseServices.Database
        Public ReadOnly Property Editor As New EditorInput.Editor

        Public Sub New(drawing As Autodesk.AutoCAD.Interop.AcadDocument)
            AcadDocument = drawing
            Database = New DatabaseServices.Database(drawing)
        End Sub
    End Class

    Public Module DocumentExtension
        <Extension>
        Public Function GetAcadDocument(doc As Document) As Object
            Return doc.AcadDocument
        End Function
    End Module
End Namespace

Namespace Autodesk.AutoCAD.ApplicationServices.Core
    Public NotInheritable Class Application
        Public Shared ReadOnly Property DocumentManager As ApplicationServices.DocumentCollection
            Get
                Return ApplicationServices.Application.DocumentManager
            End Get
        End Property
    End Class
End Namespace

Namespace Autodesk.AutoCAD.EditorInput
    Public Class Editor
        Public Function StartUserInteraction(window As IntPtr) As EditorUserInteraction
            ' Returns an object whose Dispose does nothing, so no dialog is hidden and restored
            ' around the input as AutoCAD does.
            Return New EditorUserInteraction
        End Function

        Public Sub WriteMessage(message As String, ParamArray parameter As Object())
            ' Writes to the console instead of AutoCAD's command line.
            Console.Write(String.Format(message, parameter))
        End Sub
    End Class

    Public Class EditorUserInteraction
        Implements IDisposable
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace

Namespace Autodesk.AutoCAD.DatabaseServices
    ''' <summary>
    ''' Input/Output/Append/Binary/Random carry the values of Microsoft.VisualBasic.OpenMode: files that
    ''' import this namespace also call FileOpen(n, f, OpenMode.Input).
    ''' </summary>
    Public Enum OpenMode
        ForRead = 0
        ForWrite = 64
        Input = 1
        Output = 2
        Random = 4
        Append = 8
        Binary = 32
    End Enum

    Public Enum DxfCode As Short
        ExtendedDataAsciiString = 1000
        ExtendedDataRegAppName = 1001
    End Enum

    Public Structure ObjectId
        Friend Value As Object
        Public Shared ReadOnly Property Null As ObjectId
            Get
                Return New ObjectId
            End Get
        End Property
    End Structure

    Public Class ObjectIdCollection
    End Class

    Public Class ResultBuffer
    End Class

    Public Class ObjectEventArgs
        Inherits EventArgs
    End Class

    Public Class DBObject
    End Class

    ''' <summary>A dictionary of named objects; enumerates DictionaryEntry (name, id).</summary>
    Public Class DBDictionary
        Inherits DBObject
        Implements IEnumerable
        Friend ReadOnly Entries As New SortedDictionary(Of String, ObjectId)(StringComparer.OrdinalIgnoreCase)

        Public Function GetAt(name As String) As ObjectId
            Return Entries(name)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim items As New List(Of DictionaryEntry)
            For Each kv In Entries
                items.Add(New DictionaryEntry(kv.Key, kv.Value))
            Next
            Return items.GetEnumerator()
        End Function
    End Class

    Public Class Database
        Private ReadOnly _drawing As Autodesk.AutoCAD.Interop.AcadDocument
        Public ReadOnly Property TransactionManager As New TransactionManager

        Friend Sub New(drawing As Autodesk.AutoCAD.Interop.AcadDocument)
            _drawing = drawing
        End Sub

        ''' <summary>The named objects dictionary: ACAD_TABLESTYLE holds the drawing's table styles.</summary>
        Public ReadOnly Property NamedObjectsDictionaryId As ObjectId
            Get
                ' Built anew on each read and holding only ACAD_TABLESTYLE, whose entries keep
                ' style names in place of objects; AutoCAD's named objects dictionary has many
                ' more entries.
                Dim styles As New DBDictionary
                For Each name In _drawing.TableStyleNames
                    styles.Entries(name) = New ObjectId With {.Value = name}
                Next
                Dim named As New DBDictionary
                named.Entries("ACAD_TABLESTYLE") = New ObjectId With {.Value = styles}
                Return New ObjectId With {.Value = named}
            End Get
        End Property
    End Class

    Public Class TransactionManager
        Public Function StartTransaction() As Transaction
            Return New Transaction
        End Function
    End Class

    Public Class Transaction
        Implements IDisposable
        Public Function GetObject(id As ObjectId, mode As OpenMode) As DBObject
            ' Ignores the mode and gives Nothing for an id that holds no DBObject, such as a table
            ' style name, where AutoCAD opens the object.
            Return TryCast(id.Value, DBObject)
        End Function
        ''' <summary>
        ''' Commit and Dispose do nothing here; AutoCAD's Dispose aborts a transaction that was not
        ''' committed.
        ''' </summary>
        Public Sub Commit()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
