' Prepares reflectance transformation imaging data sets from a folder of photographs. A light
' position (lps) file is loaded into lps_load: its first line is the image count, and each
' following line is one "x y z" position. Opening an image copies or converts every image of that
' type into numbered JPEGs under a new per-object folder, and writes an .lp file that pairs each
' JPEG path with its light position in sorted-name order. The user must pick a storage folder and
' an object ID before opening images. Only a successful copy enables cmdMake_Batch, which writes
' batch files that run the external PTM and HSH fitters that Initialize found beside the
' application.
Imports System.Drawing.Imaging
Imports System.IO


Public Class RTI_Processor


    Dim Image_Filename As String
    Dim Image_Extension As String
    Dim Image_Path As String
    Dim Storage_Directory As String
    Dim RTI_Directory As String
    Dim Total_images As Integer
    ''' <summary>
    ''' Index 0 holds the count line as text, and indices 1 to count hold the position lines in file
    ''' order. The array has room for 257 positions after the count. Every reader of this array uses
    ''' only indices up to lps_load(0), so lines left over from a longer file are ignored.
    ''' </summary>
    Dim lps_load(257) As String
    Dim Application_Path As String
    ''' <summary>
    ''' Extract_LP_Components fills rows 1 to 3 with the x, y and z values of position i, for i from
    ''' 1 to the count.
    ''' </summary>
    Dim lp_components(4, 257) As Double
    ''' <summary>
    ''' First_load and Second_load are set to 1 the first time cmdMake_Batch shows each of its two
    ''' notices, so that each notice appears only once per session.
    ''' </summary>
    Dim First_load As Integer = 0
    Dim Second_load As Integer = 0
    Dim Grayscale_file As String = ""

    Public Shared ReadOnly Property Is64BitOperatingSystem As Boolean

    ''' <summary>
    ''' A trailing backslash is added because every later path is built by joining this folder
    ''' directly to file names. A folder with a space is rejected, the folder is cleared, and the
    ''' dialog is reopened by clicking the button again.
    ''' </summary>
    Private Sub cmdFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFolder.Click
        If dlgDataFolder.ShowDialog = DialogResult.OK Then
            Storage_Directory = dlgDataFolder.SelectedPath
            If Storage_Directory.EndsWith("\") = False Then Storage_Directory = Storage_Directory & "\"
            If Storage_Directory.Contains(" ") Then
                MsgBox("No spaces allowed")
                Storage_Directory = ""
                cmdFolder.PerformClick()
            End If
            lblFolderPath.Text = Storage_Directory
            ' cmdMake_Batch adds lines to an existing master_batch.bat instead of overwriting it,
            ' so deleting the file here starts a fresh list of postponed runs for this folder.
            If My.Computer.FileSystem.FileExists(Storage_Directory & "master_batch.bat") Then
                Dim answer As Integer = MsgBox("Delete existing master process batch file?", MsgBoxStyle.YesNo)
                If answer = vbYes Then Kill(Storage_Directory & "master_batch.bat")
            End If
        End If
    End Sub

    Private Sub cmdOpen_Image_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen_Image.Click
        ' A bare "\" can only come from an empty selection, because cmdFolder_Click adds the
        ' backslash.
        If Storage_Directory = "\" Or Storage_Directory = "" Then
            MsgBox("Looks like you didn't correctly select the storage directory, since it's showing up as blank or just a ""\""; try again.")
            Exit Sub
        End If
        If txtObjectID.Text = "" Then
            MsgBox("Please enter an Object ID first.")
            Exit Sub
        End If
        ' For a storage folder "D:\scans\" and object ID "coin7", the result is
        ' "D:\scans\coin7_RTI\". An existing folder is refused so that a new run never mixes its
        ' images or .lp file with earlier output.
        RTI_Directory = Storage_Directory & txtObjectID.Text & "_RTI\"
        If My.Computer.FileSystem.DirectoryExists(RTI_Directory) Then
            MsgBox("There's already a directory with the name """ & RTI_Directory & """. Please choose a different Object ID name.")
            Exit Sub
        End If
        If dlgCommonDialog.ShowDialog = DialogResult.OK Then
            Image_Filename = dlgCommonDialog.FileName
            Image_Path = IO.Path.GetDirectoryName(Image_Filename)

            If Image_Path.EndsWith("\") = False Then Image_Path = Image_Path & "\"
            ' The search pattern comes from the chosen file, so "photo.TIF" gives "*.TIF". Every
            ' file in that folder with this extension is treated as part of the set.
            Image_Extension = "*" & Path.GetExtension(Image_Filename)


            Dim filecount As Integer = 0
            For Each filename As String In My.Computer.FileSystem.GetFiles(
            Image_Path, FileIO.SearchOption.SearchTopLevelOnly, Image_Extension)
                filecount = filecount + 1
            Next
            ' Images are paired with light positions purely by sorted order, so the file count
            ' must equal the count on the first lps line. For example, 48 images need lps_load(0)
            ' = "48".
            If filecount <> CInt(lps_load(0)) Then
                MsgBox("Number of image files in directory does not match number in lps file.")
                Exit Sub
            End If
            My.Computer.FileSystem.CreateDirectory(RTI_Directory)
            My.Computer.FileSystem.CreateDirectory(RTI_Directory & "jpeg-exports\")
            ' LCase makes ".TIF" and ".tif" both take the conversion path. TIFF and BMP files are
            ' re-encoded as JPEG, and any other choice goes to Standard_Process, which copies the
            ' "*.jpg" files as they are.
            If LCase(Image_Extension) = "*.tif" Or LCase(Image_Extension) = "*.bmp" Then
                JPEG_Conversion()
            Else
                Standard_Process()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Files are taken in case-insensitive ordinal name order, and the i-th file becomes
    ''' ObjectID_NN.jpg. That number later decides which light position line the file gets.
    ''' </summary>
    Private Sub Standard_Process()
        Dim i As Integer = 1
        For Each foundfile As String In My.Computer.FileSystem.GetFiles(
            Image_Path, FileIO.SearchOption.SearchTopLevelOnly, "*.jpg").OrderBy(Function(name) name, StringComparer.OrdinalIgnoreCase)
            Dim number As String = i
            Dim final As String = ""
            ' Numbers below 10 get a leading zero: 7 becomes "07", and 12 stays "12". With 100 or
            ' more images, numbers below 100 get one more, so that all names sort in number order.
            If i < 10 Then
                number = "0" & i
            End If
            If CInt(lps_load(0)) >= 100 And i < 100 Then number = "0" & number
            final = RTI_Directory & "jpeg-exports\" & txtObjectID.Text & "_" & number & ".jpg"
            My.Computer.FileSystem.CopyFile(foundfile, final)
            i = i + 1
        Next

        ' lps_load(0) is text and is converted to Integer here through an implicit conversion.
        Dim count As Integer = lps_load(0)
        Dim file As System.IO.StreamWriter
        ' Each .lp line is the full JPEG path, a space, and the "x y z" text from the lps file.
        ' The renamed files are listed again in sorted order, and the zero padding makes that
        ' order match the copy order, so file i gets lps line i.
        file = New System.IO.StreamWriter(RTI_Directory & txtObjectID.Text & ".lp")
        file.WriteLine(lps_load(0))
        i = 1
        For Each foundfile As String In My.Computer.FileSystem.GetFiles(
            RTI_Directory & "jpeg-exports\", FileIO.SearchOption.SearchTopLevelOnly, "*.jpg").OrderBy(Function(name) name, StringComparer.OrdinalIgnoreCase)
            file.WriteLine(foundfile & " " & lps_load(i))
            i = i + 1
        Next
        file.Close()

        ' A notes file is written only when the notes box has text, and it takes the object ID as
        ' its name.
        If txtNotes.Text <> "" Then
            Dim noteswriter As System.IO.StreamWriter
            noteswriter = New System.IO.StreamWriter(RTI_Directory & txtObjectID.Text & ".notes.txt")
            noteswriter.Write(txtNotes.Text)
            noteswriter.Close()
        End If
        Beep()
        MsgBox("Renamed and copied " & CStr(count) & " image files into new directory and created .lp file.")
        ' Batch creation is enabled only here, after the .lp file exists. cmdMake_Batch also
        ' checks for the .lp file itself.
        cmdMake_Batch.Enabled = True

    End Sub
    ''' <summary>
    ''' Performs the same numbering, .lp writing and notes step as Standard_Process, but re-encodes
    ''' each source image as a JPEG instead of copying it.
    ''' </summary>
    Private Sub JPEG_Conversion()
        ' from online forum on problems with changing jpeg image data
        Dim jgpEncoder As ImageCodecInfo = GetEncoder(ImageFormat.Jpeg)
        Dim myEncoder As System.Drawing.Imaging.Encoder = System.Drawing.Imaging.Encoder.Quality
        Dim myEncoderParameters As New EncoderParameters(1)
        ' Quality 100 is passed as a Long because the EncoderParameter constructor used here takes
        ' a 64-bit value. It gives the least JPEG compression the encoder allows.
        Dim myEncoderParameter As New EncoderParameter(myEncoder, 100L)
        myEncoderParameters.Param(0) = myEncoderParameter

        Dim i As Integer = 1
        For Each foundfile As String In My.Computer.FileSystem.GetFiles(
            Image_Path, FileIO.SearchOption.SearchTopLevelOnly, Image_Extension).OrderBy(Function(name) name, StringComparer.OrdinalIgnoreCase)
            Dim number As String = i
            Dim final As String = ""
            ' The zero padding follows the same rule as in Standard_Process, so with 100 or more
            ' images, image 45 becomes "_045".
            If i < 10 Then
                number = "0" & i
            End If
            If CInt(lps_load(0)) >= 100 And i < 100 Then number = "0" & number
            ' The loaded image is disposed right after saving, so each source file is released
            ' before the next one is opened.
            Dim bit As Bitmap = System.Drawing.Image.FromFile(foundfile)
            final = RTI_Directory & "jpeg-exports\" & txtObjectID.Text & "_" & number & ".jpg"
            bit.Save(final.Replace("\", Path.DirectorySeparatorChar), jgpEncoder, myEncoderParameters)
            bit.Dispose()
            i = i + 1
        Next

        Dim count As Integer = lps_load(0)
        Dim file As StreamWriter
        file = New StreamWriter(RTI_Directory & txtObjectID.Text & ".lp")
        file.WriteLine(lps_load(0))
        ' The same sorted listing of jpeg-exports pairs converted file n with lps line n.
        Dim line As Integer = 1
        For Each foundfile As String In My.Computer.FileSystem.GetFiles(
            RTI_Directory & "jpeg-exports\", FileIO.SearchOption.SearchTopLevelOnly, "*.jpg").OrderBy(Function(name) name, StringComparer.OrdinalIgnoreCase)
            file.WriteLine(foundfile & " " & lps_load(line))
            line = line + 1
        Next
        file.Close()

        If txtNotes.Text <> "" Then
            Dim noteswriter As StreamWriter
            noteswriter = New StreamWriter(RTI_Directory & txtObjectID.Text & ".notes.txt")
            noteswriter.Write(txtNotes.Text)
            noteswriter.Close()
        End If
        Beep()
        MsgBox("Converted and saved " & CStr(count) & " *.jpg image files into new directory, and created .lp file.")
        cmdMake_Batch.Enabled = True

    End Sub

    Private Sub RTI_Processor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D
        lblFolderPath.Text = ""
        lbllpsFile.Text = ""
        '***LOAD THE CORRECT DEFAULT LP FILE ****
        'lets read data into array to access through program then close textfile
        If My.Computer.FileSystem.FileExists(App_Path() & "default.lps") = False Then
            MsgBox("No default.lps calibration file found; lps file is needed for processing. Select an lps file; use the menu item to set it as default if desired.")
            OpenLpsFile()
            Initialize()
        Else
            Dim reader As System.IO.StreamReader

            reader = New System.IO.StreamReader((App_Path() & "default.lps"))
            Dim i As Integer = 0
            ' Peek returns -1 at end of stream, so every line, blank ones included, is stored and
            ' counted.
            Do While reader.Peek <> -1
                lps_load(i) = reader.ReadLine
                i = i + 1
            Loop
            reader.Close()
            Dim num_lines As Integer = lps_load(0)
            ' The counter includes the count line itself, so a file whose first line is 36 must
            ' have exactly 37 lines.
            If num_lines <> i - 1 Then
                MsgBox("Number of light position lines in default.lps calibration file does not match first number in file; this needs to be resolved. Exiting program...")
                Application.Exit()
                Exit Sub
            End If

            lbllpsFile.Text = (App_Path() & "default.lps")
            Extract_LP_Components()
            Initialize()
        End If
    End Sub
    ''' <summary>
    ''' Picks the fitter radio button by which executables sit beside the application. If only
    ''' PTMfitter.exe exists, PTMfitter is used and both PTM formats are offered. If only
    ''' ptmfit\ptmfit.exe exists, ptmfit is used and PTM RGB is disabled. If both or neither exist,
    ''' ptmfit is preselected. Setting Checked can raise the CheckedChanged handlers, and these set
    ''' the same checkbox states.
    ''' </summary>
    Private Sub Initialize()
        If My.Computer.FileSystem.FileExists(App_Path() & "ptmfit\ptmfit.exe") = False And My.Computer.FileSystem.FileExists(App_Path() & "PTMfitter.exe") Then
            btnPTMFitter.Enabled = True
            btnPTMFitter.Checked = True
            btnPTMFit.Enabled = False
            btnPTMFit.Checked = False
            chkPTM_LRGB.Enabled = True
            chkPTM_RGB.Enabled = True
        ElseIf My.Computer.FileSystem.FileExists(App_Path() & "ptmfit\ptmfit.exe") = True And My.Computer.FileSystem.FileExists(App_Path() & "PTMfitter.exe") = False Then
            btnPTMFitter.Enabled = False
            btnPTMFitter.Checked = False
            btnPTMFit.Enabled = True
            btnPTMFit.Checked = True
            chkPTM_LRGB.Enabled = True
            chkPTM_RGB.Enabled = False
        Else ' both programs available on computer, or neither
            btnPTMFitter.Enabled = True
            btnPTMFitter.Checked = False
            btnPTMFit.Enabled = True
            btnPTMFit.Checked = True
            chkPTM_LRGB.Enabled = True
            chkPTM_RGB.Enabled = False ' ptmfit doesn't do PTM RGB format
        End If
    End Sub
    Private Sub cmdClear_Notes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear_Notes.Click
        Dim note_flush As Integer = MsgBox("Are you sure you want to clear the note text?", MsgBoxStyle.YesNo)
        If note_flush = vbNo Then Exit Sub
        txtNotes.Text = ""
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Application.Exit()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Callers join this folder directly with file names such as "default.lps", so they rely on it
    ''' ending with a separator.
    ''' </summary>
    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' Turns an .lp file into an .lps file by keeping the count line and dropping the image-name
    ''' column from each position line. The string "null" marks a cancelled dialog.
    ''' </summary>
    Private Sub CreateLpsFromLpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateLpsFromLpToolStripMenuItem.Click
        Dim fileout As String
        Dim filein As String
        Dim i As Integer
        Dim lp_lines(257) As String
        Dim lets_save_the_lps As New SaveFileDialog()
        lets_save_the_lps.InitialDirectory = App_Path()
        lets_save_the_lps.Filter = "lps files (*.lps)|*.lps|All files (*.*)|*.*"
        Dim location As Long
        Dim positions As String

        filein = "null"
        If dlgOpenLP.ShowDialog() = DialogResult.OK Then
            filein = dlgOpenLP.FileName 'this gives the full path name, so much more useful!
        End If
        If filein = "null" Then
            Exit Sub
        End If

        Dim reader As System.IO.StreamReader
        reader = New System.IO.StreamReader(filein)
        Dim line_count As Integer = 0 'this is our input array size
        Do While reader.Peek <> -1
            lp_lines(line_count) = reader.ReadLine
            line_count = line_count + 1
        Loop
        reader.Close()
        ' The count check uses the same rule as lps loading: the lines after the first must number
        ' exactly the value on the first line. If they don't, nothing is saved.
        If line_count - 1 <> CInt(lp_lines(0)) Then
            MsgBox("Number of calibration lines in file " & filein & " does not match first line of lp file; " & lp_lines(0) & " <> " & CStr(line_count - 1) & ". Check the lp file in a text editor for problems.")
        Else
            If lets_save_the_lps.ShowDialog() = DialogResult.OK Then
                fileout = lets_save_the_lps.FileName
                Dim writerlps As System.IO.StreamWriter
                writerlps = New System.IO.StreamWriter(fileout)
                writerlps.WriteLine(lp_lines(0))
                For i = 1 To line_count - 1
                    ' An lp line "name x y z" becomes "x y z" by dropping everything up to the
                    ' first space. For "img_01.jpg 0.5 -0.2 0.84", location is 11 and
                    ' Substring(11) gives "0.5 -0.2 0.84". A line with no space is kept whole.
                    location = InStr(lp_lines(i), " ") 'assume names (first column) has no spaces!
                    positions = lp_lines(i).Substring(location) 'take whatever is after first space
                    writerlps.WriteLine(positions)
                Next i
                writerlps.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Parses each "x y z" line into lp_components. The values must be separated by single spaces.
    ''' For "0.5 -0.2 0.84", InStr gives 4 and Substring(0, 4) is "0.5 ", which CDbl reads as 0.5.
    ''' slice2 is "-0.2 0.84", so location2 is 5, which gives -0.2 and then 0.84.
    ''' </summary>
    Private Sub Extract_LP_Components()
        Dim i As Integer
        Dim num_lines As Integer = lps_load(0)
        For i = 1 To num_lines
            Dim slice As String = lps_load(i)
            Dim location1 As Integer = InStr(lps_load(i), " ")
            lp_components(1, i) = CDbl(lps_load(i).Substring(0, location1))
            Dim slice2 As String = slice.Substring(location1)
            Dim location2 As Integer = InStr(slice2, " ")
            lp_components(2, i) = CDbl(slice2.Substring(0, location2))
            lp_components(3, i) = CDbl(slice2.Substring(location2))
        Next

    End Sub

    ''' <summary>
    ''' Loads any lps file chosen from the menu. The file is first read into check_load, so a count
    ''' mismatch leaves the current lps_load and lp_components untouched. Only a file that passes
    ''' the check is read a second time into lps_load and parsed.
    ''' </summary>
    Private Sub OpenLpsFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenLpsFileToolStripMenuItem.Click
        Dim lets_open_the_lps As New OpenFileDialog()
        lets_open_the_lps.InitialDirectory = App_Path()
        lets_open_the_lps.Filter = "lps files (*.lps)|*.lps|All files (*.*)|*.*"
        Dim filein As String
        Dim num_lines As Integer
        filein = "null"
        Dim i As Integer
        Dim check_load(257) As String
        If lets_open_the_lps.ShowDialog() = DialogResult.OK Then
            filein = lets_open_the_lps.FileName
        End If
        If filein = "null" Then
            Exit Sub
        End If
        Dim reader As System.IO.StreamReader
        reader = New System.IO.StreamReader(filein)
        i = 0
        Do While reader.Peek <> -1
            check_load(i) = reader.ReadLine
            i = i + 1
        Loop
        num_lines = check_load(0)
        If num_lines <> i - 1 Then
            MsgBox("Number of light position lines in default.lps calibration file does not match first number in file; this needs to be resolved. Previous light position data kept.")
            reader.Close()
            Exit Sub
        Else ' birds have flown the coop; it'll all work out fine; share this with the world ...
            reader.Close()
            Dim reader_again As System.IO.StreamReader
            reader_again = New System.IO.StreamReader(filein)
            i = 0
            Do While reader_again.Peek <> -1
                lps_load(i) = reader_again.ReadLine
                i = i + 1
            Loop
            reader_again.Close()
            lbllpsFile.Text = filein ' show the new name
            Extract_LP_Components()
        End If


    End Sub

    ''' <summary>
    ''' Used at startup when default.lps is missing. It reads straight into lps_load, and cancelling
    ''' the dialog or a count mismatch closes the application instead of keeping older data.
    ''' </summary>
    Private Sub OpenLpsFile()
        My.Computer.FileSystem.CurrentDirectory = App_Path()

        Dim filein As String
        filein = "null"
        If dlgLpsload.ShowDialog() = DialogResult.OK Then
            filein = dlgLpsload.FileName
        End If
        If filein = "null" Then
            MsgBox("lps file not loaded successfully; exiting application...")
            Application.Exit()
            Exit Sub
        End If
        Dim reader As System.IO.StreamReader
        reader = New System.IO.StreamReader(filein)
        Dim i As Integer = 0
        Do While reader.Peek <> -1
            lps_load(i) = reader.ReadLine
            i = i + 1
        Loop
        Dim num_lines As Integer = lps_load(0)
        If num_lines <> i - 1 Then
            MsgBox("Number of light position lines in default.lps calibration file does not match first number in file; this needs to be resolved. Exiting application...")
            reader.Close()
            Application.Exit()
        Else ' birds have flown the coop; it'll all work out fine; share this with the world ...
            reader.Close()
            Dim reader_again As System.IO.StreamReader
            reader_again = New System.IO.StreamReader(filein)
            i = 0
            Do While reader_again.Peek <> -1
                lps_load(i) = reader_again.ReadLine
                i = i + 1
            Loop
            reader_again.Close()
            lbllpsFile.Text = filein ' show the new name
            Extract_LP_Components()
        End If
    End Sub

    ''' <summary>
    ''' Reads default.lps over lps_load and parses it again without the count comparison. Lines past
    ''' the new count may remain in the array, but they are never read.
    ''' </summary>
    Private Sub ReloadDefaultLpsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReloadDefaultLpsToolStripMenuItem.Click
        If My.Computer.FileSystem.FileExists(App_Path() & "default.lps") = False Then
            MsgBox("No default.lps calibration file found; use the menu item to save the current lps file as default.")
            Exit Sub
        End If
        Dim reader As System.IO.StreamReader
        reader = New System.IO.StreamReader((App_Path() & "default.lps"))
        Dim i As Integer = 0
        Do While reader.Peek <> -1
            lps_load(i) = reader.ReadLine
            i = i + 1
        Loop
        reader.Close()
        lbllpsFile.Text = (App_Path() & "default.lps") ' load the current label to the menu item
        Extract_LP_Components()

    End Sub

    Private Sub SaveCurrentLpsAsDefaultToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveCurrentLpsAsDefaultToolStripMenuItem.Click
        ' The label holds the path of the loaded lps file, so matching the default path means
        ' default.lps is already the source and rewriting it is skipped.
        If (App_Path() & "default.lps") = lbllpsFile.Text Then
            MsgBox("Default file data is currently loaded into program.")
            Exit Sub
        End If
        ' Lets write our current lps file with data loaded to default.lps file (likely saved from a different source)
        Dim writer As System.IO.StreamWriter
        writer = New System.IO.StreamWriter(App_Path() & "default.lps")
        Dim i As Integer
        Dim a As Integer = lps_load(0)
        For i = 0 To a
            writer.WriteLine(lps_load(i))
        Next
        writer.Close()
        MsgBox("New default lps file written.")

    End Sub

    'option choose for ptmfit/ptmfitter input/output
    Private Sub btnPTMFitter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPTMFitter.CheckedChanged
        ' turn on the fitter version and the PTM options
        chkPTM_LRGB.Enabled = True
        chkPTM_RGB.Enabled = True
    End Sub
    Private Sub btnPTMFit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPTMFit.CheckedChanged
        ' turn on fit version, kill off PTM_RGB option since ptmfit doesn't handel .ptm output
        chkPTM_LRGB.Enabled = True
        chkPTM_RGB.Enabled = False
        ' Unchecking as well as disabling keeps a hidden RGB choice from adding a PTMfitter RGB
        ' line in cmdMake_Batch while ptmfit is selected.
        chkPTM_RGB.Checked = False
    End Sub
    ''' <summary>
    ''' Running the master batch makes sense only when runs are postponed, because only then does
    ''' cmdMake_Batch add lines to it.
    ''' </summary>
    Private Sub chkPostpone_Process_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPostpone_Process.CheckedChanged
        If chkPostpone_Process.Checked = True Then
            btnRun_Master.Enabled = True
        Else
            btnRun_Master.Enabled = False
        End If

    End Sub

    Private Sub btnRun_Master_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun_Master.Click
        If My.Computer.FileSystem.FileExists(Storage_Directory & "master_batch.bat") Then
            ' Shell starts the batch file and returns without waiting, so the form stays usable
            ' while the fitters run.
            Shell(Storage_Directory & "master_batch.bat")
        Else
            MsgBox("Master Batch file does not exist in the storage directory. You need to ""Create PTM/RTI Files"" with ""Postpone processing selected"" to create a Master Batch file.")
        End If
    End Sub

    ''' <summary>
    ''' Writes ObjectID_process.bat in the object folder, with one command for each checked output.
    ''' When processing is postponed, the same commands go to master_batch.bat. The .lp path is
    ''' rebuilt from the current object ID text, so changing the ID after opening images makes this
    ''' check fail.
    ''' </summary>
    Private Sub cmdMake_Batch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMake_Batch.Click
        If My.Computer.FileSystem.FileExists(RTI_Directory & txtObjectID.Text & ".lp") = False Then
            MsgBox("There's currently no valid lp file ready for processing.")
            Exit Sub
        End If
        Dim master_exist As Boolean = False
        If My.Computer.FileSystem.FileExists(Storage_Directory & "master_batch.bat") Then
            master_exist = True
        End If
        If chkPTM_LRGB.Checked = False And chkPTM_RGB.Checked = False And chkHSH_2.Checked = False And chkHSH_3.Checked = False Then
            MsgBox("No output options selected.")
            Exit Sub
        End If
        Dim writer As System.IO.StreamWriter
        writer = New System.IO.StreamWriter(RTI_Directory & txtObjectID.Text & "_process.bat") 'writes a batch file to run the ptmfit and hsh programs
        Dim master_batch As System.IO.StreamWriter
        ' The second argument appends when the master file already exists and creates it
        ' otherwise. The file is opened even when nothing is postponed, which is why it may be
        ' deleted below.
        master_batch = New System.IO.StreamWriter(Storage_Directory & "master_batch.bat", master_exist) ' new file, or continue adding to existing file in directory

        If chkPTM_LRGB.Checked Then
            If btnPTMFitter.Checked = True Then
                writer.WriteLine("""" & App_Path() & "ptmfitter"" -LRGB -i """ & RTI_Directory & txtObjectID.Text & ".lp"" -o """ & RTI_Directory & txtObjectID.Text & "_LRGB.ptm""")
                If chkPostpone_Process.Checked Then
                    master_batch.WriteLine("""" & App_Path() & "ptmfitter"" -LRGB -i """ & RTI_Directory & txtObjectID.Text & ".lp"" -o """ & RTI_Directory & txtObjectID.Text & "_LRGB.ptm""")
                End If
            Else ' ptmfit checked
                ' ptmfit commands first change into the jpeg-exports folder, while ptmfitter and
                ' hshfitter commands run from wherever the batch file starts.
                writer.WriteLine("cd """ & RTI_Directory & "jpeg-exports\""")
                writer.WriteLine("""" & App_Path() & "ptmfit\ptmfit"" -i """ & RTI_Directory & txtObjectID.Text & ".lp"" -o """ & RTI_Directory & txtObjectID.Text & "_LRGB.ptm""")
                If chkPostpone_Process.Checked Then
                    master_batch.WriteLine("cd """ & RTI_Directory & "jpeg-exports\""")
                    master_batch.WriteLine("""" & App_Path() & "ptmfit\ptmfit"" -i """ & RTI_Directory & txtObjectID.Text & ".lp"" -o """ & RTI_Directory & txtObjectID.Text & "_LRGB.ptm""")
                End If

            End If
        End If
        If chkPTM_RGB.Checked Then  ' no reasonable way to do grayscale and rgb in same ptmfitter run, and ptmfit doesn't do RGB version, so dead simple else here
            writer.WriteLine("""" & App_Path() & "ptmfitter"" -RGB -i """ & RTI_Directory & txtObjectID.Text & ".lp"" -o """ & RTI_Directory & txtObjectID.Text & "_RGB.ptm""")
            If chkPostpone_Process.Checked Then
                master_batch.WriteLine("""" & App_Path() & "ptmfitter"" -RGB -i """ & RTI_Directory & txtObjectID.Text & ".lp"" -o """ & RTI_Directory & txtObjectID.Text & "_RGB.ptm""")
            End If
        End If
        If chkHSH_2.Checked Then ' order 2 hsh
            writer.WriteLine("""" & App_Path() & "hshfitter"" """ & RTI_Directory & txtObjectID.Text & ".lp"" 2 """ & RTI_Directory & txtObjectID.Text & "_order_2.rti""")
            If chkPostpone_Process.Checked Then
                master_batch.WriteLine("""" & App_Path() & "hshfitter"" """ & RTI_Directory & txtObjectID.Text & ".lp"" 2 """ & RTI_Directory & txtObjectID.Text & "_order_2.rti""")
            End If
        End If
        If chkHSH_3.Checked Then ' order 3 hsh
            writer.WriteLine("""" & App_Path() & "hshfitter"" """ & RTI_Directory & txtObjectID.Text & ".lp"" 3 """ & RTI_Directory & txtObjectID.Text & "_order_3.rti""")
            If chkPostpone_Process.Checked Then
                master_batch.WriteLine("""" & App_Path() & "hshfitter"" """ & RTI_Directory & txtObjectID.Text & ".lp"" 3 """ & RTI_Directory & txtObjectID.Text & "_order_3.rti""")
            End If
        End If
        ' hshfitter's temp.hsh is removed from each folder these commands touch: the object
        ' folder, jpeg-exports, the source image folder, the storage folder and the application
        ' folder.
        If chkHSH_2.Checked Or chkHSH_3.Checked Then ' if RTI outputs are selected, hshfitter leaves behind their dirty little temp file which I shall speedily delete forever more ...
            writer.WriteLine("del """ & RTI_Directory & "temp.hsh""")
            writer.WriteLine("del """ & RTI_Directory & "jpeg-exports\temp.hsh""")
            writer.WriteLine("del """ & Image_Path & "temp.hsh""")
            writer.WriteLine("del """ & Storage_Directory & "temp.hsh""")
            writer.WriteLine("del """ & App_Path() & "temp.hsh""")
        End If
        writer.Close()
        ' The master file gets the same cleanup, so runs queued one after another don't pick up a
        ' temp file left by an earlier run.
        If chkPostpone_Process.Checked And (chkHSH_2.Checked Or chkHSH_3.Checked) Then ' deleting any stray temp files; don't want to create problems with simultaneous hsh fitting processing
            master_batch.WriteLine("del """ & RTI_Directory & "temp.hsh""")
            master_batch.WriteLine("del """ & Image_Path & "temp.hsh""")
            master_batch.WriteLine("del """ & RTI_Directory & "jpeg-exports\temp.hsh""")
            master_batch.WriteLine("del """ & Storage_Directory & "temp.hsh""")
            master_batch.WriteLine("del """ & App_Path() & "temp.hsh""")
        End If
        master_batch.Close()
        ' When the master file did not exist before and nothing was postponed, opening the writer
        ' created an empty file, and that file is removed here.
        If master_exist = False And chkPostpone_Process.CheckState = Windows.Forms.CheckState.Unchecked Then
            My.Computer.FileSystem.DeleteFile(Storage_Directory & "master_batch.bat")
        End If
        If chkPostpone_Process.Checked = True Then
            If Second_load = 0 Then
                MsgBox("Batch file " & txtObjectID.Text & "_process.bat created; run this file, or the master_batch.bat file to complete processing.")
                Second_load = 1
            End If
            Beep()
        End If
        If chkPostpone_Process.Checked = False Then
            ' The per-object batch starts at once and runs asynchronously, which is why the notice
            ' warns against starting another run before this one finishes.
            Shell(RTI_Directory & txtObjectID.Text & "_process.bat")
            If First_load = 0 Then
                MsgBox("Generating RTI output files (process visible in command window); you can set up another data run while this one is running, but don't start processing until the previous one is done.")
                First_load = 1
            End If
        End If

    End Sub
    'exmaple of quality conversion via JPEG
    'encoder parameters reference: https://msdn.microsoft.com/en-us/library/ms534384(v=vs.85).aspx
    Private Sub VaryQualityLevel(ByVal Image_data As Bitmap, ByVal Save_path As String)

        ' Get the correct ImageCodecInfo object that corresponds to the
        ' image/jpeg encoder
        Dim jgpEncoder As ImageCodecInfo = GetEncoder(ImageFormat.Jpeg)

        ' for the Quality parameter category, specify a value of 100, compression set to none so image is huge
        Dim myEncoder As System.Drawing.Imaging.Encoder = System.Drawing.Imaging.Encoder.Quality

        ' for a set of parameters that controls the save process,
        ' this example has one parameter:
        Dim myEncoderParameters As New EncoderParameters(1)

        ' Save with a "Quality" setting of 100 which is none
        ' compression setting so image will be very large but no artifacts
        Dim myEncoderParameter As New EncoderParameter(myEncoder, 100L)
        myEncoderParameters.Param(0) = myEncoderParameter
        Image_data.Save("C:\test.jpg", jgpEncoder, myEncoderParameters)
    End Sub

    ''' <summary>
    ''' Looks up the codec by comparing each installed decoder's FormatID with the format's Guid,
    ''' and returns Nothing when none matches. JPEG_Conversion passes the result straight to
    ''' Bitmap.Save.
    ''' </summary>
    Private Function GetEncoder(ByVal format As ImageFormat) As ImageCodecInfo
        Dim codecs As ImageCodecInfo() = System.Drawing.Imaging.ImageCodecInfo.GetImageDecoders()
        Dim codec As ImageCodecInfo
        For Each codec In codecs
            If codec.FormatID = format.Guid Then
                Return codec
            End If
        Next codec
        Return Nothing
    End Function

End Class
