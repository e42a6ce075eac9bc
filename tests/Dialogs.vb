Imports System.Reflection

''' <summary>
''' Test helper: answers the modal forms that the code under test shows, on any thread. A message
''' box is closed and what it said is kept in Said; any other modal form is handed to Answer on
''' its own thread.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Public ReadOnly Said As New List(Of String)
    Private ReadOnly Answer As Action(Of Form)
    Private ReadOnly Handled As New HashSet(Of Form)
    Private ReadOnly Tmr As Threading.Timer

    Public Sub New(Optional ByVal Answer As Action(Of Form) = Nothing)
        Me.Answer = Answer
        Tmr = New Threading.Timer(AddressOf Watch, Nothing, 200, 200)
    End Sub

    Private Sub Watch(ByVal State As Object)
        SyncLock Handled
            Dim Shown As Form()
            Try
                Shown = Application.OpenForms.Cast(Of Form).ToArray()
            Catch ex As InvalidOperationException
                Return 'the list changed while it was read: look again at the next tick
            End Try
            For Each F In Shown.Where(Function(X) X.Modal AndAlso X.Visible AndAlso Not Handled.Contains(X))
                Handled.Add(F)
                ' Mono's message box is a form that keeps its text in this field.
                Dim Text = F.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                If Text IsNot Nothing Then
                    Said.Add(CStr(Text.GetValue(F)))
                    F.BeginInvoke(New MethodInvoker(AddressOf F.Close))
                ElseIf Answer IsNot Nothing Then
                    F.BeginInvoke(Answer, F)
                End If
            Next
        End SyncLock
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Tmr.Dispose()
    End Sub
End Class
