Imports Microsoft.VisualBasic

Module USBSerialNo

    ''' <summary>
    ''' Returns "" when no removable disk carries the letter. Trim turns a Nothing from the lookup
    ''' into "" as well.
    ''' </summary>
    Function GetUSBSerialNo(ByVal DriveLetter As String)
        Try
            Dim strPNPDeviceID As String = _
                    findDeviceFromDriveLetter(DriveLetter)
            If Trim(strPNPDeviceID) <> "" Then
                GetUSBSerialNo = formatSerialNo(strPNPDeviceID)
            Else
                GetUSBSerialNo = ""


            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Function findDeviceFromDriveLetter(ByVal DriveLetter As String)
        'this is the function that actually hunts for your device based on the drive letter's physical drive's PNP id, which is then tuned to reflect the formatted device serial number
        'the idea of casting a wmi query, iterating through each and every hard drive, querying for the partitions and then using the partition list to hunt for the logical disk that physically sits on the disk that is assigned the drive letter is shamelessley lifted from Microsoft's vbs scripting articles.

        Try
            Dim wmilogicaldisk As Object
            Dim wmidiskdrive As Object
            Dim strPNPDeviceID As String
            Dim wmiObjects As Object
            Dim wmiObjectPartitions As Object
            Dim wmiObjectThisPartition As Object

            ' "." addresses the local machine, and the queries run under the caller's identity.
            Dim strwmiNamespaceRoot As String = "winmgmts:{impersonationLevel=Impersonate}!//" & "."
            Dim objWMIService As Object = GetObject(strwmiNamespaceRoot)
            Dim wmiDiskDevices As Object = objWMIService.ExecQuery("SELECT Caption, DeviceID,PNPDeviceID FROM Win32_DiskDrive")
            For Each wmidiskdrive In wmiDiskDevices
                strPNPDeviceID = wmidiskdrive.PNPDeviceID
                ' WMI links a drive letter to its physical disk only through partitions, so the
                ' search walks from each disk to its partitions and then to their logical disks.
                Dim strwmiSearchString As String = "ASSOCIATORS OF {Win32_DiskDrive.DeviceID='" & wmidiskdrive.deviceid & "'} WHERE AssocClass = Win32_DiskDriveToDiskPartition"
                wmiObjects = objWMIService.ExecQuery(strwmiSearchString)
                For Each wmiObjectThisPartition In wmiObjects
                    wmiObjectPartitions = objWMIService.ExecQuery("ASSOCIATORS OF {Win32_DiskPartition.DeviceID='" & wmiObjectThisPartition.deviceid & "'} WHERE AssocClass = Win32_LogicalDiskToPartition")
                    For Each wmilogicaldisk In wmiObjectPartitions
                        ' DriveType 2 means removable, so a fixed disk with the same letter never
                        ' matches. The first match returns at once.
                        If (wmilogicaldisk.deviceid = DriveLetter) And (wmilogicaldisk.DriveType = 2) Then findDeviceFromDriveLetter = strPNPDeviceID : Exit Function
                    Next
                Next
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Function

    Function formatSerialNo(ByVal PnPID As String)
        'you have to remember that the device id is just a painful mangled version of the serial number that is actually available to either the registry or sent to the windows device manager.
        Try
            Dim SerialArray As Object
            Dim finalArray As Object

            ' Example: "USBSTOR\DISK&VEN_X\12345678&0" gives the last segment "12345678&0", which
            ' splits into "12345678" and "0".
            SerialArray = Split(PnPID, "\")
            finalArray = Split(SerialArray(UBound(SerialArray)), "&")

            'we have to know whether Windows has padded the device id or not, so we check the ubound of the array before we make the judgement.
            If UBound(finalArray) > 0 Then
                ' When the segment has an "&", the piece before the last one is taken as the
                ' serial.
                formatSerialNo = finalArray(UBound(finalArray) - 1)
            Else
                ' When the segment has no "&", the whole segment is the serial.
                formatSerialNo = finalArray(UBound(finalArray))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Module
