''' <summary>
''' Lists the root folders of CD-ROM drives in a combo box at load, and its two buttons lock or
''' unlock media removal on the chosen drive. Both buttons pass the combo text to LockCD, which
''' opens the drive's volume device, sends one media-removal request through DeviceIoControl and
''' closes the handle, so no handle outlives a call.
''' </summary>
Friend Class Form1
    Const INVALID_HANDLE_VALUE As Short = -1
    Const OPEN_EXISTING As Short = 3
    Const FILE_FLAG_DELETE_ON_CLOSE As Integer = 67108864

    Const GENERIC_READ As Integer = &H80000000
    Const GENERIC_WRITE As Integer = &H40000000
    Const IOCTL_STORAGE_MEDIA_REMOVAL As Integer = &H2D4804

    Private Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByRef lpSecurityAttributes As Integer, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
    Private Declare Function DeviceIoControl Lib "kernel32" (ByVal hDevice As Integer, ByVal dwIoControlCode As Integer, ByRef lpInBuffer As Byte, ByVal nInBufferSize As Integer, ByRef lpOutBuffer As Byte, ByVal nOutBufferSize As Integer, ByRef lpBytesReturned As Integer, ByRef lpOverlapped As Integer) As Integer
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

    Function LockCD(ByVal DriveLetter As String, ByVal bLock As Boolean) As Boolean

        Dim sDriveLetter As String
        Dim lngFileHandle As Long, lngReturnValue As Long

        Select Case DriveLetter

            ' An empty selection does nothing.
            Case Is = String.Empty
            Case Else

                ' Appending a colon and keeping two characters gives a drive spec from either
                ' form, so "D:\" from the combo becomes "D:\:" and then "D:", and "e" becomes
                ' "E:".
                sDriveLetter = UCase(Strings.Left(DriveLetter & ":", 2))

                ' The "\\.\D:" form opens the volume device rather than a file, and share mode 0
                ' requests no sharing.
                lngFileHandle = CreateFile("\\.\" & sDriveLetter, GENERIC_READ Or GENERIC_WRITE, 0, 0, OPEN_EXISTING, 0, 0)
                If lngFileHandle <> INVALID_HANDLE_VALUE Then

                    Dim bytDeviceIoCtrlInputBuffer As Byte

                    ' Converting True to Byte gives 255 and False gives 0; the request treats any
                    ' nonzero byte as preventing removal.
                    bytDeviceIoCtrlInputBuffer = bLock

                    ' The one-byte input is the whole request and no output buffer is used; the
                    ' call's result is ignored.
                    DeviceIoControl(lngFileHandle, _
                                    IOCTL_STORAGE_MEDIA_REMOVAL, _
                                    bytDeviceIoCtrlInputBuffer, _
                                    Len(bytDeviceIoCtrlInputBuffer), _
                                    0, _
                                    0, _
                                    lngReturnValue, _
                                    0)

                    CloseHandle(lngFileHandle)

                End If
        End Select

    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        LockCD(ComboBox1.Text, True)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        LockCD(ComboBox1.Text, False)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim CurrentDrive As System.IO.DriveInfo

        For Each CurrentDrive In My.Computer.FileSystem.Drives

            With CurrentDrive

                If .DriveType = IO.DriveType.CDRom Then
                    ' RootDirectory yields text such as "D:\", which LockCD trims to "D:".
                    ComboBox1.Items.Add(.RootDirectory.ToString)
                End If

            End With
        Next CurrentDrive

        ' Selecting the first drive lets the buttons work without a manual choice.
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0

    End Sub
End Class
