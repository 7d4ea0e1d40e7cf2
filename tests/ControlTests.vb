Imports System.IO
Imports Xunit
Imports Tests.FormDriver

''' <summary>The data folder, the fitter options, the notes and Exit.</summary>
Public Class ControlTests

    <Fact>
    Public Sub SelectDataFolderShowsItWithTrailingSeparator()
        Using d = WithDataFolder({"0.5 -0.2 0.84"})
            ' The folder is shown with a backslash added after it, even though the driver's own
            ' paths end in "/".
            Assert.Equal(d.Folder & "store\", d.Form.lblFolderPath.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FolderWithSpaceIsRefusedAndAskedAgain()
        Using d = Started("0.5 -0.2 0.84")
            Directory.CreateDirectory(d.Folder & "my store")
            Directory.CreateDirectory(d.Folder & "store")
            ' Replies come in order: OK in the folder dialog, OK on the "No spaces allowed" box,
            ' then the dialog opened again, whose reply switches to "store" before accepting.
            d.SelectDataFolder("my store", Press("OK"),
                               Sub(dialog)
                                   d.Form.dlgDataFolder.SelectedPath = d.Folder & "store"
                                   Press("OK")(dialog)
                               End Sub)
            ' Only message boxes are recorded, so the folder dialogs add nothing to Messages.
            Assert.Equal({"No spaces allowed"}, d.Messages)
            Assert.Equal(d.Folder & "store\", d.Form.lblFolderPath.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ExistingMasterBatchIsKeptOnNoAndDeletedOnYes()
        Using d = Started("0.5 -0.2 0.84")
            Directory.CreateDirectory(d.Folder & "store")
            File.WriteAllText(d.Folder & "store/master_batch.bat", "rem")
            ' With master_batch.bat already in the chosen folder, selecting it asks whether to
            ' delete it: No keeps the file and Yes removes it, one box per selection.
            d.SelectDataFolder("store", Press("No"))
            Assert.True(File.Exists(d.Folder & "store/master_batch.bat"))
            d.SelectDataFolder("store", Press("Yes"))
            Assert.False(File.Exists(d.Folder & "store/master_batch.bat"))
            Assert.Equal(2, d.Messages.Count)
        End Using
    End Sub

    <Fact>
    Public Sub PtmFitterEnablesRgbAndPtmFitUnticksIt()
        Using d = Started("0.5 -0.2 0.84")
            d.Form.btnPTMFitter.PerformClick()
            Assert.True(d.Form.chkPTM_RGB.Enabled)
            d.Form.chkPTM_RGB.Checked = True
            ' Choosing ptmfit both disables and unticks the RGB option, so no RGB output can be
            ' left ticked.
            d.Form.btnPTMFit.PerformClick()
            Assert.False(d.Form.chkPTM_RGB.Enabled)
            Assert.False(d.Form.chkPTM_RGB.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub ClearNotesKeepsThemOnNoAndClearsOnYes()
        Using d = Started("0.5 -0.2 0.84")
            d.Form.txtNotes.Text = "shot on the copy stand"
            ' Clear Notes asks first, and only Yes empties the notes.
            d.Click(d.Form.cmdClear_Notes, Press("No"))
            Assert.Equal("shot on the copy stand", d.Form.txtNotes.Text)
            d.Click(d.Form.cmdClear_Notes, Press("Yes"))
            Assert.Equal("", d.Form.txtNotes.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ExitByButtonAndByMenuClosesTheForm()
        Using d = Started("0.5 -0.2 0.84")
            d.Click(d.Form.cmdExit)
            Assert.False(d.Form.Visible)
        End Using
        ' Each exit closes its form, so the menu item needs a fresh driver.
        Using d = Started("0.5 -0.2 0.84")
            d.Click(d.Form.ExitToolStripMenuItem)
            Assert.False(d.Form.Visible)
        End Using
    End Sub
End Class
