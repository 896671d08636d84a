Imports Xunit

' Drives the program's own Form1 with the kernel32 stand-in of stubs/ loaded (see README.md).
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' A fresh temp path per test instance, so each fact gets its own state file, which Dispose
    ''' deletes afterwards.
    ''' </summary>
    Private ReadOnly StateFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "lockcd-test-" & Guid.NewGuid().ToString() & ".state")
    Private Form As LockCD.Form1

    Public Sub New()
        ' This is set before any form is shown, because DriveState reads this same path after the
        ' button clicks.
        Environment.SetEnvironmentVariable("LOCKCD_CD_STATE", StateFile)
    End Sub

    Private Sub ShowForm(ByVal CdDrive As String)
        Environment.SetEnvironmentVariable("LOCKCD_CD_DRIVE", CdDrive)
        ' This takes the default Form1 instance from My.Forms rather than constructing a new one.
        Form = Global.LockCD.My.MyProject.Forms.Form1
        Form.Show()
    End Sub

    Private Function DriveState() As String
        ' This returns Nothing when the file was never written, which the tests read as "neither
        ' lock nor unlock happened".
        Return If(IO.File.Exists(StateFile), IO.File.ReadAllText(StateFile), Nothing)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing disposes the default instance, so the next My.Forms access builds a new Form1
        ' that reads the drive variable again.
        If Form IsNot Nothing Then Form.Close()
        IO.File.Delete(StateFile)
        Environment.SetEnvironmentVariable("LOCKCD_CD_DRIVE", Nothing)
    End Sub

    <Fact>
    Public Sub Form1ComesUpWithItsResources()
        ShowForm(Nothing)
        Assert.Equal("CD Locker Lite", Form.Text)
        Assert.NotNull(Form.PictureBox1.Image)
        Assert.NotNull(Form.Button1.Image)
        Assert.NotNull(Form.Button2.Image)
        Assert.NotNull(New System.ComponentModel.ComponentResourceManager(GetType(LockCD.Form1)).GetObject("$this.Icon"))
    End Sub

    <Fact>
    Public Sub TheListedDriveLocksAndUnlocks()
        ShowForm("D:\")
        Assert.Equal(New String() {"D:\"}, Form.ComboBox1.Items.Cast(Of String)().ToArray())
        Assert.Equal("D:\", Form.ComboBox1.Text)
        Form.Button1.PerformClick()
        Assert.Equal("locked", DriveState())
        Form.Button2.PerformClick()
        Assert.Equal("unlocked", DriveState())
    End Sub

    <Fact>
    Public Sub WithoutACdDriveTheListIsEmptyAndLockDoesNothing()
        ShowForm("")
        Assert.Empty(Form.ComboBox1.Items)
        Form.Button1.PerformClick()
        Assert.Null(DriveState())
    End Sub

    <Fact>
    Public Sub ADriveThatCannotBeOpenedIsSkipped()
        ShowForm("D:\")
        ' E:\ is added by hand rather than coming from the environment, so locking it must leave
        ' no state file.
        Form.ComboBox1.Items.Add("E:\")
        Form.ComboBox1.SelectedIndex = 1
        Form.Button1.PerformClick()
        Assert.Null(DriveState())
    End Sub

End Class
