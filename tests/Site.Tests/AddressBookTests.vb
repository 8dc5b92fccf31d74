Imports System.Xml

''' <summary>Collaboration/Adressbuch.aspx: the address book that the settings' AddressbookListPath names.</summary>
Public Class AddressBookTests
    Implements IDisposable
    ''' <summary>
    ''' Every test in this class reads and rewrites this one address book file, so each test depends
    ''' on Dispose putting the earlier contents back.
    ''' </summary>
    Private Shared ReadOnly Book As String = Path.Combine(Browser.Install, "LanmetorFaxAddressbook.xml")
    ''' <summary>
    ''' xUnit builds a new instance for each test, so this captures the book as it was just before
    ''' that test changed it.
    ''' </summary>
    Private ReadOnly original As String = File.ReadAllText(Book)
    Private ReadOnly web As New Browser

    Public Sub Dispose() Implements IDisposable.Dispose
        ' This restores the captured text even after the first test deletes the file, because
        ' WriteAllText creates the file again.
        File.WriteAllText(Book, original)
    End Sub

    Private Function Listed() As String()
        Return web.Rows("GVAdresses").Select(Function(r) String.Join("|", r.Skip(1))).ToArray()
    End Function

    Private Shared Function InFile() As String()
        Dim doc As New XmlDocument
        doc.Load(Book)
        ' Each child of the root element becomes its attribute values, joined in document order,
        ' so the expected text depends on the attribute order in the XML matching the grid's
        ' column order.
        Return doc.DocumentElement.ChildNodes.Cast(Of XmlNode)().Select(Function(n) String.Join("|", n.Attributes.Cast(Of XmlAttribute)().Select(Function(a) a.Value))).ToArray()
    End Function

    <Fact>
    Public Sub List_ShowsOneRowPerAddress_OrTheBlankRowWithoutAnAddressBook()
        web.Open("Collaboration/Adressbuch.aspx")
        Assert.Equal(InFile(), Listed())
        File.Delete(Book)
        web.Open("Collaboration/Adressbuch.aspx")
        ' With no file, the grid still renders one row; after its first cell is dropped, four
        ' empty cells join to "|||".
        Assert.Equal(New String() {"|||"}, Listed())
    End Sub

    <Fact>
    Public Sub Add_SavesTheEntryWithTheNextId_AndNeedsNameAndEmail()
        ' The IDs 3 and 7 leave a gap, so the next ID has to come from the highest ID (7 + 1 = 8)
        ' and not from the entry count (2 + 1 = 3).
        File.WriteAllText(Book, "<AddressBook><Address ID=""3"" Name=""A"" Email=""a@x.de"" FaxNr=""1"" Company=""C"" /><Address ID=""7"" Name=""B"" Email=""b@x.de"" FaxNr=""2"" Company=""D"" /></AddressBook>")
        web.Open("Collaboration/Adressbuch.aspx")
        web.PostBack(web.FieldName("Menu1"), "1")
        Dim save = Function(name As String, mail As String) web.Post(New Dictionary(Of String, String) From {
            {web.FieldName("txtName"), name}, {web.FieldName("txtmail"), mail}, {web.FieldName("txtfxnumber"), "0309876"},
            {web.FieldName("txtcompany"), "Neu GmbH"}, {web.FieldName("Button1"), "Speichern"}})
        save("Neu", "")
        ' An empty e-mail address must save nothing, so the book still holds its two entries.
        Assert.Equal(2, InFile().Length)
        web.PostBack(web.FieldName("Menu1"), "1")
        save("Neu", "neu@x.de")
        ' The new entry is appended last, with ID 8 and its attributes in the same order as the
        ' existing entries.
        Assert.Equal("8|Neu|neu@x.de|0309876|Neu GmbH", InFile().Last())
        Assert.Equal(InFile(), Listed())
    End Sub

    <Fact>
    Public Sub Delete_RemovesTheCheckedRows_AndKeepsTheOthers()
        File.WriteAllText(Book, "<AddressBook><Address ID=""1"" Name=""A"" Email=""a@x.de"" FaxNr=""1"" Company=""C"" /><Address ID=""2"" Name=""B"" Email=""b@x.de"" FaxNr=""2"" Company=""D"" /><Address ID=""3"" Name=""Müller &amp; Söhne"" Email=""e@x.de"" FaxNr=""3"" Company="""" /></AddressBook>")
        web.Open("Collaboration/Adressbuch.aspx")
        ' GridView rows are numbered from ctl02, so ctl03 is the second entry (ID 2); it is the
        ' only box sent checked.
        web.Post(New Dictionary(Of String, String) From {{web.FieldName("GVAdresses$ctl03$CheckBox1"), "on"}, {web.FieldName("Button10"), "Löschen"}})
        ' The "&amp;" entity comes back as "&" from XmlDocument, and the rewritten file still
        ' holds the escaped form that loads back to the same text.
        Assert.Equal(New String() {"1|A|a@x.de|1|C", "3|Müller & Söhne|e@x.de|3|"}, InFile())
        Assert.Equal(InFile(), Listed())
    End Sub

    <Fact>
    Public Sub SendTo_PutsTheCheckedFaxNumbersIntoFaxSender()
        web.Open("Collaboration/Adressbuch.aspx")
        web.Post(New Dictionary(Of String, String) From {{web.FieldName("GVAdresses$ctl02$CheckBox1"), "on"}, {web.FieldName("GVAdresses$ctl03$CheckBox1"), "on"}, {web.FieldName("Button7"), "An Faxnummer übergeben"}})
        ' Sending to a number redirects to the sender page; Browser follows the redirect, and Url
        ' records where it ended.
        Assert.EndsWith("/Client/FaxSender.aspx", web.Url)
        ' The two checked rows' fax numbers arrive in the number box, in row order and joined by
        ' ";".
        Assert.Equal("030111222;089333444", web.InputValue("txtNumber"))
        ' Cancel clears the handed-over numbers from the sender form before the test ends.
        web.Post(New Dictionary(Of String, String) From {{web.FieldName("btnCancel"), "Abbrechen"}})
    End Sub
End Class
