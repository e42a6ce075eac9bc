' Shows an exception's source and message in one exclamation message box that asks the user to get
' help.
Option Explicit On
Option Strict On
Option Infer On

Module Errhandling

    Public Sub DispErr(ByVal Ex As Exception)
        Dim s As String

        s = "Note the error and request help" + ControlChars.CrLf +
            "Source : " + Ex.Source + ControlChars.CrLf +
            "Description : " + Ex.Message

        MsgBox(s, MsgBoxStyle.Exclamation, "  Error Occured")

    End Sub


End Module
