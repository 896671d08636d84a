Imports Xunit

Public Class StartTests

    <Fact>
    Public Sub Form1ComesUpWithItsResources()
        Dim form As LockCD.Form1 = Global.LockCD.My.MyProject.Forms.Form1
        form.Show()
        Try
            Assert.Equal("CD Locker Lite", form.Text)
            Assert.NotNull(form.PictureBox1.Image)
            Assert.NotNull(form.Button1.Image)
            Assert.NotNull(form.Button2.Image)
            Assert.NotNull(New System.ComponentModel.ComponentResourceManager(GetType(LockCD.Form1)).GetObject("$this.Icon"))
        Finally
            form.Close()
        End Try
    End Sub

End Class
