''' <summary>
''' Runs App.exe under mono as a separate process and checks its effects: six arguments produce a
''' JPEG named after the path plus ".jpg", sized by the last two arguments, while five print usage
''' and write nothing.
''' </summary>
Public Class AppTests

    Private Shared Function Run(args As String) As String
        Dim psi As New ProcessStartInfo("mono", "App.exe " & args) With {
            .UseShellExecute = False, .RedirectStandardOutput = True,
            .StandardOutputEncoding = Text.Encoding.UTF8}
        ' The UTF-8 locale and decoding keep the Japanese usage text intact for the comparison.
        psi.EnvironmentVariables("LANG") = "C.UTF-8"
        Using p As Process = Process.Start(psi)
            ' Reading all output before waiting avoids a hang if the output fills the pipe buffer.
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
            Return output
        End Using
    End Function

    <Fact>
    Public Sub CapturesScaledWhiteScreen()
        Dim path As String = IO.Path.GetTempFileName()
        Run(path & " 10 20 100 50 40 30")
        Using jpg As New Bitmap(path & ".jpg")
            Assert.Equal(New Size(40, 30), jpg.Size)
            ' (20, 15) is the centre of the 40×30 image.
            Assert.True(jpg.GetPixel(20, 15).GetBrightness() > 0.9)
        End Using
    End Sub

    <Fact>
    Public Sub PrintsUsageWithWrongArgumentCount()
        Dim path As String = IO.Path.GetTempFileName()
        Assert.Contains("引数 : 保存するパス", Run(path & " 10 20 100 50 40"))
        ' The usage case must also exit with code 0, since Run asserts that.
        Assert.False(File.Exists(path & ".jpg"))
    End Sub

End Class
