' Reads, rewrites and removes the XMP metadata segments of a JPEG file, chiefly to get and replace
' face regions. GetXmpBlocks walks the APPn segments after the start-of-image marker and keeps
' each one whose identifier string equals XmpBlockName, recording its file offset and size.
' ProcessDataBlockForFaces and ProcessDataBlockForCaption then parse the XML packet that follows
' that header. For writing, GetEditedXmpData splices new region items into a copy of the captured
' bytes and pads it, and WriteNewBlockToFile puts the result back at the recorded Start, shifting
' the rest of the file when the size changes. Start, Length, DataBlock and Filename must stay as
' the scan set them, because the writer finds the segment again by them.
Imports System.Xml

Public Class XmpBlock
	''' <summary>
	''' Start is the byte offset of the segment's FF marker in the file. Length counts the marker,
	''' the length field and the payload, which is the stored segment length plus 2.
	''' </summary>
	Public Start As Long = 0
	Public Length As Long = 0
	Public DataBlock() As Byte = Nothing
	''' <summary>
	''' Set while parsing faces to the last region layout seen; GetEditedXmpData uses it to choose
	''' padding line breaks and the packet trailer.
	''' </summary>
	Public blockType As XmpBlockType = XmpBlockType.Undefined
	Public Faces As New FaceList
	''' <summary>
	''' Set by GetEditedXmpData: True only when the edited packet was padded to exactly the original
	''' DataBlock size.
	''' </summary>
	Public CanOverwiteExistingBlock As Boolean = False
	Public Filename As String = ""
	''' <summary>
	''' Compared, after lower-casing, with the null-terminated string that follows each APPn length
	''' field. Its length plus 5 (2 marker bytes, 2 length bytes, 1 terminator) is the offset of the
	''' XML packet inside DataBlock.
	''' </summary>
	Const XmpBlockName As String = "http://ns.adobe.com/xap/1.0/"
	''' <summary>
	''' Both packet trailers have the same number of characters, which the padding arithmetic in
	''' GetEditedXmpData relies on.
	''' </summary>
	Const MicrosoftEnding As String = "<?xpacket end='w'?>"
	Const PicasaEnding As String = "<?xpacket end=""w""?>"
	Public Enum XmpBlockType
		Undefined = 0
		Picasa = 1
		Microsoft = 2
	End Enum
	''' <summary>
	''' Opens the image only to learn its pixel size, and disposes it before the file is scanned
	''' again; any exception, such as a missing or non-image file, yields Nothing.
	''' </summary>
	Public Shared Function GetXmpDataBlock(ByVal fname As String) As XmpBlock
		Try
			Dim b As Bitmap = DirectCast(Drawing.Bitmap.FromFile(fname), Bitmap)
			Dim width As Integer = b.Width
			Dim height As Integer = b.Height
			b.Dispose()
			Return GetXmpDataBlock(fname, width, height)
		Catch ex As Exception

		End Try
		Return Nothing
	End Function
	''' <summary>
	''' Parses every XMP segment for faces and drops those with none; the loop runs backwards so
	''' that RemoveAt does not skip entries. Returns the first remaining block, or Nothing.
	''' </summary>
	Public Shared Function GetXmpDataBlock(ByVal fname As String, ByVal imgwidth As Integer, ByVal imgheight As Integer) As XmpBlock
		Dim Blocks As List(Of XmpBlock) = GetXmpBlocks(fname)
		For Each b As XmpBlock In Blocks
			b.ProcessDataBlockForFaces(imgwidth, imgheight)
		Next
		For i As Integer = Blocks.Count - 1 To 0 Step -1
			If Blocks(i).Faces.Faces.Count = 0 Then
				Blocks.RemoveAt(i)
			End If
		Next
		If Blocks.Count > 1 Then
			MsgBox("There were multiple Xmp data blocks found with faces. Going with the first found.")
			Return Blocks(0)
		ElseIf Blocks.Count = 1 Then
			Return Blocks(0)
		End If
		Return Nothing
	End Function
	''' <summary>
	''' Returns an empty list when the file is missing or does not start with the JPEG
	''' start-of-image bytes FF D8 FF.
	''' </summary>
	Private Shared Function GetXmpBlocks(ByVal fname As String) As List(Of XmpBlock)
		Dim xmpblocks As New List(Of XmpBlock)
		If My.Computer.FileSystem.FileExists(fname) = True Then
			Dim f As New System.IO.FileStream(fname, IO.FileMode.Open, IO.FileAccess.Read)
			Dim count As Long = 0
			Dim buf(2) As Byte
			f.Read(buf, 0, 3)
			If buf(0) = &HFF And buf(1) = &HD8 And buf(2) = &HFF Then
				count = 2
				f.Position = count
				Dim done As Boolean = False
				While done = False
					Dim w(1) As Byte
					f.Read(w, 0, 2)
					' Only APP0 to APP15 markers (FF E0 to FF EF) are walked, and the first other
					' marker ends the scan, so XMP segments placed after it are not returned.
					If (w(0) = &HFF) And ((w(1) And &HF0) = &HE0) Then
						f.Read(w, 0, 2)
						' The big-endian length counts its own two bytes but not the marker, so a
						' segment occupies 2 + length bytes. For example, bytes 01 2C give 300,
						' and the next marker is 302 bytes on.
						Dim segmentlength As Integer = (CInt(w(0)) << 8) + w(1)
						' Reading the identifier moves the stream, so each branch below sets
						' Position again before going on.
						Dim str As String = ReadStringFromFile(f)
						If str.ToLower = XmpBlockName Then
							' Captures the whole segment, marker and length bytes included, so
							' that byte 0 of DataBlock corresponds to Start in the file.
							Dim data(segmentlength + 1) As Byte
							f.Position = count
							f.Read(data, 0, segmentlength + 2)
							Dim xmpblock = New XmpBlock
							xmpblock.Filename = fname
							xmpblock.Start = count
							xmpblock.Length = segmentlength + 2
							xmpblock.DataBlock = data
							count += (2 + segmentlength)
							xmpblocks.Add(xmpblock)
						Else
							count += (2 + segmentlength)
							f.Position = count
						End If
					Else
						done = True
					End If
				End While
			End If
			f.Close()
		End If
		Return xmpblocks
	End Function
	''' <summary>
	''' Reads bytes up to and including a zero byte and returns them as characters, leaving the
	''' stream just past the terminator.
	''' </summary>
	Private Shared Function ReadStringFromFile(ByVal f As System.IO.FileStream) As String
		Dim value As String = ""
		Dim b As Byte = &HFF
		While b <> 0
			b = CByte(f.ReadByte())
			If b <> 0 Then value &= Chr(b)
		End While
		Return value
	End Function
	''' <summary>
	''' Compacts the file in place: count is the read position and offset the write position. Each
	''' non-XMP APPn segment is copied down over the gap left by skipped XMP segments, and offset
	''' advances only for segments that are kept.
	''' </summary>
	Public Shared Sub RemoveXmpBlocks(ByVal fname As String)
		If My.Computer.FileSystem.FileExists(fname) = True Then
			Dim f As New System.IO.FileStream(fname, IO.FileMode.Open)
			Dim count As Long = 0
			Dim offset As Long = 0
			Dim buf(2) As Byte
			f.Read(buf, 0, 3)
			If buf(0) = &HFF And buf(1) = &HD8 And buf(2) = &HFF Then
				count = 2
				offset = 2
				f.Position = count
				Dim done As Boolean = False
				While done = False
					Dim w(1) As Byte
					f.Read(w, 0, 2)
					If (w(0) = &HFF) And ((w(1) And &HF0) = &HE0) Then
						f.Read(w, 0, 2)
						Dim segmentlength As Integer = (CInt(w(0)) << 8) + w(1)
						Dim str As String = ReadStringFromFile(f)
						If str.ToLower <> XmpBlockName Then
							' Until an XMP segment has been skipped the two positions are equal,
							' so nothing needs moving.
							If count <> offset Then
								Dim data(segmentlength + 1) As Byte
								f.Position = count
								f.Read(data, 0, segmentlength + 2)
								f.Position = offset
								f.Write(data, 0, segmentlength + 2)
							End If
							offset += (2 + segmentlength)
						End If
						count += (2 + segmentlength)
						f.Position = count
					Else
						' At the first non-APPn marker the rest of the file is shifted down in
						' 4096-byte chunks and the file is truncated; a chunk shorter than the
						' buffer marks the end of the file. If nothing was skipped, the file is
						' left untouched.
						If count <> offset Then
							Dim bufsize As Integer = 4096
							Dim buf2(bufsize - 1) As Byte
							Dim size As Integer = bufsize
							While (size = bufsize)
								f.Position = count
								size = f.Read(buf2, 0, bufsize)
								f.Position = offset
								f.Write(buf2, 0, size)
								count += size
								offset += size
							End While
							f.SetLength(offset)
						End If
						done = True
					End If
				End While
			End If
			f.Close()
		End If
	End Sub
	''' <summary>
	''' Returns the first non-empty caption found among the XMP segments, trimmed, or an empty
	''' string.
	''' </summary>
	Public Shared Function GetXMpCaption(ByVal fname As String) As String
		Dim value As String = ""
		Dim xmpblocks As List(Of XmpBlock) = GetXmpBlocks(fname)
		For Each b As XmpBlock In xmpblocks
			value = b.ProcessDataBlockForCaption()
			If value <> "" Then Exit For
		Next
		Return value.Trim
	End Function
	''' <summary>
	''' Recognises two layouts. An mwg-rs:Regions section has rdf:li entries holding a Description
	''' with a name and an Area. An MP:RegionInfo section has rdf:li entries that carry a rectangle
	''' and a name either as attributes or as child elements. Faces is replaced only when a list
	''' comes out non-empty.
	''' </summary>
	Public Sub ProcessDataBlockForFaces(ByVal imgwidth As Integer, ByVal imgheight As Integer)
		If DataBlock Is Nothing Then Exit Sub
		Dim picasaface As New FaceList
		Dim microsoftface As New FaceList
		Dim s As New System.IO.MemoryStream(DataBlock)
		s.Position = 5 + XmpBlockName.Length
		Dim xreader As New System.Xml.XmlTextReader(s)
		xreader.XmlResolver = Nothing
		While xreader.Read
			If xreader.Name = "mwg-rs:Regions" Then
				blockType = XmpBlockType.Picasa
				While xreader.Read
					If xreader.Name = "mwg-rs:AppliedToDimensions" Then
						Dim StoredImgWidth As Integer
						Dim StoredImgHeight As Integer
						If xreader.HasAttributes = True Then
							While xreader.MoveToNextAttribute()
								Select Case xreader.Name
									Case "stDim:w"
										StoredImgWidth = CInt(Numbers.Measurement.StringToDouble(xreader.Value))
									Case "stDim:h"
										StoredImgHeight = CInt(Numbers.Measurement.StringToDouble(xreader.Value))
								End Select
							End While
						End If
						' The stored dimensions are compared with the caller's. Swapped values,
						' such as 600x800 stored for an 800x600 image, add a rotation hint to the
						' message. A missing attribute leaves its value at 0 and so also triggers
						' the message.
						If StoredImgWidth <> imgwidth Or StoredImgHeight <> imgheight Then
							Dim str As String = "The Picasa XMP face data does not match the image size."
							Dim str2 As String = ""
							If StoredImgWidth = imgheight And StoredImgHeight = imgwidth Then
								str2 = vbNewLine & "The image may have been rotated outside of Picasa."
							End If
							MsgBox(str & str2)
						End If
					ElseIf xreader.Name = "rdf:li" Then
						Dim faceleft As String = ""
						Dim facetop As String = ""
						Dim facewidth As String = ""
						Dim faceheight As String = ""
						Dim owner As String = ""
						While xreader.Read
							If xreader.Name = "rdf:Description" Then
								If xreader.HasAttributes = True Then
									While xreader.MoveToNextAttribute()
										Select Case xreader.Name
											Case "mwg-rs:Name"
												owner = xreader.Value
										End Select
									End While
								End If
							ElseIf xreader.Name = "mwg-rs:Area" Then
								If xreader.HasAttributes = True Then
									While xreader.MoveToNextAttribute()
										Select Case xreader.Name
											Case "stArea:x"
												faceleft = CStr(Numbers.Measurement.StringToDouble(xreader.Value))
											Case "stArea:y"
												facetop = CStr(Numbers.Measurement.StringToDouble(xreader.Value))
											Case "stArea:w"
												facewidth = CStr(Numbers.Measurement.StringToDouble(xreader.Value))
											Case "stArea:h"
												faceheight = CStr(Numbers.Measurement.StringToDouble(xreader.Value))
										End Select
									End While
								End If
							ElseIf (xreader.NodeType = Xml.XmlNodeType.EndElement And xreader.Name = "rdf:li") Then
								Dim f As New Face
								f.Owner = owner
								f.ImageWidth = imgwidth
								f.ImageHeight = imgheight
								f.SetCoordinatesWithPicasaXmpData(CDbl(faceleft), CDbl(facetop), CDbl(facewidth), CDbl(faceheight))
								picasaface.Faces.Add(f)
								Exit While
							End If
						End While
					Else
						If xreader.NodeType = Xml.XmlNodeType.EndElement And xreader.Name = "mwg-rs:Regions" Then
							Exit While
						End If
					End If
				End While
			ElseIf xreader.Name = "MP:RegionInfo" Then
				blockType = XmpBlockType.Microsoft
				While xreader.Read
					If xreader.Name = "rdf:li" Then
						Dim regionstring As String = ""
						Dim owner As String = ""
						' In either form, an entry is kept only if it has both a rectangle and a
						' name and the rectangle splits into exactly four comma-separated values.
						If xreader.HasAttributes = True Then
							While xreader.MoveToNextAttribute()
								Select Case xreader.Name
									Case "MPReg:Rectangle"
										regionstring = xreader.Value
									Case "MPReg:PersonDisplayName"
										owner = xreader.Value
								End Select
							End While
							If regionstring <> "" And owner <> "" Then
								Dim ar() As String = regionstring.Split(","c)
								If ar.Length = 4 Then
									Dim f As New Face
									' The four values go into Left, Top, Right and Bottom as
									' given; SetCoordinatesWithMicrosoftXmpData then works from
									' them and the image size.
									f.Left = CSng(Numbers.Measurement.StringToDouble(ar(0)))
									f.Top = CSng(Numbers.Measurement.StringToDouble(ar(1)))
									f.Right = CSng(Numbers.Measurement.StringToDouble(ar(2)))
									f.Bottom = CSng(Numbers.Measurement.StringToDouble(ar(3)))
									f.Owner = owner
									f.SetCoordinatesWithMicrosoftXmpData(imgwidth, imgheight)
									microsoftface.Faces.Add(f)
								End If
							End If
						Else
							While xreader.Read
								If xreader.Name = "MPReg:Rectangle" Then
									regionstring = xreader.ReadString()
								ElseIf xreader.Name = "MPReg:PersonDisplayName" Then
									owner = xreader.ReadString()
								ElseIf (xreader.NodeType = Xml.XmlNodeType.EndElement And xreader.Name = "rdf:li") Then
									If regionstring <> "" And owner <> "" Then
										Dim ar() As String = regionstring.Split(","c)
										If ar.Length = 4 Then
											Dim f As New Face
											f.Left = CSng(Numbers.Measurement.StringToDouble(ar(0)))
											f.Top = CSng(Numbers.Measurement.StringToDouble(ar(1)))
											f.Right = CSng(Numbers.Measurement.StringToDouble(ar(2)))
											f.Bottom = CSng(Numbers.Measurement.StringToDouble(ar(3)))
											f.Owner = owner
											f.SetCoordinatesWithMicrosoftXmpData(imgwidth, imgheight)
											microsoftface.Faces.Add(f)
										End If
									End If
									Exit While
								End If
							End While
						End If
					Else
						If xreader.NodeType = Xml.XmlNodeType.EndElement And xreader.Name = "MP:RegionInfo" Then
							Exit While
						End If
					End If
				End While
			End If
		End While
		' When both sections yield faces, the mwg-rs list takes precedence.
		If picasaface.Faces.Count > 0 Then
			Faces = picasaface
		ElseIf microsoftface.Faces.Count > 0 Then
			Faces = microsoftface
		End If
		s.Close()
	End Sub
	''' <summary>
	''' Returns the text of the first rdf:li inside the first rdf:Alt, whichever property that Alt
	''' belongs to, or an empty string if there is none.
	''' </summary>
	Public Function ProcessDataBlockForCaption() As String
		Dim value As String = ""
		Dim s As New System.IO.MemoryStream(DataBlock)
		s.Position = 5 + XmpBlockName.Length
		Dim xreader As New System.Xml.XmlTextReader(s)
		xreader.XmlResolver = Nothing
		While xreader.Read
			If xreader.Name = "rdf:Alt" Then
				While xreader.Read
					If xreader.Name = "rdf:li" Then
						value = xreader.ReadString()
						Return value
					End If
				End While
			End If
		End While
		Return value
	End Function
	''' <summary>
	''' A result of 65536 bytes or more is refused. This also bounds how far WriteNewBlockToFile
	''' must shift the rest of the file.
	''' </summary>
	Public Sub WriteFaces(ByVal newfaces As FaceList, ByVal fname As String)
		If Not newfaces Is Nothing Then
			Dim newxmp As Byte() = GetEditedXmpData(newfaces)
			If Not newxmp Is Nothing Then
				If newxmp.Length < 65536 Then
					WriteNewBlockToFile(fname, newxmp)
				Else
					MsgBox("Could not create new Xmp data block. The data block was to large.")
				End If
			Else
				MsgBox("Could not create new Xmp data block")
			End If
		Else
			MsgBox("Can not write. FaceList is set to Nothing.")
		End If
	End Sub
	''' <summary>
	''' Two streams read the same bytes. s drives the XmlReader, whose buffering hides byte
	''' positions, while s2 is scanned by findString for the literal tag text of each element the
	''' reader reports, giving byte offsets for splicing. inputindex marks how much of DataBlock has
	''' been copied to xmpbuf; since it starts at 0, the segment header is copied too.
	''' </summary>
	Public Function GetEditedXmpData(ByVal newfaces As FaceList) As Byte()
		If DataBlock Is Nothing Then Return Nothing
		CanOverwiteExistingBlock = False

		Dim xmpbuf As New XmpBuffer
		Dim s As New System.IO.MemoryStream(DataBlock)
		Dim s2 As New System.IO.MemoryStream(DataBlock)
		s.Position = 5 + XmpBlockName.Length
		Dim inputindex As Integer = 0
		Dim pos As Integer = CInt(s.Position)
		Dim xmpreader As System.Xml.XmlReader = System.Xml.XmlReader.Create(s)
		While xmpreader.Read()
			If xmpreader.NodeType = Xml.XmlNodeType.Element And xmpreader.Name = "mwg-rs:Regions" Then
				' Moves s2 up to this section, so later searches find tags inside it rather than
				' earlier text.
				findString(s2, "<mwg-rs:Regions")
				While xmpreader.Read()
					If xmpreader.NodeType = Xml.XmlNodeType.Element And xmpreader.Name = "mwg-rs:AppliedToDimensions" Then
						' Copies up to the existing tag, writes a new one from the first face's
						' image size, and resumes copying after the old tag's closing "/>".
						pos = findString(s2, "<mwg-rs:AppliedToDimensions")
						If pos >= 0 Then
							xmpbuf.WriteBytes(DataBlock, inputindex, pos - inputindex)
							If newfaces.Faces.Count > 0 Then
								Dim s3 As String = CreatePicasaAppliedToDimensionsItem(newfaces.Faces(0))
								xmpbuf.WriteString(s3)
								inputindex = findString(s2, "/>") + 2
							Else 'no faces used to edit, therefore skip adding appliedtodimensions
								inputindex = pos
							End If
						End If
					ElseIf (xmpreader.NodeType = Xml.XmlNodeType.Element And xmpreader.Name = "rdf:li") Then
						' All old list items are replaced. The new faces are written where the
						' first rdf:li began, and copying resumes at the closing rdf:Bag tag, so
						' everything in between is dropped; with no new faces the bag ends up
						' empty.
						pos = findString(s2, "<rdf:li")
						If pos >= 0 Then
							xmpbuf.WriteBytes(DataBlock, inputindex, pos - inputindex)
							For Each f As Face In newfaces.Faces
								Dim s3 As String = CreatePicasaListItem(f)
								xmpbuf.WriteString(s3)
							Next
							inputindex = findString(s2, "</rdf:Bag")
							Exit While
						End If
					ElseIf (xmpreader.NodeType = Xml.XmlNodeType.EndElement And xmpreader.Name = "mwg-rs:Regions") Then
						Exit While
					End If
				End While
			ElseIf (xmpreader.NodeType = Xml.XmlNodeType.Element And xmpreader.Name = "MP:RegionInfo") Then
				findString(s2, "<MP:RegionInfo")
				While xmpreader.Read()
					If xmpreader.NodeType = Xml.XmlNodeType.Element And xmpreader.Name = "rdf:li" Then
						' An rdf:li with attributes marks the compact form, and every new item
						' follows the form of the first existing one.
						Dim shortblock As Boolean = False
						If xmpreader.HasAttributes = True Then
							shortblock = True
						End If
						pos = findString(s2, "<rdf:li")
						If pos >= 0 Then
							xmpbuf.WriteBytes(DataBlock, inputindex, pos - inputindex)
							For Each f As Face In newfaces.Faces
								Dim s3 As String
								If shortblock = True Then
									s3 = CreateShortMicrosoftListItem(f)
								Else
									s3 = CreateFullMicrosoftListItem(f)
								End If
								xmpbuf.WriteString(s3)
							Next
							inputindex = findString(s2, "</rdf:Bag")
							Exit While
						End If
					ElseIf (xmpreader.NodeType = Xml.XmlNodeType.EndElement And xmpreader.Name = "MP:RegionInfo") Then
						Exit While
					End If
				End While
			ElseIf (xmpreader.NodeType = Xml.XmlNodeType.EndElement And xmpreader.Name = "x:xmpmeta") Then
				' Copies through the closing xmpmeta tag and one following CR LF, leaving out the
				' old padding and trailer.
				Dim endstring As String = "</x:xmpmeta>"
				pos = findString(s2, endstring)
				pos += endstring.Length
				If DataBlock(pos) = &HD And DataBlock(pos + 1) = &HA Then pos += 2
				If pos >= 0 Then
					xmpbuf.WriteBytes(DataBlock, inputindex, pos - inputindex)
				End If
				'Now write the ending
				If xmpbuf.Position + PicasaEnding.Length < DataBlock.Length Then
					CanOverwiteExistingBlock = True
					Dim needto As Integer = DataBlock.Length - xmpbuf.Position - PicasaEnding.Length
					Dim added As Integer = 0
					Dim cols As Integer = 0
					While added < needto
						xmpbuf.WriteString(" ")
						added += 1
						cols += 1
						If cols = 100 And blockType = XmpBlockType.Microsoft And added < needto Then
							xmpbuf.WriteString(vbLf)
							added += 1
							cols = 0
						End If
					End While
				Else
					' Otherwise the block will grow, and a fixed 129 spaces are added before the
					' trailer.
					CanOverwiteExistingBlock = False
					For added As Integer = 0 To 128
						xmpbuf.WriteString(" ")
					Next
				End If
				If blockType = XmpBlockType.Microsoft Then
					xmpbuf.WriteString(MicrosoftEnding)
				Else
					xmpbuf.WriteString(PicasaEnding)
				End If
				Return xmpbuf.GetXmpBlock
			End If
		End While
		Return Nothing
	End Function
	''' <summary>
	''' Scans forward from the current position, comparing each byte with Asc of the next character
	''' of s. On a match it leaves the stream at the match start and returns that offset. Otherwise
	''' it returns -1 with the stream at its end.
	''' </summary>
	Private Function findString(ByVal f As IO.Stream, ByVal s As String) As Integer
		Dim index As Integer = 0
		Dim filepos As Long = 0
		filepos = f.Position
		While f.Position < f.Length
			Dim b As Byte = CByte(f.ReadByte)
			If b = Asc(s(index)) Then
				If index = 0 Then filepos = f.Position - 1
				index += 1
				If index = s.Length Then
					f.Position = filepos
					Return CInt(filepos)
				End If
			Else
				index = 0
			End If
		End While
		Return -1
	End Function
	''' <summary>
	''' Refuses when fname differs from the file this block came from. Walks the APPn segments again
	''' to find the segment at Start with the recorded Length; a block of the same size overwrites
	''' it in place, and otherwise the bytes after the old segment are moved to follow the new one.
	''' </summary>
	Public Sub WriteNewBlockToFile(ByVal fname As String, ByVal newblock() As Byte)
		If fname <> Filename Then
			MsgBox("Filename does not match original file name.")
		ElseIf My.Computer.FileSystem.FileExists(fname) = True Then
			Dim f As New System.IO.FileStream(fname, IO.FileMode.Open)
			Dim count As Long = 0
			Dim buf(2) As Byte
			f.Read(buf, 0, 3)
			If buf(0) = &HFF And buf(1) = &HD8 And buf(2) = &HFF Then
				count = 2
				f.Position = count
				Dim done As Boolean = False
				While done = False
					Dim w(1) As Byte
					f.Read(w, 0, 2)
					If (w(0) = &HFF) And ((w(1) And &HF0) = &HE0) Then
						f.Read(w, 0, 2)
						Dim segmentlength As Integer = (CInt(w(0)) << 8) + w(1)
						Dim str As String = ReadStringFromFile(f)
						If str.ToLower = XmpBlockName Then
							If count = Start And (segmentlength + 2) = Length Then
								If newblock.Length = Length Then
									f.Position = count
									f.Write(newblock, 0, newblock.Length)
									f.Close()
								Else
									' Two 65536-byte buffers form a queue. The bytes just after
									' the old segment are read before the new block is written
									' over them, and each pass reads the next chunk before writing
									' the previous one, so reading stays ahead of writing while
									' growth stays under one buffer.
									Dim bufsize As Integer = 65536
									Dim bufs As New List(Of Byte())
									Dim its As New List(Of Integer)
									Dim startpos As Long = count
									'put blank values in the list, so we can write starting at the end of the header
									Dim b(bufsize - 1) As Byte
									bufs.Add(b)
									its.Add(0)
									'put what is after the block in the list
									Dim b2(bufsize - 1) As Byte
									f.Position = count + Length
									Dim size As Integer = f.Read(b2, 0, bufsize)
									bufs.Add(b2)
									its.Add(size)
									Dim readpos As Long = f.Position
									Dim writepos As Long
									'Write the new block
									f.Position = startpos
									f.Write(newblock, 0, newblock.Length)
									writepos = f.Position
									'Write the rest
									Dim readsize As Integer = bufsize
									Dim b3() As Byte = Nothing
									' The loop stops after writing a chunk shorter than a full
									' buffer. With 100000 bytes after the segment, the first pass
									' reads 34464 and writes 65536, and the second reads 0, writes
									' 34464 and ends.
									While readsize = bufsize
										b3 = bufs(0)
										f.Position = readpos
										size = f.Read(b3, 0, bufsize)
										readpos = f.Position
										bufs.RemoveAt(0)
										bufs.Add(b3)
										its.RemoveAt(0)
										its.Add(size)
										size = its(0)
										If size > 0 Then
											b3 = bufs(0)
											f.Position = writepos
											f.Write(b3, 0, size)
											writepos = f.Position
											readsize = size
										Else
											readsize = 0
										End If
									End While
									f.Close()
								End If
								Exit While
							End If
							' A different XMP segment, so it is skipped and the search continues.
							count += (2 + segmentlength)
							f.Position = count
						Else
							count += (2 + segmentlength)
							f.Position = count
						End If
					Else
						' Reaching a non-APPn marker means no segment matched both Start and
						' Length.
						MsgBox("Could not find the original Xmp Data block.")
						done = True
					End If
				End While
			End If
			f.Close()
		End If
	End Sub
	''' <summary>
	''' Child-element form of an MP region entry; the line break and tabs before the closing tag are
	''' written literally.
	''' </summary>
	Public Function CreateFullMicrosoftListItem(ByVal f As Face) As String
		Dim listitem As String = "<rdf:li><rdf:Description xmlns:rdf=""http://www.w3.org/1999/02/22-rdf-syntax-ns#""><MPReg:Rectangle xmlns:MPReg=""http://ns.microsoft.com/photo/1.2/t/Region#"">{0}, {1}, {2}, {3}</MPReg:Rectangle><MPReg:PersonDisplayName xmlns:MPReg=""http://ns.microsoft.com/photo/1.2/t/Region#"">{4}</MPReg:PersonDisplayName></rdf:Description>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</rdf:li>"
		Return CreateMicrosoftListItemString(f, listitem)
	End Function
	Public Function CreateShortMicrosoftListItem(ByVal f As Face) As String
		Dim listitem As String = "<rdf:li MPReg:Rectangle=""{0}, {1}, {2}, {3}"" MPReg:PersonDisplayName=""{4}""/> "
		Return CreateMicrosoftListItemString(f, listitem)
	End Function
	''' <summary>
	''' Escapes the owner for XML, replacing &amp; first so the entities added after it are not
	''' escaped twice. The first two numbers are Left and Top as they stand after
	''' RecalculateFractions. The last two are pixel extent over image size: 200 pixels of an
	''' 800-pixel width gives 0.250000.
	''' </summary>
	Public Function CreateMicrosoftListItemString(ByVal f As Face, ByVal formatstring As String) As String
		f.RecalculateFractions()
		Dim name As String = f.Owner.Replace("&", "&amp;")
		name = name.Replace(">", "&gt;")
		name = name.Replace("<", "&lt;")
		name = name.Replace("'", "&#039;")
		name = name.Replace("""", "&quot;")
		Dim centerx As String = f.Left.ToString("0.000000")
		Dim centery As String = f.Top.ToString("0.000000")
		Dim w As String = (CDbl(f.RightCoord - f.LeftCoord) / CDbl(f.ImageWidth)).ToString("0.000000")
		Dim h As String = (CDbl(f.BottomCoord - f.TopCoord) / CDbl(f.ImageHeight)).ToString("0.000000")
		Return String.Format(formatstring, centerx, centery, w, h, name)
	End Function
	''' <summary>
	''' Writes the region centre and size as fractions of the image. Left 100 and Right 300 in an
	''' 800-pixel width give x 0.25 and w 0.25, and the format drops trailing zeros after the first
	''' decimal.
	''' </summary>
	Public Function CreatePicasaListItem(ByVal f As Face) As String
		Dim s As String = ""
		Dim listitem As String = "<rdf:li> <rdf:Description mwg-rs:Name=""{0}"" mwg-rs:Type=""Face""> <mwg-rs:Area stArea:x=""{1}"" stArea:y=""{2}"" stArea:w=""{3}"" stArea:h=""{4}"" stArea:unit=""normalized""/> </rdf:Description> </rdf:li> "
		f.RecalculateFractions()
		Dim name As String = f.Owner.Replace("&", "&amp;")
		name = name.Replace(">", "&gt;")
		name = name.Replace("<", "&lt;")
		name = name.Replace("'", "&#039;")
		name = name.Replace("""", "&quot;")
		Dim centerx As String = ((f.LeftCoord + f.RightCoord) / 2 / f.ImageWidth).ToString("0.0#####")
		Dim centery As String = ((f.TopCoord + f.BottomCoord) / 2 / f.ImageHeight).ToString("0.0#####")
		Dim w As String = (CDbl(f.RightCoord - f.LeftCoord) / CDbl(f.ImageWidth)).ToString("0.0#####")
		Dim h As String = (CDbl(f.BottomCoord - f.TopCoord) / CDbl(f.ImageHeight)).ToString("0.0#####")
		s = String.Format(listitem, name, centerx, centery, w, h)
		Return s
	End Function
	''' <summary>
	''' Uses only the face's ImageWidth and ImageHeight, so callers pass a face that carries the
	''' full image size.
	''' </summary>
	Public Function CreatePicasaAppliedToDimensionsItem(ByVal f As Face) As String
		Dim s As String = ""
		Dim listitem As String = "<mwg-rs:AppliedToDimensions stDim:w=""{0}"" stDim:h=""{1}"" stDim:unit=""pixel""/>"
		Dim w As String = f.ImageWidth.ToString
		Dim h As String = f.ImageHeight.ToString
		s = String.Format(listitem, w, h)
		Return s
	End Function
End Class
