Imports System.IO
Imports Xunit
Imports Tests.FormDriver

''' <summary>Start, with and without default.lps in the program folder.</summary>
Public Class StartTests

    <Fact>
    Public Sub LoadsDefaultLpsAndPicksPtmfitWhenNoFitterIsPresent()
        Using d = Started("0.5 -0.2 0.84", "0.1 0.2 0.97")
            Assert.Equal(d.AppPath & "default.lps", d.Form.lbllpsFile.Text)
            ' With no fitter in the program folder, ptmfit is chosen and the RGB option stays
            ' disabled, yet the PTMfitter option can still be picked.
            Assert.True(d.Form.btnPTMFit.Checked)
            Assert.True(d.Form.btnPTMFitter.Enabled)
            Assert.False(d.Form.chkPTM_RGB.Enabled)
        End Using
    End Sub

    ''' <summary>Initialize: the fitter options follow the fitter programs in the program folder.</summary>
    <Theory>
    <InlineData("PTMfitter.exe", True, False, True)>
    <InlineData("ptmfit/ptmfit.exe", False, True, False)>
    <InlineData("PTMfitter.exe ptmfit/ptmfit.exe", True, True, False)>
    Public Sub PicksFitterOptionsByFittersPresent(fitters As String, fitterEnabled As Boolean, fitEnabled As Boolean, rgbEnabled As Boolean)
        ' A plain driver is used so the fitters are in place before Show runs the Load handler.
        Using d As New FormDriver
            WriteLps(d.AppPath & "default.lps", "0.5 -0.2 0.84")
            d.PlaceFitters(fitters.Split(" "c))
            d.Start()
            Assert.Equal(fitterEnabled, d.Form.btnPTMFitter.Enabled)
            Assert.Equal(fitEnabled, d.Form.btnPTMFit.Enabled)
            ' PTMfitter is chosen only when ptmfit is unavailable, so with both present ptmfit
            ' wins and RGB stays disabled.
            Assert.Equal(Not fitEnabled, d.Form.btnPTMFitter.Checked)
            Assert.Equal(fitEnabled, d.Form.btnPTMFit.Checked)
            Assert.Equal(rgbEnabled, d.Form.chkPTM_RGB.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub HeaderThatDoesNotMatchExits()
        Using d As New FormDriver
            ' The header says 3, but only two positions follow.
            File.WriteAllLines(d.AppPath & "default.lps", {"3", "0.5 -0.2 0.84", "0.1 0.2 0.97"})
            d.Start(Press("OK"))
            Assert.Contains("does not match", d.Messages(0))
            ' A mismatched default.lps ends the program after its message.
            Assert.False(d.Form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub WithoutDefaultAsksForLpsFileAndExitsOnCancel()
        Using d As New FormDriver
            ' default.lps can remain in the shared program folder from an earlier test, since the
            ' driver deletes only the fitters it placed.
            File.Delete(d.AppPath & "default.lps")
            WriteLps(d.Folder & "chosen.lps", "0.5 -0.2 0.84")
            ' First the missing-default box is answered, then the open dialog picks the file that
            ' gets loaded.
            d.Start(Press("OK"), Choose(d.Folder & "chosen.lps"))
            Assert.StartsWith("No default.lps", d.Messages(0))
            Assert.Equal(d.Folder & "chosen.lps", d.Form.lbllpsFile.Text)
        End Using
        Using d As New FormDriver
            ' Cancelling the open dialog leads to a second box, after which the form closes.
            d.Start(Press("OK"), Press("Cancel"), Press("OK"))
            Assert.StartsWith("lps file not loaded", d.Messages(1))
            Assert.False(d.Form.Visible)
        End Using
    End Sub
End Class
