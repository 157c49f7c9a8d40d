''' <summary>
''' Holds one contact's fields, each exposed as a string. The Name and NickName setters trim both
''' ends, then keep replacing double spaces with single ones until none remain, so "A    B" becomes
''' "A  B" after one pass and "A B" after the second. Modified_Time keeps a Date that starts at
''' midnight of today. It is parsed with CDate on set, so an unparseable string throws, and it is
''' read back in the sortable "s" pattern: year-month-day, a T, then hours, minutes and seconds. Id,
''' Sync_Enabled and Local_Contact are stored exactly as given.
''' </summary>
Public Class Contact
    Private my_id As String = ""
    Private my_name As String = ""
    Private my_nickname As String = ""
    Private my_modified_time As Date = Today
    Private my_sync_enabled As String = ""
    Private my_local_contact As String = ""

    Public Property Id() As String
        Get
            Id = my_id
        End Get
        Set(ByVal value As String)
            my_id = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Name = my_name
        End Get
        Set(ByVal value As String)
            value = value.Trim
            Do While Not value.IndexOf("  ") = -1
                value = value.Replace("  ", " ")
            Loop
            my_name = value
        End Set
    End Property

    Public Property NickName() As String
        Get
            NickName = my_nickname
        End Get
        Set(ByVal value As String)
            value = value.Trim
            Do While Not value.IndexOf("  ") = -1
                value = value.Replace("  ", " ")
            Loop
            my_nickname = value
        End Set
    End Property


    Public Property Modified_Time() As String
        Get
            Modified_Time = Format(my_modified_time, "s")
        End Get
        Set(ByVal value As String)
            my_modified_time = CDate(value)
        End Set
    End Property

    Public Property Sync_Enabled() As String
        Get
            Sync_Enabled = my_sync_enabled
        End Get
        Set(ByVal value As String)
            my_sync_enabled = value
        End Set
    End Property

    Public Property Local_Contact() As String
        Get
            Local_Contact = my_local_contact
        End Get
        Set(ByVal value As String)
            my_local_contact = value
        End Set
    End Property

End Class
