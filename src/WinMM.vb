Imports System.Runtime.InteropServices
Imports System.IO

Public Class WinMM
    <DllImport("winmm.dll", EntryPoint:="PlaySound", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Public Shared Function PlaySound(ByVal data As Byte(), ByVal hMod As IntPtr, ByVal dwFlags As Integer) As Boolean
    End Function
    Public Const SND_ASYNC As Integer = &H1
    Public Const SND_MEMORY As Integer = &H4

    Public Shared Function PlayWavResource(ByVal wav As String)
        Dim assembly As String
        assembly = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name
        ' The resource name is the assembly name, a dot, then wav; for example "App" and
        ' "click.wav" give "App.click.wav".
        Dim stream As Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(assembly & "." + wav)
        If stream.CanRead Then
            Dim data As Byte() = New Byte(CInt(stream.Length)) {}
            stream.Read(data, 0, CInt(stream.Length))
            stream.Close()
            ' SND_MEMORY treats data as an in-memory WAV image. Without SND_ASYNC the call returns
            ' when playback ends, so data stays pinned in place while it plays; callers play on a
            ' thread of their own.
            WinMM.PlaySound(data, IntPtr.Zero, WinMM.SND_MEMORY)
        End If
    End Function
End Class
