Imports System.Diagnostics
Imports System.IO

''' <summary>
''' The instrument stand-in (stubs/Instrument, seed.txt, then the seed lines given) on its own
''' socat pty pair, the program end linked as the given /dev/ttyUSB port. Both are stopped on
''' Dispose.
''' </summary>
Public NotInheritable Class StandIn
    Implements IDisposable

    Private ReadOnly Port As String
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    Private Socat As Process
    Private Instrument As Process

    Public Sub New(ByVal port As String, Optional ByVal seedLines As String = "")
        Me.Port = port
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        While Not File.Exists(Path.Combine(root, "Renriren.sln"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Directory.CreateDirectory(Folder)
        Dim instrumentEnd As String = Path.Combine(Folder, "instrument")
        Dim extraSeed As String = Path.Combine(Folder, "seed.txt")
        File.WriteAllText(extraSeed, seedLines)
        ' A link left by an earlier run would be taken for the new one.
        File.Delete(port)
        Try
            Socat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & port & ",mode=666 pty,raw,echo=0,link=" & instrumentEnd & ",mode=666") With {.UseShellExecute = False})
            If Not WaitFor(Function() File.Exists(port) AndAlso File.Exists(instrumentEnd), 10) Then Throw New TimeoutException("socat made no pty pair.")
            Dim exe As String = Path.Combine(root, "stubs", "Instrument", "bin", "Debug", "net48", "Instrument.exe")
            Dim seed As String = Path.Combine(root, "stubs", "Instrument", "seed.txt")
            Instrument = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & instrumentEnd & " """ & seed & """ """ & extraSeed & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' It prints one line once it listens.
            Instrument.StandardOutput.ReadLine()
        Catch
            Dispose()
            Throw
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p In {Instrument, Socat}.Where(Function(x) x IsNot Nothing)
            If Not p.HasExited Then p.Kill()
            p.WaitForExit()
        Next
        ' A killed socat leaves its links behind.
        File.Delete(Port)
        Directory.Delete(Folder, True)
    End Sub

End Class

''' <summary>
''' A class fixture: the stand-in on the given port and the program running beside it.
''' </summary>
Public Class ProgramWithStandIn
    Implements IDisposable

    Public ReadOnly Host As ProgramHost
    Private ReadOnly Instrument As StandIn

    Protected Sub New(ByVal port As String)
        Instrument = New StandIn(port)
        Try
            Host = New ProgramHost()
        Catch
            Instrument.Dispose()
            Throw
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Host.Dispose()
        Finally
            Instrument.Dispose()
        End Try
    End Sub

End Class
