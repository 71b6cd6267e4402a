'Expected signatures are those md5sum, sha1sum and sha256sum give for the files' contents
Public Class SignatureTests
    ''' <summary>
    ''' The hashes are compared as uppercase hex, the way the rows and the export show them.
    ''' </summary>
    Const Md5Alpha As String = "2C1743A391305FBF367DF8E4F069F9F9"
    Const Sha1Alpha As String = "BE76331B95DFC399CD776D2FC68021E0DB03CC4F"
    Const Sha1Beta As String = "A295E0BDDE1938D1FBFD343E5A3E569E868E1465"
    Const Sha1Gamma As String = "FF70F4C33DE2200B76651BBE1E54AA55FCD77447"

    ''' <summary>
    ''' c.txt sits in a subfolder, so the tests that take a whole folder show whether subfolders are
    ''' walked.
    ''' </summary>
    Private Function Sample() As String
        Return Tree("a.txt", "alpha", "b.dat", "beta", Path.Combine("sub", "c.txt"), "gamma")
    End Function

    <Fact>
    Sub FileSigsSignsEachPickedFileWithTheChosenMethod()
        Dim dir = Sample()
        Using f = Shown()
            f.cmbSigMethod.Text = "MD5 & SHA1"
            Run(Sub() f.btnRunSigs.PerformClick(), Pick(Path.Combine(dir, "a.txt"), Path.Combine(dir, "b.dat")))
            ' MD5 & SHA1 gives two rows per file, four in all, and they are sorted here so that
            ' their order is not part of the test.
            Assert.Equal({"a.txt MD5 " & Md5Alpha, "a.txt SHA1 " & Sha1Alpha, "b.dat MD5 987BCAB01B929EB2C07877B224215C92", "b.dat SHA1 " & Sha1Beta}, Rows(f).OrderBy(Function(r) r))
            'a cancel signs nothing, and a file that can't be read is told of
            Run(Sub() f.btnRunSigs.PerformClick(), Press("Cancel"))
            Assert.Equal(4, Rows(f).Count)
            Using Locked(dir, "b.dat")
                ' A locked file is reported by an Error dialog after the picker closes.
                Assert.Equal({"Select files to signature", "Error"}, Run(Sub() f.btnRunSigs.PerformClick(), Pick(Path.Combine(dir, "b.dat")), Press("OK")))
            End Using
        End Using
    End Sub

    <Fact>
    Sub DroppedFilesAndFoldersAreListedByName()
        Dim dir = Sample()
        Using f = Shown()
            f.cmbSigMethod.Text = "SHA256"
            Raise(f, "lstSigs_DragDrop", Dropped(Path.Combine(dir, "a.txt"), Path.Combine(dir, "b.dat")))
            ' Rows carry the file name alone, without its folder.
            Assert.Equal({"a.txt SHA256 8ED3F6AD685B959EAD7022518E1AF76CD816F8E8EC7CCDDA1ED4018E8F2223F8", "b.dat SHA256 F44E64E75F3948E9F73F8DFA94721C4CE8CBB4F265C4790C702B2D41CFBF2753"}, Rows(f))
            f.lstSigs.Items.Clear()
            f.cmbSigMethod.Text = "SHA1"
            ' A folder dropped on the grid outside DB Compare mode is listed in the signature list
            ' as well, and c.txt shows the subfolder is included.
            Raise(f, "DataGrid1_DragDrop", Dropped(dir))
            Assert.Equal({"a.txt SHA1 " & Sha1Alpha, "b.dat SHA1 " & Sha1Beta, "c.txt SHA1 " & Sha1Gamma}, Rows(f))
            f.lstSigs.Items.Clear()
            ' A file and its own folder dropped together open no dialog and give b.dat twice, so
            ' duplicates are kept; the expected order has a.txt first even though b.dat was
            ' dropped first.
            Assert.Empty(Run(Sub() Raise(f, "lstSigs_DragDrop", Dropped(Path.Combine(dir, "b.dat"), dir))))
            Assert.Equal({"a.txt SHA1 " & Sha1Alpha, "b.dat SHA1 " & Sha1Beta, "b.dat SHA1 " & Sha1Beta, "c.txt SHA1 " & Sha1Gamma}, Rows(f))
            Using Locked(dir, "b.dat")
                Assert.Equal({"Error"}, Run(Sub() Raise(f, "lstSigs_DragDrop", Dropped(Path.Combine(dir, "b.dat"))), Press("OK")))
            End Using
        End Using
    End Sub

    <Fact>
    Sub AFolderOver100MBAsksFirstAndNoStopsIt()
        Dim dir = Sample()
        Using big As New FileStream(Path.Combine(dir, "big.bin"), FileMode.Create)
            ' 104857601 bytes is 100 × 1,048,576 plus one, just past 100 MB, so the folder holding
            ' this file brings the Warning.
            big.SetLength(104857601)
        End Using
        Using f = Shown()
            ' Answering No signs none of the folder's files, the small ones included.
            Assert.Equal({"Warning"}, Run(Sub() Raise(f, "lstSigs_DragDrop", Dropped(dir)), Press("No")))
            Assert.Empty(Rows(f))
        End Using
    End Sub

    <Fact>
    Sub AllFilesUnderAStartingDirectory()
        Dim dir = Sample()
        Using f = Shown()
            f.cmbSigMethod.Text = "MD5"
            ' Setting SelectedPath beforehand lets Press("OK") choose dir in the folder browser.
            f.FolderBrowserDialog1.SelectedPath = dir
            ' Single: the folder browser is the only dialog a successful run opens.
            Assert.Single(Run(Sub() f.MenuItem8.PerformClick(), Press("OK")))
            Assert.Equal({"a.txt MD5 " & Md5Alpha, "b.dat MD5 987BCAB01B929EB2C07877B224215C92", "c.txt MD5 05B048D7242CB7B8B57CFA3B1D65ECEA"}, Rows(f))
            Run(Sub() f.MenuItem8.PerformClick(), Press("Cancel"))
            Assert.Equal(3, Rows(f).Count)
            Using Locked(dir, "b.dat")
                ' Index 1: after the folder browser, the locked b.dat brings an Error dialog.
                Assert.Equal("Error", Run(Sub() f.MenuItem8.PerformClick(), Press("OK"), Press("OK"))(1))
            End Using
        End Using
    End Sub

    <Fact>
    Sub AllFilesOfASpecificTypeKeepsOnlyThatType()
        Dim dir = Sample()
        Using f = Shown()
            f.FolderBrowserDialog1.SelectedPath = dir
            ' A type given with its leading dot works, and with the method left at its default,
            ' SHA1, only the two .txt files are signed, the one in sub included.
            Run(Sub() f.MenuItem14.PerformClick(), Enter(".txt"), Press("OK"))
            Assert.Equal({"a.txt SHA1 " & Sha1Alpha, "c.txt SHA1 " & Sha1Gamma}, Rows(f))
        End Using
    End Sub

    <Fact>
    Sub SingleDirectorySignatureGivesOneRowForTheFolder()
        Dim dir = Sample()
        Using f = Shown()
            f.FolderBrowserDialog1.SelectedPath = dir
            ' The single row is named by the folder's full path, not by a file name.
            Run(Sub() f.MenuItem9.PerformClick(), Press("OK"))
            'sha1sum of the files' SHA1 signatures, sorted and joined
            Assert.Equal({dir & " SHA1 0ABB1024F497326B9CBE468D5AAF25CE1C9400F1"}, Rows(f))
            Run(Sub() f.MenuItem9.PerformClick(), Press("Cancel"))
            Assert.Single(Rows(f))
            Using Locked(dir, "b.dat")
                Assert.Equal("Error", Run(Sub() f.MenuItem9.PerformClick(), Press("OK"), Press("OK"))(1))
            End Using
        End Using
    End Sub

    <Fact>
    Sub ExportWritesEachSignatureAndWarnsOfNamesAlreadyThere()
        Dim dir = Sample()
        Dim export As String = Path.Combine(dir, "export.txt")
        Using f = Shown()
            ' Picking the export file brings a Reminder, answered OK, before export is on.
            Assert.Equal({"Select a location to save export file", "Reminder"}, Run(Sub() f.MenuItem3.PerformClick(), Pick(export), Press("OK")))
            Assert.Equal({"Select files to signature"}, Run(Sub() f.btnRunSigs.PerformClick(), Pick(Path.Combine(dir, "a.txt"))))
            ' Each signed file becomes one quoted CSV line: the name, the method, the value "4" as
            ' asserted here, and the signature.
            Assert.Equal({"""a.txt"",""SHA1"",""4"",""" & Sha1Alpha & """"}, File.ReadAllLines(export))
            Dim seen = Run(Sub() f.btnRunSigs.PerformClick(), Pick(Path.Combine(dir, "a.txt")), Press("Cancel"))
            ' Signing a name the export file already holds brings an Alert as the second dialog,
            ' and Cancel keeps the repeat out, so the file still has one line.
            Assert.Equal("Alert", seen(1))
            Assert.Single(File.ReadAllLines(export))
            'turned off, then on again and cancelled, it exports nothing
            f.MenuItem3.PerformClick()
            ' The first click turns export off with no dialog, and cancelling the save dialog on
            ' the next click reports Transaction Not Completed and leaves boolFileExp False.
            Assert.Equal({"Select a location to save export file", "Transaction Not Completed"}, Run(Sub() f.MenuItem3.PerformClick(), Press("Cancel"), Press("OK")))
            Assert.False(f.boolFileExp)
        End Using
    End Sub

    <Fact>
    Sub ClearEmptiesTheList()
        Dim dir = Sample()
        Using f = Shown()
            Raise(f, "lstSigs_DragDrop", Dropped(dir))
            f.btnClear.PerformClick()
            Assert.Empty(Rows(f))
        End Using
    End Sub

    <Fact>
    Sub ExitAndCloseEndTheProgram()
        ' Not wrapped in Using, since both ways of ending dispose the window themselves.
        Dim f = Shown()
        f.MenuItem6.PerformClick()
        Assert.True(f.IsDisposed)
        f = Shown()
        f.btnClose.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub
End Class
