Option Strict Off
Option Explicit On
Imports System.Security.Cryptography

Module _static
    Public autoUpdate1 As New autoUpdate
    'Main is the application entry point.
    <STAThread()> _
    Public Sub main()
        ' Blocks until this window closes, which ends the message loop.
        Application.Run(autoUpdate1)
    End Sub
End Module
