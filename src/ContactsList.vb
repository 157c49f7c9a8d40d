''' <summary>
''' Keeps contacts read from an XML file in a list and in a hashtable keyed by id, and adds new
''' contacts both in memory and to that same file. LoadContactsList must succeed first, because it
''' records the path in fname; until then AddContact only changes memory. Rows without an id, or
''' with an id already loaded, are skipped, so Contacts and Lookup hold the same unique-id entries.
''' The shared methods keep the file path in MyPicasaSettings rather than in the instance.
''' </summary>
Public Class ContactsList

  Public Contacts As New List(Of Contact)
  Public Lookup As New Hashtable

  ''' <summary>
  ''' Path of the last file loaded; it stays empty until LoadContactsList finds an existing file,
  ''' and AddContact writes only when it names an existing file.
  ''' </summary>
  Dim fname As String = ""

  Public Sub LoadContactsList(ByVal filename As String)

    If My.Computer.FileSystem.FileExists(filename) Then

      ' Both collections are cleared only when the file exists, so a missing file leaves the
      ' earlier contents and fname as they were.
      Lookup.Clear()
      Contacts.Clear()
      fname = filename

      Dim cont As Contact
      Dim row As System.Data.DataRow
      Dim Set1 As New System.Data.DataSet
      Set1.ReadXml(filename)
      ' A file with no contact elements yet has no contact table, and the lists stay empty.
      If Set1.Tables("contact") Is Nothing Then Return

      For Each row In Set1.Tables("contact").Rows
        cont = New Contact

        ' A row lacks the attributes that only other rows have; those read as null.
        If row.Table.Columns.Contains(MyPicasaSettings.IdTag) AndAlso Not row.IsNull(MyPicasaSettings.IdTag) Then
          cont.Id = row.Item(MyPicasaSettings.IdTag)
        End If
        If row.Table.Columns.Contains(MyPicasaSettings.NameTag) AndAlso Not row.IsNull(MyPicasaSettings.NameTag) Then
          Dim nm As String = row.Item(MyPicasaSettings.NameTag)
          ' Entities are turned back with &amp; last, so "&amp;lt;" becomes "&lt;" and not "<".
          ' This undoes the escaping that AddContact writes.
          nm = nm.Replace("&quot;", """")
          nm = nm.Replace("&#039;", "'")
          nm = nm.Replace("&lt;", "<")
          nm = nm.Replace("&gt;", ">")
          nm = nm.Replace("&amp;", "&")
          cont.Name = nm
        End If
        If row.Table.Columns.Contains(MyPicasaSettings.NickNameTag) AndAlso Not row.IsNull(MyPicasaSettings.NickNameTag) Then
          cont.NickName = row.Item(MyPicasaSettings.NickNameTag)
        End If
        If row.Table.Columns.Contains(MyPicasaSettings.ModifiedTag) AndAlso Not row.IsNull(MyPicasaSettings.ModifiedTag) Then
          cont.Modified_Time = row.Item(MyPicasaSettings.ModifiedTag)
        End If
        If row.Table.Columns.Contains(MyPicasaSettings.SyncTag) AndAlso Not row.IsNull(MyPicasaSettings.SyncTag) Then
          cont.Sync_Enabled = row.Item(MyPicasaSettings.SyncTag)
        End If
        If row.Table.Columns.Contains(MyPicasaSettings.LocalTag) AndAlso Not row.IsNull(MyPicasaSettings.LocalTag) Then
          cont.Local_Contact = row.Item(MyPicasaSettings.LocalTag)
        End If

        ' With duplicate ids the first row wins; rows without an id are dropped.
        If (cont.Id <> "" AndAlso Not Lookup.ContainsKey(cont.Id)) Then
          Contacts.Add(cont)
          Lookup.Add(key:=cont.Id, value:=cont)
        End If

      Next
    End If
  End Sub

  ''' <summary>
  ''' Returns an untyped Object; an unknown id gives Nothing, because the Hashtable indexer returns
  ''' null for a missing key.
  ''' </summary>
  Public Function GetContactById(ByVal id As String)
    Return Lookup.Item(id)
  End Function

  Public Shared Sub SaveContactsFileName(ByVal filename As String)
    MyPicasaSettings.PathToContacts = filename
  End Sub

  ''' <summary>
  ''' Falls back to the default path when the saved one does not exist; the default itself is not
  ''' checked.
  ''' </summary>
  Public Shared Function GetContactsFileName() As String
    If My.Computer.FileSystem.FileExists(MyPicasaSettings.PathToContacts) Then
      Return MyPicasaSettings.PathToContacts
    Else
      Return (MyPicasaSettings.DefaultPathToContacts)
    End If
  End Function

  Public Function AddContact(ByVal name As String, Optional ByVal currentowner As String = "") As String

    Dim modtime As String
    Dim id As String
    Dim rd As Guid

    modtime = DateTime.Now().ToString("yyyy-MM-dd'T'HH:mm:sszzz")

    ' A non-empty currentowner is used as the id unchanged; if that id is already loaded,
    ' Lookup.Add throws because Hashtable rejects duplicate keys.
    id = currentowner
    If currentowner = "" Then
      Randomize(My.Computer.Clock.TickCount)
      rd = Guid.NewGuid
      Dim ids As String = rd.ToString()
      ids = ids.Replace("-", "")
      ' A Guid string is 36 characters; dropping the four dashes leaves 32 hex digits, and the
      ' last 16 become the id. The loop draws again until the id is unused.
      id = Right(ids, 16)
      Do While Lookup.ContainsKey(id)
        rd = Guid.NewGuid
        ids = rd.ToString()
        ids = ids.Replace("-", "")
        id = Right(ids, 16)
      Loop
    End If

    Dim cont As Contact = New Contact()
    cont.Name = name
    cont.Id = id
    cont.Modified_Time = modtime
    cont.Local_Contact = 1
    Contacts.Add(cont)
    Lookup.Add(key:=cont.Id, value:=cont)

    If My.Computer.FileSystem.FileExists(fname) Then

      ' "&" is escaped first so that the ampersands of the entities added afterwards are not
      ' escaped again.
      name = name.Replace("&", "&amp;")
      name = name.Replace(">", "&gt;")
      name = name.Replace("<", "&lt;")
      name = name.Replace("'", "&#039;")
      name = name.Replace("""", "&quot;")

      Dim line = ""
      line = String.Format(" <contact {3}=""{0}"" {4}=""{1}"" {5}=""{2}"" {6}=""1""/>", id, name, modtime, MyPicasaSettings.IdTag, MyPicasaSettings.NameTag, MyPicasaSettings.ModifiedTag, MyPicasaSettings.LocalTag)

      Dim ar() As String
      ' The new element goes before the last line, which is taken to be the closing tag: for lines
      ' [decl, open, close], sz is 3, the array grows to four entries, the close tag moves to
      ' index 3 and the new line takes index 2. An empty file makes ar(sz - 1) out of range.
      ar = IO.File.ReadAllLines(fname)
      Dim sz As Integer = ar.Length
      ReDim Preserve ar(sz)
      ar(sz) = ar(sz - 1)
      ar(sz - 1) = line
      IO.File.WriteAllLines(fname, ar)
    End If

    Return id
  End Function

End Class
