''' <summary>
''' Answers the modal dialogs (message boxes, input boxes and the program's own dialogs) that a
''' job opens, in order, as a user would. A dialog with no answer waiting is closed and recorded
''' in Unanswered.
''' </summary>
Public Module Dialogs
    Private ReadOnly _answers As New Queue(Of Action(Of Form))
    Private ReadOnly _handled As New HashSet(Of Form)
    Public ReadOnly Unanswered As New List(Of String)
    Public ReadOnly Seen As New List(Of String)
    Private _timer As Timer

    Public Sub Answer(ParamArray actions As Action(Of Form)())
        If _timer Is Nothing Then
            _timer = New Timer With {.Interval = 50}
            AddHandler _timer.Tick, AddressOf Tick
            _timer.Start()
        End If
        For Each a In actions
            _answers.Enqueue(a)
        Next
    End Sub

    Public Sub Reset()
        _answers.Clear()
        Unanswered.Clear()
        Seen.Clear()
        _handled.Clear()
    End Sub

    ''' <summary>Clicks the button whose text (without the accelerator) is the one given.</summary>
    Public Function Click(text As String) As Action(Of Form)
        Return Sub(f) FindButton(f, text).PerformClick()
    End Function

    ''' <summary>Types into the dialog's text box and presses OK (an InputBox).</summary>
    Public Function Type(value As String) As Action(Of Form)
        Return Sub(f)
                   FindAll(Of TextBox)(f).First().Text = value
                   FindButton(f, "OK").PerformClick()
               End Sub
    End Function

    ''' <summary>Answers an Open/Save file dialog (Mono's form): types the file name and presses Open or Save.</summary>
    Public Function File(path As String) As Action(Of Form)
        Return Sub(f)
                   FindAll(Of ComboBox)(f).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   FindAll(Of Button)(f).First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
               End Sub
    End Function

    Public Function FindButton(f As Control, text As String) As Button
        Return FindAll(Of Button)(f).First(Function(b) b.Text.Replace("&", "") = text)
    End Function

    Public Function FindAll(Of T As Control)(parent As Control) As List(Of T)
        Dim list As New List(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then list.Add(CType(c, T))
            list.AddRange(FindAll(Of T)(c))
        Next
        Return list
    End Function

    Private Sub Tick(sender As Object, e As EventArgs)
        ' A dialog component shows the same form each time (Mono's file dialogs): a hidden one is new again.
        _handled.RemoveWhere(Function(h) Not h.Visible)
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal AndAlso f.Visible AndAlso Not _handled.Contains(f) Then
                _handled.Add(f)
                Seen.Add(f.Text)
                If _answers.Count > 0 Then
                    Try
                        _answers.Dequeue()(f)
                    Catch ex As Exception
                        Unanswered.Add(f.Text & ": " & ex.Message)
                        f.Close()
                    End Try
                Else
                    Unanswered.Add(f.Text)
                    f.Close()
                End If
            End If
        Next
    End Sub
End Module
