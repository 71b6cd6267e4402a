Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Imports System.Drawing.Imaging
Imports System.Data.OleDb

Public Class frmMain
    Inherits System.Windows.Forms.Form
    'File Operation
    'Purpose:   This form provides common file operations, like signing the files, saving
    '           a file, cleaning the output grids, opening/closing/exiting the applicaiton, etc.

    'Globals Defined
    Public boolFileExp, boolDBcomp_mode As Boolean
    Public strFileExp, strSigMethod, FileExt As String
    Public Verif_A, Verif_B, Verif_C As Integer
    Public color1, color2, color3 As Color
    Public TheKey(16) As Byte
    Public subdirectoryEntries = New String() {}
    Public dbcomp_files As System.Array
    Public ds As New DataSet
    Public tooLong, decrypterr As Boolean
    Public testDirSize As Long
    Private intCount As Int32
    Private Vector() As Byte = {0, 0, 0, 0, 0, 0, 0, 0}

    Private Sub btnRunSigs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunSigs.Click
        'Purpose:   This function start the signing process based on the number of files
        '           that have been selected.
        'takes:     no input parameters
        'returns:   no return values
        'calls `ComputeMD5Hash(ByVal filename As String)` To perform MD5 signatures

        Dim intFile As Integer
        Dim strFileName As String, Verif_File As Boolean
        Dim intMaxNumber As Integer

        On Error GoTo ErrHandler

        'Sets the multiselect to true to allow more than one file to be selected

        'Generates the open file dialog box
        With dlgOpen
            .Title = "Select files to signature"
            .Multiselect = True
            .Filter = "All Files(*.*)|*.*"
            If .ShowDialog() <> DialogResult.OK Then Exit Sub

        End With

        'Dimentions the array of files to be sept the same size as dlgOpen.Filenames
        Dim files() As String = dlgOpen.FileNames

        'Gets the Upper Bound of the array that store the filenames
        intMaxNumber = UBound(files)

        'If the strFileExp file has been selected as an output file, runs this block
        If File.Exists(strFileExp) = True Then

            'Starts a loop that will run until all of the files selected have been checked
            For intFile = 0 To intMaxNumber

                'fetches the filenames and brings the path with it
                strFileName = System.IO.Path.GetFileName(files(intFile))

                'Brings the "StreamReader" forms the System.IO
                'The form lets the file to be written to. Each file name selected for
                'signature is compared to see if it is already in the designated
                'output file
                Dim sr As StreamReader = New StreamReader(strFileExp)

                'Begins to CHeck to see if the file is already in the designated file
                If sr.ReadToEnd.IndexOf(strFileName) <> -1 Then

                    'Sets Verif_File to true because it found the file in the
                    'designated output file
                    Verif_File = True

                    'exit this loop because the file has already been found
                    sr.Close()
                    Exit For

                End If

                'Closes the buffer because no file name was found in the output file
                sr.Close()

            Next

            'Checks to see if a file was already found in the output file
            If Verif_File = True Then

                'Pops up a warning message if the operator attempts to process a file
                'that is already in the designated output file
                If MsgBox("A filename in " & strFileExp & " matches a file you are attempting to signature. Do you wish to continue?", MsgBoxStyle.OkCancel, "Alert") = MsgBoxResult.Cancel Then
                    Exit Sub
                End If

            End If

        End If

        'Starts the progress bar
        intMaxNumber = UBound(files)
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = (intMaxNumber + 1)

        'Sets the file count back to zero and runs through the array of selected files that
        'will need to be signatured
        Select Case strSigMethod
            Case "MD5"
                For intFile = 0 To intMaxNumber

                    'Runs the function to ge a signature from the specified file
                    Dim Result As Object = ComputeMD5Hash(files(intFile))

                    'Gets the file name from the array and trims the path of the file
                    strFileName = Path.GetFileName(files(intFile))

                    'Incrament the analysis bar (ProgressBar1)
                    ProgressBar1.Value += 1

                    'Adds the resultant signature to the grid
                    With lstSigs.Items.Add(strFileName)
                        .SubItems.Add("MD5")
                        .SubItems.Add(BytesToHex(Result))
                    End With

                    'Adds the filename, MD5, and type from resultant signature
                    'to the file output file using a comma delimited file
                    If boolFileExp = True Then
                        Dim sw1 As New StreamWriter(strFileExp, True)
                        sw1.WriteLine("""" & strFileName & """" & "," & """" & "MD5" & """" & "," & """3""," & """" & BytesToHex(Result) & """")
                        sw1.Close()

                    End If

                Next

                'Otherwise, the output is a SHA1 signature
            Case "SHA1"
                For intFile = 0 To intMaxNumber

                    Dim Result As Object = ComputeSHA1Hash(files(intFile))
                    strFileName = Path.GetFileName(files(intFile))
                    ProgressBar1.Value += 1

                    'Adds the resultant signature to the grid
                    With lstSigs.Items.Add(strFileName)
                        .SubItems.Add("SHA1")
                        .SubItems.Add(BytesToHex(Result))

                    End With

                    'Adds the filename, SHA1, and type from resultant signature
                    'to the file output file using a comma delimited file
                    If boolFileExp = True Then
                        Dim sw2 As New System.IO.StreamWriter(strFileExp, True)
                        sw2.WriteLine("""" & strFileName & """" & "," & """SHA1" & """" & ",""4""," & """" & BytesToHex(Result) & """")
                        sw2.Close()

                    End If

                Next

                'Otherwise, the signature will be both MD5 and SHA
            Case "MD5 & SHA1"
                For intFile = 0 To intMaxNumber

                    ' run both signatures and load to "result" and "result2"
                    Dim Result As Object = ComputeMD5Hash(files(intFile))
                    Dim Result2 As Object = ComputeSHA1Hash(files(intFile))

                    'Set file name and increment progress bar (ProgressBar1)
                    strFileName = Path.GetFileName(files(intFile))
                    ProgressBar1.Value += 1


                    'Adds the resultant MD5 signature to the grid
                    With lstSigs.Items.Add(strFileName)
                        .SubItems.Add("MD5")
                        .SubItems.Add(BytesToHex(Result))
                    End With

                    'Adds the resultant SHA1 signature to the grid
                    With lstSigs.Items.Add(strFileName)
                        .SubItems.Add("SHA1")
                        .SubItems.Add(BytesToHex(Result2))
                    End With


                    'Adds the filename, SHA1, and type from resultant signature
                    'to the file output file using a comma delimited file
                    If boolFileExp = True Then
                        Dim sw3 As New System.IO.StreamWriter(strFileExp, True)
                        sw3.WriteLine("""" & strFileName & """" & "," & """MD5" & """" & ",""3""," & """" & BytesToHex(Result) & """")
                        sw3.WriteLine("""" & strFileName & """" & "," & """SHA1" & """" & ",""4""," & """" & BytesToHex(Result2) & """")
                        sw3.Close()

                    End If

                Next

                'Otherwise, the signature is SHA256 (aka. SHA2)
            Case "SHA256"
                For intFile = 0 To intMaxNumber
                    Dim Result As Object = ComputeSHA256Hash(files(intFile))
                    strFileName = Path.GetFileName(files(intFile))
                    ProgressBar1.Value += 1


                    'Adds the resultant signature to the grid
                    With lstSigs.Items.Add(strFileName)
                        .SubItems.Add("SHA256")
                        .SubItems.Add(BytesToHex(Result))
                    End With

                    'Adds the filename, SHA256, and type from resultant signature
                    'to the file output file using a comma delimited file
                    If boolFileExp = True Then
                        Dim sw4 As New System.IO.StreamWriter(strFileExp, True)
                        sw4.WriteLine("""" & strFileName & """" & "," & """SHA256" & """" & ",""10""," & """" & BytesToHex(Result) & """")
                        sw4.Close()
                    End If

                Next

        End Select

ErrHandler:
        'Clean up after the signature process is completed
        'Resets the progress bar back to 0
        ProgressBar1.Visible = False
        ProgressBar1.Value = 0

        'Catches the error that might happen if too many files are selected at once.
        If Err.Description = "Too many files selected. Please select fewer files and try again." Then
            'Check to see if the description is a "too many files" error. If so,
            MsgBox("You can't select more than 200 files at a time using the 'Sigs' button. 'Thank you Microsoft!'. Try using drag-and-drop or selecting fewer files.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Stop")

        ElseIf Err.Description <> "" Then
            MsgBox(Err.Description, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
        End If

    End Sub

    Function ComputeMD5Hash(ByVal filename As String) As Byte()
        'Purpose:   This function computes the MD5 hash on the specified file
        'takes:     Takes the fiename in the form of a complete path
        'returns:   returns a byte array to be converted to a string

        'Instantiates a MD5 with the String input parameter filename
        Dim md5 As MD5 = MD5.Create()
        Dim fs As FileStream = Nothing
        Try
            fs = New FileStream(filename, FileMode.Open, FileAccess.Read)
            ComputeMD5Hash = md5.ComputeHash(fs)
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try

    End Function

    Function ComputeSHA1Hash(ByVal filename As String) As Byte()
        'Purpose:   This function computes the SHA1 hash on the specified file
        'takes:     Takes the fiename in the form of a complete path
        'returns:   returns a byte array to be converted to a string

        Dim fs As FileStream = Nothing
        Dim sha1 As SHA1 = SHA1.Create()
        Try
            fs = New FileStream(filename, FileMode.Open, FileAccess.Read)
            ComputeSHA1Hash = sha1.ComputeHash(fs)
        Finally
            If fs IsNot Nothing Then
                'Closes the file
                fs.Close()
            End If
        End Try

    End Function

    Function ComputeSHA256Hash(ByVal filename As String) As Byte()
        'Purpose:   This function computes the SHA256 hash on the specified file
        'takes:     Takes the fiename in the form of a complete path
        'returns:   returns a byte array to be converted to a string

        Dim fs As FileStream = Nothing
        Dim sha256 As SHA256 = SHA256.Create()
        Try
            fs = New FileStream(filename, FileMode.Open, FileAccess.Read)
            ComputeSHA256Hash = sha256.ComputeHash(fs)
        Finally
            If fs IsNot Nothing Then
                ' Close the file
                fs.Close()
            End If
        End Try

    End Function

    Function ComputeSha1_String_Hash(ByVal SourceText As String) As String
        'Purpose:   This function computes the SHA1 hash on a string of text
        'takes:     Takes the string of text as an input parameter
        'returns:   returns a string variabe

        'Creates an instance of the algorithm class
        Dim Sha1 As New SHA1CryptoServiceProvider()

        'Converts the string to a hash value
        Dim ByteHash As Byte() = Sha1.ComputeHash(System.Text.Encoding.UTF8.GetBytes(SourceText))

        'Returns the results
        Return BytesToHex(ByteHash)

    End Function

    Function ComputeMD5_String_Hash(ByVal SourceText As String) As String
        'Purpose:   This function computes the MD5 hash on a string of text
        'takes:     Takes the string of text as an input parameter
        'returns:   returns a string variabe

        'Creates an instance of the algorithm class
        Dim Md5 As New MD5CryptoServiceProvider()

        'Converts the string to a hash value
        Dim ByteHash As Byte() = Md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(SourceText))

        'Returns the results
        Return BytesToHex(ByteHash)

    End Function

    Function ComputeSHA256_String_Hash(ByVal SourceText As String) As String
        'Purpose:   This function computes the SHA256 hash on a string of text
        'takes:     Takes the string of text as an input parameter
        'returns:   returns a string variabe

        'Creates an instance of the algorithm class
        Dim sha256 As New SHA256Managed()

        'Converts the string to a hash value
        Dim ByteHash As Byte() = sha256.ComputeHash(System.Text.Encoding.UTF8.GetBytes(SourceText))

        'Returns the results
        Return BytesToHex(ByteHash)

    End Function

    Function BytesToHex(ByVal arr As Byte()) As String
        'Purpose:   This creates a hex string of an array of bytes
        'takes:     Takes an array of bytes as an input parameter regardless of the length of array
        'returns:   Returns a string variable with the value set to the hash code

        'Starts the spring builder. It is a faster way to concatanate text and to concatanote text
        Dim sb As New StringBuilder()

        'Each byte in arr is read into the string builder variable sb
        'as two hex digits
        Dim b As Byte
        For Each b In arr
            'X: Formats c (hex) in uppercase
            'X ensures that a reable 2 digits are printed
            sb.AppendFormat("{0:X2}", b)
        Next

        'Returns the funciton to the waiting method
        Return sb.ToString()

    End Function

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        'Purpose:       This function to clears the listview control
        'Takes:         no input parameters
        'Returns:       no return values

        lstSigs.Items.Clear()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        'Purpose:       Closes the application
        'Takes:         no input parameters
        'Returns:       no return values

        'Checks to see if the menu item for comparing a DB file is checked
        'returns true. Not perfect because it defeats the purpose of having a menu item
        'check box, but probably not a big deal.

        'Deletes the files created as part of the erlier DB comapre menu item selection
        If MenuItem1.Checked = True Then
            If IO.File.Exists("C:\DBCompareFile.xml") Then
                IO.File.Delete("C:\DBCompareFile.xml")
            End If
            If IO.File.Exists("C:\DBCompareFile.xml1") Then
                IO.File.Delete("C:\DBCompareFile.xml1")
            End If
        End If

        Me.Close()

    End Sub

    Private Sub mnuFilesubOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Purpose:       Closes the application
        'Takes:         no input parameters
        'Returns:       no return values

        Me.Close()
    End Sub

    Private Sub lstSigs_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstSigs.DragDrop
        'Purpose:       This function alows the user the drag and drop function
        'Takes:         Takes the standard sender routine as an input
        'Returns:       no return values

        Dim strFileName As String
        Dim sig As String

        On Error GoTo ErrHandler

        Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        Dim dropped As String() = files
        Dim intMaxDropped As Long = UBound(files)

        'Test if what is dropped in the grid is a file or a folder
        'Changes the list of selected items to include subfolder items
        Dim y As Integer
        testDirSize = 0

        Dim newCounter As Int32
        Dim holdEntry As String
        Dim entryCount As Int32

        For y = 0 To intMaxDropped

            'New function to get a directory listing and store a list of subdirectories to the
            'string array named subdirectoryEntries
            If System.IO.Directory.Exists(dropped(y)) Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


                'New code to prevent users from trying to load their whole NAS
                tooLong = False
                testDirSize = testDirSize + DirSize(New System.IO.DirectoryInfo(dropped(y)))

                If testDirSize > 104857600 Then
                    If MsgBox("The object you have selected is larger than 100 Megabytes in size. Processing could take a long time and will use significant system resources. Do you wish to continue?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.No Then
                        tooLong = True
                    End If
                End If
                If tooLong = True Then
                    Exit Sub
                End If


                testDirSize = 0

                LoadDirectory(dropped(y))
                intCount = 0
                Dim intFiles As Integer = 0

                'Get all the files under the first file name in the files array
                For Each dirEntry As Object In subdirectoryEntries
                    entryCount = System.IO.Directory.GetFiles(dirEntry).Length
                    intFiles += entryCount
                Next

                intFiles -= 1

                'Sizes the array to hold the files found in the directories after those already listed
                ReDim Preserve files(newCounter + intFiles)


                For Each dirEntry As Object In subdirectoryEntries
                    Dim filesDirectories() As String = System.IO.Directory.GetFiles(dirEntry)
                    Dim intCounter As Integer = 0

                    For Each fsdir As String In filesDirectories

                        holdEntry = filesDirectories(intCounter)

                        'Then it stores the enhanced filenames
                        files.SetValue(holdEntry, newCounter)

                        intCounter += 1
                        newCounter += 1

                    Next
                Next

                'This empties the array holding the subdirectories.
                'This avoids having dups of the directories in the array
                'If more than one directory is doing a drag-and-drop
                subdirectoryEntries = New Object() {}

            Else
                'A dropped file is listed as it is
                ReDim Preserve files(newCounter)
                files(newCounter) = dropped(y)
                newCounter += 1
            End If
        Next

        'New code to call the code to start if dealing with a DB compare
        'Rest of code is free to do as it might
        If MenuItem1.Checked = True Then
            DBCompMode(files)
        Else

            Dim intMaxNumber As Integer = UBound(files)

            'Starts the progress bar
            ProgressBar1.Visible = True
            ProgressBar1.Maximum = (intMaxNumber + 1)

            'Implements the output to the grid that associated a filename with a signature

            On Error GoTo ErrHandler
            Select Case strSigMethod

                Case "MD5"
                    For Each sig In files
                        'first -> increment the analysis bar (ProgressBar1)
                        ProgressBar1.Value += 1

                        'Runs the function to generate a signature from the specified file
                        Dim Result As Object = ComputeMD5Hash(sig)

                        'trim off the path so just the filename and extension are kept
                        strFileName = sig.Substring(sig.LastIndexOf(Path.DirectorySeparatorChar) + 1)
                        'Adds the resultant signature to the grid
                        With lstSigs.Items.Add(strFileName)
                            .SubItems.Add("MD5")
                            .SubItems.Add(BytesToHex(Result))
                        End With

                        'Adds the file name, signature and type from resultant MD5 signature to the output file
                        If boolFileExp = True Then
                            Dim sw1 As New StreamWriter(strFileExp, True)
                            sw1.WriteLine("""" & (strFileName) & """" & "," & """" & "MD5" & """" & "," & """3""," & """" & BytesToHex(Result) & """")
                            sw1.Close()
                        End If
                    Next

                Case "SHA1"
                    For Each sig In files
                        Dim Result As Object = ComputeSHA1Hash(sig)
                        'trim off the path so just the filename and extension are kept
                        strFileName = sig.Substring(sig.LastIndexOf(Path.DirectorySeparatorChar) + 1)
                        ProgressBar1.Value += 1

                        'Adds the signature to the grid
                        With lstSigs.Items.Add(strFileName)
                            .SubItems.Add("SHA1")
                            .SubItems.Add(BytesToHex(Result))
                        End With

                        'Adds the file name, signature and type from resultant SHA1 signature to the file export file
                        If boolFileExp = True Then
                            Dim sw2 As New StreamWriter(strFileExp, True)
                            sw2.WriteLine("""" & (strFileName) & """" & "," & """SHA1" & """" & ",""4""," & """" & BytesToHex(Result) & """")
                            sw2.Close()
                        End If
                    Next

                Case "MD5 & SHA1"
                    For Each sig In files
                        'Runs both signatures and loads to "result" and "result2"
                        Dim Result As Object = ComputeMD5Hash(sig)
                        Dim Result2 As Object = ComputeSHA1Hash(sig)

                        'trim off the path so just the filename and extension are kept
                        strFileName = sig.Substring(sig.LastIndexOf(Path.DirectorySeparatorChar) + 1)
                        ProgressBar1.Value += 1

                        'Adds the resultant signature to the grid
                        With lstSigs.Items.Add(strFileName)
                            .SubItems.Add("MD5")
                            .SubItems.Add(BytesToHex(Result))
                        End With
                        With lstSigs.Items.Add(strFileName)
                            .SubItems.Add("SHA")
                            .SubItems.Add(BytesToHex(Result2))
                        End With

                        'Adds the file name, signature and type from resultant SHA1 signature to the file export file
                        If boolFileExp = True Then
                            Dim sw3 As New StreamWriter(strFileExp, True)
                            sw3.WriteLine("""" & (strFileName) & """" & "," & """MD5" & """" & ",""3""," & """" & BytesToHex(Result) & """")
                            sw3.WriteLine("""" & (strFileName) & """" & "," & """SHA1" & """" & ",""4""," & """" & BytesToHex(Result2) & """")
                            sw3.Close()
                        End If
                    Next

                Case "SHA256"
                    For Each sig In files
                        Dim Result As Object = ComputeSHA256Hash(sig)
                        'trim off the path so just the filename and extension are kept
                        strFileName = sig.Substring(sig.LastIndexOf(Path.DirectorySeparatorChar) + 1)
                        ProgressBar1.Value += 1

                        'Adds the signature to the grid
                        With lstSigs.Items.Add(strFileName)
                            .SubItems.Add("SHA256")
                            .SubItems.Add(BytesToHex(Result))
                        End With

                        'Adds the file name, signature and type from resultant SHA256 signature to the file export file
                        If boolFileExp = True Then
                            Dim sw2 As New StreamWriter(strFileExp, True)
                            sw2.WriteLine("""" & (strFileName) & """" & "," & """SHA256" & """" & ",""10""," & """" & BytesToHex(Result) & """")
                            sw2.Close()
                        End If
                    Next


            End Select
        End If

        'Cleans up the process by turning off the progress bar and resetting it to 0
ErrHandler:
        Dim eT As String = Err.Description
        ProgressBar1.Visible = False
        ProgressBar1.Value = 0
        If eT <> "" Then MsgBox(eT, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")

    End Sub

    Private Sub lstSigs_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles lstSigs.DragEnter
        'Purpose:       provides access to the drap and drop function
        'Takes:         Takes the standard sender routine as an input
        'Returns:       no return values

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        'Purpose:       This funciton prepares for a DB compare function. It is a toggle
        '               which causes all of the files to clear out of the dataset going into the
        'Takes:         Takes the standard sender routine as an input
        'Returns:       no return values

        Dim DBfilename As String
        Dim decfilename As String

        'clear the grid to properly handle the toggle
        ds.Clear()

        'if the "DB comp" is toggled to being turned on, return the toggle to off
        'and restore interface to normal
        If MenuItem1.Checked = True Then
            MenuItem1.Checked = False
            Label1.Visible = False
            cmbSigMethod.Visible = True
            lblSigMethods.Visible = True
            btnRunSigs.Enabled = True
            cmbClearDataGrid.Visible = False
            Label2.Visible = False
            Label3.Visible = False
            Label4.Visible = False
            Label5.Visible = False
            Label6.Visible = False
            MenuItem8.Enabled = True
            MenuItem9.Enabled = True
            FileExt = ""
            Button1.Visible = False

        Else

            'If the toggle is off, turn on the toggle
            'Turn off the "sigtype" combo box because we are using a fixed detection method for this function '(SHA1)
            MenuItem1.Checked = True
            cmbSigMethod.Visible = False
            lblSigMethods.Visible = False
            btnRunSigs.Enabled = False

            'Set the DB-comp mode as "True"
            boolDBcomp_mode = True
            MenuItem8.Enabled = False
            MenuItem9.Enabled = False
            cmbClearDataGrid.Visible = True

            'Selects the file that which is the file that the cleaned up (decrypted) EGL file.
            'This is the "gold master" file
            With dlgOpen
                .Title = "Select DB Source File"
                .Filter = "EGL Files (EGL.*)|*.EGL"
                .InitialDirectory = "C:\"
                .FileName = ""
                .ShowDialog()
            End With

            'Should the selection be canceled, this "If" block turns of the DB comparison feature and returns
            'the form to its original state
            If dlgOpen.FileName = "" Then
                MsgBox("No file selected", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Process Cancelled")
                MenuItem1.Checked = False
                MenuItem8.Enabled = True
                MenuItem9.Enabled = True
                Label1.Visible = False
                cmbSigMethod.Visible = True
                lblSigMethods.Visible = True
                boolDBcomp_mode = False
                btnRunSigs.Enabled = True
                Exit Sub

            Else

                'Shows the database file which is currently in use
                'Sets the file name for the reference file into the dialog box
                Label1.Visible = True
                Label2.Text = Path.GetFileName(dlgOpen.FileName)
                Label2.Visible = True
                Label3.Visible = True
                Label4.Visible = True

                'Defines variables needed for the comparison. It first decrypts the
                'original encrypted EGL file before it loads it into the "ds" buffer
                'to be used for comparison
                Dim Defkey1 As String = "Kp%d*4fJI94$(#@!jFEij49&*%&+1Qak"
                Dim Defkey2 As String = "q*kd8^**^%dkKKE("
                Dim appDataPath As String
                appDataPath = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
                Dim source_fn As String = dlgOpen.FileName

                'Changes the filename to the DBComparefile listed in the target path
                DBfilename = appDataPath & Path.DirectorySeparatorChar & "DBCompareFile.xml"
                decfilename = DBfilename & "1"

                'If the files already exists it is deleted and replaced with the current encrypted
                'EGL file
                If IO.File.Exists(DBfilename) Then
                    IO.File.Delete(DBfilename)
                End If
                If IO.File.Exists(decfilename) Then
                    IO.File.Delete(decfilename)
                End If

                IO.File.Copy(source_fn, DBfilename)


                'Start to decrypt the encrypted EGL file. First make sure it is readable. The "Try - Catch"
                'statement will capture an error condition of the file is not encrypted. If this happens
                'It just loads it into a dataset and passes it on to be analysed, presumably in a way
                'similar to the encrypted file.
                Dim decryptOK As Boolean = False
                decrypterr = False
                Try
                    DecryptFile(DBfilename, decfilename, Defkey1, Defkey2)
                    decryptOK = True
                Catch ex As Exception
                    If MsgBox("This file may not be encrypted. Do you wish to continue?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.No Then

                        'Deletes the changes put into place when the "Try" failed
                        IO.File.Delete(decfilename)
                        IO.File.Delete(DBfilename)


                        'Restores the DB Compare to its default mode of being turned off
                        MenuItem1.Checked = False
                        Label1.Visible = False
                        cmbSigMethod.Visible = True
                        lblSigMethods.Visible = True
                        boolDBcomp_mode = False
                        btnRunSigs.Enabled = True

                    Else

                        'if the file is deciphered with no problem, it is loaded into the DataSet "ds" and
                        'pass on to the Interface as required
                        If DBfilename = "" Then
                            Exit Sub
                        Else
                            ds.ReadXml(DBfilename)
                        End If
                    End If

                End Try

                'when the file already has been decrypted, reload the file to the DB compare
                'file and pass it on to be analyzed
                If decryptOK Then
                    If Not decrypterr Then
                        If DBfilename = "" Then
                            Exit Sub
                        Else
                            ds.ReadXml(decfilename, System.Data.XmlReadMode.InferSchema)
                        End If
                    End If
                End If
            End If
        End If


        '''One error handling is finished, restore the menu to its default state

        'If the file exits, delete it
        If IO.File.Exists(DBfilename) Then
            IO.File.Delete(DBfilename)
        End If

        If IO.File.Exists(decfilename) Then
            IO.File.Delete(decfilename)
        End If

        ds.AcceptChanges()

    End Sub

    Private Sub cmbSigMethod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSigMethod.SelectedIndexChanged
        'Purpose:   sets the signature type from the drop-down menu
        'Takes:     Takes the standard sender routine as an input
        'Returns:   no return values

        strSigMethod = cmbSigMethod.Text


    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Purpose:   Add a change in color to the mainform (future development)
        'Takes:     Takes the standard sender routine as an input
        'Returns:   no return values
        ColorDialog1.ShowDialog()

    End Sub

    Private Sub MenuItem6_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        'Purpose:   Exits the program
        'Takes:     Takes the standard sender routine as an input
        'Returns:   No return values
        Me.Close()

    End Sub

    Private Sub cmbClearDataGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbClearDataGrid.Click
        'Purpose:   Clears the datagrid field
        'Takes:     Takes the standard sender routine as an input
        'Returns:   No return values
        DataGrid1.DataSource = Nothing
        DataGrid1.Visible = False
        lstSigs.Items.Clear()
    End Sub

    Public Sub EncryptFile(ByVal sInputFilename As String, ByVal sOutputFilename As String, ByVal sKey As String, ByVal ivKey As String)
        'Purpose:   Encrypts a file
        'Takes:     (string) InputFileName: File to have the encryption applied to it
        '           (string): OutputFileneame: Destination of the newly encrypted file
        '           (string): key: used to start the encryption process
        '           (string): ivKey: used to start the encryption process
        'Returns:   No return values


        Dim fsInput As New FileStream(sInputFilename, FileMode.Open, FileAccess.Read)
        Dim fsEncrypted As New FileStream(sOutputFilename, FileMode.Create, FileAccess.Write)

        Dim rijndael As New RijndaelManaged

        rijndael.Key = System.Text.Encoding.ASCII.GetBytes(sKey)
        rijndael.IV = System.Text.Encoding.ASCII.GetBytes(ivKey)

        Dim encryptor As ICryptoTransform = rijndael.CreateEncryptor()
        Dim cipherStream As New CryptoStream(fsEncrypted, encryptor, CryptoStreamMode.Write)
        Dim bArrayIn(CInt(fsInput.Length - 1)) As Byte

        fsInput.Read(bArrayIn, 0, bArrayIn.Length)
        fsInput.Close()
        cipherStream.Write(bArrayIn, 0, bArrayIn.Length)
        cipherStream.Close()

    End Sub

    Public Sub DecryptFile(ByVal sInputFilename As String, ByVal sOutputFilename As String, ByVal sKey As String, ByVal ivKey As String)
        'Purpose:   Decrypts a file
        'Takes:     (string) InputFileName: File to have the encryption applied to it
        '           (string): OutputFileneame: Destination of the newly encrypted file
        '           (string): key: used to start the decryption process
        '           (string): ivKey: used to start the decryption process
        'Returns:   No return values

        Dim rijndael As New RijndaelManaged

        On Error GoTo unknownError

        'Compile the key to be used to decrypt the file
        rijndael.Key = System.Text.Encoding.ASCII.GetBytes(sKey)
        rijndael.IV = System.Text.Encoding.ASCII.GetBytes(ivKey)

        'This starts the sequence to read the file
        Dim fsInput As New FileStream(sInputFilename, FileMode.Open, FileAccess.Read)
        'Instantiates the decryptor with information necessary to decrypt the file
        Dim decryptor As ICryptoTransform = rijndael.CreateDecryptor()

        'Sets the encrypted stream to be the contents of the FileInput until
        'it is accessed by the Streamreader. Once it is accessed, the original
        'file will be replaced by the unencrypted version
        Dim cipherStream As New CryptoStream(fsInput, decryptor, CryptoStreamMode.Read)

        'This is the stream that will hold the unencrypted content
        Dim srUnencryptedFile As New StreamWriter(sOutputFilename)

        srUnencryptedFile.Write(New StreamReader(cipherStream).ReadToEnd())


unknownError:
        srUnencryptedFile.Flush()
        srUnencryptedFile.Close()
        fsInput.Flush()
        fsInput.Close()

        Dim strError As String = Err.Description

        'Checks to see if the file is correctly unencrypted and loaded correctly.
        'If the code loads the file and the file CANNOT be decrypted, the first pass
        'will fail.
        If strError <> "" Then
            If MsgBox("This file may not be encrypted. Do you wish to continue?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.No Then
                'Cleans up and deletes the decryted file on the receiving side
                System.IO.File.Delete(sOutputFilename)

                'Resets the toggles
                MenuItem1.Checked = False
                Label1.Visible = False
                cmbSigMethod.Visible = True
                lblSigMethods.Visible = True
                btnRunSigs.Enabled = True

                'Sets the grids to nonvisible, and makes the elements contained in them invisible
                'This had to be done in order to prevent a possible error condition where the files
                'which are loaded in the listview are cleaned out by the code, but they are still
                'in the buffer.
                cmbClearDataGrid.Visible = False
                Label2.Visible = False
                Label3.Visible = False
                Label4.Visible = False
                Label5.Visible = False
                Label6.Visible = False
                MenuItem8.Enabled = True
                MenuItem9.Enabled = True
                Button1.Visible = False

                'ReSets to DBComp mode to normal
                boolDBcomp_mode = False

            ElseIf sInputFilename = "" Then

                Exit Sub

            Else

                'If the file has already been cleared for comparison
                ds.ReadXml(sInputFilename)

            End If
            Me.decrypterr = True

        End If


    End Sub

    Private Sub mnuEncrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Purpose:   This previously encrypted a file. It was disabled by hiding the menu item
        'Takes:     Takes the standard sender routine as an input
        'Returns:   No return values

        Dim SKey, ivKey As String

        SKey = "Kp%d*4fJI94$(#@!jFEij49&*%&+1Qak"
        ivKey = "q*kd8^**^%dkKKE("

        'Opens the file selected by the user
        With dlgOpen
            .Title = "Select file to encrypt"
            .ShowDialog()
        End With

        'Selects the output filename from the user. It has to be different from
        'the original, so the selection is repeated until it is
        Do
            With dlgSave
                .Title = "Select output filename"
                .ShowDialog()
            End With
            If dlgOpen.FileName <> dlgSave.FileName Then
                Exit Do
            End If
            MsgBox("You must select a different filename from the original", MsgBoxStyle.OkOnly, "Just Stop!")

        Loop

        'Performs the encryption by first calling the subroutine defined in the
        'course of this form
        EncryptFile(dlgOpen.FileName, dlgSave.FileName, SKey, ivKey)
        Dim OutputName As String = System.IO.Path.GetFileName(dlgSave.FileName)

        'Gives simple verification
        MsgBox(System.IO.Path.GetFileName(dlgOpen.FileName) + " has been encrypted as " + OutputName, MsgBoxStyle.OkOnly, "Confirm")

    End Sub

    Private Sub mnuDecrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Purpose:       This function previously decrypted a file. It has been disabled
        'Takes:         Takes the standard sender routine as an input
        'Returns:       No return values

        Dim SKey, ivKey As String
        SKey = "Kp%d*4fJI94$(#@!jFEij49&*%&+1Qak"
        ivKey = "q*kd8^**^%dkKKE("

        'Opens the file selected by the user
        With dlgOpen
            .Title = "Select file to Decrypt"
            .ShowDialog()
        End With

        'Selects the output filename from the user
        With dlgSave
            .Title = "Select output filename"
            .ShowDialog()
        End With

        DecryptFile_Only(dlgOpen.FileName, dlgSave.FileName, SKey, ivKey)
        MsgBox(System.IO.Path.GetFileName(dlgSave.FileName) + " has been decrypted", MsgBoxStyle.OkOnly, "Confirm")

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        'Purpose:   Toggle the "Export" option to "yes" and allows multiple files to be stored
        'Takes:     Takes the standard sender routine as an input
        'Returns:   no return values

        'check toggle state and set file export if it is on
        If MenuItem3.Checked = False Then
            boolFileExp = True


            'show dialog box
            With dlgSave
                .Title = "Select a location to save export file"
                .Filter = "Text file(*.*)|*.txt"
                .FileName = ""
                .ShowDialog()
            End With

            If dlgSave.FileName = "" Then
                'show information message about how to reinstate the toggle so no files
                'get exported
                MsgBox("No export file selected. Signature data will not be saved.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Transaction Not Completed")
                MenuItem3.Checked = False
                boolFileExp = False
            Else
                strFileExp = dlgSave.FileName

                'finish toggle action and indicate that a file should be saved with each
                'file signature
                MenuItem3.Checked = True
                MsgBox("Signature results will be saved in '" & strFileExp & "'", MsgBoxStyle.OkOnly, "Reminder")
            End If

        Else
            MenuItem3.Checked = False
            boolFileExp = False

        End If

    End Sub

    Public Sub DecryptFile_Only(ByVal sInputFilename As String, ByVal sOutputFilename As String, ByVal sKey As String, ByVal ivKey As String)
        'Purpose:   Decrypts a file
        'Takes:     (string) InputFileName: File to have the encryption applied to it
        '           (string): OutputFileneame: Destination of the newly encrypted file
        '           (string): key: used to start the decryption process
        '           (string): ivKey: used to start the decryption process
        'Returns:   No return values

        Dim fsInput As FileStream = Nothing
        Try
            Dim rijndael As New RijndaelManaged
            rijndael.Key = System.Text.Encoding.ASCII.GetBytes(sKey)
            rijndael.IV = System.Text.Encoding.ASCII.GetBytes(ivKey)

            fsInput = New FileStream(sInputFilename, FileMode.Open, FileAccess.Read)

            Dim decryptor As ICryptoTransform = rijndael.CreateDecryptor()

            Dim cipherStream As New CryptoStream(fsInput, decryptor, CryptoStreamMode.Read)

            Dim srUnencryptedFile As New StreamWriter(sOutputFilename)
            srUnencryptedFile.Write(New StreamReader(cipherStream).ReadToEnd())
            srUnencryptedFile.Flush()
            srUnencryptedFile.Close()
        Catch ex As System.Security.Cryptography.CryptographicException
            MsgBox("This file does not appear to be encrypted. Do you wish to continue?", MsgBoxStyle.YesNo, "Warning")
        Finally
            If fsInput IsNot Nothing Then fsInput.Close()
        End Try

    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        DataGrid1.Select()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        'Purpose:       This funciton calls the "About" screen when activated.
        'Takes:         Takes the standard sender routine as an input
        'Returns:       no return values

        'Loads the function and shows the screen
        Dim frmRead As New frmAbout()
        frmRead.ShowDialog()
        frmRead.Activate()

    End Sub

    Private Sub MenuItem4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        'Purpose:       This function brings up the help file
        'Takes:         Takes the standard sender routine as an input
        'Returns:       no return values

        System.Windows.Forms.Help.ShowHelp(System.Windows.Forms.Form.ActiveForm(), "EaGLeCheckHelp.chm", HelpNavigator.TableOfContents)

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Purpose:       Set the default conditions of the startup screen.
        'Takes:         Takes the standard sender routine as an input
        'Returns:       no return values
        cmbSigMethod.SelectedIndex = 0

    End Sub

    Private Sub DBCompare_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstSigs.DragDrop
        'Purpose:       Perform the work function of the drag-and-drop function
        'Takes:         Takes the standard sender routine as an input
        'Returns:       no return values

        'Puts into files the information found when doing the drag-an-drop
        Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop, False), String())

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        'Purpose:       Selects files in more than one directory by filetype
        'Takes:         Takes the standard sender routine as an input
        'Returns:       no return values

        'Selects a source directory, which is set in the code below.

        On Error GoTo ErrHandler2

        Dim y, intFile As Integer
        Dim strFileName, thePath As String

        FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Desktop
        If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then
            FileExt = ""
            Exit Sub
        End If
        thePath = FolderBrowserDialog1.SelectedPath

        'Added after "50 file limit bug was found. Applied to both directories
        Cursor.Current = Cursors.WaitCursor

        'New code to prevent users from trying to load their whole NAS
        tooLong = False
        testDirSize = testDirSize + DirSize(New System.IO.DirectoryInfo(thePath))

        If testDirSize > 104857600 Then
            If MsgBox("The object you have selected is larger than 100 Megabytes in size. Processing could take a long time and will use significant system resources. Do you wish to continue?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.No Then
                tooLong = True
            End If
        End If
        If tooLong = True Then
            Exit Sub
        End If


        testDirSize = 0
        'New function to get a directory listing and store a list of subdirectories to the
        'string array named subdirectoryEntries
        LoadDirectory(thePath)

        intCount = 0

        'Get the list of files in the starting directory
        Dim filesCntr As Integer
        filesCntr = 0

        Dim files() As String = System.IO.Directory.GetFiles(thePath)
        Dim newCounter As Int32
        Dim holdEntry As String

        'Loop through the subdirectories above the starting directory
        For Each dirEntry As Object In subdirectoryEntries

            'Get file list of directory at the first level
            Dim filesCount As Int32 = System.IO.Directory.GetFiles(dirEntry).Length

            'The variabe filesCntr adds the total number of files in the placeholder more context sensitive
            filesCntr = filesCntr + filesCount
        Next

        'Sets the upper bound of the array to the number counted in the files in the folders
        Dim dirs(filesCntr - 1) As Object

        'Rescan the directory list
        For Each dirEntry As Object In subdirectoryEntries

            'Store filenames to array of files
            Dim filesDirectories() As String = System.IO.Directory.GetFiles(dirEntry)
            Dim count As Int32 = 0

            'Read the files from each loop above to the array of files
            For Each fsdir As String In filesDirectories

                'Store filename and increment by 1 to create an array of file names
                holdEntry = filesDirectories(count)
                dirs.SetValue(holdEntry, newCounter)

                'increment variables so the array increments all of the entries to build
                'out the array
                count += 1
                newCounter += 1

            Next
        Next

        'This empties the array holding the subdirectories.
        'This avoids having dups of the directories in the array
        'If more than one directory is doing a drag-and-drop
        subdirectoryEntries = New Object() {}

        Dim s As String


        'Code added to filter results for directory with process
        If FileExt <> "" Then
            Dim extFiles1(filesCntr) As String
            Dim intExtFiles As Int32
            For Each s In dirs
                If InStr(s, "." & UCase(FileExt)) <> 0 Then
                    extFiles1.SetValue(s, intExtFiles)
                    intExtFiles += 1
                ElseIf InStr(s, "." & LCase(FileExt)) <> 0 Then
                    extFiles1.SetValue(s, intExtFiles)
                    intExtFiles += 1
                End If
            Next
            ReDim Preserve extFiles1(intExtFiles - 1)
            ReDim dirs(intExtFiles - 1)
            FileExt = ""
            extFiles1.CopyTo(dirs, 0)
        End If

        'Gets the array size and then starts the iteration process per the SigMethod out
        y = dirs.GetUpperBound(0)

        'Starts the progress bar
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = y + 1

        Select Case strSigMethod
            Case "MD5"

                For intFile = 0 To y

                    Dim Result As Object = ComputeMD5Hash(dirs(intFile))
                    strFileName = System.IO.Path.GetFileName(dirs(intFile))
                    ProgressBar1.Value += 1

                    'Adds the signature in the grid
                    With lstSigs.Items.Add(strFileName)
                        .SubItems.Add("MD5")
                        .SubItems.Add(BytesToHex(Result))
                    End With

                    'Adds the file name, signature and type from resultant MD5 signature to the file export file
                    If boolFileExp = True Then
                        Dim sw1 As New System.IO.StreamWriter(strFileExp, True)
                        sw1.WriteLine("""" & (strFileName) & """" & "," & """MD5" & """" & ",""3""," & """" & BytesToHex(Result) & """")
                        sw1.Close()
                    End If
                Next

            Case "SHA1"
                For intFile = 0 To y
                    Dim Result As Object = ComputeSHA1Hash(dirs(intFile))
                    strFileName = System.IO.Path.GetFileName(dirs(intFile))
                    ProgressBar1.Value += 1

                    'Adds the signature in the grid
                    With lstSigs.Items.Add(strFileName)
                        .SubItems.Add("SHA1")
                        .SubItems.Add(BytesToHex(Result))
                    End With

                    'Adds the file name, signature and type from resultant SHA1 signature to the file export file
                    If boolFileExp = True Then
                        Dim sw2 As New System.IO.StreamWriter(strFileExp, True)
                        sw2.WriteLine("""" & (strFileName) & """" & "," & """SHA1" & """" & ",""4""," & """" & BytesToHex(Result) & """")
                        sw2.Close()
                    End If
                Next

            Case "MD5 & SHA1"
                For intFile = 0 To y
                    'run both signatures and load to "result" and "result2"
                    Dim Result As Object = ComputeMD5Hash(dirs(intFile))
                    Dim Result2 As Object = ComputeSHA1Hash(dirs(intFile))
                    strFileName = System.IO.Path.GetFileName(dirs(intFile))

                    ProgressBar1.Value += 1

                    'Adds the signature to the grid
                    With lstSigs.Items.Add(strFileName)
                        .SubItems.Add("MD5")
                        .SubItems.Add(BytesToHex(Result))
                    End With
                    With lstSigs.Items.Add(strFileName)
                        .SubItems.Add("SHA1")
                        .SubItems.Add(BytesToHex(Result2))
                    End With

                    'Adds the file name, signature and type from resultant MD5 signature to the file export file
                    'Adds the file name, signature and type from resultant SHA1 signature to the file export file
                    If boolFileExp = True Then
                        Dim sw3 As New System.IO.StreamWriter(strFileExp, True)
                        sw3.WriteLine("""" & (strFileName) & """" & "," & """MD5" & """" & ",""3""," & """" & BytesToHex(Result) & """")
                        sw3.WriteLine("""" & (strFileName) & """" & "," & """SHA1" & """" & ",""4""," & """" & BytesToHex(Result2) & """")
                        sw3.Close()
                    End If
                Next

            Case "SHA256"
                For intFile = 0 To y
                    'run the signature and load to "result"
                    Dim Result As Object = ComputeSHA256Hash(dirs(intFile))
                    strFileName = System.IO.Path.GetFileName(dirs(intFile))

                    ProgressBar1.Value += 1

                    'Adds the signature to the grid
                    With lstSigs.Items.Add(strFileName)
                        .SubItems.Add("SHA256")
                        .SubItems.Add(BytesToHex(Result))
                    End With

                    'Adds the file name, signature and type from resultant SHA256 signature to the file export file
                    If boolFileExp = True Then
                        Dim sw3 As New System.IO.StreamWriter(strFileExp, True)
                        sw3.WriteLine("""" & (strFileName) & """" & "," & """SHA256" & """" & ",""10""," & """" & BytesToHex(Result) & """")

                        sw3.Close()
                    End If
                Next
        End Select

        'Cleans up the process by turning off the progress bar and resetting it to 0
ErrHandler2:
        ProgressBar1.Visible = False
        ProgressBar1.Value = 0

        If Err.Description = "Too many files selected. Please select fewer files and try again." Then
            'Check to see if the description is a "too many files" error. If so,
            MsgBox("You can't select more than 200 files at a time using the 'Sigs' button. Try using drag-and-drop or selecting fewer files.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Stop")

        ElseIf Err.Description <> "" Then
            MsgBox(Err.Description, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
        End If

    End Sub

    Public Function LoadDirectory(ByVal DirectoryPath As String)
        'Purpose:   This function makes Eaglecheck walk into subdirectores to analyze them
        '           and then index them for signatures
        'Takes:     The first directory of the list of directories
        'Returns:   NA

        'increment the variable used to set the size of the array.
        'When called recurrsively it ensures the current directory is added to the list of
        'directories to be inspected for files
        intCount += 1

        Try

            Dim intCount As Integer = subdirectoryEntries.GetLength(0)
            ReDim Preserve subdirectoryEntries(intCount)
            subdirectoryEntries(intCount) = DirectoryPath

            Dim Dirs() As String = IO.Directory.GetDirectories(DirectoryPath)
            Array.Sort(Dirs)

            Dim i As Integer
            For i = 0 To UBound(Dirs)
                Dim SubStrings() As String = Split(Dirs(i), Path.DirectorySeparatorChar)
                LoadDirectory(DirectoryPath & Path.DirectorySeparatorChar & SubStrings(UBound(SubStrings)))
            Next

        Catch
        End Try
    End Function

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        'Purpose:   Takes a single directory and breaks it into a single listing per directory
        'Takes:     No input paramaters
        'Returns:   No return values

        Dim i As Integer
        Dim strFolder As String
        Dim sig() As String
        Dim strFullSig As String

        On Error GoTo ErrHandler3
        'Selects a source directory, which is set in the code below.
        FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Desktop

        'Alows the directory to be selected
        If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        'Put the path to a string
        strFolder = FolderBrowserDialog1.SelectedPath

        'New function to get a directory listing and store a list of subdirectories to the
        'string array named subdirectoryEntries
        LoadDirectory(strFolder)

        'Sort the subDirectory List
        Array.Sort(subdirectoryEntries)

        intCount = 0

        'Get the list of files in the starting directory
        Dim files() As String = System.IO.Directory.GetFiles(strFolder)

        'Indicates the number of files in this directory
        Dim intFiles As Integer = 0

        'Loop through the subdirectories above the starting directory
        For Each dirEntry As Object In subdirectoryEntries

            'Get file list of directory at the first level
            Dim intFileCount As Int32 = System.IO.Directory.GetFiles(dirEntry).Length

            'Increment int so it does not variable with every run
            intFiles += intFileCount
        Next

        'Sets the upper bound of the array to the number counted in the files in the folders
        ReDim sig(intFiles)

        'Rescan the directory list
        For Each dirEntry As Object In subdirectoryEntries

            Dim filesDirectories() As String = System.IO.Directory.GetFiles(dirEntry)
            Dim count As Int32 = 0

            For Each fsdir As String In filesDirectories

                Dim holdEntry As String = filesDirectories(count)
                sig.SetValue(holdEntry, i)

                count += 1
                i += 1

            Next
        Next

        'This empties the array holding the subdirectories.
        'This avoids having dups of the directories in the array
        'If more than one directory is doing a drag-and-drop
        subdirectoryEntries = New Object() {}

        'Changes multi-directory to single array of files
        Dim newSig() As String
        Dim intMaxNumber As Integer = sig.GetUpperBound(0)
        ReDim newSig(intMaxNumber)

        'Starts the progress bar
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = intMaxNumber + 1

        Dim y2 As Integer

        For y2 = 0 To intMaxNumber
            If sig(y2) <> Nothing Then
                Dim Result As Object = ComputeSHA1Hash(sig(y2))

                'Stores the hash code of the file
                newSig.SetValue(BytesToHex(Result), y2)
                ProgressBar1.Value += 1

            End If
        Next

        'Sort the files
        Array.Sort(newSig)

        'Concatenate Hash code into larger string
        Dim y3 As Integer
        For y3 = 0 To intMaxNumber
            strFullSig += newSig(y3)
        Next

        Select Case strSigMethod

            Case "MD5"
                'Perfrom the MD5 signature
                ProgressBar1.Value += 1
                Dim Result As Object = ComputeMD5_String_Hash(strFullSig)

                With lstSigs.Items.Add(strFolder)
                    .SubItems.Add("MD5")
                    .SubItems.Add(Result)
                End With
                If boolFileExp = True Then
                    Dim sw1 As New System.IO.StreamWriter(strFileExp, True)
                    sw1.WriteLine("""" & strFolder & """" & "," & """" & "MD5" & """" & "," & """3""," & """" & Result & """")
                    sw1.Close()
                End If

            Case "SHA1"
                'Perfrom the SHA1 signature
                ProgressBar1.Value += 1
                Dim Result As Object = ComputeSha1_String_Hash(strFullSig)

                With lstSigs.Items.Add(strFolder)
                    .SubItems.Add("SHA1")
                    .SubItems.Add(Result)
                End With
                If boolFileExp = True Then

                    Dim sw2 As New System.IO.StreamWriter(strFileExp, True)
                    sw2.WriteLine("""" & strFolder & """" & "," & """SHA1" & """" & ",""4""," & """" & Result & """")

                    sw2.Close()

                End If

            Case "SHA256"
                'Perfrom the SHA256 signature
                ProgressBar1.Value += 1
                Dim Result As Object = ComputeSHA256_String_Hash(strFullSig)

                With lstSigs.Items.Add(strFolder)
                    .SubItems.Add("SHA256")
                    .SubItems.Add(Result)
                End With
                If boolFileExp = True Then

                    Dim sw2 As New System.IO.StreamWriter(strFileExp, True)
                    sw2.WriteLine("""" & strFolder & """" & "," & """SHA256" & """" & ",""10""," & """" & Result & """")

                    sw2.Close()

                End If

            Case "MD5 & SHA1"
                'Perfrom the MD5 and SHA1 signatures
                ProgressBar1.Value += 1
                Dim ResultMD5 As Object = ComputeMD5_String_Hash(strFullSig)

                With lstSigs.Items.Add(strFolder)
                    .SubItems.Add("MD5")
                    .SubItems.Add(ResultMD5)
                End With
                If boolFileExp = True Then

                    Dim sw2 As New System.IO.StreamWriter(strFileExp, True)
                    sw2.WriteLine("""" & strFolder & """" & "," & """MD5" & """" & ",""3""," & """" & ResultMD5 & """")

                    sw2.Close()

                End If

                Dim ResultSHA As Object = ComputeSha1_String_Hash(strFullSig)

                With lstSigs.Items.Add(strFolder)
                    .SubItems.Add("SHA1")
                    .SubItems.Add(ResultSHA)
                End With
                If boolFileExp = True Then

                    Dim sw3 As New System.IO.StreamWriter(strFileExp, True)
                    sw3.WriteLine("""" & strFolder & """" & "," & """SHA1" & """" & ",""4""," & """" & ResultSHA & """")

                    sw3.Close()

                End If
        End Select

        'Clean up after the signatures is done. Turn off the progress bar and then reset to 0
ErrHandler3:
        ProgressBar1.Visible = False
        ProgressBar1.Value = 0
        testDirSize = 0

        If Err.Description = "Too many files selected. Please select fewer files and try again." Then
            'Check to see if the description is a "too many files" error. If so,
            MsgBox("You can't select more than 200 files at a time using the 'Sigs' button. Try using drag-and-drop or selecting fewer files.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Stop")

        ElseIf Err.Description <> "" Then
            MsgBox(Err.Description, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
        End If

    End Sub

    Private Sub DBCompMode(ByVal files As System.Array)
        'Purpose:   Compares two files and identifies the appropriate function to use
        'Takes:     Takes two sources into a place holder
        '           Files: file with the orighinal hash code compilation
        'Returns:   no input values

        Dim strFileName As String
        Dim matchCase As Int32

        On Error GoTo ErrHandler4

        Dim arrFiles As Object = files
        Dim intExtFiles As Integer
        Dim intFiles As Integer

        'New code to filter results for DB comp
        If FileExt <> "" Then
            Dim extFiles As String
            Dim extFiles1(UBound(arrFiles)) As String
            For Each extFiles In arrFiles
                If InStr(extFiles, "." & UCase(FileExt)) <> 0 Then
                    extFiles1.SetValue(extFiles, intExtFiles)
                    intExtFiles += 1
                ElseIf InStr(extFiles, "." & LCase(FileExt)) <> 0 Then
                    extFiles1.SetValue(extFiles, intExtFiles)
                    intExtFiles += 1
                End If
            Next
            If intExtFiles = 0 Then
                MsgBox("No files found with the selected extension", MsgBoxStyle.OkOnly, "No results")
                GoTo ErrHandler4
            End If
            ReDim Preserve extFiles1(intExtFiles - 1)
            ReDim arrFiles(intExtFiles - 1)
            extFiles1.CopyTo(arrFiles, 0)

        End If
        'Sort the list of files for analysis
        Array.Sort(arrFiles)

        'Reset the count of files to account
        intFiles = UBound(arrFiles)

        '-------------------------------DB Comp Function Stuff___start----------------------------
        Dim dsMatches As New DataSet
        Dim dtMatches As New DataTable("MatchList")

        'clear the dataset to ensure it is fresh
        dsMatches.Clear()

        Dim dcComp As New DataColumn("Component", GetType(System.String))         'file name
        Dim dcSig As New DataColumn("Signature", GetType(System.String))         'hash code
        Dim dcCateg As New DataColumn("Category", GetType(System.String))         'category (*FRS, Security, etc.)
        Dim dcMatch As New DataColumn("Match", GetType(System.String))         'does the file match

        'add columns to the datatable
        dtMatches.Columns.Add(dcComp)               'filename
        dtMatches.Columns.Add(dcSig)                'Hash code
        dtMatches.Columns.Add(dcCateg)              'Files classified by the DB file
        dtMatches.Columns.Add(dcMatch)              'Field that will tell what the results are

        'add the table to the dataset that holds the file contents to be analyzed
        dsMatches.Tables.Add(dtMatches)

        Dim b As Int32

        'Start the progress bar
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = (intFiles + 1)

        For b = 0 To intFiles

            'Make sure that the DBComp file's name is recognized
            strFileName = System.IO.Path.GetFileName(arrFiles(b))

            'Reject any row changes so the DB file is unmodified
            ds.RejectChanges()

            'Incravement the Progress bar value
            ProgressBar1.Value += 1

            'Identify and start generating the hash codes of the each file that will be compared
            'against the reference DB file
            Dim Result As Object = ComputeSHA1Hash(CStr(arrFiles(b)))
            Dim sig As String = BytesToHex(Result)

            Dim drMatches() As DataRow

            'calculate the amount of matching rows to determine matches
            matchCase = 1
            drMatches = ds.Tables(1).Select("Signature = '" & sig & "' AND Component = '" & strFileName.Replace("'", "''") & "'")

            'Now store the find results into the datatable for future loading
            If drMatches.Length > 1 Then

                Dim newRow As DataRow = dtMatches.NewRow
                matchCase = 5
                newRow("Component") = strFileName
                newRow("Signature") = sig
                newRow("Category") = "Mult Categories"
                newRow("Match") = "OK"
                dtMatches.Rows.Add(newRow)

            Else

                'Metric for: "Found in the reference file but with the wrong file category. Its probably ok"
                If drMatches.Length = 0 Then
                    matchCase = 2
                    drMatches = ds.Tables(1).Select("Component = '" & strFileName.Replace("'", "''") & "'")

                    If drMatches.Length > 1 Then
                        matchCase = 3
                        Dim newRow As DataRow = dtMatches.NewRow
                        newRow("Component") = strFileName
                        newRow("Signature") = sig
                        newRow("Category") = "Mult Categories"
                        newRow("Match") = "Found-No Sig Match"
                        dtMatches.Rows.Add(newRow)

                    ElseIf drMatches.Length = 0 Then
                        matchCase = 4
                        'Signature does not exist

                        drMatches = ds.Tables(1).Select("Signature = '" & sig & "'")

                        If drMatches.Length > 1 Then

                            matchCase = 6

                            Dim newRow As DataRow = dtMatches.NewRow
                            newRow("Component") = strFileName
                            newRow("Signature") = sig
                            newRow("Category") = "Mult Categories"
                            newRow("Match") = "Match-FileName Diff"
                            dtMatches.Rows.Add(newRow)

                        End If

                    End If
                End If

                'Rows already added for multiple categories are not imported again
                If matchCase <> 3 And matchCase <> 6 Then

                    'if the file matches a signature that is within a known file
                    If drMatches.Length = 0 Then
                        Dim newRow As DataRow = dtMatches.NewRow
                        newRow("Component") = strFileName
                        newRow("Signature") = sig
                        newRow("Category") = "Unknown"
                        newRow("Match") = "Not Found"
                        dtMatches.Rows.Add(newRow)

                    Else
                        'copy record and import row (could be optimized...added to unrestricted matches)
                        Dim drDBRow As DataRow
                        For Each drDBRow In drMatches
                            drDBRow("Component") = strFileName
                            drDBRow("Signature") = sig
                            dtMatches.ImportRow(drDBRow)
                            Select Case matchCase

                                '1 Row found in DB and on first pass
                                Case 1
                                    dtMatches.Rows(b).Item("Match") = "OK"

                                    '2 no sig found, "match found but in wrong category"
                                Case 2
                                    dtMatches.Rows(b).Item("Match") = "Found-No Sig Match"

                                Case 4
                                    dtMatches.Rows(b).Item("Match") = "Match-FileName Diff"

                            End Select
                        Next
                    End If

                End If

            End If
            If b < ds.Tables(1).Rows.Count Then ds.Tables(1).Rows(b).Delete()

        Next

        'establish the datagrid's presentation object
        Dim TabStyle As New DataGridTableStyle
        TabStyle.MappingName = "MatchList"
        TabStyle.RowHeaderWidth = 15

        'declare the column style for each column in matchlist
        Dim i As Integer
        Dim columncount As Integer = dsMatches.Tables("MatchList").Columns.Count
        For i = 0 To columncount - 1
            Dim csTextColumn As New DataGridColoredTextBoxColumn
            csTextColumn.HeaderText = dsMatches.Tables("MatchList").Columns(i).ColumnName
            csTextColumn.MappingName = dsMatches.Tables("MatchList").Columns(i).ColumnName

            'adjust the style for each column
            TabStyle.GridColumnStyles.Add(csTextColumn)
        Next

        'sort the column to move the 'issues' to the top for easy viewing
        Dim dataView As DataView
        dataView = dsMatches.Tables("MatchList").DefaultView
        dataView.Sort = "Match ASC"


        'write out the comparison file and DataSet to the grid
        If boolFileExp = True Then
            dsMatches.WriteXml(strFileExp)
        End If

        With DataGrid1
            .Visible = True
            'set the style of the datagrid
            .TableStyles.Clear()
            .TableStyles.Add(TabStyle)
        End With

        'add the output to the datagrid
        With DataGrid1
            .DataSource = dataView
            'this controls the header + contents width (change only the header via xml)
            .TableStyles("Matchlist").GridColumnStyles("Component").Width = 85
            .TableStyles("Matchlist").GridColumnStyles("Signature").Width = 230
            .TableStyles("Matchlist").GridColumnStyles("Match").Width = 110
            .TableStyles("Matchlist").GridColumnStyles("Category").Width = 90
        End With

        '-------------------------------DB Comp Function Stuff___end------------------------------

ErrHandler4:
        ProgressBar1.Visible = False
        ProgressBar1.Value = 0

        Dim str As String = Err.Description
        If str <> "" Then MsgBox(str, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")

    End Sub

    'Allows specification of filetype to process by user
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        Dim strExt As String

        strExt = InputBox("Enter the file type. Usually a 3 letter extension", "Enter File Type")

        If strExt <> "" Then
            If InStr(strExt, ".") = 1 Then
                strExt = strExt.Trim(".")
            End If

            If MenuItem1.Checked = True Then
                Label5.Visible = True
                Label6.Visible = True
                Button1.Visible = True
                FileExt = strExt
                Label6.Text = FileExt

            ElseIf MenuItem1.Checked = False Then
                FileExt = strExt
                MenuItem8_Click(1, e)

            End If


        End If

    End Sub

    Public Shared Function DirSize(ByVal d As DirectoryInfo) As Long

        Dim Size As Long = 0
        ' Add file sizes.
        Dim fis As FileInfo() = d.GetFiles()
        Dim fi As FileInfo

        For Each fi In fis
            Size += fi.Length
        Next fi
        ' Add subdirectory sizes.
        Dim dis As DirectoryInfo() = d.GetDirectories()
        Dim di As DirectoryInfo
        For Each di In dis
            Size += DirSize(di)
        Next di
        Return (Size)

    End Function

    Private Sub DataGrid1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGrid1.DragDrop
        lstSigs_DragDrop(sender, e)
    End Sub

    Private Sub DataGrid1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGrid1.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Purpose:   button which removes the file filter by extension and sets all values back to default
        '           ('Just a toggle'     - quotes aren't sarcastic and the contents are real)
        'Takes:     NA
        'Returns:   Execution code

        'changes defaults back to unfiltered files
        If FileExt <> "" Then
            Label5.Visible = False
            Label6.Visible = False
            FileExt = ""
            Button1.Visible = False

        End If

    End Sub

    Private Sub DataGrid1_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles DataGrid1.Navigate

    End Sub

    Private Sub mnuTools_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools.Click

    End Sub
End Class
