' Stand-in for the Visual Basic runtime's GetObject as modGlobal.GetMachineInfo uses it: the "winmgmts:"
' moniker of Windows Management Instrumentation, which Mono's runtime cannot bind (it raises error 429).
' WMI itself is not rebuilt: the object answers InstancesOf("Win32_ComputerSystemProduct") with this
' machine's one product, read from what the machine states: UUID from /etc/machine-id (written as a GUID),
' Name the machine name, the others from /sys/class/dmi/id/ where present, else empty strings.
' Compiled into elviRen as a linked file: a member of a module of the root namespace is found before the
' imported Microsoft.VisualBasic.Interaction.GetObject.

Imports System.IO

Public Module WMI

    ''' <summary>
    ''' GetObject for a "winmgmts:" path; any other path, or a class, raises error 429 as the runtime does here.
    ''' </summary>
    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If [Class] IsNot Nothing OrElse PathName Is Nothing OrElse Not PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) Then
            Err.Raise(429)
        End If
        Return New SWbemServices
    End Function

    ''' <summary>
    ''' The WMI service of a "winmgmts:" path.
    ''' </summary>
    Public Class SWbemServices

        ''' <summary>
        ''' The instances of a WMI class: only Win32_ComputerSystemProduct, this machine's one product.
        ''' </summary>
        Public Function InstancesOf(ByVal sClass As String) As Object()
            If Not String.Equals(sClass, "Win32_ComputerSystemProduct", StringComparison.OrdinalIgnoreCase) Then
                Err.Raise(429)
            End If
            Return New Object() {New Win32_ComputerSystemProduct}
        End Function

    End Class

    ''' <summary>
    ''' This machine's product, with the properties GetMachineInfo reads.
    ''' </summary>
    Public Class Win32_ComputerSystemProduct

        Public ReadOnly IdentifyingNumber As String = DmiText("product_serial")
        Public ReadOnly Name As String = Environment.MachineName
        Public ReadOnly SKUNumber As String = DmiText("product_sku")
        Public ReadOnly UUID As String = MachineUUID()
        Public ReadOnly Vendor As String = DmiText("sys_vendor")
        Public ReadOnly Version As String = DmiText("product_version")
        Public ReadOnly Caption As String = DmiText("product_name")
        Public ReadOnly Description As String = DmiText("product_family")

        ''' <summary>
        ''' The machine's own id (32 hex digits in /etc/machine-id) written as a GUID; empty when there is none.
        ''' </summary>
        Private Shared Function MachineUUID() As String
            Dim gUUID As Guid
            If Guid.TryParseExact(FileText("/etc/machine-id"), "N", gUUID) Then Return gUUID.ToString("D").ToUpper
            Return ""
        End Function

        ''' <summary>
        ''' A value the firmware states in /sys/class/dmi/id/, or an empty string.
        ''' </summary>
        Private Shared Function DmiText(ByVal sName As String) As String
            Return FileText("/sys/class/dmi/id/" & sName)
        End Function

        ''' <summary>
        ''' A file's text, trimmed, or an empty string when it cannot be read.
        ''' </summary>
        Private Shared Function FileText(ByVal sPath As String) As String
            Try
                Return File.ReadAllText(sPath).Trim
            Catch ex As Exception
                ' Missing, or readable by root only (product_serial).
                Return ""
            End Try
        End Function

    End Class

End Module
