Imports System.Drawing.Imaging
Imports System.Text

''' <summary>
''' Folders, pictures and answers to dialogs that the tests make for themselves.
''' </summary>
Friend Module Helpers

    ''' <summary>
    ''' Puts both settings classes back to their defaults, in memory and in their files, so a form's
    ''' Load reads the defaults whatever an earlier test saved.
    ''' </summary>
    Sub ResetSettings()
        MyPicturePadderSettings.ResetDefaultValues()
        MyPicturePadderSettings.WriteAppSettings()
        MyPicasaSettings.ResetDefaultValues()
        MyPicasaSettings.WriteAppSettings()
    End Sub

    ''' <summary>
    ''' A new empty folder under the system's temporary folder.
    ''' </summary>
    Function NewFolder(ByVal name As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "PicturePadderTests", name)
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Writes a white JPEG with a red block in its top left corner, a quarter of each side. An
    ''' orientation or a date taken goes into an EXIF segment, and xmp into an XMP segment.
    ''' </summary>
    Function MakeJpeg(ByVal file As String, ByVal width As Integer, ByVal height As Integer, Optional ByVal orientation As Integer = 0, Optional ByVal taken As String = Nothing, Optional ByVal xmp As String = Nothing) As String
        Dim jpeg() As Byte
        Using picture As New Bitmap(width, height)
            Using g As Graphics = Graphics.FromImage(picture)
                g.Clear(Color.White)
                g.FillRectangle(Brushes.Red, 0, 0, width \ 4, height \ 4)
            End Using
            Using buffer As New MemoryStream
                picture.Save(buffer, ImageFormat.Jpeg)
                jpeg = buffer.ToArray()
            End Using
        End Using
        Using out As FileStream = IO.File.Create(file)
            out.Write(jpeg, 0, 2)
            If orientation > 0 Or taken IsNot Nothing Then WriteApp1(out, Exif(orientation, taken))
            If xmp IsNot Nothing Then WriteApp1(out, Encoding.UTF8.GetBytes("http://ns.adobe.com/xap/1.0/" & vbNullChar & xmp))
            out.Write(jpeg, 2, jpeg.Length - 2)
        End Using
        Return file
    End Function

    Private Sub WriteApp1(ByVal out As Stream, ByVal data() As Byte)
        Dim length As Integer = data.Length + 2
        out.Write(New Byte() {&HFF, &HE1, CByte(length >> 8), CByte(length And 255)}, 0, 4)
        out.Write(data, 0, data.Length)
    End Sub

    ''' <summary>
    ''' A little-endian EXIF block: IFD0 with the orientation and a pointer to an EXIF IFD that
    ''' holds DateTimeOriginal ("yyyy:MM:dd HH:mm:ss").
    ''' </summary>
    Private Function Exif(ByVal orientation As Integer, ByVal taken As String) As Byte()
        Dim block As New MemoryStream
        Dim w As New BinaryWriter(block)
        w.Write(Encoding.ASCII.GetBytes("Exif" & vbNullChar & vbNullChar & "II"))
        w.Write(CShort(42))
        w.Write(8)
        w.Write(CShort(2))
        w.Write(CShort(&H112)) : w.Write(CShort(3)) : w.Write(1) : w.Write(CShort(orientation)) : w.Write(CShort(0))
        w.Write(CUShort(&H8769)) : w.Write(CShort(4)) : w.Write(1) : w.Write(38)
        w.Write(0)
        w.Write(CShort(1))
        w.Write(CUShort(&H9003)) : w.Write(CShort(2)) : w.Write(20) : w.Write(56)
        w.Write(0)
        w.Write(Encoding.ASCII.GetBytes(If(taken, "2001:01:01 00:00:00") & vbNullChar))
        Return block.ToArray()
    End Function

    ''' <summary>
    ''' Runs show while a timer answers each window that opens meanwhile, in order, with the next
    ''' of answers; a window that opens inside an answer gets the answer after it.
    ''' </summary>
    Sub Answering(ByVal show As Action, ByVal ParamArray answers() As Action(Of Form))
        Dim before As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim known As New List(Of Form)(before)
        Dim waiting As New Queue(Of Action(Of Form))(answers)
        Dim unexpected As New List(Of String)
        Dim ticks As Integer = 0
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       ' After 20 seconds every window it opened is closed, so show returns.
                                       ticks += 1
                                       If ticks = 200 Then
                                           unexpected.Add("still open after 20 seconds")
                                           For Each window As Form In Application.OpenForms.Cast(Of Form)().Except(before).ToList()
                                               window.BeginInvoke(Sub() window.Close())
                                           Next
                                       End If
                                       For Each window As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                           ' The padding dialog closes itself and takes no answer.
                                           If Not known.Contains(window) AndAlso window.Visible AndAlso Not TypeOf window Is PadderDialog Then
                                               known.Add(window)
                                               ' Answered from the message loop, not inside this Tick, so that
                                               ' the timer goes on ticking while a window the answer opens is up.
                                               ' A window nobody expected is closed, so the test can't hang.
                                               Dim answer As Action(Of Form) = Sub(w) w.Close()
                                               If waiting.Count > 0 Then answer = waiting.Dequeue() Else unexpected.Add(window.Text)
                                               window.BeginInvoke(Sub() answer(window))
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            show()
        End Using
        Assert.Empty(waiting)
        Assert.Empty(unexpected)
    End Sub

    ''' <summary>
    ''' An answer that clicks the window's accept button: OK, Open or Save.
    ''' </summary>
    Function Accept() As Action(Of Form)
        Return Sub(window) CType(window.AcceptButton, Button).PerformClick()
    End Function

    ''' <summary>
    ''' An answer that clicks the window's cancel button.
    ''' </summary>
    Function Dismiss() As Action(Of Form)
        Return Sub(window) CType(window.CancelButton, Button).PerformClick()
    End Function

    ''' <summary>
    ''' Raises a control's KeyPress event, as typing the key would.
    ''' </summary>
    Sub PressKey(ByVal box As Control, ByVal key As Char)
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, New Object() {New KeyPressEventArgs(key)})
    End Sub

End Module

''' <summary>
''' XMP packets with face regions in Picasa's and Microsoft's forms, and a caption.
''' </summary>
Friend Module Xmp

    Private Const Head As String = "<x:xmpmeta xmlns:x=""adobe:ns:meta/""><rdf:RDF xmlns:rdf=""http://www.w3.org/1999/02/22-rdf-syntax-ns#""><rdf:Description rdf:about="""" xmlns:dc=""http://purl.org/dc/elements/1.1/"" xmlns:mwg-rs=""http://www.metadataworkinggroup.com/schemas/regions/"" xmlns:stDim=""http://ns.adobe.com/xap/1.0/sType/Dimensions#"" xmlns:stArea=""http://ns.adobe.com/xmp/sType/Area#"" xmlns:MP=""http://ns.microsoft.com/photo/1.2/"" xmlns:MPRI=""http://ns.microsoft.com/photo/1.2/t/RegionInfo#"" xmlns:MPReg=""http://ns.microsoft.com/photo/1.2/t/Region#"">"
    Private Const Tail As String = "</rdf:Description></rdf:RDF></x:xmpmeta>"

    Function Caption(ByVal text As String) As String
        Return "<dc:description><rdf:Alt><rdf:li xml:lang=""x-default"">" & text & "</rdf:li></rdf:Alt></dc:description>"
    End Function

    ''' <summary>
    ''' Picasa's regions: each face as name, centre x, centre y, width and height, as fractions.
    ''' </summary>
    Function PicasaRegions(ByVal width As Integer, ByVal height As Integer, ByVal ParamArray faces()() As String) As String
        Return "<mwg-rs:Regions rdf:parseType=""Resource""><mwg-rs:AppliedToDimensions stDim:w=""" & width & """ stDim:h=""" & height & """ stDim:unit=""pixel""/><mwg-rs:RegionList><rdf:Bag>" &
            String.Concat(faces.Select(Function(f) String.Format("<rdf:li><rdf:Description mwg-rs:Name=""{0}"" mwg-rs:Type=""Face""><mwg-rs:Area stArea:x=""{1}"" stArea:y=""{2}"" stArea:w=""{3}"" stArea:h=""{4}"" stArea:unit=""normalized""/></rdf:Description></rdf:li>", f))) &
            "</rdf:Bag></mwg-rs:RegionList></mwg-rs:Regions>"
    End Function

    ''' <summary>
    ''' Microsoft's regions, each face as name and "left, top, width, height", in the short form
    ''' (attributes) or the long one (elements).
    ''' </summary>
    Function MicrosoftRegions(ByVal attributes As Boolean, ByVal ParamArray faces()() As String) As String
        Dim item As String = If(attributes, "<rdf:li MPReg:PersonDisplayName=""{0}"" MPReg:Rectangle=""{1}""/>", "<rdf:li><rdf:Description><MPReg:PersonDisplayName>{0}</MPReg:PersonDisplayName><MPReg:Rectangle>{1}</MPReg:Rectangle></rdf:Description></rdf:li>")
        Return "<MP:RegionInfo rdf:parseType=""Resource""><MPRI:Regions><rdf:Bag>" & String.Concat(faces.Select(Function(f) String.Format(item, f))) & "</rdf:Bag></MPRI:Regions></MP:RegionInfo>"
    End Function

    Function Packet(ByVal ParamArray parts() As String) As String
        Return Head & String.Concat(parts) & Tail
    End Function

End Module

''' <summary>
''' The main window, shown with the default settings, for tests that work through it.
''' </summary>
Public MustInherit Class MainWindowFixture
    Implements IDisposable

    Friend ReadOnly form As New PicturePadderForm

    Protected Sub New()
        ResetSettings()
        form.Show()
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

End Class
