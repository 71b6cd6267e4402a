Imports System.Diagnostics

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test opens its own frmMain, and Run answers dialogs by scanning all of
''' Application.OpenForms, so the assembly attribute above keeps tests from running side by side.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Sub OpensWithItsResourcesAndSha1Picked()
        Using f = Shown()
            Assert.NotNull(f.PictureBox1.Image)
            Assert.NotNull(f.Icon)
            Assert.Equal({"SHA1", "SHA256", "MD5 & SHA1", "MD5"}, f.cmbSigMethod.Items.Cast(Of String)())
            ' SHA1 is both the first item and the method already set when the window opens.
            Assert.Equal("SHA1", f.strSigMethod)
        End Using
    End Sub

    <Fact>
    Sub AboutNamesTheProgramAndOkClosesIt()
        Using f = Shown()
            Dim named As String = Nothing
            Dim seen = Run(Sub() f.MenuItem2.PerformClick(),
                           Sub(dlg)
                               named = dlg.Controls.OfType(Of Label)().First().Text
                               Press("OK")(dlg)
                           End Sub)
            Assert.Equal({"About"}, seen)
            ' The About label must show the main window's title, and OK must leave no frmAbout
            ' open.
            Assert.Equal(f.Text, named)
            Assert.Empty(Application.OpenForms.OfType(Of EaGLeCheck2.frmAbout)())
        End Using
    End Sub

    <Fact>
    Sub HelpFileLiesBesideTheExeAndListsItsPage()
        ' CodeBase is a URI, so LocalPath turns it into a file path for the folder the exe sits
        ' in.
        Dim chm As String = Path.Combine(Path.GetDirectoryName(New Uri(GetType(EaGLeCheck2.frmMain).Assembly.CodeBase).LocalPath), "EaGLeCheckHelp.chm")
        ' Tree with no files returns a fresh temp path and creates no folder.
        Dim outDir As String = Tree()
        Assert.True(File.Exists(chm), chm)
        ' WaitForExit makes sure the extracted contents file and page exist before they are read.
        Process.Start(New ProcessStartInfo("extract_chmLib", """" & chm & """ """ & outDir & """") With {.UseShellExecute = False}).WaitForExit()
        Assert.Contains("<param name=""Local"" value=""EaGLeCheckHelp.html"">", File.ReadAllText(Path.Combine(outDir, "EaGLeCheckHelp.hhc")))
        Assert.Contains("DB Compare...", File.ReadAllText(Path.Combine(outDir, "EaGLeCheckHelp.html")))
    End Sub
End Class
