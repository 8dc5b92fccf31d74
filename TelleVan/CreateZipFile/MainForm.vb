' Creates and unpacks zip archives for the application's support files and logs. ZipIt copies the
' .xml files and the Logs files from the application path into a Support folder, zips that folder
' into Support.zip and then deletes the folder. Archive zips only the .log files into a uniquely
' named archive under Archives and deletes each one once it is written. Both build their archives
' the same way: read the whole file into a buffer, write an entry header, then write the bytes.
' The methods share only the application path from Global_Settings.
Imports System.IO
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.BZip2
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Web

Namespace CreateZipFile
Public Class MainForm

    ''' <summary>
    ''' Unpacks the zip at the given path into the directory that holds it.
    ''' </summary>
    Public Sub extract(ByVal targetfilepath As String)
        Dim zipfilepath As String
        Dim zipfilename As String
        Dim ext As String
        Dim fz As FastZip = New FastZip()
        Dim fs As Stream = Stream.Null
        Dim outStream As Stream = Stream.Null

        zipfilepath = Path.GetDirectoryName(targetfilepath)
        ext = Path.GetExtension(targetfilepath)
        ' Replace removes every occurrence of the extension text, not just the trailing one, so
        ' "a.zip" gives "a".
        zipfilename = Path.GetFileName(targetfilepath).Replace(ext, "")
        ' File.OpenRead throws if the archive is missing or locked, so this fails before FastZip
        ' writes any output.
        Dim s As ZipInputStream = New ZipInputStream(File.OpenRead(targetfilepath))
        s.Close()
        ' Extraction goes into the archive's own folder, so extracted files sit next to the zip.
        fz.ExtractZip(targetfilepath, Path.GetDirectoryName(targetfilepath) & "\", "")

        ' Decompress throws on an empty input, so the streams are only decompressed when they hold
        ' data.
        If fs.Length > 0 Then ICSharpCode.SharpZipLib.BZip2.BZip2.Decompress(fs, outStream, False)

        fs.Close()
        outStream.Flush()
        outStream.Close()
    End Sub

 

 
    Sub ZipIt()
        Dim foldername As String = Global_Settings._app_path & "Support"
        If Not Directory.Exists(foldername) Then
            Directory.CreateDirectory(foldername)
        End If
        ' CreateDirectory does nothing if the folder already exists, so this line can run on every
        ' call.
        Directory.CreateDirectory(foldername & "\Logs")

        Dim xmlFile As String
        Dim logFile As String

        'Kopiert alle *.xml-Dateien in den Ordner '/support'.
        For Each xmlFile In System.IO.Directory.GetFiles(Global_Settings._app_path)
            If xmlFile.ToLower.EndsWith(".xml") Then
                ' The file name with a leading backslash, so "C:\app\a.xml" gives "\a.xml" and can be
                ' appended to the folder path directly.
                Dim copy_file As String = "\" & Path.GetFileName(xmlFile)
                ' Overwrites a copy that a failed earlier run left in Support.
                System.IO.File.Copy(xmlFile, foldername & copy_file, True)
            End If
        Next

        'Kopiert alle Dateien aus dem 'Logs'-Ordner in den 'Logs'-Ordner, der sich im Ordner '/support' befindet.
        For Each logFile In System.IO.Directory.GetFiles(Global_Settings._app_path & "\Logs")
            Dim copy_file As String = "\" & Path.GetFileName(logFile)
            System.IO.File.Copy(logFile, foldername & "\Logs" & copy_file, True)
        Next

        Dim filename As String
        Dim target As String

        filename = foldername
        target = Global_Settings._app_path & "/Support.zip"
        Dim zipStream As ICSharpCode.SharpZipLib.Zip.ZipOutputStream
        Dim targets() As String
        Dim logTargets() As String
        targets = System.IO.Directory.GetFiles(filename)
        ' The Logs subfolder is gathered separately because GetFiles on the Support folder lists
        ' files only, not its subdirectories.
        logTargets = System.IO.Directory.GetFiles(filename & "/Logs")
        zipStream = New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(System.IO.File.Create(target))
        zipStream.SetLevel(9)   '  0 - store only to 9 - means best compression 
        Dim file1 As String
        For Each file1 In targets
            Dim sourceFile As System.IO.FileStream = System.IO.File.OpenRead(file1)
            ' VB array bounds are inclusive, so a 100-byte file gives buf(99), which holds 100
            ' bytes, and an empty file gives a zero-length array.
            Dim buf(sourceFile.Length - 1) As Byte
            sourceFile.Read(buf, 0, buf.Length)
            ' The entry is named with the file's full path, so the archive keeps the folder
            ' structure rather than flat names.
            Dim zipEntry As New ICSharpCode.SharpZipLib.Zip.ZipEntry(file1)
            zipEntry.DateTime = DateTime.Now
            ' The size is set before PutNextEntry so the entry header carries the length of the
            ' data that follows.
            zipEntry.Size = sourceFile.Length
            sourceFile.Close()
            zipStream.PutNextEntry(zipEntry)
            zipStream.Write(buf, 0, buf.Length)
        Next
        For Each file1 In logTargets
            Dim sourceFile As System.IO.FileStream = System.IO.File.OpenRead(file1)
            Dim buf(sourceFile.Length - 1) As Byte
            sourceFile.Read(buf, 0, buf.Length)
            Dim zipEntry As New ICSharpCode.SharpZipLib.Zip.ZipEntry(file1)
            zipEntry.DateTime = DateTime.Now
            zipEntry.Size = sourceFile.Length
            sourceFile.Close()
            zipStream.PutNextEntry(zipEntry)
            zipStream.Write(buf, 0, buf.Length)
        Next

        ' Finish writes the zip's central directory, and without it the archive cannot be read.
        zipStream.Finish()
        zipStream.Close()

        ' The Support folder is removed recursively only after the zip is closed, so an exception
        ' earlier leaves the copies in place.
        Directory.Delete(foldername, True)
    End Sub

    ''' <summary>
    ''' Bundles the .log files into a new archive in the Archives folder, then deletes each one once
    ''' it is written.
    ''' </summary>
    Public Sub Archive()
        Dim sArchiveFolder As String = Global_Settings._app_path & "\Archives\"
        If Not Directory.Exists(sArchiveFolder) Then
            Directory.CreateDirectory(sArchiveFolder)
        End If

        Dim sLogFolder As String
        sLogFolder = Global_Settings._app_path & "\Logs"

        Dim sArchiveFile As String
        sArchiveFile = sArchiveFolder & "LanmetorFaxServer_Logs_" & Now.Date.ToShortDateString

        ' Date separators become underscores so that a '/' cannot form a path and a '.' cannot
        ' look like an extension.
        sArchiveFile = sArchiveFile.Replace(".", "_")
        sArchiveFile = sArchiveFile.Replace("/", "_")


        Dim i As Integer = 1
        ' If today's archive exists, the date part is replaced by a counter (_1, _2, ...) until a
        ' free name is found.
        While System.IO.File.Exists(sArchiveFile & ".zip")
            sArchiveFile = sArchiveFolder & "LanmetorFaxServer_Logs_" & i.ToString
            i += 1
        End While

        sArchiveFile += ".zip"

        Dim filelog() As String

        filelog = System.IO.Directory.GetFiles(sLogFolder)

        Dim zipStream As ICSharpCode.SharpZipLib.Zip.ZipOutputStream

        zipStream = New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(System.IO.File.Create(sArchiveFile))
        zipStream.SetLevel(9)

        Dim target As String

        Dim sourceFile As System.IO.FileStream
        Dim buf() As Byte
        Dim zipEntry As ICSharpCode.SharpZipLib.Zip.ZipEntry

        For Each target In filelog
            ' The match is case-sensitive, so ".LOG" files are neither archived nor deleted, and
            ' other files in Logs stay.
            If target.EndsWith(".log") Then
                sourceFile = System.IO.File.OpenRead(target)
                ReDim buf(sourceFile.Length - 1)
                sourceFile.Read(buf, 0, buf.Length)
                zipEntry = New ICSharpCode.SharpZipLib.Zip.ZipEntry(target)
                zipEntry.DateTime = DateTime.Now
                zipEntry.Size = sourceFile.Length
                sourceFile.Close()
                zipStream.PutNextEntry(zipEntry)
                zipStream.Write(buf, 0, buf.Length)

                'Löschen der Logs
                System.IO.File.Delete(target)
            End If
        Next

        zipStream.Finish()
        zipStream.Close()
    End Sub

End Class
End Namespace
