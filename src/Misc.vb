' Opens a file with the program that Windows associates with it, through the shell. If the shell
' reports one of the known failure codes, the user sees a message box.
Option Explicit On
Option Strict On
Option Infer On

Imports System.Runtime.InteropServices

Module Misc

    ''' <summary>
    ''' This is the ANSI entry point of ShellExecute. VBByRefStr passes each String by reference, so
    ''' the literal arguments in OpenFile go through temporary copies.
    ''' </summary>
    <DllImport("shell32.dll", EntryPoint:="ShellExecuteA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Function ShellExecute(ByVal hwnd As Integer,
                           <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpOperation As String,
                           <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpFile As String,
                           <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpParameters As String,
                           <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpDirectory As String,
                           ByVal nShowCmd As Integer) As Integer

    End Function

    Public Sub OpenFile(ByVal F As Form, ByRef FN As String)
        ' The form's window handle becomes the owner window for any dialog the shell shows.
        Dim Frmhwnd As Integer = F.Handle.ToInt32
        Dim retval As Short
        ' In the Windows API, 3 as nShowCmd shows the window maximized. A result above 32 means
        ' success, and no Case below matches it, so nothing is shown.
        retval = CShort(ShellExecute(Frmhwnd, "open", FN, "", "", 3))

        Select Case retval
            Case 2
                MsgBox("The specified file was not found.")
                Exit Sub
            Case 3
                MsgBox("The specified path was not found.")
                Exit Sub
            Case 5
                MsgBox("The operating system denied access to the specified file. ")
                Exit Sub
            Case 8
                MsgBox("There was not enough memory to complete the operation.")
                Exit Sub
            Case 26
                MsgBox("A sharing violation occurred.")
                Exit Sub
            Case 27
                MsgBox("The file name association is incomplete or invalid.")
                Exit Sub
            Case 28
                MsgBox("The DDE transaction could not be completed because the request timed out.")
                Exit Sub
            Case 29
                MsgBox("The DDE transaction failed.")
                Exit Sub
            Case 30
                MsgBox("The DDE transaction could not be completed because other DDE transactions were being processed.")
                Exit Sub
            Case 31
                MsgBox("There is no application associated with the given file name extension.")
                Exit Sub
            ' Codes 4, 6 and 7 match but run no statements, so for them, as on success, the method
            ' ends without a message.
            Case 4
            Case 6
            Case 7
        End Select
    End Sub


End Module
