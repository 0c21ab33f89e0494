' Stand-in for the Windows service manager, which Mono does not have: 005's Form1 asks it whether the
' job engine service is stopped. Here a service runs while a process of its name runs on this
' machine. It stands in the global namespace, where Visual Basic finds it before the framework's
' System.ServiceProcess.ServiceController that Form1 imports; the status is the framework's enum.
Imports System.ServiceProcess

Public Class ServiceController
    Private ReadOnly name As String

    Public Sub New(name As String)
        Me.name = name
    End Sub

    Public ReadOnly Property Status As ServiceControllerStatus
        Get
            Dim processes As Process() = Process.GetProcessesByName(name)
            Return If(processes.Length > 0, ServiceControllerStatus.Running, ServiceControllerStatus.Stopped)
        End Get
    End Property
End Class
