#Region " Imports "

Imports System.Deployment.Application


#End Region

Public Class FormAboutDalnoVia

#Region " Methods "

    Private Sub ButtonAboutDalnoViaClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAboutDalnoViaClose.Click
        Me.Close()
    End Sub

    Private Sub FormAboutDalnoVia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        ' Set the version info
        '
        If My.Application.IsNetworkDeployed Then
            Me.LabelAboutDalnoViaVersion.Text = _
              String.Format("Version {0}", DeploymentVersion())
        Else
            Me.LabelAboutDalnoViaVersion.Text = _
              String.Format("Version {0}", My.Application.Info.Version.ToString())
        End If
        ' The panel text comes from the assembly description.
        Me.LabelAboutDalnoVia.Text = My.Application.Info.Description
    End Sub

    ''' <summary>
    ''' The ClickOnce version, in a method of its own: where System.Deployment has no
    ''' ApplicationDeployment (Mono), only a call of this method fails, not the whole Load.
    ''' </summary>
    Private Function DeploymentVersion() As String
        Return My.Application.Deployment.CurrentVersion.ToString()
    End Function


#End Region

End Class
