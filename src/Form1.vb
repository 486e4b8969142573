' Wraps a command-line palette tool, rctpalmaker.exe, that must sit beside this executable.
' Picking an image shows it and copies it into the program folder as IMAGE.BMP, then enables the
' description box and the save button. Saving writes a batch file that runs the tool on IMAGE.BMP,
' the chosen file name and the description, and waits for it to finish. It then copies the tool's
' output from the program folder to the chosen path. All work files share the program folder, so
' an image has to be picked before a save can produce anything.
Imports System.IO

Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' BaseDirectory ends with a separator, so plain concatenation gives a full path. Without
        ' the tool nothing else can work, so the form closes at once.
        If System.IO.File.Exists(System.AppDomain.CurrentDomain.BaseDirectory + "rctpalmaker.exe") = False Then
            System.Windows.Forms.MessageBox.Show("You must place this program in the same location as the pallete maker for it to work. Don't have it? Download it @ rct2objectlist.com", "Invalid location")
            Me.Close()
        End If
        End Sub

    ''' <summary>
    ''' Shows the instructions as five message boxes in turn, each waiting to be dismissed before
    ''' the next appears.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        MessageBox.Show("Welcome! This is a simple program that will make it easier to make custom water colors for rollercoaster tycoon 2 Click ""OK"" to continue.", "Instructions")
        MessageBox.Show("Step 1: Browse for your image file on your computer. This will be used to make your pallete. If you need help making the image, see the pallete maker help", "Instructions")
        MessageBox.Show("Step 2: Spefiy what the name of the object will be in-game by entering it in the textbox. This what users will see in the object selection.", "Instructions")
        MessageBox.Show("Step 3: Save the file to your objdata folder in your rct2 directory or anywhere else if you want to share this file. Test it in-game first.", "Instructions")
        MessageBox.Show("if your pallete is ""Glitched"" (looks all wrong) or does not show up in the object selection, try changing the description. If you still have problems, then change your image. Sounds silly, but it's not.", "Instructions")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim previous As Image = PictureBox1.Image
            PictureBox1.Image = Image.FromFile(OpenFileDialog1.FileName)
            ' The image shown before keeps its file open until it is disposed.
            If previous IsNot Nothing Then previous.Dispose()
            ' File.Copy without an overwrite flag throws when the target exists, so any earlier
            ' IMAGE.BMP is removed first.
            If System.IO.File.Exists(System.AppDomain.CurrentDomain.BaseDirectory + "IMAGE.BMP") Then
                System.IO.File.Delete(System.AppDomain.CurrentDomain.BaseDirectory + "IMAGE.BMP")
            End If
            If System.IO.File.Exists(System.AppDomain.CurrentDomain.BaseDirectory + "IMAGE.BMP") Then
                System.IO.File.Delete(System.AppDomain.CurrentDomain.BaseDirectory + "IMAGE.BMP")
            End If
            System.IO.File.Copy(OpenFileDialog1.FileName, System.AppDomain.CurrentDomain.BaseDirectory + "IMAGE.BMP")
            ' Enabling these only after an image has been copied means a save always has an
            ' IMAGE.BMP to hand to the tool.
            TextBox1.Enabled = True
            Button2.Enabled = True
        End If
        End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim fname As String
            Dim i As Integer

                i = 0
                fname = ""
                ' For a path ending in "\WATER.DAT", the loop prepends T, A, D, ., R and so on
                ' until it meets the backslash, leaving fname as "WATER.DAT".
                Do
                    i = i + 1
                    ' This walks back from the end of the path to the last directory separator, so
                    ' fname holds only the file name.
                    If Mid(SaveFileDialog1.FileName, Len(SaveFileDialog1.FileName) - (i - 1), 1) = System.IO.Path.DirectorySeparatorChar Then
                        Exit Do
                    End If
                    fname = Mid$(SaveFileDialog1.FileName, Len(SaveFileDialog1.FileName) - (i - 1), 1) + fname
                Loop

            ' The limit of 12 fits eight characters, a dot and a three-character extension;
            ' "WATERFLD.DAT" is exactly 12 and passes.
            If Len(fname) > 12 Then
                MessageBox.Show("The filename must be less than 8 characters", "Filename too long", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            ' If the target were in the program folder, the tool's output would be the destination
            ' itself, and the delete-then-copy below would destroy it.
            If String.Equals(System.AppDomain.CurrentDomain.BaseDirectory + fname, SaveFileDialog1.FileName, StringComparison.OrdinalIgnoreCase) Then
                MessageBox.Show("You must use a directory that is not the palmaker directory.", "ERROR")
                Return
            End If
            Dim sw As StreamWriter
            sw = New StreamWriter(System.AppDomain.CurrentDomain.BaseDirectory + "rctpalmaker.bat")
            sw.WriteLine("@ECHO OFF")
            ' Arguments in order: name minus its last four characters, file name, description,
            ' image. "WATER.DAT" with description "Blue 50%" gives RCTPALMAKER "WATER" "WATER.DAT"
            ' "Blue 50%%" "IMAGE.BMP". Quotes are removed from the description so it cannot end
            ' its argument early, and % is doubled because batch files read it as a variable
            ' marker.
            sw.WriteLine("RCTPALMAKER " + ControlChars.Quote + Strings.Left(fname, Len(fname) - 4).Replace("%", "%%") + ControlChars.Quote + " " + ControlChars.Quote + fname.Replace("%", "%%") + ControlChars.Quote + " " + ControlChars.Quote + TextBox1.Text.Replace(ControlChars.Quote, "").Replace("%", "%%") + ControlChars.Quote + " " + ControlChars.Quote + "IMAGE.BMP" + ControlChars.Quote)
            sw.Close()
            ' The batch file names the tool and the image without a folder, and the file dialogs
            ' may have left the current folder elsewhere.
            System.IO.Directory.SetCurrentDirectory(System.AppDomain.CurrentDomain.BaseDirectory)
            ' Shell waits for the tool to finish, so its output is complete or missing; the form
            ' stays blocked until then.
            Shell(System.AppDomain.CurrentDomain.BaseDirectory + "rctpalmaker.bat", AppWinStyle.NormalFocus, True)
            ' The tool writes its output under the bare file name in the program folder, so its
            ' absence means the run failed.
            If System.IO.File.Exists(System.AppDomain.CurrentDomain.BaseDirectory + fname) = False Then
                MessageBox.Show("The pallete maker did not make the data file. Check that your image is a 24 bit bitmap.", "ERROR")
                Return
            End If
            ' File.Copy will not overwrite, so an existing file at the chosen path is deleted
            ' first.
            If System.IO.File.Exists(SaveFileDialog1.FileName) = True Then
                System.IO.File.Delete(SaveFileDialog1.FileName)
            End If

            System.IO.File.Copy(System.AppDomain.CurrentDomain.BaseDirectory + fname, SaveFileDialog1.FileName)

            ' Removing the generated file keeps the next save from taking a stale copy for the
            ' tool's output when the tool makes none.
            System.IO.File.Delete(System.AppDomain.CurrentDomain.BaseDirectory + fname)
            MessageBox.Show("File save was successful!", "Success!")
        End If
    End Sub
End Class
