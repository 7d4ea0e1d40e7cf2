Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports Xunit
Imports Tests.FormDriver

''' <summary>Select image and process files, with a JPEG set and with a TIF set.</summary>
Public Class ImageSetTests

    <Theory>
    <InlineData(12)>
    <InlineData(120)>
    Public Sub JpegSetIsNumberedInNameOrderAndPairedWithItsLightPositions(count As Integer)
        ' Positions read "0.i -0.i 0.9", so each lp line shows which position it was paired with.
        ' Exported names use two digits below 100 images and three from 100: with 12, image 5
        ' becomes obj_05.jpg, and with 120 it becomes obj_005.jpg.
        Dim positions = Enumerable.Range(1, count).Select(Function(i) $"0.{i} -0.{i} 0.9").ToArray()
        Dim digits = If(count < 100, "00", "000")
        Using d = WithDataFolder(positions)
            Directory.CreateDirectory(d.Folder & "src")
            For i = 1 To count
                ' Each file holds its own number, so every exported copy can be traced back to its
                ' source.
                File.WriteAllText(d.Folder & $"src/shot_{i:000}.jpg", $"image {i}")
            Next
            d.Form.txtNotes.Text = "raking light"
            ' Only the first image is chosen, yet the whole folder of count images is exported, so
            ' the form finds the rest of the set by itself.
            d.Process("obj", d.Folder & "src/shot_001.jpg")

            Dim rti = d.Folder & "store/obj_RTI/"
            Dim lp = File.ReadAllLines(rti & "obj.lp")
            ' The lp holds the count on its first line, then one line per image.
            Assert.Equal(count + 1, lp.Length)
            Assert.Equal(CStr(count), lp(0))
            For i = 1 To count
                ' The exported path is the first space-separated field, which works because the
                ' data folder may not contain spaces. Backslashes are swapped so the path opens on
                ' any OS.
                Dim exported = lp(i).Split(" "c)(0).Replace("\", "/")
                Assert.Equal($"image {i}", File.ReadAllText(exported))
                ' Line i pairs obj_i with the i-th position, which shows that the sorted source
                ' names set both the numbering and the pairing.
                Assert.EndsWith($"obj_{i.ToString(digits)}.jpg {positions(i - 1)}", lp(i))
            Next
            ' The notes box is saved beside the lp as obj.notes.txt.
            Assert.Equal("raking light", File.ReadAllText(rti & "obj.notes.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub RefusesWithoutFolderOrObjectIdOrWithExistingIdOrOtherCount()
        Using d = Started("0.5 -0.2 0.84", "0.1 0.2 0.97")
            ' No data folder was selected yet.
            d.Click(d.Form.cmdOpen_Image, Press("OK"))
            Assert.Contains("didn't correctly select the storage directory", d.Messages(0))
        End Using
        Using d = WithDataFolder({"0.5 -0.2 0.84", "0.1 0.2 0.97"})
            d.Click(d.Form.cmdOpen_Image, Press("OK"))
            Assert.Equal("Please enter an Object ID first.", d.Messages(0))

            ' obj_RTI already exists, so processing under "obj" is refused and the folder is left
            ' empty.
            Directory.CreateDirectory(d.Folder & "store/obj_RTI")
            d.Form.txtObjectID.Text = "obj"
            d.Click(d.Form.cmdOpen_Image, Press("OK"))
            Assert.Contains("already a directory", d.Messages(1))
            Assert.Empty(Directory.GetFileSystemEntries(d.Folder & "store/obj_RTI"))

            Directory.CreateDirectory(d.Folder & "src")
            File.WriteAllText(d.Folder & "src/shot_01.jpg", "image 1")
            ' One image against two light positions is refused before other_RTI is made.
            d.Process("other", d.Folder & "src/shot_01.jpg")
            Assert.Equal("Number of image files in directory does not match number in lps file.", d.Messages(2))
            Assert.False(Directory.Exists(d.Folder & "store/other_RTI"))
        End Using
    End Sub

    <Theory>
    <InlineData(3)>
    <InlineData(120)>
    Public Sub TifSetIsConvertedToJpegsInJpegExports(count As Integer)
        Dim positions = Enumerable.Range(1, count).Select(Function(i) $"0.{i} -0.{i} 0.9").ToArray()
        Dim digits = If(count < 100, "00", "000")
        Using d = WithDataFolder(positions)
            Directory.CreateDirectory(d.Folder & "src")
            For i = 1 To count
                ' Each bitmap is 20+i pixels wide, so the size tells which source an export came
                ' from.
                Using image As New Bitmap(20 + i, 10)
                    image.Save(d.Folder & $"src/shot_{i:000}.tif", ImageFormat.Tiff)
                End Using
            Next
            ' Choosing the first TIF picks up the whole set, as with JPEGs.
            d.Process("obj", d.Folder & "src/shot_001.tif")

            Dim rti = d.Folder & "store/obj_RTI/"
            Dim lp = File.ReadAllLines(rti & "obj.lp")
            Assert.Equal(count + 1, lp.Length)
            For i = 1 To count
                Using exported = Image.FromFile(lp(i).Split(" "c)(0).Replace("\", "/"))
                    ' RawFormat checks that the content was re-encoded as JPEG, not merely renamed
                    ' to .jpg.
                    Assert.Equal(ImageFormat.Jpeg, exported.RawFormat)
                    Assert.Equal(New Size(20 + i, 10), exported.Size)
                End Using
                Assert.EndsWith($"obj_{i.ToString(digits)}.jpg {positions(i - 1)}", lp(i))
            Next
        End Using
    End Sub
End Class
