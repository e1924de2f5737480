' A form that shows machine identifiers for licence activation. One button fills the first text
' box from Common.GetDriveSerialNumber2. Another takes the drive of the current directory and
' fills the second box with GetUSBSerialNo's result for it. The copy buttons put either box's text
' on the clipboard. Each handler shows exceptions in an error message box rather than letting them
' escape.
Imports System
Imports System.Management
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Drawing


Public Class NewF
    ''' <summary>
    ''' Both drive-letter fields are set only by Button4_Click.
    ''' </summary>
    Private sdriveLetterWithSlash As String
    Private sdriveLetterWithoutSlash As String

#Region "Memeber variables"
#End Region

#Region "Porperties"
#End Region

#Region "Property functions"
#End Region

#Region "Methods"

    Private Sub NewF_KeyDown(ByVal sender As System.Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                ' Escape ends the whole application, not just this form.
                System.Windows.Forms.Application.Exit()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub NewF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Clipboard.SetText(TextBox1.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            Clipboard.SetText(TextBox2.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try
            TextBox1.Text = Common.GetDriveSerialNumber2()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Shared Function GetComputerID() As String
        Dim searcher As New  _
            ManagementObjectSearcher( _
                "Select * From Win32_ComputerSystemProduct")
        For Each oReturn As ManagementObject In _
                searcher.Get()
            ' Shows the UUID of each returned product row in a message box.
            MsgBox(oReturn.Item("UUID"))
        Next
    End Function

    Public Shared Function GetComputerID1() As Long
        Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher("Select * From Win32_Processor")
        For Each moDeviceInfo As ManagementObject In searcher.Get
            ' The result is the sum of each processor ID's hash plus the computer name's hash,
            ' starting from the function variable's implicit zero; identical IDs on two processors
            ' add the same hash twice.
            GetComputerID1 += moDeviceInfo.Item("ProcessorID").GetHashCode
        Next
        GetComputerID1 += My.Computer.Name.GetHashCode
    End Function
    Public Shared Function GetComputerID2() As Long
        Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher("Select * From Win32_Processor")
        For Each moDeviceInfo As ManagementObject In searcher.Get
            ' Same sum as GetComputerID1, but each processor ID is shown in a message box first.
            MsgBox(moDeviceInfo.Item("ProcessorID"))
            GetComputerID2 += moDeviceInfo.Item("ProcessorID").GetHashCode
        Next
        GetComputerID2 += My.Computer.Name.GetHashCode
    End Function

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Try
            ' From a current directory of "E:\app", this gives "E:\" and then "E:", the form in
            ' which findDeviceFromDriveLetter compares logical disk IDs.
            sdriveLetterWithSlash = Environment.CurrentDirectory.Substring(0, 3)
            sdriveLetterWithoutSlash = sdriveLetterWithSlash.Substring(0, 2)
            Label2.Text = "Please provide us this Unique ID to Activate Licence (USB) " & sdriveLetterWithoutSlash
            ' Gets an empty string unless that letter belongs to a removable drive (DriveType 2).
            TextBox2.Text = GetUSBSerialNo(sdriveLetterWithoutSlash)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
