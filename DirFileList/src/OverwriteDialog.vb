''' <summary>
''' Yes/No prompt: the caller sets Title and then Message, shows the form, and reads DialogResult
''' plus Remember, which tracks the checkbox state.
''' </summary>
Friend Class OverwriteDialog


    Dim mMsg As String
    Dim mTitle As String = "Overwrite?"
    Dim mblnRemember As Boolean = False
    Public Property Title() As String
        Get
            Return mTitle
        End Get
        Set(ByVal Value As String)
            mTitle = Value
            Me.Text = Value

        End Set
    End Property
    Public ReadOnly Property Remember() As Boolean
        Get
            Return mblnRemember

        End Get

    End Property
    Public WriteOnly Property Message() As String
        Set(ByVal Value As String)
            lblInfo.Text = Value
            ' Built from the current Title, so set Title before Message. With the default
            ' "Overwrite?" this gives "Always overwrite?", and Replace strips the "?" to leave
            ' "Always overwrite".
            chkRemember.Text = Replace("Always " & Title.ToLower, "?", "")
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Reassigning the default runs the setter, copying "Overwrite?" into the form caption,
        ' which the field initializer alone does not set.
        Title = Title

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub btnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click
        ' On a modal form, setting DialogResult closes it and returns this value to the caller.
        Me.DialogResult = DialogResult.Yes

    End Sub

    Private Sub btnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNo.Click
        Me.DialogResult = DialogResult.No

    End Sub

    Private Sub chkRemember_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRemember.CheckedChanged
        ' Updated on every toggle, so Remember reports the box's final state after the dialog
        ' closes.
        mblnRemember = chkRemember.Checked
    End Sub
End Class
