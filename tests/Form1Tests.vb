Imports Palmaker_Easy_GUI

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives the real Form1 from the program's folder, where the build places rctpalmaker.exe.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Form1 adds its file names straight to this, so "home + name" is a path inside the program's
    ''' folder only because the shared constructor has made the base directory end with a separator.
    ''' </summary>
    Private ReadOnly home As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' Each test gets its own new folder under the temp path, named by a fresh GUID; Dispose
    ''' deletes it with everything the test wrote there.
    ''' </summary>
    Private ReadOnly work As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
    ''' <summary>
    ''' Each test drives its own Form1, which Dispose closes.
    ''' </summary>
    Private ReadOnly form As New Form1()

    ' Under Mono, xunit's AppDomain has a base directory without the closing separator that the
    ' program's own start gives it, and Form1 adds its file names straight to it.
    Shared Sub New()
        ' The domain's setup object is reached through a non-public property, so its
        ' ApplicationBase can be changed in place for the domain that is already running.
        Dim setup As AppDomainSetup = GetType(AppDomain).GetProperty("SetupInformationNoCopy", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(AppDomain.CurrentDomain)
        ' For example, a base of "/app" becomes "/app/", so that "rctpalmaker.exe" added to it
        ' names "/app/rctpalmaker.exe" rather than "/apprctpalmaker.exe".
        If Not setup.ApplicationBase.EndsWith(IO.Path.DirectorySeparatorChar) Then setup.ApplicationBase += IO.Path.DirectorySeparatorChar
    End Sub

    ' A 2 by 2 bitmap, 24-bit unless told otherwise: red, green / blue, white.
    Private Function MakeBitmap(Optional ByVal format As Imaging.PixelFormat = Imaging.PixelFormat.Format24bppRgb) As String
        Dim path As String = IO.Path.Combine(work, "water.bmp")
        Using picture As New Bitmap(2, 2, format)
            ' Lime is pure green, so the four pixels read FF0000 00FF00 on the first row and
            ' 0000FF FFFFFF on the second.
            picture.SetPixel(0, 0, Color.Red) : picture.SetPixel(1, 0, Color.Lime)
            picture.SetPixel(0, 1, Color.Blue) : picture.SetPixel(1, 1, Color.White)
            ' The file is saved as a BMP whatever the pixel format, so a 32-bit request still
            ' gives a bitmap file, but not a 24-bit one.
            picture.Save(path, Imaging.ImageFormat.Bmp)
        End Using
        Return path
    End Function

    Private Function Open(ParamArray answers() As String) As DialogAnswerer
        ' The answerer's timer is started before Show, so a message box that Form1 opens modally
        ' on start is answered too.
        Dim answerer As New DialogAnswerer(answers)
        form.Show()
        Return answerer
    End Function

    <Fact>
    Public Sub StartStaysOpenOnlyBesideThePaletteMaker()
        Using answerer = Open()
            Application.DoEvents()
            Assert.True(form.Visible)
            Assert.Empty(answerer.Seen)
        End Using
        ' The program's folder is shared by every test, so the tool is renamed only for the lone
        ' form, and Finally renames it back even when an assertion fails.
        IO.File.Move(home + "rctpalmaker.exe", home + "rctpalmaker.off")
        Try
            Dim lone As New Form1()
            Using answerer As New DialogAnswerer()
                lone.Show()
                Assert.StartsWith("Invalid location: You must place this program", Assert.Single(answerer.Seen))
            End Using
            Assert.True(lone.IsDisposed)
        Finally
            IO.File.Move(home + "rctpalmaker.off", home + "rctpalmaker.exe")
        End Try
    End Sub

    <Fact>
    Public Sub HelpShowsTheFiveInstructionsInOrder()
        Using answerer = Open()
            form.Button4.PerformClick()
            Dim starts() As String = {"Welcome!", "Step 1:", "Step 2:", "Step 3:", "if your pallete"}
            ' "Instructions: " is 14 characters, so each message is cut to the caption and the
            ' length of its expected start, e.g. 21 characters for "Step 1:". The equal counts
            ' also require exactly five boxes.
            Assert.Equal(starts.Select(Function(s) "Instructions: " + s), answerer.Seen.Select(Function(s, i) s.Substring(0, 14 + starts(i).Length)))
        End Using
    End Sub

    <Fact>
    Public Sub LoadImageCopiesItBesideTheProgramAndEnablesSaving()
        Dim chosen As String = MakeBitmap()
        ' An older IMAGE.BMP is put in place first, so the test can show that cancelling leaves it
        ' untouched.
        IO.File.WriteAllText(home + "IMAGE.BMP", "older")
        Using Open("Cancel")
            form.Button1.PerformClick()
        End Using
        Assert.Null(form.PictureBox1.Image)
        Assert.Equal("older", IO.File.ReadAllText(home + "IMAGE.BMP"))
        Assert.False(form.TextBox1.Enabled OrElse form.Button2.Enabled)

        ' With the dialog's file name set in advance, answering "Open" chooses the test's bitmap.
        form.OpenFileDialog1.FileName = chosen
        Using Open("Open")
            form.Button1.PerformClick()
        End Using
        Assert.Equal(New Size(2, 2), form.PictureBox1.Image.Size)
        Assert.Equal(IO.File.ReadAllBytes(chosen), IO.File.ReadAllBytes(home + "IMAGE.BMP"))
        Assert.True(form.TextBox1.Enabled AndAlso form.Button2.Enabled)
    End Sub

    ' Loads the test's bitmap, types an in-game name with a quote and a percent sign, and saves to
    ' the given path, with the current folder left at the chosen files' folder as Windows's file
    ' dialogs leave it.
    Private Function Save(ByVal target As String, Optional ByVal format As Imaging.PixelFormat = Imaging.PixelFormat.Format24bppRgb) As DialogAnswerer
        form.OpenFileDialog1.FileName = MakeBitmap(format)
        form.SaveFileDialog1.FileName = target
        Environment.CurrentDirectory = work
        ' "Open" answers the file dialog and "Save" the save dialog; every box after them gets
        ' "OK".
        Dim answerer As DialogAnswerer = Open("Open", "Save")
        form.Button1.PerformClick()
        form.TextBox1.Text = "Blue ""water"" 100%"
        form.Button2.PerformClick()
        Return answerer
    End Function

    <Fact>
    Public Sub SaveDataFileCopiesWhatThePaletteMakerWrote()
        Dim target As String = IO.Path.Combine(work, "WATER.DAT")
        IO.File.WriteAllText(target, "older") ' the save dialog's prompt to replace it is answered OK
        Using answerer = Save(target)
            Assert.Equal({"Object: WATER", "Name: Blue water 100%", "FF0000 00FF00", "0000FF FFFFFF"}, IO.File.ReadAllLines(target))
            Assert.False(IO.File.Exists(home + "WATER.DAT"))
            Assert.Equal("Success!: File save was successful!", answerer.Seen.Last())
        End Using
    End Sub

    <Fact>
    Public Sub SaveDataFileRefusesLongNamesTheProgramsFolderAndWhatThePaletteMakerRejects()
        IO.File.Delete(home + "rctpalmaker.bat")
        ' ABCDEFGHI has nine characters before ".DAT", which is over the limit. The second target
        ' lies in the program's own folder.
        Dim refusals(,) As String = {{IO.Path.Combine(work, "ABCDEFGHI.DAT"), "Filename too long: The filename must be less than 8 characters"},
                                     {home + "WATER.DAT", "ERROR: You must use a directory that is not the palmaker directory."}}
        For i As Integer = 0 To 1
            Using answerer = Save(refusals(i, 0))
                Assert.Equal(refusals(i, 1), answerer.Seen.Last())
            End Using
            Assert.False(IO.File.Exists(refusals(i, 0)) OrElse IO.File.Exists(home + "rctpalmaker.bat"))
        Next
        ' The palette maker refuses a 32-bit bitmap and writes nothing.
        Dim target As String = IO.Path.Combine(work, "WATER.DAT")
        ' The palette maker exits with an error and writes nothing for this bitmap, so Form1 must
        ' report the missing data file.
        Using answerer = Save(target, Imaging.PixelFormat.Format32bppRgb)
            Assert.Equal("ERROR: The pallete maker did not make the data file. Check that your image is a 24 bit bitmap.", answerer.Seen.Last())
        End Using
        Assert.False(IO.File.Exists(target))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form is closed before the folder is deleted, and the deletion also removes the
        ' bitmaps and data files inside it.
        form.Dispose()
        IO.Directory.Delete(work, True)
    End Sub
End Class
