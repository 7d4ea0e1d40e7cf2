Imports System.IO
Imports Xunit
Imports Tests.FormDriver

''' <summary>Create PTM/RTI Files, at once or through the master batch.</summary>
Public Class BatchTests

    ''' <summary>
    ''' Starts the form with two light positions and the data folder "store", then gives each id a
    ''' folder of two images and processes it under that id, so the image count matches the lps
    ''' count and store/&lt;id&gt;_RTI gets an lp file ready for a batch.
    ''' </summary>
    Private Shared Function WithImageSet(ids() As String) As FormDriver
        Dim d = WithDataFolder({"0.5 -0.2 0.84", "0.1 0.2 0.97"})
        For Each id In ids
            Directory.CreateDirectory(d.Folder & id)
            File.WriteAllText(d.Folder & id & "/shot_1.jpg", "image 1")
            File.WriteAllText(d.Folder & id & "/shot_2.jpg", "image 2")
            d.Process(id, d.Folder & id & "/shot_1.jpg")
        Next
        Return d
    End Function

    <Fact>
    Public Sub CreateRunsTheBatchAndTheFittersWriteEachTickedOutput()
        Using d = WithImageSet({"obj"})
            ' PlaceFitters copies the program's hshfitter.exe under each name, and choosing
            ' PTMfitter enables the RGB option, so this click must come before chkPTM_RGB is
            ' ticked.
            d.PlaceFitters("PTMfitter.exe", "hshfitter.exe")
            d.Form.btnPTMFitter.PerformClick()
            For Each output In {d.Form.chkPTM_LRGB, d.Form.chkPTM_RGB, d.Form.chkHSH_2, d.Form.chkHSH_3}
                output.Checked = True
            Next
            d.Click(d.Form.cmdMake_Batch, Press("OK"))

            Dim rti = d.Folder & "store/obj_RTI/"
            ' The object's batch is written at once, but the fitters run after Make Batch returns,
            ' so each output is polled with WaitFor, up to 30 seconds each, and should mention the
            ' set's 2 images.
            Assert.Equal(9, File.ReadAllLines(rti & "obj_process.bat").Length)
            For Each output In {"obj_LRGB.ptm", "obj_RGB.ptm", "obj_order_2.rti", "obj_order_3.rti"}
                Assert.Contains("from 2 images", WaitFor(rti & output))
            Next
            ' Without Postpone, Make Batch writes no master batch.
            Assert.False(File.Exists(d.Folder & "store/master_batch.bat"))
        End Using
    End Sub

    <Fact>
    Public Sub PostponedObjectsGoIntoTheMasterBatchThatRunMasterRuns()
        Using d = WithImageSet({"one"})
            d.PlaceFitters("ptmfit/ptmfit.exe", "hshfitter.exe")
            ' Run Master stays disabled until Postpone is ticked.
            Assert.False(d.Form.btnRun_Master.Enabled)
            d.Form.chkPostpone_Process.Checked = True
            Assert.True(d.Form.btnRun_Master.Enabled)
            d.Form.chkPTM_LRGB.Checked = True
            d.Form.chkHSH_2.Checked = True
            d.Click(d.Form.cmdMake_Batch, Press("OK"))
            ' The second object reuses the first folder's two images, and its Make Batch is given
            ' no replies because postponing shows no message box here.
            d.Process("two", d.Folder & "one/shot_1.jpg")
            d.Click(d.Form.cmdMake_Batch)

            Dim master = File.ReadAllText(d.Folder & "store/master_batch.bat")
            Assert.Contains("one.lp", master)
            Assert.Contains("two.lp", master)
            ' Postponed objects are only listed in master_batch.bat, so nothing is fitted until
            ' Run Master.
            Assert.False(File.Exists(d.Folder & "store/one_RTI/one_LRGB.ptm"))
            d.Click(d.Form.btnRun_Master)
            For Each output In {"one_RTI/one_LRGB.ptm", "one_RTI/one_order_2.rti", "two_RTI/two_LRGB.ptm", "two_RTI/two_order_2.rti"}
                Assert.Contains("from 2 images", WaitFor(d.Folder & "store/" & output))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub RefusesWithoutLpOrOutputOrMasterBatch()
        ' No image set was processed, so there is no lp for Make Batch to use.
        Using d = WithDataFolder({"0.5 -0.2 0.84"})
            d.Form.txtObjectID.Text = "obj"
            d.Form.chkHSH_2.Checked = True
            d.Click(d.Form.cmdMake_Batch, Press("OK"))
            Assert.Equal("There's currently no valid lp file ready for processing.", d.Messages(0))
            d.Form.chkPostpone_Process.Checked = True
            ' Postpone is ticked only to enable Run Master, which then finds no master_batch.bat
            ' in the data folder.
            d.Click(d.Form.btnRun_Master, Press("OK"))
            Assert.StartsWith("Master Batch file does not exist", d.Messages(1))
        End Using
        Using d = WithImageSet({"obj"})
            ' The set is processed, but no output is ticked; Messages(0) here is the box shown by
            ' processing.
            d.Click(d.Form.cmdMake_Batch, Press("OK"))
            Assert.Equal("No output options selected.", d.Messages(1))
            Assert.False(File.Exists(d.Folder & "store/obj_RTI/obj_process.bat"))
        End Using
    End Sub
End Class
