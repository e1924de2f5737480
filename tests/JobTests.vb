<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's jobs as a user does, on a machine that the WMI stand-in (stubs/Wmi) reads
''' from an inventory written for each test.
''' </summary>
Public Class JobTests

    ''' <summary>
    ''' The first two characters of the current directory, such as "C:", which UseInventory gives to
    ''' the logical disk nested under the USB disk, so a lookup of the test's own drive reaches that
    ''' disk.
    ''' </summary>
    Private Shared ReadOnly CurrentDrive As String = Environment.CurrentDirectory.Substring(0, 2)

    ''' <summary>
    ''' Two processors, a USB disk at the current directory's drive listed first, then a fixed
    ''' PHYSICALDRIVE0 whose serial WMI pads with blanks.
    ''' </summary>
    Private Shared Sub UseInventory(Optional usbDriveType As Integer = 2, Optional processorID As String = "BFEBFBFF000906EA")
        ' Each call writes a new temp file, and the searcher rereads the file named by WMI_DATA on
        ' every Get, so a second call in one test changes what later queries see.
        Dim inventory As String = Path.GetTempFileName()
        File.WriteAllText(inventory, $"<machine>
  <Win32_Processor ProcessorID=""BFEBFBFF000306A9"" /><Win32_Processor ProcessorID=""{processorID}"" />
  <Win32_DiskDrive DeviceID=""\\.\PHYSICALDRIVE1"" PNPDeviceID=""USBSTOR\DISK&amp;VEN_SANDISK\4C530001&amp;0"" SerialNumber=""4C530001"">
    <Win32_DiskPartition DeviceID=""Disk #1, Partition #0""><Win32_LogicalDisk DeviceID=""{CurrentDrive}"" DriveType=""{usbDriveType}"" /></Win32_DiskPartition>
  </Win32_DiskDrive>
  <Win32_DiskDrive DeviceID=""\\.\PHYSICALDRIVE0"" PNPDeviceID=""SCSI\DISK&amp;VEN_WDC\4&amp;1A2B3C&amp;0&amp;000000"" SerialNumber=""  WD-WCC4N1234567 "">
    <Win32_DiskPartition DeviceID=""Disk #0, Partition #0""><Win32_LogicalDisk DeviceID=""C:"" DriveType=""3"" /></Win32_DiskPartition>
  </Win32_DiskDrive>
</machine>")
        ' An environment variable is shared by the whole process, which is why the assembly turns
        ' off parallel tests.
        Environment.SetEnvironmentVariable("WMI_DATA", inventory)
    End Sub

    <Fact>
    Public Sub StartOpensDriveNumbersAndEscapeEndsIt()
        Dim mainForm As NewF = Nothing
        Dim escapeEnded As Boolean
        ' Once the window is up, Escape is pressed on the first Get button (&H100 is WM_KEYDOWN).
        Dim pressEscape As EventHandler =
            Sub()
                ' Application.Idle fires again and again; the Nothing check makes the key press
                ' happen once, on the first idle after a form opens.
                If mainForm Is Nothing AndAlso Application.OpenForms.Count > 0 Then
                    mainForm = Application.OpenForms(0)
                    Dim keyDown As Message = Message.Create(mainForm.Button3.Handle, &H100, New IntPtr(Keys.Escape), IntPtr.Zero)
                    ' WndProc is protected, so it is reached through reflection on Control to hand
                    ' the WM_KEYDOWN straight to the button as if the key were pressed there.
                    GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(mainForm.Button3, {keyDown})
                    escapeEnded = Application.OpenForms.Count = 0
                    ' Closing the form here lets Run return even when Escape did nothing, so the
                    ' test fails instead of hanging.
                    If Not escapeEnded Then mainForm.Close()
                End If
            End Sub
        AddHandler Application.Idle, pressEscape
        Try
            Call New Global.TORBEVIA.My.MyApplication().Run(New String() {})
        Finally
            ' Removing the handler in Finally keeps it from firing in later tests' message loops.
            RemoveHandler Application.Idle, pressEscape
        End Try
        Assert.Equal("Drive Numbers", mainForm.Text)
        Assert.True(escapeEnded)
    End Sub

    <Fact>
    Public Sub DiskGetShowsPhysicalDrive0SerialAndCopyPutsItOnTheClipboard()
        UseInventory()
        Using form As New NewF()
            form.Show()
            form.Button3.PerformClick()
            form.Button1.PerformClick()
            ' The inventory pads this serial as "  WD-WCC4N1234567 ", and GetDriveSerialNumber2
            ' trims it to the value expected here.
            Assert.Equal("WD-WCC4N1234567", form.TextBox1.Text)
        End Using
        Assert.Equal("WD-WCC4N1234567", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub UsbGetShowsTheRemovableDiskSerialAndCopyPutsItOnTheClipboard()
        UseInventory()
        Using form As New NewF()
            form.Show()
            form.Button4.PerformClick()
            form.Button2.PerformClick()
            Assert.Equal("4C530001", form.TextBox2.Text)
        End Using
        Assert.Equal("4C530001", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub UsbSerialIsEmptyForAFixedDiskAndTakenFromThePnpIdsLastSegment()
        ' DriveType 3 marks a local fixed disk, not a removable one (2), so no USB serial is
        ' expected.
        UseInventory(usbDriveType:=3)
        Assert.Equal("", GetUSBSerialNo(CurrentDrive))
        ' The cases expect the last backslash-separated segment, cut at its first "&"; the second
        ' has no "&" and is kept whole.
        Assert.Equal("4C530001", formatSerialNo("USBSTOR\DISK&VEN_SANDISK\4C530001&0"))
        Assert.Equal("AA10000000000123", formatSerialNo("USB\VID_0781&PID_5567\AA10000000000123"))
    End Sub

    <Fact>
    Public Sub ComputerIdChangesWhenAProcessorIdChanges()
        UseInventory()
        Dim computerID As Long = NewF.GetComputerID1()
        ' Only the second processor's ID changes, and only in its last digit.
        UseInventory(processorID:="BFEBFBFF000906EB")
        Assert.NotEqual(computerID, NewF.GetComputerID1())
    End Sub

End Class
