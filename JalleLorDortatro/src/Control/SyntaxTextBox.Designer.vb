Namespace Control
Partial Class SyntaxTextBox

    Private Sub InitializeComponent()
        SuspendLayout()
        ScrollBars = RichTextBoxScrollBars.ForcedBoth
        ResumeLayout(False)
    End Sub

End Class

End Namespace
