Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports Xunit
Imports Tests.FormDriver

''' <summary>Jobs 3 and 4: Select image and process files, with a JPEG set and with a TIF set.</summary>
Public Class ImageSetTests

    <Fact>
    Public Sub JpegSetIsNumberedInNameOrderAndPairedWithItsLightPositions()
        Dim positions = Enumerable.Range(1, 12).Select(Function(i) $"0.{i} -0.{i} 0.9").ToArray()
        Using d = WithDataFolder(positions)
            Directory.CreateDirectory(d.Folder & "src")
            For i = 1 To 12
                File.WriteAllText(d.Folder & $"src/shot_{i:00}.jpg", $"image {i}")
            Next
            d.Form.txtNotes.Text = "raking light, 12 shots"
            d.Process("obj", d.Folder & "src/shot_01.jpg")

            Dim rti = d.Folder & "store/obj_RTI/"
            Dim lp = File.ReadAllLines(rti & "obj.lp")
            Assert.Equal(13, lp.Length)
            Assert.Equal("12", lp(0))
            For i = 1 To 12
                Assert.Equal($"image {i}", File.ReadAllText(rti & $"jpeg-exports/obj_{i:00}.jpg"))
                Assert.EndsWith($"obj_{i:00}.jpg {positions(i - 1)}", lp(i))
            Next
            Assert.Equal("raking light, 12 shots", File.ReadAllText(rti & "obj.notes.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub RefusesWithoutFolderOrObjectIdOrWithExistingIdOrOtherCount()
        Using d = Started("0.5 -0.2 0.84", "0.1 0.2 0.97")
            d.Click(d.Form.cmdOpen_Image, Press("OK"))
            Assert.Contains("didn't correctly select the storage directory", d.Messages(0))
        End Using
        Using d = WithDataFolder({"0.5 -0.2 0.84", "0.1 0.2 0.97"})
            d.Click(d.Form.cmdOpen_Image, Press("OK"))
            Assert.Equal("Please enter an Object ID first.", d.Messages(0))

            Directory.CreateDirectory(d.Folder & "store/obj_RTI")
            d.Form.txtObjectID.Text = "obj"
            d.Click(d.Form.cmdOpen_Image, Press("OK"))
            Assert.Contains("already a directory", d.Messages(1))
            Assert.Empty(Directory.GetFileSystemEntries(d.Folder & "store/obj_RTI"))

            Directory.CreateDirectory(d.Folder & "src")
            File.WriteAllText(d.Folder & "src/shot_01.jpg", "image 1")
            d.Process("other", d.Folder & "src/shot_01.jpg")
            Assert.Equal("Number of image files in directory does not match number in lps file.", d.Messages(2))
            Assert.False(Directory.Exists(d.Folder & "store/other_RTI"))
        End Using
    End Sub

    <Fact>
    Public Sub TifSetIsConvertedToJpegsInJpegExports()
        Dim positions = {"0.5 -0.2 0.84", "0.1 0.2 0.97", "-0.3 0.4 0.86"}
        Using d = WithDataFolder(positions)
            Directory.CreateDirectory(d.Folder & "src")
            For i = 1 To 3
                Using image As New Bitmap(20 + i, 10)
                    image.Save(d.Folder & $"src/shot_{i}.tif", ImageFormat.Tiff)
                End Using
            Next
            d.Process("obj", d.Folder & "src/shot_1.tif")

            Dim rti = d.Folder & "store/obj_RTI/"
            Dim lp = File.ReadAllLines(rti & "obj.lp")
            Assert.Equal(4, lp.Length)
            For i = 1 To 3
                Using exported = Image.FromFile(rti & $"jpeg-exports/obj_0{i}.jpg")
                    Assert.Equal(ImageFormat.Jpeg, exported.RawFormat)
                    Assert.Equal(New Size(20 + i, 10), exported.Size)
                End Using
                Assert.EndsWith($"obj_0{i}.jpg {positions(i - 1)}", lp(i))
            Next
        End Using
    End Sub
End Class
