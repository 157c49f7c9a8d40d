''' <summary>
''' Custom message dialog that imitates MsgBox. The constructor fills and sizes the text box, sets
''' the title and maps the style to captions on up to three buttons. Each click handler turns its
''' button's caption back into a DialogResult through GetDialogResult and closes the form. Captions
''' and that mapping must therefore stay in step: a caption it does not list yields the default,
''' DialogResult.None.
''' </summary>
Public Class MyMessageBox

    Public Sub New(ByVal msg As String, ByVal title As String, ByVal style As MsgBoxStyle)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Set textbox and form size
        Me.TextBox1.Text = msg
        ' Asking for the preferred size at the current width with height 0 leaves the height free,
        ' so the text wraps at that width and the box grows to fit it.
        Dim textsize As System.Drawing.Size = Me.TextBox1.GetPreferredSize(New System.Drawing.Size(Me.TextBox1.Width, 0))
        Me.TextBox1.Height = textsize.Height
        Me.Height = textsize.Height + 100   ' Height of textbox + button pane + buffer

        ' Set title
        Me.Text = title

        ' Set buttons
        If style = MsgBoxStyle.AbortRetryIgnore Then
            Me.LeftButton.Text = "Abort"
            Me.CenterButton.Text = "Retry"
            Me.RightButton.Text = "Ignore"
        ElseIf style = MsgBoxStyle.OkCancel Then
            ' Two-button styles hide the left button and use the center and right ones.
            Me.LeftButton.Visible = False
            Me.CenterButton.Text = "Ok"
            Me.RightButton.Text = "Cancel"
        ElseIf style = MsgBoxStyle.RetryCancel Then
            Me.LeftButton.Visible = False
            Me.CenterButton.Text = "Retry"
            Me.RightButton.Text = "Cancel"
        ElseIf style = MsgBoxStyle.YesNoCancel Then
            Me.LeftButton.Text = "Yes"
            Me.CenterButton.Text = "No"
            Me.RightButton.Text = "Cancel"
        ElseIf style = MsgBoxStyle.YesNo Then
            Me.LeftButton.Visible = False
            Me.CenterButton.Text = "Yes"
            Me.RightButton.Text = "No"
        Else
            ' Any other style shows only an Ok button on the right. Because styles are compared
            ' for equality, this includes a style combined with icon or default-button flags.
            Me.LeftButton.Visible = False
            Me.CenterButton.Visible = False
            Me.RightButton.Text = "Ok"
        End If
    End Sub

    Private Sub MyMessageBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    Private Function GetDialogResult(ByVal buttontext As String) As DialogResult
        ' Matching ignores case, so the captions set above map back regardless of how they are
        ' capitalised.
        Select Case buttontext.ToLower
            Case "abort"
                Return DialogResult.Abort
            Case "cancel"
                Return DialogResult.Cancel
            Case "ignore"
                Return DialogResult.Ignore
            Case "no"
                Return DialogResult.No
            Case "ok"
                Return DialogResult.OK
            Case "retry"
                Return DialogResult.Retry
            Case "yes"
                Return DialogResult.Yes
        End Select
    End Function

    Private Sub Left_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftButton.Click
        Me.DialogResult = GetDialogResult(Me.LeftButton.Text)
        Me.Close()
    End Sub

    Private Sub Center_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CenterButton.Click
        Me.DialogResult = GetDialogResult(Me.CenterButton.Text)
        Me.Close()
    End Sub

    Private Sub Right_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RightButton.Click
        Me.DialogResult = GetDialogResult(Me.RightButton.Text)
        Me.Close()
    End Sub
End Class
