Imports System.Reflection

''' <summary>
''' Answers the dialogs that the program opens while a test drives it, as a user would. Under Mono a
''' message box and a file dialog are managed forms shown modally on the test's own thread, where
''' this timer goes on ticking. A file dialog gets the next of the paths given;
''' a message box is noted in Messages as "caption: text" and closed.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Paths As Queue(Of String)
    Private WithEvents Clock As New Timer With {.Interval = 50}

    Public Sub New(paths() As String)
        Me.Paths = New Queue(Of String)(paths)
        Clock.Start()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs) Handles Clock.Tick
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not dialog.Visible OrElse Not dialog.Modal Then Continue For
            Dim text As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Messages.Add(dialog.Text & ": " & CStr(text.GetValue(dialog)))
                dialog.Close()
                Continue For
            End If
            Dim path As String = Paths.Dequeue()
            Dim controls As Control.ControlCollection = dialog.Controls
            controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
            controls.OfType(Of Button)().First(Function(b) b.Text.Contains("Open") OrElse b.Text.Contains("Save")).PerformClick()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Dispose()
    End Sub
End Class
