''' <summary>
''' Checks that LoadContactsList keeps one contact per id in file order, dropping rows without an id
''' and later rows that reuse an id, and that Lookup returns the kept contact with its display name.
''' </summary>
Public Class ContactsListTests

    Private ReadOnly file As String = Path.Combine(NewFolder("Contacts"), "contacts.xml")

    Public Sub New()
        ' Settings are shared across tests, so each test starts from the defaults.
        MyPicasaSettings.ResetDefaultValues()
    End Sub

    <Fact>
    Sub LoadsNamesWithPicasasEntitiesAndOnlyTheFirstRowOfAnId()
        IO.File.WriteAllText(file, "<contacts>" & vbLf &
            " <contact id=""1"" name=""Tom &amp;amp; Jerry&amp;#039;s"" display=""TJ"" modified_time=""2010-01-02T03:04:05"" local_contact=""1""/>" & vbLf &
            " <contact id=""2"" name=""&amp;amp;lt;b&amp;amp;gt; &amp;quot;x&amp;quot;""/>" & vbLf &
            " <contact name=""No Id""/>" & vbLf &
            " <contact id=""1"" name=""Again""/>" & vbLf &
            " <contact id=""3"" name=""  Bob   Ray ""/>" & vbLf &
            "</contacts>")
        Dim contacts As New ContactsList
        contacts.LoadContactsList(file)
        Assert.Equal({"1", "2", "3"}, contacts.Contacts.Select(Function(c) c.Id))
        ' XML parsing leaves Tom &amp; Jerry&#039;s, which the loader decodes once more; the
        ' doubly escaped &lt; stays as text, and spaces are trimmed and collapsed.
        Assert.Equal({"Tom & Jerry's", "&lt;b&gt; ""x""", "Bob Ray"}, contacts.Contacts.Select(Function(c) c.Name))
        Assert.Equal("TJ", CType(contacts.Lookup("1"), Contact).NickName)
    End Sub

End Class
