''' <summary>
''' Reads the disk ID that NewF's first Get button shows.
''' </summary>
Public Class Common

    ''' <summary>
    ''' Returns the trimmed SerialNumber of the disk drive \\.\PHYSICALDRIVE0, or "" when the
    ''' machine has no such drive. A failed query is left to the caller's Catch.
    ''' </summary>
    Public Shared Function GetDriveSerialNumber2() As String
        Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher("Select * From Win32_DiskDrive")
        For Each moDeviceInfo As ManagementObject In searcher.Get
            If moDeviceInfo.Item("DeviceID") = "\\.\PHYSICALDRIVE0" Then Return Trim(moDeviceInfo.Item("SerialNumber"))
        Next
        Return ""
    End Function

End Class
