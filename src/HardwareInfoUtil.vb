' Reads memory sizes and the operating system caption from WMI through shared functions that need
' no setup or call order. Each function swallows any exception and returns whatever it had
' gathered, so a WMI failure yields a default MemoryInfo or an empty string instead of an error.
Imports i9.Telemetry.KeenIO.AppStart.Info
Imports System.Management

Public Class HardwareInfoUtil
    Public Shared Function GetMemoryInfo() As MemoryInfo
        Dim memInfo As New MemoryInfo


        Try
            Dim query As New SelectQuery("Win32_ComputerSystem")
            Dim scope As New ManagementScope("\\" + Environment.MachineName + "\root\CIMV2")
            Using searcher As New ManagementObjectSearcher(scope, query)

            ' The Win32_ComputerSystem query built above is replaced before Get runs, so only
            ' Win32_OperatingSystem on the local machine's root\CIMV2 namespace is read.
            query = New SelectQuery("Win32_OperatingSystem")
            searcher.Query = query

            Using results As ManagementObjectCollection = searcher.[Get]()
            For Each process As ManagementObject In results

                ' These properties are in kilobytes. If several instances came back, the last
                ' one's values would win.
                memInfo.TotalPhysicalMemoryInKilobytes = CLng(process.Properties("TotalVisibleMemorySize").Value)
                memInfo.FreePhysicalMemoryInKilobytes = CLng(process.Properties("FreePhysicalMemory").Value)
                memInfo.FreeVirtualMemoryInKilobytes = CLng(process.Properties("FreeVirtualMemory").Value)
                memInfo.TotalVirtualMemorySizeInKilobytes = CLng(process.Properties("TotalVirtualMemorySize").Value)
            Next
            End Using
            End Using

        Catch
        End Try

        Return memInfo
    End Function

    Public Shared Function GetOSInfo() As String
        Dim sRetorno As String = ""

        Try
            Dim cmd As String = "SELECT Caption FROM Win32_OperatingSystem"
            Using search As ManagementObjectSearcher = New ManagementObjectSearcher(cmd)
            Using results As ManagementObjectCollection = search.Get()
            For Each info As ManagementBaseObject In results
                If info("Caption") IsNot Nothing Then
                    sRetorno = CStr(info("Caption"))
                End If
            Next
            End Using
            End Using

        Catch ex As Exception

        End Try

        ' The result stays empty when no instance has a non-null Caption or the query throws.
        Return sRetorno.Trim
    End Function

End Class
