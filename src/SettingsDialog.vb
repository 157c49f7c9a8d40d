''' <summary>
''' A modal dialog that copies the shared MyPicturePadderSettings into private fields and controls
''' on load, lets the user edit font, colours, margin, caption options, date format and image
''' position, and writes everything back only from the OK handler. Load reads the screen's vertical
''' DPI before LoadSettings so the preview text is sized for the screen. Font and colours stay in
''' private fields until SaveSettings, while the other values live in the controls. The fstr array
''' ties each date combo item index to its format string, so both date methods depend on items being
''' added in fstr order.
''' </summary>
Public Class SettingsDialog
    Private TextFont As Font
    Private TextColor As Color
    Private BackgroundColor As Color
    ''' <summary>
    ''' Default only; Load replaces it before the first preview is drawn.
    ''' </summary>
    Private screendpi As Single = 96
    ''' <summary>
    ''' Item i of DateFormatComboBox shows the current time formatted with fstr(i), and
    ''' GetDateFormatString maps a selected index back through this array.
    ''' </summary>
    Private fstr() As String = {"d", "g", "G", "D", "f", "F", "MMMM d, yyyy", "MMMM d, yyyy h:mm tt", "MMMM d, yyyy h:mm:ss tt", "MMMM d, yyyy HH:mm:ss", "yyyy:MM:dd HH:mm:ss"}
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Settings are written before closing so the caller sees the new values once the dialog
        ' returns OK.
        SaveSettings()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub SettingsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CurrentGraphics As Graphics = Me.CreateGraphics
        ' Read before LoadSettings because ShowTextExample uses screendpi to convert the font size
        ' from points to pixels.
        screendpi = CurrentGraphics.DpiY
        CurrentGraphics.Dispose()
        LoadSettings()
    End Sub
    Private Sub LoadSettings()
        TextFont = MyPicturePadderSettings.TextFont
        TextColor = MyPicturePadderSettings.TextColor
        BackgroundColor = MyPicturePadderSettings.BackgroundColor
        ShowTextExample()
        TextMarginComboBox.Text = FormatMarginString()
        ShowFileNameCheckBox.Checked = MyPicturePadderSettings.ShowFileName
        ShowFileExtensionCheckBox.Checked = MyPicturePadderSettings.ShowFileExtension
        ShowDateTakenCheckBox.Checked = MyPicturePadderSettings.ShowDateTaken
        SetupDateFromatCombo()
        ShowPeopleNamesCheckBox.Checked = MyPicturePadderSettings.ShowPeopleNames
        LeftToRightTextBox.Text = MyPicturePadderSettings.LeftToRightText
        If MyPicturePadderSettings.CenterImage Then
            CenterPositionRadioButton.Checked = True
        Else
            LeftPositionRadioButton.Checked = True
        End If

    End Sub
    ''' <summary>
    ''' Zero is shown as "0". Otherwise the text from ToFeetString, with quote characters trimmed,
    ''' is used only when StringToDouble parses it back to exactly the stored value; if not, plain
    ''' CStr keeps full precision.
    ''' </summary>
    Private Function FormatMarginString() As String
        Dim m As Double = MyPicturePadderSettings.TextMargin
        If m = 0.0 Then Return "0"
        Dim s As String = CStr(m)
        Dim tst As String = Numbers.Measurement.ToFeetString(m, 0)
        If Numbers.Measurement.StringToDouble(tst) = m Then
            s = tst.Trim(""""c)
        End If
        Return s

    End Function
    Private Sub SaveSettings()
        MyPicturePadderSettings.TextFont = TextFont
        MyPicturePadderSettings.TextColor = TextColor
        MyPicturePadderSettings.BackgroundColor = BackgroundColor
        ' Parsed with the same StringToDouble that FormatMarginString relies on for its round-trip
        ' check.
        MyPicturePadderSettings.TextMargin = Numbers.Measurement.StringToDouble(TextMarginComboBox.Text)
        MyPicturePadderSettings.ShowFileName = ShowFileNameCheckBox.Checked
        MyPicturePadderSettings.ShowFileExtension = ShowFileExtensionCheckBox.Checked
        MyPicturePadderSettings.ShowDateTaken = ShowDateTakenCheckBox.Checked
        MyPicturePadderSettings.DateFormatString = GetDateFormatString()
        MyPicturePadderSettings.ShowPeopleNames = ShowPeopleNamesCheckBox.Checked
        MyPicturePadderSettings.LeftToRightText = LeftToRightTextBox.Text.Trim
        If CenterPositionRadioButton.Checked Then
            MyPicturePadderSettings.CenterImage = True
        Else
            MyPicturePadderSettings.CenterImage = False
        End If

    End Sub
    Private Sub ShowTextExample()
        Dim ColorSwatch As New Bitmap(TextExamplePanel.Width, TextExamplePanel.Height)
        Dim G As Graphics = Graphics.FromImage(ColorSwatch)
        Dim Bbrush As New SolidBrush(BackgroundColor)
        G.FillRectangle(Bbrush, 0, 0, ColorSwatch.Width, ColorSwatch.Height)
        ' Converts points to pixels: at 96 dpi a 12 pt font becomes 96 / 72 * 12 = 16 pixels.
        Dim ImageFontSize As Single = screendpi / 72 * TextFont.Size
        Dim NewFont As New Font(TextFont.Name, ImageFontSize, TextFont.Style, GraphicsUnit.Pixel)
        Dim TextBrush As New SolidBrush(TextColor)
        G.DrawString("Text", NewFont, TextBrush, New RectangleF(0, 0, ColorSwatch.Width, ColorSwatch.Height))
        ' Each call creates a new bitmap, so the previous preview is disposed before it is
        ' replaced.
        If TextExamplePanel.BackgroundImage IsNot Nothing Then TextExamplePanel.BackgroundImage.Dispose()
        TextExamplePanel.BackgroundImage = ColorSwatch
        G.Dispose()
        Bbrush.Dispose()
        NewFont.Dispose()
        TextBrush.Dispose()
    End Sub
    Private Sub SetupDateFromatCombo()
        Dim d As Date = Date.Now
        Dim selecteditemposition As Integer = -1
        For Each s As String In fstr
            Dim ts As String = d.ToString(s)
            Dim itemIndex As Integer = DateFormatComboBox.Items.Add(ts)
            ' Selects the item whose format matches the stored one; if none matches, the stored
            ' format is shown as typed text so a custom format is kept.
            If s = MyPicturePadderSettings.DateFormatString Then
                DateFormatComboBox.SelectedIndex = itemIndex
                selecteditemposition = itemIndex
            End If
        Next
        If selecteditemposition < 0 Then
            DateFormatComboBox.Text = MyPicturePadderSettings.DateFormatString
        End If

    End Sub
    Private Function GetDateFormatString() As String
        Dim s As String = MyPicturePadderSettings.DateFormatString
        ' A selected item returns its fstr entry. Typed text is kept only if formatting the
        ' current time with it gives a string Date.Parse accepts; any exception leaves the
        ' previously stored format in place.
        If DateFormatComboBox.SelectedIndex >= 0 Then
            s = fstr(DateFormatComboBox.SelectedIndex)
        Else
            Dim d As Date = Date.Now
            Dim ns As String = DateFormatComboBox.Text.Trim
            Try
                Dim b As String = d.ToString(ns)
                Date.Parse(b)
                s = ns
            Catch ex As Exception
            End Try
        End If
        Return s
    End Function
    Private Sub ChooseFontButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChooseFontButton.Click
        Dim FD As New FontDialog
        FD.ShowColor = True
        FD.Font = TextFont
        FD.Color = TextColor
        ' Font and colour change only on OK, then the preview is redrawn.
        If FD.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextFont = FD.Font
            TextColor = FD.Color
            ShowTextExample()
        End If
    End Sub
    Private Sub BackgroundColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackgroundColorButton.Click
        Dim CD As New ColorDialog
        CD.Color = BackgroundColor
        ' Cancelling leaves the background colour and preview unchanged.
        If CD.ShowDialog = Windows.Forms.DialogResult.OK Then
            BackgroundColor = CD.Color
            ShowTextExample()
        End If
    End Sub

End Class
