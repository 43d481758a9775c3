''' <summary>
''' Fills the about dialog's labels from the assembly's version, company name and description when
''' the form loads, and closes the dialog from its button.
''' </summary>
Public NotInheritable Class About

    Private Sub About_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LabelAboutVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        ' Trim and ToUpper make the match ignore case and surrounding spaces, so " dalnovia "
        ' still picks its caption; any unlisted name gets the generic caption.
        Select Case My.Application.Info.CompanyName.Trim.ToUpper
            Case "TEST"
                LabelAboutCoilSelection.Text = "DALRONOR Test Coil Selection"
            Case "TELVINIA"
                LabelAboutCoilSelection.Text = "DALRONOR TELVINIA Coil Selection"
            Case "DALNOVIA"
                LabelAboutCoilSelection.Text = "DalnoVia Coil Selection"
            Case "DORTATRO"
                LabelAboutCoilSelection.Text = "DALRONOR Dortatro Coil Selection"
            Case Else
                LabelAboutCoilSelection.Text = "Coil Selection"
        End Select
        LabelAboutDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub ButtonAboutClose_Click(sender As Object, e As EventArgs) Handles ButtonAboutClose.Click
        Close()
    End Sub

End Class
