''' <summary>
''' Hardware IDs for AddIn.GetPcUID, read through WMI. A query that fails (no WMI, as under Mono)
''' gives "", so the fingerprint is then made of the parts that could be read.
''' </summary>
Public Class ComputerInfo
    Public Function GetProcessorId() As String
        Return QueryWmi("SELECT ProcessorId FROM Win32_Processor", "ProcessorId")
    End Function

    Public Function GetVolumeSerial(ByVal DriveLetter As String) As String
        Return QueryWmi("SELECT VolumeSerialNumber FROM Win32_LogicalDisk WHERE DeviceID = '" & DriveLetter & ":'", "VolumeSerialNumber")
    End Function

    Public Function GetMotherBoardID() As String
        Return QueryWmi("SELECT SerialNumber FROM Win32_BaseBoard", "SerialNumber")
    End Function

    Private Function QueryWmi(ByVal Query As String, ByVal Field As String) As String
        Try
            For Each mo As System.Management.ManagementObject In New System.Management.ManagementObjectSearcher(Query).Get()
                If mo(Field) IsNot Nothing Then Return mo(Field).ToString.Trim
            Next
        Catch ex As Exception
        End Try
        Return ""
    End Function
End Class
