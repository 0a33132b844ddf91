' Stands in for PRNADMINLib.PrintMaster and Port of the COM printer administration library
' (prnadmin.dll): the machine's printer ports. Here a port is the device of a CUPS queue, as
' `lpstat -v` lists it; a file device (file:///path) is given by its path, as Windows names a
' file port.

Public Class PrintMaster

    Public ReadOnly Property Ports As List(Of Port)
        Get
            Dim list As New List(Of Port)
            Dim psi As New ProcessStartInfo("lpstat", "-v") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
            psi.EnvironmentVariables("LANG") = "C"
            psi.EnvironmentVariables("LC_ALL") = "C"
            Using p = Process.Start(psi)
                Dim text As String = p.StandardOutput.ReadToEnd()
                p.StandardError.ReadToEnd()
                p.WaitForExit()
                ' Each line reads "device for QUEUE: URI".
                For Each line In text.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    Dim at As Integer = line.IndexOf(": ")
                    If Not line.StartsWith("device for ") OrElse at < 0 Then Continue For
                    Dim name As String = line.Substring(at + 2).Trim
                    If name.StartsWith("file://") Then name = Uri.UnescapeDataString(name.Substring(7))
                    If Not list.Exists(Function(x) x.PortName = name) Then list.Add(New Port(name))
                Next
            End Using
            Return list
        End Get
    End Property

End Class

Public Class Port
    Public ReadOnly Property PortName As String

    Public Sub New(PortName As String)
        Me.PortName = PortName
    End Sub
End Class
