' Stand-in for System.Management (Windows WMI): Mono's version throws NotImplementedException for every query.
' It answers the two queries the program makes with values read from this machine:
' Win32_DiskDrive's "signature" from /etc/machine-id, Win32_Processor's "ProcessorId" from /proc/cpuinfo.
' Any other class answers with no objects.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace System.Management
    Public Class ManagementObjectSearcher
        Private ReadOnly className As String

        Public Sub New(ByVal queryString As String)
            ' Only the class name after FROM is taken from the query. The selected properties and
            ' any WHERE clause are ignored, unlike in WMI.
            className = Regex.Match(queryString, "\bFROM\s+(\w+)", RegexOptions.IgnoreCase).Groups(1).Value
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim found As New ManagementObjectCollection
            Select Case className.ToUpperInvariant()
                Case "WIN32_DISKDRIVE"
                    found.Add(New ManagementObject("signature", DiskSignature()))
                Case "WIN32_PROCESSOR"
                    found.Add(New ManagementObject("ProcessorId", ProcessorId()))
            End Select
            Return found
        End Function

        Private Shared Function DiskSignature() As UInteger
            Dim id As String = If(File.Exists("/etc/machine-id"), File.ReadAllText("/etc/machine-id").Trim(), "")
            Return If(id.Length >= 8, Convert.ToUInt32(id.Substring(0, 8), 16), 0UI)
        End Function

        ' The CPUID signature (family, model, stepping) as Windows prints it: 16 hex digits.
        Private Shared Function ProcessorId() As String
            Dim info As String = If(File.Exists("/proc/cpuinfo"), File.ReadAllText("/proc/cpuinfo"), "")
            Dim family As Integer = Field(info, "cpu family"), model As Integer = Field(info, "model"), stepping As Integer = Field(info, "stepping")
            Dim eax As Integer = stepping Or (model And &HF) << 4 Or Math.Min(family, 15) << 8 Or (model >> 4) << 16 Or Math.Max(family - 15, 0) << 20
            Return eax.ToString("X16")
        End Function

        Private Shared Function Field(ByVal info As String, ByVal name As String) As Integer
            Dim m As Match = Regex.Match(info, "^" & name & "\s*:\s*(\d+)", RegexOptions.Multiline)
            Return If(m.Success, Integer.Parse(m.Groups(1).Value), 0)
        End Function
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    Public Class ManagementObject
        Private ReadOnly name As String
        Private ReadOnly value As Object

        Friend Sub New(ByVal propertyName As String, ByVal propertyValue As Object)
            name = propertyName
            value = propertyValue
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                ' A property other than the stored one gives Nothing here, where the real
                ' ManagementBaseObject indexer throws a ManagementException.
                Return If(String.Equals(propertyName, name, StringComparison.OrdinalIgnoreCase), value, Nothing)
            End Get
        End Property
    End Class
End Namespace
