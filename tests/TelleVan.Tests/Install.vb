''' <summary>
''' A copy of the stand-in installation (stubs/install) in a folder of its own, with the paths
''' and ports of its settings filled in as the start command fills them.
''' </summary>
Public Class Install
    Implements IDisposable
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "install-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Dim template = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(Install).Assembly.Location), "../../../../stubs/install"))
        For Each source In Directory.GetFiles(template, "*", SearchOption.AllDirectories)
            Dim target = Folder & source.Substring(template.Length)
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.WriteAllText(target, File.ReadAllText(source).Replace("@INSTALL@", Folder).Replace("@CONFIG_PORT@", "8701").Replace("@SQL_PORT@", "14330").Replace("@SMTP_PORT@", "2525"))
        Next
    End Sub

    Public Function Settings() As XmlDocument
        Return Load("VisendoFaxServer.xml")
    End Function

    Public Function Load(name As String) As XmlDocument
        Dim doc As New XmlDocument
        doc.Load(Path.Combine(Folder, name))
        Return doc
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub
End Class
