' Stand-in for WMI (GetObject("winmgmts:...")), a Windows service with no COM here: it answers
' InstancesOf("Win32_Processor") with this machine's processors, read from /proc/cpuinfo. A module
' in the program's namespace, so the program's own GetObject call binds here.
Imports System.Collections.Generic
Imports System.IO

Namespace 实用数学工具

    Public Module Wmi
        Public Function GetObject(ByVal PathName As String) As Object
            Return New WmiService()
        End Function
    End Module

    Public Class WmiService
        Public Function InstancesOf(ByVal className As String) As List(Of Win32_Processor)
            Dim processors As New List(Of Win32_Processor)
            For Each block In File.ReadAllText("/proc/cpuinfo").Split({vbLf & vbLf}, StringSplitOptions.RemoveEmptyEntries)
                processors.Add(New Win32_Processor(block))
            Next
            Return processors
        End Function
    End Class

    Public Class Win32_Processor
        ' CPUID leaf 1's EDX feature bits, bit 0 first, by their /proc/cpuinfo names.
        Private Shared ReadOnly EdxFlags() As String = Split("fpu vme de pse tsc msr pae mce cx8 apic - sep mtrr pge mca cmov pat pse36 pn clflush - dts acpi mmx fxsr sse sse2 ss ht tm ia64 pbe")
        Private ReadOnly Fields As New Dictionary(Of String, String)

        Friend Sub New(ByVal block As String)
            For Each line In block.Split(vbLf)
                Dim colon As Integer = line.IndexOf(":")
                If colon > 0 Then Fields(line.Substring(0, colon).Trim()) = line.Substring(colon + 1).Trim()
            Next
        End Sub

        Private Function Field(ByVal name As String) As Integer
            Return If(Fields.ContainsKey(name), Val(Fields(name)), 0)
        End Function

        ' As Windows builds it: leaf 1's EDX (features) then EAX (the family, model and stepping).
        Public ReadOnly Property ProcessorId As String
            Get
                Dim flags() As String = If(Fields.ContainsKey("flags"), Split(Fields("flags")), New String() {})
                Dim edx As UInteger = 0
                For bit = 0 To 31
                    If Array.IndexOf(flags, EdxFlags(bit)) >= 0 Then edx = edx Or (1UI << bit)
                Next
                Dim family As Integer = Field("cpu family"), model As Integer = Field("model")
                Dim eax As Integer = Field("stepping") Or ((model And 15) << 4) Or (Math.Min(family, 15) << 8) Or ((model >> 4) << 16) Or (Math.Max(family - 15, 0) << 20)
                Return edx.ToString("X8") & eax.ToString("X8")
            End Get
        End Property
    End Class

End Namespace
