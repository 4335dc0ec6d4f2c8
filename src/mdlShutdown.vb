Imports System.Diagnostics

''' <summary>
''' Runs the Windows shutdown command to power off, restart or log off, each with no delay.
''' </summary>
Module mdlShutdown

    Public Sub ShutdownPC()

        System.Diagnostics.Process.Start("shutdown", "-s -t 00")

    End Sub

    Public Sub RestartPC()

        System.Diagnostics.Process.Start("shutdown", "-r -t 00")

    End Sub

    Public Sub LogOffPC()

        System.Diagnostics.Process.Start("shutdown", "-l -t 00")

    End Sub

End Module
