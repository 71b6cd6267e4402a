'Reference files are made as the program's own EncryptFile makes them, with the key and IV
'that the DB Compare handler holds
Public Class DbCompareTests
    Const Key As String = "Kp%d*4fJI94$(#@!jFEij49&*%&+1Qak"
    Const IV As String = "q*kd8^**^%dkKKE("

    'A first table, then Component/Signature/Category rows (SHA1 of alpha, beta and gamma), and the files to drop
    Private Function Reference(ByVal dir As String) As String
        ' The d.txt and e.txt rows have no file in Sample's drop folder, and no result row comes
        ' from them: the first test's drop gives six rows, one per dropped file, not one per
        ' reference row as well.
        Dim xml As String = Path.Combine(dir, "ref.xml")
        File.WriteAllText(xml, "<Reference><Info><Name>Test</Name></Info>" &
            "<File><Component>a.txt</Component><Signature>BE76331B95DFC399CD776D2FC68021E0DB03CC4F</Signature><Category>Security</Category></File>" &
            "<File><Component>b.txt</Component><Signature>A295E0BDDE1938D1FBFD343E5A3E569E868E1465</Signature><Category>Security</Category></File>" &
            "<File><Component>c.dat</Component><Signature>FF70F4C33DE2200B76651BBE1E54AA55FCD77447</Signature><Category>FRS</Category></File>" &
            "<File><Component>d.txt</Component><Signature>0000</Signature><Category>FRS</Category></File>" &
            "<File><Component>e.txt</Component><Signature>0001</Signature><Category>FRS</Category></File></Reference>")
        Return xml
    End Function

    Private Function Sample() As String
        ' Against Reference, a.txt matches both name and signature, copy.txt holds b.txt's content
        ' under another name, c.dat keeps its name with new content, and new.txt matches neither,
        ' which gives the four Match values the first test expects.
        Return Tree(Path.Combine("drop", "a.txt"), "alpha", Path.Combine("drop", "copy.txt"), "beta", Path.Combine("drop", "c.dat"), "changed", Path.Combine("drop", "new.txt"), "other")
    End Function

    ''' <summary>
    ''' Makes the .EGL beside the XML with the form's own EncryptFile, so the tests carry no
    ''' encryption code of their own.
    ''' </summary>
    Private Function Encrypted(ByVal f As EaGLeCheck2.frmMain, ByVal xml As String) As String
        Dim egl As String = Path.ChangeExtension(xml, ".EGL")
        f.EncryptFile(xml, egl, Key, IV)
        Return egl
    End Function

    Private Function Results(ByVal f As EaGLeCheck2.frmMain) As List(Of String)
        ' Reads the grid's bound DataView row by row as "Component Category Match", so the rows
        ' compare in the order the view holds them.
        Return CType(f.DataGrid1.DataSource, DataView).Cast(Of DataRowView)().Select(Function(r) CStr(r("Component") & " " & r("Category") & " " & r("Match"))).ToList()
    End Function

    <Fact>
    Sub DroppedFilesAreComparedWithTheReference()
        Dim dir = Sample()
        Dim export As String = Path.Combine(dir, "export.xml")
        Using f = Shown()
            ' Export is turned on first, with its Reminder answered OK, so that the drop below
            ' writes its results to export.xml.
            Run(Sub() f.MenuItem3.PerformClick(), Pick(export), Press("OK"))
            Run(Sub() f.MenuItem1.PerformClick(), Pick(Encrypted(f, Reference(dir))))
            'more files than the reference has rows
            File.WriteAllText(Path.Combine(dir, "drop", "x.txt"), "x")
            File.WriteAllText(Path.Combine(dir, "drop", "y.txt"), "y")
            ' An empty list means the drop opened no dialog at all, even with six files against
            ' five reference rows.
            Assert.Empty(Run(Sub() Raise(f, "DataGrid1_DragDrop", Dropped(Path.Combine(dir, "drop")))))
            ' A file matched by signature takes the Category of the reference row it matched
            ' (copy.txt gets Security from b.txt), and a file matching nothing gets Unknown.
            Dim expected = {"c.dat FRS Found-No Sig Match", "copy.txt Security Match-FileName Diff", "new.txt Unknown Not Found", "x.txt Unknown Not Found", "y.txt Unknown Not Found", "a.txt Security OK"}
            Assert.Equal(expected, Results(f))
            Dim written As New DataSet
            written.ReadXml(export)
            ' One MatchList row is written for each grid row, six in all.
            Assert.Equal(6, written.Tables("MatchList").Rows.Count)
            Using Locked(Path.Combine(dir, "drop"), "x.txt")
                ' Dropping a locked file brings a single Error dialog, and the check below shows
                ' the progress bar hidden again afterwards.
                Assert.Equal({"Error"}, Run(Sub() Raise(f, "DataGrid1_DragDrop", Dropped(Path.Combine(dir, "drop", "x.txt"))), Press("OK")))
            End Using
            Assert.False(f.ProgressBar1.Visible)
            f.cmbClearDataGrid.PerformClick()
            Assert.Null(f.DataGrid1.DataSource)
        End Using
    End Sub

    <Fact>
    Sub TheTypeFilterKeepsOnlyThatTypeUntilRemoved()
        Dim dir = Sample()
        Using f = Shown()
            Run(Sub() f.MenuItem1.PerformClick(), Pick(Encrypted(f, Reference(dir))))
            ' In DB Compare mode the type filter asks only for the type, with no folder dialog,
            ' and Label6 shows what was typed.
            Run(Sub() f.MenuItem14.PerformClick(), Enter("dat"))
            Assert.Equal("dat", f.Label6.Text)
            Raise(f, "lstSigs_DragDrop", Dropped(Path.Combine(dir, "drop")))
            Assert.Equal({"c.dat FRS Found-No Sig Match"}, Results(f))
            f.Button1.PerformClick()
            Raise(f, "lstSigs_DragDrop", Dropped(Path.Combine(dir, "drop")))
            ' Four, not five: the second drop replaces the grid's rows rather than adding to them,
            ' and with the filter removed every Sample file is compared.
            Assert.Equal(4, Results(f).Count)
            ' Turning DB Compare off shows the method box again, and turning it on but cancelling
            ' the file pick reports Process Cancelled and leaves the mode off.
            f.MenuItem1.PerformClick()
            Assert.True(f.cmbSigMethod.Visible)
            Assert.Equal({"Select DB Source File", "Process Cancelled"}, Run(Sub() f.MenuItem1.PerformClick(), Press("Cancel"), Press("OK")))
            Assert.False(f.MenuItem1.Checked)
            Assert.True(f.MenuItem8.Enabled)
        End Using
    End Sub

    <Fact>
    Sub APlainReferenceFileLoadsAfterYes()
        Dim dir = Sample()
        Using f = Shown()
            Dim xml As String = Reference(dir)
            Dim plain As String = Path.ChangeExtension(xml, ".EGL")
            ' An unencrypted reference under the .EGL name loads only after its Warning is
            ' answered Yes.
            File.Move(xml, plain)
            Assert.Equal({"Select DB Source File", "Warning"}, Run(Sub() f.MenuItem1.PerformClick(), Pick(plain), Press("Yes")))
            Raise(f, "DataGrid1_DragDrop", Dropped(Path.Combine(dir, "drop", "a.txt")))
            Assert.Equal({"a.txt Security OK"}, Results(f))
            f.cmbClearDataGrid.PerformClick()
            f.MenuItem1.PerformClick()
            ' After the mode is turned off and on again, an encrypted reference opens with no
            ' Warning.
            Assert.Equal({"Select DB Source File"}, Run(Sub() f.MenuItem1.PerformClick(), Pick(Encrypted(f, Reference(dir)))))
            Raise(f, "DataGrid1_DragDrop", Dropped(Path.Combine(dir, "drop", "a.txt")))
            Assert.Equal({"a.txt Security OK"}, Results(f))
        End Using
    End Sub
End Class
