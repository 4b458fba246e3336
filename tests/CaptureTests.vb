Imports System.IO

' Captures on a real key press on the X display, into the current directory.
Public Class CaptureTests
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly form As Form1

    Public Sub New()
        Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
        ' It starts hidden, so that the keys pressed reach no button of the form. A hidden form's
        ' buttons can't be clicked: the tray menu's Settings shows it again first.
        form = StartForm()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(folder, True)
    End Sub

    Private Function Saved() As String()
        Return Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    <Fact>
    Public Sub SpaceSavesTheWholeScreenWithARunningNumber()
        Press("space")
        Assert.Equal({"Screenshoot0.jpg"}, Saved())
        Using picture = Image.FromFile(Path.Combine(folder, "Screenshoot0.jpg"))
            Assert.Equal(Screen.PrimaryScreen.Bounds.Size, picture.Size)
            Assert.Equal(Imaging.ImageFormat.Jpeg, picture.RawFormat)
        End Using
        Dim first As Image = form.PictureBox1.Image
        Assert.NotNull(first)
        Press("space")
        Assert.Equal({"Screenshoot0.jpg", "Screenshoot1.jpg"}, Saved())
        ' The picture of the last capture is released once the next one takes its place.
        Assert.NotSame(first, form.PictureBox1.Image)
        Assert.Throws(Of ArgumentException)(Function() first.Width)
    End Sub

    <Fact>
    Public Sub NothingIsSavedWhileDeactivatedOrNaming()
        form.mdeactivate.PerformClick()
        Press("space")
        Assert.Empty(Saved())
        form.mactivate.PerformClick()
        form.msettings.PerformClick()
        form.setname.PerformClick()
        Press("space")
        Assert.Empty(Saved())
    End Sub

    <Fact>
    Public Sub NewHotkeyAndNameGoOnCounting()
        Press("space")
        form.msettings.PerformClick()
        SetHotkey(form, "q")
        form.setname.PerformClick()
        form.filename.Text = "Shot"
        form.setname.PerformClick()
        form.btnhide.PerformClick()
        Press("space")
        Press("q")
        Assert.Equal({"Screenshoot0.jpg", "Shot1.jpg"}, Saved())
    End Sub

End Class
