Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.IO
Imports ICSharpCode.TextEditor.Document

Public Class Files
    '********************************************************************************************************************
    '*                                                                                                Files
    '********************************************************************************************************************

    REM=============================================================
    REM Constants used by API function to set icon size
    REM-------------------------------------------------------------
    Private Const SHGFI_ICON As Int32 = &H100
    Private Const SHGFI_LARGEICON As Int32 = &H0
    Private Const SHGFI_SMALLICON As Int32 = &H1

    REM=============================================================
    REM Structure to hold properties of returned icon
    REM-------------------------------------------------------------
    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Int32
        Public dwAttributes As Int32
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
        Public szTypeName As String
    End Structure

    REM=============================================================
    REM Functions for extracting icon from file
    REM-------------------------------------------------------------
    Private Declare Ansi Function SHGetFileInfo Lib "shell32.dll" _
    (ByVal pszPath As String, _
    ByVal dwFileAttributes As Int32, _
    ByRef psfi As SHFILEINFO, _
    ByVal cbFileInfo As Int32, _
    ByVal uFlags As Int32) As IntPtr

    '------------------------------------------------------------------------------------------------------
    '                                                 File Type Name - Extension
    Public Enum FileTokenType
        HyperText = 0 ' Complete Link ' tblPathLink option
        Directory = 1
        FileName = 2
        FileNameOnly = 3
        Path = 4
        Extension = 5
        PathAndFile = 6
    End Enum
    Public Shared Function DialogOpen( _
                        ByRef CD As OpenFileDialog, _
                        Optional ByVal Title As String = "Open Existing File", _
                        Optional ByVal InitDir As String = "...", _
                        Optional ByVal DefaultExt As String = "*.*") _
                        As String
        '***********************************************************
        '                   Function: Open File Dialog

        '  Variables:
        '   Outputs:
        '       string file
        '
        'Called By: any function, procedure subroutine
        Try
            Dim FilterArray(0) As String
            Dim MyFilter As String = File_Filters()
            Dim MyFilterIndex As Integer = 0
            Common.StrParse(FilterArray, MyFilter, "|")

            MyFilterIndex = Common.ArraySearch(FilterArray, DefaultExt)
            If MyFilterIndex = 0 Then
            Else
                MyFilterIndex = MyFilterIndex / 2
            End If

            Dim sFileName As String = ""
            With CD
                .Reset()
                .DereferenceLinks = True
                .AddExtension = True
                .AutoUpgradeEnabled = True
                .Multiselect = False
                .Filter = MyFilter
                .Title = Title
                .InitialDirectory = InitDir
                .FileName = ""
                .DefaultExt = DefaultExt
                .FilterIndex = MyFilterIndex
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    sFileName = .FileName
                Else
                    sFileName = ""
                End If
            End With

            Return sFileName
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Overloads Shared Function DialogBrowseForFolder( _
                                    ByVal CD As FolderBrowserDialog, _
                                    Optional ByVal Title As String = "Browse For Folder", _
                                    Optional ByVal bShowNewButton As Boolean = False, _
                                    Optional ByVal MyRootFolder As System.Environment.SpecialFolder = System.Environment.SpecialFolder.MyComputer) _
                                    As String
        '***********************************************************
        '          Function: Browse for Folder Dialog

        '  Variables:
        '   Outputs:
        '       string folder
        '  Calling: browseforfolder dialog box
        'Called By: any function, procedure subroutine

        Try
            With CD
                .Reset()
                .Description = Title
                .RootFolder = MyRootFolder
                .ShowNewFolderButton = bShowNewButton
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Return .SelectedPath
                Else
                    Return ""
                End If
            End With
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Shared Function DialogOpenMultiple(ByRef CD As OpenFileDialog, _
                                        Optional ByVal Title As String = "Select Existing Files", _
                                        Optional ByVal InitDir As String = "...", _
                                        Optional ByVal DefaultExt As String = "*.*", _
                                        Optional ByVal Delim As String = ";") _
                                        As String
        '***********************************************************
        '               Function: Open File Dialog for Multiple files(mutiple files)
        '  Variables:
        '   Outputs:
        '       string file
        '
        'Called By: any function, procedure subroutine

        Try
            Dim FilterArray(0) As String
            Dim MyFilter As String = File_Filters()
            Dim MyFilterIndex As Integer = 0
            Common.StrParse(FilterArray, MyFilter, "|")

            MyFilterIndex = Common.ArraySearch(FilterArray, DefaultExt)
            If MyFilterIndex = 0 Then
            Else
                MyFilterIndex = MyFilterIndex / 2
            End If
            Dim sFiles As String = ""

            With CD
                .Reset()
                .Multiselect = True ' multipe files can be selected
                .DereferenceLinks = True
                .AddExtension = True
                .AutoUpgradeEnabled = True
                .Filter = MyFilter
                .Title = Title
                .InitialDirectory = InitDir
                .FileName = ""
                .DefaultExt = DefaultExt
                .FilterIndex = MyFilterIndex

                .ShowDialog()
                For Each MyFileName As String In .FileNames
                    sFiles &= MyFileName.ToString & Delim
                Next
                sFiles = Common.RemDelim(sFiles, Delim)
            End With
            Return sFiles
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Shared Function File_LastModifiedTime(ByVal strFile As String) As String
        Return System.IO.File.GetLastWriteTime(strFile).ToLongDateString & " " & System.IO.File.GetLastWriteTime(strFile).ToLongTimeString
    End Function
    Public Shared Function DialogSave(ByRef CD As SaveFileDialog, _
                                      Optional ByVal Title As String = "Save File", _
                                      Optional ByVal InitDir As String = "...", _
                                      Optional ByVal DefaultExt As String = "*.*") As String
        '***********************************************************
        '                   Function: Save File Dialog
        '  Variables:
        '       string heade, sub header messages to display
        '       string directory - initial directory open path
        '       string filter - file filter,  " Graphic Files |*.bmp |Text Files |*.txt",
        '   Outputs:
        '       string file
        '
        'Called By: any function, procedure subroutine
        Try
            Dim FilterArray(0) As String
            Dim MyFilter As String = File_Filters()
            Dim MyFilterIndex As Integer = 0
            Common.StrParse(FilterArray, MyFilter, "|")

            MyFilterIndex = Common.ArraySearch(FilterArray, DefaultExt)
            If MyFilterIndex = 0 Then
            Else
                MyFilterIndex = MyFilterIndex / 2
            End If
            Dim sFileName As String = ""
            With CD
                .Reset()
                .AddExtension = True
                .DereferenceLinks = True
                .AutoUpgradeEnabled = True
                .Filter = MyFilter
                .Title = Title
                .InitialDirectory = InitDir
                .FileName = ""
                .DefaultExt = DefaultExt
                .FilterIndex = MyFilterIndex
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    sFileName = .FileName
                Else
                    sFileName = ""
                End If
            End With
            Return sFileName
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Shared Function DialogFont(ByRef CD As FontDialog,
                                      ByVal MyFont As System.Drawing.Font,
                                      Optional ByVal Title As String = "Select Font") _
                                      As Font
        '***********************************************************
        '     Function: Select Font Family from Dialog
        '  Variables:
        '   Outputs:
        '       screen to box
        'Called By: any function, procedure subroutine

        Try
            With CD
                .Reset()
                .ShowApply = True
                .ShowEffects = True
                .Font = MyFont
                .FontMustExist = True
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Return .Font
                Else
                    Return MyFont
                End If
            End With
        Catch ex As Exception

            Return MyFont
        End Try

    End Function

    Public Shared Function DialogColor(ByRef CD As ColorDialog, _
                                       Optional ByVal Title As String = "Select Color") _
                                       As Color
        '***********************************************************
        '     Function: Select Color from Color Dialog

        '  Variables:
        '   Outputs:
        '       screen to box
        'Called By: any function, procedure subroutine

        Try
            With CD
                .Reset()
                .AllowFullOpen = True
                .AnyColor = False
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Return .Color
                Else
                    Return System.Drawing.Color.Black
                End If
            End With
        Catch ex As Exception

            Return System.Drawing.Color.Black
        End Try

    End Function

    Public Shared Sub Dir_CopyToFolder(ByVal strSource As String, ByVal strTarget As String)
        ' copies directories WITH subdirectories
        Try
            Dim strDirName As String = File_Token(strSource, Files.FileTokenType.FileName)
            My.Computer.FileSystem.CopyDirectory(strSource, strTarget & "\" & strDirName)
        Catch ex As Exception

        End Try

    End Sub

    '******************************************************************************************
    '                                   Encrypt File
    '------------------------------------------------------------------------------------------
    Public Shared Sub File_Encrypt(sourceFile As String, destinationFile As String, keyText As String)
        'This function actually encrypts the file
        'Reading and writing is done simultaneously using memory buffer (4096 size). 
        Dim inputFile As New FileStream(sourceFile, FileMode.Open, FileAccess.Read)
        Dim outputFile As New FileStream(destinationFile, FileMode.Create, FileAccess.Write)
        Dim byteCount As Integer
        Dim bytesKey() As Byte = System.Text.Encoding.UTF8.GetBytes(Common.String_Hash(keyText))
        Dim bytesIV() As Byte = {50, 199, 10, 159, 132, 55, 236, 189, 51, 243, 244, 91, _
                                    17, 136, 39, 230}
        Dim AES As New RijndaelManaged()
        Dim encryptor As ICryptoTransform = AES.CreateEncryptor(bytesKey, bytesIV)
        Dim crypotStrm As New CryptoStream(outputFile, encryptor, CryptoStreamMode.Write)
        Dim buffer(4096) As Byte
        'Rather than read and then write one byte at a time, this reads and writes 4096 bytes at a time (one buffer at a time)
        Do
            byteCount = inputFile.Read(buffer, 0, 4096)
            If byteCount = 0 Then Exit Do
            crypotStrm.Write(buffer, 0, byteCount)
        Loop
        crypotStrm.Close()
        inputFile.Close()
        outputFile.Close()
    End Sub
    '******************************************************************************************
    '                               Decrypt File
    '------------------------------------------------------------------------------------------
    '##########################################################################################
    Public Shared Sub File_Decrypt(sourceFile As String, destinationFile As String, keyText As String)
        'This function actually decrypts the file
        Dim inputFile As New FileStream(sourceFile, FileMode.Open, FileAccess.Read)
        Dim outputFile As New FileStream(destinationFile, FileMode.Create, FileAccess.Write)
        Dim byteCount As Integer
        Dim bytesKey() As Byte = System.Text.Encoding.UTF8.GetBytes(Common.String_Hash(keyText))
        Dim bytesIV() As Byte = {50, 199, 10, 159, 132, 55, 236, 189, 51, 243, 244, 91, _
                                    17, 136, 39, 230}

        Dim AES As New RijndaelManaged()
        Dim decryptor As ICryptoTransform = AES.CreateDecryptor(bytesKey, bytesIV)
        Dim cryptoStream As New CryptoStream(outputFile, decryptor, CryptoStreamMode.Write)
        Dim buffer(4096) As Byte
        'Buffer to read and decrypt.
        Do
            byteCount = inputFile.Read(buffer, 0, 4096)
            If byteCount = 0 Then
                Exit Do
            End If
            cryptoStream.Write(buffer, 0, byteCount)
        Loop
        cryptoStream.Close()
        inputFile.Close()
        outputFile.Close()
    End Sub
    '******************************************************************************************
    '                               File Hash (SHA1)
    '------------------------------------------------------------------------------------------
    '##########################################################################################
    Public Shared Function File_Hash(strFile As String) As Byte()
        If File_Exists(strFile) = False Then
            Return Nothing
        End If
        Dim oStream As System.IO.FileStream
        'A file stream is the raw sequence of bytes that are to be 
        'stored in the disk. The value of the file stream is the 
        'byte array of all the characters that make up the contents 
        'of the file.
        oStream = New System.IO.FileStream(strFile, FileMode.Open, FileAccess.Read, FileShare.Read)
        Dim hasher As New SHA1CryptoServiceProvider 'create a hash object

        Dim arrbytHash() As Byte 'create a byte array
        arrbytHash = hasher.ComputeHash(oStream)
        'compute the hash value of the byte array and store in the array
        oStream.Close()

        Return arrbytHash
    End Function
    '******************************************************************************************
    '                               Encrypt the File Using DES Method
    '------------------------------------------------------------------------------------------
    '##########################################################################################
    Public Shared Sub File_DESEncrypt(ByVal strFile As String, ByVal strKey As String)
        Dim byteKey() As Byte = {1, 2, 3, 4, 5, 6, 7, 8}
        Dim byteVector() As Byte = {2, 4, 46, 141, 8, 5, 99, 2}
        Dim oFileStream As FileStream
        oFileStream = New FileStream(strFile, FileMode.Create, FileAccess.Write)
        Dim arrData As Byte() = New System.Text.UnicodeEncoding().GetBytes(strKey)
        'Encoding of the plain text  can be Unicode, Auto,ASCII, UTF7 etc
        'I have used UnicodeEncoding to convert the input key to bytes
        Dim DESdes As DESCryptoServiceProvider
        DESdes = New DESCryptoServiceProvider()
        'Creates the DESCryptoServiceProvider object. This object 
        'actually encrypts the file
        DESdes.Key = byteKey
        'Set the Key property of the Encryption object to the key

        DESdes.IV = byteVector
        'Set the IV property of the Encryption object to Init vector

        'Initialize the CreateEncryptor method of the encryption object 
        'to encrypt the file. Use FileStream object as the output 
        'object to be encrypted

        Dim desencrypt As ICryptoTransform
        desencrypt = DESdes.CreateEncryptor()
        'The plain text can be encrypted using the object DESdes's 
        'function CreateEncryptor

        Dim oFstreamEncrypted As New CryptoStream(oFileStream, desencrypt, CryptoStreamMode.Write)
        oFstreamEncrypted.Write(arrData, 0, arrData.Length)
        oFstreamEncrypted.Close()
        'Write the encrypted data in the file by using Write method in 
        'CryptoStream object

    End Sub
    '******************************************************************************************
    '                                   Decrypt File Using DES Method
    '------------------------------------------------------------------------------------------
    '##########################################################################################
    Public Shared Function File_DESDecrypt(strfile As String, strKey As String) As String
        Dim byteKey() As Byte = {1, 2, 3, 4, 5, 6, 7, 8}
        Dim byteVector() As Byte = {2, 4, 46, 141, 8, 5, 99, 2}

        Dim DESdes As DESCryptoServiceProvider
        DESdes = New DESCryptoServiceProvider()
        DESdes.Key = byteKey
        DESdes.IV = byteVector
        'Same code as above, but initialize the DESCryptoServiceProvider 
        'object with the same key and initial vector value to decrypt 
        'the file

        Dim oFileStream As FileStream
        oFileStream = New FileStream(strfile, FileMode.Open, FileAccess.Read)

        Dim desdecrypt As ICryptoTransform
        desdecrypt = DESdes.CreateDecryptor()
        'Use the DESCryptoServiceProvider object to decrypt 
        'the encrypted file
        Dim oFileStreamDecrypted As New CryptoStream(oFileStream, desdecrypt, CryptoStreamMode.Read)
        Dim strEncoded As String
        Try
            strEncoded = New StreamReader(oFileStreamDecrypted, New System.Text.UnicodeEncoding()) _
                                   .ReadToEnd
            'Decode the secured file from the CryptoStream object
        Finally
            'Both streams are closed, the file first, also when a corrupt or plain file cannot be decrypted
            oFileStream.Close()
            oFileStreamDecrypted.Close()
        End Try

        Return strEncoded

    End Function
    '******************************************************************************************
    Public Shared Sub OpenFolder(sFolder As String)
        If Len(sFolder) = 0 Then
            Return
        End If
        System.Diagnostics.Process.Start("explorer.exe", sFolder)
    End Sub

    Public Shared Sub File_View(sFileName As String, Optional Operation As String = "Open",
                                Optional WindowState As AppWinStyle = AppWinStyle.NormalFocus)
        If File_Exists(sFileName) = False Then
            Return
        End If
        Select Case Operation.ToLower
            Case "open"
                ' The file opens with its default program in the given window style; the caller does
                ' not wait for the viewer to close.
                Dim StartInfo As New ProcessStartInfo(sFileName)
                Select Case WindowState
                    Case AppWinStyle.Hide : StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                    Case AppWinStyle.MinimizedFocus, AppWinStyle.MinimizedNoFocus : StartInfo.WindowStyle = ProcessWindowStyle.Minimized
                    Case AppWinStyle.MaximizedFocus : StartInfo.WindowStyle = ProcessWindowStyle.Maximized
                End Select
                Dim MyProcess As Process = Process.Start(StartInfo)
                If MyProcess IsNot Nothing Then
                    MyProcess.Dispose()
                End If
            Case "print"

        End Select
    End Sub
    Public Shared Sub File_Decrypt(sFileName As String)
        Try
            System.IO.File.Decrypt(sFileName)

        Catch ex As Exception

        End Try

    End Sub
    Public Shared Sub File_Encrypt(sFileName As String)
        Try
            System.IO.File.Encrypt(sFileName)

        Catch ex As Exception

        End Try

    End Sub
    Public Sub File_Play(strFileName As String)
        If File_Exists(strFileName) = False Then
            Return
        End If
        My.Computer.Audio.Play(strFileName)
    End Sub
    Public Shared Function File_Temporal() As String
        Return My.Computer.FileSystem.GetTempFileName()
    End Function

    Public Shared Sub File_UpdateFromCollection(strFileName As String,
                                        ByRef mList As List(Of String))
        Try
            Dim strPath As String = File_Token(strFileName, FileTokenType.Path)
            If Dir_Exists(strPath) = False Then
                Dir_Create(strPath)
            End If
            System.IO.File.WriteAllLines(strFileName, mList)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Sub
    Public Shared Sub File_UpdateFromArray(strFileName As String,
                                          ByRef strContent() As String)
        Try
            Dim strPath As String = File_Token(strFileName, FileTokenType.Path)
            If Dir_Exists(strPath) = False Then
                Dir_Create(strPath)
            End If
            System.IO.File.WriteAllLines(strFileName, strContent)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Sub
    Public Shared Function File_DataToArray(strFileName As String) As Array
        Dim strContent() As String
        Try
            strContent = System.IO.File.ReadAllLines(strFileName).ToArray
        Catch ex As Exception
            ReDim strContent(0)
        End Try
        Return strContent
    End Function
    Public Shared Function File_Filters() As String
        Dim MyFilter As String

        MyFilter = "All Files (*.*)|*.*|Template File (*.tem)|*.tem"
        MyFilter &= "|Family Tree (*.familyx)|*.familyx"
        MyFilter &= "|Temporal File (*.tmp)|*.tmp|Transaction File (*.trn)|*.trn"
        MyFilter &= "|Data File (*.dat)|*.dat|Settings File (*.ini)|*.ini|SQL Lite Database (*.db3)|*.db3"
        MyFilter &= "|Wave File (*.wav)|*.wav|Mpeg 3 File (*.mp3)|*.mp3|SQL Lite Database (*.db)|*.db"
        MyFilter &= "|Bible (*.bblx)|*.bblx"
        MyFilter &= "|Help File Creator (*.hfc)|*.hfc|Bible File (*.bib)|*.bib"
        MyFilter &= "|Dictionary File (*.dic)|*.dic|Topic Note File (*.top)|*.top"
        MyFilter &= "|Study Node File (*.stu)|*.stu|Commentary File (*.com)|*.com"
        MyFilter &= "|Graphics File (*.gra)|*.gra|Audio File (*.aud)|*.aud"
        MyFilter &= "|Comma-Separated Values (*.csv)|*.csv|Sequential Access (*.seq)|*.seq"
        MyFilter &= "|Excel (*.xls)|*.xls|Lotus 123 (*.wks)|*.wks|Trendy Site Builder (*.psc)|*.psc"
        MyFilter &= "|Rich Text Format (*.rtf)|*.rtf|Text (*.txt)|*.txt"
        MyFilter &= "|Word for Windows (*.doc)|*.doc|Microsoft Access (*.mdb)|*.mdb"
        MyFilter &= "|Microsoft Excel (*.xlsx)|*.xlsx|Microsoft Word (*.docx)|*.docx"
        MyFilter &= "|Microsoft PowerPoint (*.pptx)|*.pptx|Microsoft Visio (*.vsd)|*.vsd"
        MyFilter &= "|Adobe Acrobat (*.pdf)|*.pdf|Project Show (*.ps)|*.ps"
        MyFilter &= "|Microsoft Access (*.accdb)|*.accdb"
        MyFilter &= "|SQL Server Database (*.mdf)|*.mdf"
        MyFilter &= "|Tree File (*.tree)|*.tree|Dictionary File (*.dict)|*.dict"
        MyFilter &= "|Visual Basic Project File (*.vbp)|*.vbp|Visual Basic Project Group File (*.vbg)|*.vbg"
        MyFilter &= "|Visual Basic Mak File (*.mak)|*.mak|Visual Basic Form File(*.frm)|*.frm"
        MyFilter &= "|Visual Basic Module File (*.mod)|*.mod|Visual Basic Class Module (*.cls)|*.cls"
        MyFilter &= "|Bitmap File (*.bmp)|*.bmp|Tif File (*.tif)|*.tif"
        MyFilter &= "|Tiff File (*.tif)|*.tif|Jpeg File (*.jpg)|*.jpg"
        MyFilter &= "|DBase File (*.dbf)|*.dbf|Ms Project File (*.mpp)|*.mpp"
        MyFilter &= "|Gif File (*.gif)|*.gif|Png File (*.png)|*.png"
        MyFilter &= "|Batch File (*.bat)|*.bat|Executable File (*.exe)|*.exe"
        MyFilter &= "|Icon File (*.ico|*.ico|Configuration (*.cfg)|*.cfg"
        MyFilter &= "|Visual Basic Setup File (*.lst)|*.lst|Inno Setup Script (*.iss)|*.iss"
        MyFilter &= "|Spell Check Log (*.spl)|*.spl|Document Tracking System (*.dts)|*.dts"
        MyFilter &= "|Archive File (*.arc)|*.arc|List View File (*.lvf)|*.lvf|W3C File (*.w3c)|*.w3c"
        MyFilter &= "|Executable File (*.exe)|*.exe|Dynamic Link Library File (*.dll)|*.dll"
        Return MyFilter
    End Function
    Public Shared Function Dir_Size(ByVal sDir As String) As Long
        '* Used to recursively size a folder - To total size of 
        '* a folder complete with files in ALL sub-folders, 
        Dim objDirInfo As New System.IO.DirectoryInfo(sDir)
        Return GetDirectorySize(objDirInfo)

    End Function
    Public Shared Function GetDirectorySize(ByVal di As System.IO.DirectoryInfo) As Long

        '   This function recursively digs through all the sub 
        '   folders and calculates the entire size of the folder, 
        '   including all sub folders. Only files from each directory 
        '   are counted, not the directories themselves as they do 
        '   not take up any physical space anyway. 

        ' Returns size in bytes

        Dim l As Long = 0
        Dim oFi As System.IO.FileInfo
        Dim oDi As System.IO.DirectoryInfo
        'Get all files for the current directory (di) 
        For Each oFi In di.GetFiles()
            l += oFi.Length
        Next

        'Now go through each sub directory of the current 
        '  directory (di) and total up its size 

        For Each oDi In di.GetDirectories()
            l += GetDirectorySize(oDi)

        Next
        Return l

    End Function
    Public Shared Sub RecurseFolders( _
                        ByRef strFolder As String, _
                        ByRef FilesCollection As List(Of String), _
                        Optional ByRef strPattern As String = "*.*", _
                        Optional ByRef bNewCollection As Boolean = False, _
                        Optional ByRef intSearchOption As System.IO.SearchOption = IO.SearchOption.AllDirectories)
        ''****************************************************************************************************
        '                    Recurse Subdirectories - Fill Files Collection
        '     Returns:  Allfiles Collection filled with file names in the folder
        '*****************************************************************************************************
        If bNewCollection = True Then
            FilesCollection = New List(Of String)
        End If
        Try

            Dim strFiles() As String = strPattern.Split(";"c)
            Dim intOption As System.IO.SearchOption = intSearchOption
            For Each sExt As String In strFiles
                For Each strFileName As String In Directory.GetFiles(strFolder, sExt, intOption)
                    FilesCollection.Add(strFileName)
                Next
            Next

        Catch ex As Exception

        End Try
    End Sub
    Public Shared Function GetDirectoryFiles(ByVal di As System.IO.DirectoryInfo) As Long

        '   This function recursively digs through all the sub 
        '   folders and counts the files of the folder, 
        '   including all sub folders. Only files from each directory 
        '   are counted, not the directories themselves. 

        ' Returns number of files

        Dim l As Long = 0
        Dim oFi As System.IO.FileInfo
        Dim oDi As System.IO.DirectoryInfo
        'Get all files for the current directory (di) 
        For Each oFi In di.GetFiles()
            l += 1
        Next

        'Now go through each sub directory of the current 
        '  directory (di) and total up its files 

        For Each oDi In di.GetDirectories()
            l += GetDirectoryFiles(oDi)

        Next
        Return l

    End Function

    Public Shared Sub File_SearchContent(ByRef colFiles As List(Of String),
                                         strFolder As String,
                                         strSearchText As String,
                                         Optional bIgnoreCase As Boolean = True,
                                         Optional strPattern As String = "*.*")
        Try
            For Each strFileName As String In My.Computer.FileSystem.FindInFiles(strFolder, strSearchText, bIgnoreCase, FileIO.SearchOption.SearchAllSubDirectories, strPattern)
                colFiles.Add(strFileName)
            Next


        Catch ex As Exception

        End Try
    End Sub
    Public Shared Function Dir_Create(StrCompletePath As String) As Boolean
        '***********************************************************
        '                   Function: Create Complete Folder Path
        ' Objectives:
        '           1.  Create new directory and subdirectory on HD

        Dim Folders(0) As String
        Try
            Dim i As Integer = 0
            Dim intTotal As Integer = Common.StrParse(Folders, StrCompletePath, "\")
            For i = 1 To intTotal

                Dim strPath As String = Common.MvFromMv(StrCompletePath, 1, i, "\")
                If Dir_Exists(strPath) = False Then
                    My.Computer.FileSystem.CreateDirectory(strPath)
                End If
            Next
        Catch ex As Exception

        End Try
        Return Dir_Exists(StrCompletePath)
    End Function
    Public Shared Function Dir_Delete(strPath As String) As Boolean
        Directory.Delete(strPath, True)
        Return Dir_Exists(strPath) = False
    End Function
    Public Shared Function Dir_Exists( _
                           ByVal strfolder As String) As Boolean
        Try
            Return My.Computer.FileSystem.DirectoryExists(strfolder)
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Shared Sub Dir_Move(strOldPath As String, strNewPath As String)
        System.IO.Directory.Move(strOldPath, strNewPath)
    End Sub

    Public Shared Sub Dir_MoveToFolder(ByVal strSource As String, ByVal strTarget As String)
        ' moves directories WITH subdirectories
        Try
            Dim strDirName As String = File_Token(strSource, Files.FileTokenType.FileName)
            My.Computer.FileSystem.MoveDirectory(strSource, strTarget & "\" & strDirName)
        Catch ex As Exception

        End Try

    End Sub
    Public Shared Sub Dir_Rename(ByVal strSource As String, ByVal strName As String)
        ' renames a directory
        Try
            My.Computer.FileSystem.RenameDirectory(strSource, strName)

        Catch ex As Exception

        End Try
    End Sub
    Public Shared Function File_CleanName(ByVal strFile As String) As String
        ' cleans up file names
        strFile = strFile.Replace("\", "").Replace("/", "").Replace(":", "").Replace("*", "").Replace("?", "").Replace(">", "").Replace("<", "").Replace("|", "").Replace("&", "and")
        strFile = Replace(strFile, Common.Quote, "") ' replace double quotes
        Return strFile

    End Function
    Public Shared Function File_Copy(ByVal strSourceFile As String,
                                   Optional ByVal strTargetPath As String = "",
                                   Optional ByVal strNewName As String = "",
                                   Optional ByVal bOverWrite As Boolean = True) As Boolean
        ' copies a file an allows you to rename it at the same time
        '
        Try
            strTargetPath = strTargetPath.Trim
            strNewName = strNewName.Trim
            ' make validations
            If Len(strTargetPath) = 0 Then
                ' if target path is empty, then make up a new name
                ' and use the source path
                If Len(strNewName) = 0 Then
                    strNewName = "Copy of " & File_Token(strSourceFile, FileTokenType.FileName)
                End If
                strTargetPath = File_Token(strSourceFile, FileTokenType.Path)
            End If

            If Dir_Exists(strTargetPath) = False Then
                Dir_Create(strTargetPath)
            End If
            If Len(strNewName) > 0 Then
                strNewName = strTargetPath & "\" & strNewName
            Else
                strNewName = strTargetPath & "\" & File_Token(strSourceFile, FileTokenType.FileName)
            End If

            If bOverWrite = True Then
                My.Computer.FileSystem.CopyFile(strSourceFile, strNewName, True)
            Else
                My.Computer.FileSystem.CopyFile(strSourceFile, strNewName, FileIO.UIOption.AllDialogs, FileIO.UICancelOption.DoNothing)
            End If

        Catch ex As Exception
            Return False

        End Try

        Return File_Exists(strNewName)

    End Function
    Public Shared Sub File_CopyToFolder(strFile As String, ToPath As String)
        Try
            Dim strNewName As String = ToPath & "\" & File_Token(strFile, Files.FileTokenType.FileName)

            My.Computer.FileSystem.CopyFile(strFile, strNewName, True)

        Catch ex As Exception

        End Try
    End Sub
    Public Shared Function File_Delete(strFile As String) As Boolean
        Try
            My.Computer.FileSystem.DeleteFile(strFile, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)

            Return File_Exists(strFile) = False
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Shared Function File_Exists( _
                            ByVal strFile As String) As Boolean
        Try
            Return My.Computer.FileSystem.FileExists(strFile)
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Shared Sub File_MoveToFolder(ByVal strFile As String, ByVal ToPath As String)
        ' moves a single file
        Try
            Dim strNewName As String = ToPath & "\" & File_Token(strFile, Files.FileTokenType.FileName)
            My.Computer.FileSystem.MoveFile(strFile, strNewName)
        Catch ex As Exception

        End Try
    End Sub
    Public Shared Function File_NameValidate(strFileName As String) As String
        Return strFileName.Replace(":", "_").Replace(" ", "_").Replace("\", "_").Replace("/", "_").Replace("&", "_")
    End Function
    Public Shared Sub File_Rename(strSource As String, strName As String)
        ' renames a single file

        Try
            My.Computer.FileSystem.RenameFile(strSource, strName)

        Catch ex As Exception

        End Try
    End Sub
    Public Shared Function File_Length(strFile As String, Optional ShowFormat As Boolean = True) As String
        ' prints the size in readable format
        Dim strFileLength As String = FileSystem.FileLen(strFile)
        If ShowFormat = True Then
            strFileLength = File_SizeName(strFileLength)
        End If

        Return strFileLength
    End Function
    Public Shared Function QualifyPath(ByVal sPath As String) As String
        'Used to properly append a trailing back-slash to a file path

        If Right(sPath, 1) <> "\" Then
            QualifyPath = sPath & "\"
        Else
            QualifyPath = sPath
        End If
    End Function
    Public Shared Function File_Size( _
                            ByVal strFile As String) As Long
        If File_Exists(strFile) = False Then Return 0
        Return FileLen(strFile)
    End Function
    Public Shared Function File_SizeName( _
                           ByVal Bytes As Long) As String

        If Bytes >= 1073741824 Then
            Return Format((Bytes / 1024) / 1024 / 1024, "#0.00") & " GB"
        ElseIf Bytes >= 1048576 Then
            Return Format((Bytes / 1024) / 1024, "#0.00") & " MB"
        ElseIf Bytes >= 1024 Then
            Return Format((Bytes / 1024), "#0.00") & " KB"
        ElseIf Bytes > 0 And Bytes < 1024 Then
            Return Fix(Bytes) & " Bytes"
        Else
            Return "0 Bytes"
        End If

    End Function
    Public Shared Function File_Token( _
            ByVal strFileName As String, _
            Optional ByVal Sretrieve As FileTokenType = FileTokenType.FileNameOnly, _
            Optional ByVal Delim As String = "\", _
            Optional IsLink As Boolean = False) _
            As String
        '***********************************************************
        '                   Function: Retrieves Specific Path:FileName.Ext:Link
        ' Discussion:
        '       1.  All delimiters are based upon the back slash other than the "." extension
        '       2.  Link - if it is a hyperlink (text=link), IsLink removes the link part
        '  Variables:
        '       string file - complete drive:path:file.ext:link
        '  Calls:
        '       each structure returns a string of items using Sretrieve
        '  Called By:
        '               Any Function Procedure Subroutine
        '********************************************************************************************************************

        Dim intPos As Integer
        Dim sOriginal As String = strFileName

        Select Case Sretrieve
            Case FileTokenType.HyperText  ' MyPath(4) 
                intPos = InStrRev(strFileName, Delim, -1, CompareMethod.Binary)
                                                        ' instr ((from right), source, endchr, compare)
                If intPos = 0 Then Return sOriginal
                strFileName = Mid(strFileName, intPos + 1).Trim  ' Strip Path
                Return Left(strFileName, 255)  ' Remove Width
            Case FileTokenType.Directory  ' MyPath(3) 
                Return System.IO.Path.GetPathRoot(strFileName)
            Case FileTokenType.FileName  ' MyPath(2)
                intPos = InStrRev(strFileName, Delim, -1, CompareMethod.Binary)
                If intPos = 0 Then Return sOriginal
                strFileName = Mid(strFileName, intPos + 1).Trim
                If IsLink = True Then
                    If InStr(1, strFileName, "=", CompareMethod.Binary) > 0 Then
                        strFileName = Common.MvField(strFileName, -1, "=") ' remove hyperlink
                    End If
                End If
                Return Left(strFileName, 255)
            Case FileTokenType.FileNameOnly  ' MyPath(2)
                Dim sFileName As String = strFileName
                intPos = InStrRev(sFileName, Delim, -1, CompareMethod.Binary)
                If intPos <> 0 Then sFileName = Mid(sFileName, intPos + 1)
                intPos = InStrRev(sFileName, ".", -1, CompareMethod.Binary)  ' The point.
                If intPos <> 0 Then sFileName = Left(sFileName, intPos - 1) ' Strip the file extension, if any.
                sFileName = sFileName.Trim
                If IsLink = True Then
                    If InStr(1, sFileName, "=", CompareMethod.Binary) > 0 Then
                        sFileName = Common.MvField(sFileName, -1, "=") ' remove hyperlink
                    End If
                End If
                Return Left(sFileName.Trim, 255)
            Case FileTokenType.Path  ' MyPath(1)
                If InStr(1, strFileName, Delim, CompareMethod.Text) <= 0 Then
                    Return ""
                End If
                intPos = InStrRev(strFileName, Delim, -1, CompareMethod.Binary)
                If intPos = 0 Then Return sOriginal
                Return Left(Mid(strFileName, 1, intPos - 1).Trim, 255)
            Case FileTokenType.Extension  ' MyPath(0)
                intPos = InStrRev(strFileName, ".", -1, CompareMethod.Binary)
                If intPos = 0 Then Return sOriginal
                Return Left(Mid(strFileName, intPos + 1).Trim, 10)
            Case FileTokenType.PathAndFile  ' MyPath(6)
                intPos = InStrRev(strFileName, ".", -1, CompareMethod.Binary)
                If intPos = 0 Then Return sOriginal
                Return Left(Left(strFileName, intPos - 1).Trim, 255) ' Strip the file extension, if any.
            Case Else
                Return sOriginal
        End Select
    End Function

    Public Shared Function File_Update(ByVal strFileName As String, _
                        ByVal strContent As String, _
                Optional ByVal boolAppend As Boolean = False) As Boolean
        '***********************************************************
        '       This writes a text string to a given file name
        '   Variables:
        '       string handle - handle path can be both, a path and a file name
        '
        '  Called By: any function procedure or subroutine

        Try
            Dim strPath As String = File_Token(strFileName, FileTokenType.Path)
            If Dir_Exists(strPath) = False Then
                Dir_Create(strPath)
            End If
            My.Computer.FileSystem.WriteAllText(strFileName, _
                        strContent & vbCrLf, boolAppend) ' Break after each entry 
            Return True
        Catch ex As Exception
            MsgBox(strFileName & vbCr & vbCr & "The file could not be saved! Please try again!", ' Error Message
            MsgBoxStyle.Critical, "File Save Error") ' Icon
            Return False
        End Try
    End Function

    Public Shared Function File_Type(strType As String) As String
        Select Case strType.ToLower
            Case "system.io.directoryinfo"
                Return "Folder"
            Case "system.io.fileinfo"
                Return "File"
            Case Else
                Return strType
        End Select
    End Function

    Public Shared Function File_Data(StrPath As String) As String

        If IO.File.Exists(StrPath) Then
            Dim sData As String = IO.File.ReadAllText(StrPath)
            Return sData
        End If
        Return ""

    End Function

End Class
