Imports System.IO
Imports Xunit
Imports Tests.FormDriver

''' <summary>The File and LP Tools menu items for lps files.</summary>
Public Class LpsMenuTests

    <Fact>
    Public Sub OpenLpsShowsItAndSaveAsDefaultWritesIt()
        Using d = Started("0.5 -0.2 0.84", "0.1 0.2 0.97")
            WriteLps(d.Folder & "other.lps", "0.3 0.3 0.9")
            ' Opening an lps shows its full path in lbllpsFile.
            d.Click(d.Form.OpenLpsFileToolStripMenuItem, Choose(d.Folder & "other.lps"))
            Assert.Equal(d.Folder & "other.lps", d.Form.lbllpsFile.Text)
            d.Click(d.Form.SaveCurrentLpsAsDefaultToolStripMenuItem, Press("OK"))
            Assert.Equal({"New default lps file written."}, d.Messages)
            ' Saving as default overwrites default.lps in the program folder with the loaded count
            ' and positions.
            Assert.Equal({"1", "0.3 0.3 0.9"}, File.ReadAllLines(d.AppPath & "default.lps"))
        End Using
    End Sub

    <Fact>
    Public Sub OpenLpsWithWrongHeaderKeepsPreviousPositions()
        Using d = Started("0.5 -0.2 0.84", "0.1 0.2 0.97")
            WriteLps(d.Folder & "other.lps", "0.3 0.3 0.9")
            ' bad.lps claims 2 positions but lists 1, so its header does not match.
            File.WriteAllLines(d.Folder & "bad.lps", {"2", "0.4 0.4 0.8"})
            d.Click(d.Form.OpenLpsFileToolStripMenuItem, Choose(d.Folder & "other.lps"))
            d.Click(d.Form.OpenLpsFileToolStripMenuItem, Choose(d.Folder & "bad.lps"), Press("OK"))
            Assert.Contains("Previous light position data kept", d.Messages(0))
            ' After the refusal, the label and the positions still come from other.lps, as the
            ' saved default shows.
            Assert.Equal(d.Folder & "other.lps", d.Form.lbllpsFile.Text)
            d.Click(d.Form.SaveCurrentLpsAsDefaultToolStripMenuItem, Press("OK"))
            Assert.Equal({"1", "0.3 0.3 0.9"}, File.ReadAllLines(d.AppPath & "default.lps"))
        End Using
    End Sub

    <Fact>
    Public Sub ReloadDefaultLoadsItAgain()
        Using d = Started("0.5 -0.2 0.84", "0.1 0.2 0.97")
            WriteLps(d.Folder & "other.lps", "0.3 0.3 0.9")
            d.Click(d.Form.OpenLpsFileToolStripMenuItem, Choose(d.Folder & "other.lps"))
            ' Reload shows no box and points the label back to default.lps.
            d.Click(d.Form.ReloadDefaultLpsToolStripMenuItem)
            Assert.Equal(d.AppPath & "default.lps", d.Form.lbllpsFile.Text)
            d.Click(d.Form.SaveCurrentLpsAsDefaultToolStripMenuItem, Press("OK"))
            ' With the default already loaded, saving as default only shows this note.
            Assert.Equal({"Default file data is currently loaded into program."}, d.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub CreateLpsFromLpDropsTheNames()
        Using d = Started("0.5 -0.2 0.84", "0.1 0.2 0.97")
            File.WriteAllLines(d.Folder & "set.lp", {"2", "img_01.jpg 0.5 -0.2 0.84", "img_02.jpg 0.1 0.2 0.97"})
            ' Two file dialogs follow: the lp to read, then the lps to save under.
            d.Click(d.Form.CreateLpsFromLpToolStripMenuItem, Choose(d.Folder & "set.lp"), Choose(d.Folder & "set.lps"))
            ' The count line is kept, and each position loses the image name in front of it.
            Assert.Equal({"2", "0.5 -0.2 0.84", "0.1 0.2 0.97"}, File.ReadAllLines(d.Folder & "set.lps"))
        End Using
    End Sub

    <Fact>
    Public Sub CreateLpsFromLpRefusesWrongHeader()
        Using d = Started("0.5 -0.2 0.84", "0.1 0.2 0.97")
            File.WriteAllLines(d.Folder & "set.lp", {"3", "img_01.jpg 0.5 -0.2 0.84"})
            ' A header of 3 over one line is refused with a box, and no save dialog follows, or
            ' the driver would fail on an unanswered or unexpected dialog.
            d.Click(d.Form.CreateLpsFromLpToolStripMenuItem, Choose(d.Folder & "set.lp"), Press("OK"))
            Assert.Contains("does not match", d.Messages(0))
        End Using
    End Sub
End Class
