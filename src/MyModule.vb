' Captures a rectangle of the screen, rescales it to a requested size and saves it as a JPEG file;
' with the wrong argument count it prints a usage line instead.
Imports System.Console
Imports System.Drawing
Imports System.Drawing.Imaging

Module MyModule

    Sub Main()

        Dim args() As String = System.Environment.GetCommandLineArgs

        ' GetCommandLineArgs puts the executable path at index 0, so 8 means seven user arguments:
        ' path, x, y, width, height, save width, save height.
        If args.Length = 8 Then
            Dim savepath As String = args(1)

            Dim sx As Integer = Integer.Parse(args(2))
            Dim sy As Integer = Integer.Parse(args(3))
            Dim width As Integer = Integer.Parse(args(4))
            Dim height As Integer = Integer.Parse(args(5))

            Dim saveWidth As Integer = Integer.Parse(args(6))
            Dim saveHeight As Integer = Integer.Parse(args(7))

            Dim myBmp As New Bitmap(width, height)
            Dim myGraphics As Graphics = Graphics.FromImage(myBmp)

            ' Copies a width-by-height block starting at screen point (sx, sy) into the bitmap's
            ' top-left corner.
            myGraphics.CopyFromScreen(New Point(sx, sy), New Point(0, 0), myBmp.Size)

            ' Scales the capture to saveWidth by saveHeight without keeping its aspect ratio.
            Dim scaledBmp As New Bitmap(myBmp, saveWidth, saveHeight)
            ' The extension is appended, so a path of "out" produces "out.jpg".
            scaledBmp.Save(savepath & ".jpg", ImageFormat.Jpeg)

            scaledBmp.Dispose()

            myGraphics.Dispose()
            myBmp.Dispose()
        Else
            WriteLine("引数 : 保存するパス 取得開始位置 幅 高さ 保存幅 保存高さ")
        End If

    End Sub

End Module
