Imports System.Xml
Imports System.IO
Imports System.Net
Imports System.Environment

Public Class Updater
    Public ReadOnly appInstallerPath As String = "https://updates.example/apps/coilselection/dortatro/CoilSelectionMSIX.appinstaller"
    Public ReadOnly appDownloadLink As String = "https://updates.example/apps/coilselection/dortatro/index.html" 'The Link to go the the download page
    Public ReadOnly appDalnoViaInstallerPath As String = "https://updates.example/apps/coilselection/dalnovia/DalnoViaMSIX.appinstaller"
    Public ReadOnly appDalnoViaDownloadLink As String = "https://www.partner.example/rating-selection-program" 'The Link to go the the download page
    Public ReadOnly appTestInstallerPath As String = "https://updates.example/apps/coilselection/test/TestCoilSelectionMSIX.appinstaller" 'This is the file the coil selection software uses to download and update the program
    Public ReadOnly appTestDownloadLink As String = "https://updates.example/apps/coilselection/test/index.html" 'The Link to go the the download page
    Public ReadOnly appTELVINIAInstallerPath As String = "https://updates.example/apps/coilselection/telvinia/TELVINIACoilSelectionMSIX.appinstaller" 'This is the file the coil selection software uses to download and update the program
    Public ReadOnly appTELVINIADownloadLink As String = "https://updates.example/apps/coilselection/telvinia/index.html" 'The Link to go the the download page
    Public ReadOnly programDataPath As String = "\Dortatro\CoilSelection\".Replace("\"c, Path.DirectorySeparatorChar) 'The path that the installers are to be copied to

    'The code is made to be modular, so new companies can be added as identified, simply add the text, the path, a new entry in UpdateCompany enum, and update all IF statements as needed
    Enum UpdateCompany
        Dortatro
        Test
        TELVINIA
        DalnoVia
    End Enum

    'This is a string that can be used to display a notice to the user about the update status
    'Retained among sessions for convienience and to provide notice flexibility.
    Public updateNotice As String
    Public isUpdateNeeded As Boolean

    Private companyToUpdate As UpdateCompany
    Private lastVersionError As Exception


    Public Sub New() 'Default is Dortatro
    End Sub
    Public Sub New(company As UpdateCompany)
        companyToUpdate = company
    End Sub

    'Gets the lastest verion as a string based from the appropriate appinstaller file
    Public Function GetLatestVersion() As String
        Try
            Dim xmlDoc As New XmlDocument()
            Dim path As String
            Select Case companyToUpdate
                Case UpdateCompany.Dortatro
                    path = appInstallerPath
                Case UpdateCompany.Test
                    path = appTestInstallerPath
                Case UpdateCompany.TELVINIA
                    path = appTELVINIAInstallerPath
                Case UpdateCompany.DalnoVia
                    path = appDalnoViaInstallerPath
                Case Else
                    Throw New Exception
            End Select
            xmlDoc.Load(path)
            Return xmlDoc.LastChild.Attributes.GetNamedItem("Version").Value
        Catch ex As Exception
            lastVersionError = ex
            Return ""
        End Try
    End Function

    'Gets the relevant downloadable package uri for use in the installer function
    Public Function GetPackageDownloadUri() As String
        Dim xmlDoc As New XmlDocument()
        Dim path As String
        Select Case companyToUpdate
            Case UpdateCompany.Dortatro
                path = appInstallerPath
            Case UpdateCompany.Test
                path = appTestInstallerPath
            Case UpdateCompany.TELVINIA
                path = appTELVINIAInstallerPath
            Case UpdateCompany.DalnoVia
                path = appDalnoViaInstallerPath
            Case Else
                Throw New Exception
        End Select
        xmlDoc.Load(path)
        Return xmlDoc.GetElementsByTagName("MainBundle")(0).Attributes.GetNamedItem("Uri").Value
    End Function

    'Launches the installer behind the scenes
    Public Sub LaunchUpdateInstaller()
        Dim folderPath As String = GetFolderPath(SpecialFolder.CommonApplicationData) + programDataPath
        Dim fileToDownload As String = GetPackageDownloadUri()
        Dim downloadedFilePath As String
        If Not Directory.Exists(folderPath) Then
            MkDir(folderPath)
        End If

        'Clear all files from the folder
        For Each filePath As String In Directory.GetFiles(folderPath)
            File.Delete(filePath)
        Next

        downloadedFilePath = folderPath + Path.GetFileName(fileToDownload)
        Dim downloader As New WebClient
        Try
            downloader.DownloadFile(fileToDownload, downloadedFilePath)
        Finally
            downloader.Dispose()
            downloader = Nothing
        End Try
        Process.Start(downloadedFilePath)
    End Sub

    'Launches the download webpage so the user can download the update themselves
    Public Sub LaunchDownloadPage()
        Select Case companyToUpdate
            Case UpdateCompany.Dortatro
                Process.Start(appDownloadLink)
            Case UpdateCompany.Test
                Process.Start(appTestDownloadLink)
            Case UpdateCompany.DalnoVia
                Process.Start(appDalnoViaDownloadLink)
            Case UpdateCompany.TELVINIA
                Process.Start(appTELVINIADownloadLink)
            Case Else
                Throw New Exception
        End Select
    End Sub

    'Determines if a version is valid or has no string- simply checks it has 4 values when split
    Public Function IsVersionValid(version As String) As Boolean
        Try
            Return (Not String.IsNullOrEmpty(version)) AndAlso version.Split("."c).Length = 4
        Catch ex As Exception
            Return False
        End Try
    End Function
    'Determines if the version is behind the latest version, returns true if so and false if it matches or is ahead
    Public Function IsVersionBehind(thisVersionString As String, Optional thatVersionString As String = "") As Boolean

        lastVersionError = Nothing
        If String.IsNullOrEmpty(thatVersionString) Then thatVersionString = GetLatestVersion()

        If IsVersionValid(thisVersionString) AndAlso IsVersionValid(thatVersionString) Then
            Dim thisVersion As New System.Version(thisVersionString)
            Dim thatVersion As New System.Version(thatVersionString)
            Me.isUpdateNeeded = (thisVersion < thatVersion)

            Return Me.isUpdateNeeded
        Else
            Throw New Exception("The version could not be determined.", lastVersionError)
        End If
    End Function

    'Returns a truncated version of a version string that matches what the title uses (major.minor.build)
    Public Function GetBuild(versionString As String) As String
        Dim thisVersion As New System.Version(versionString)
        Return String.Join(".", thisVersion.Major, thisVersion.Minor, thisVersion.Build)
    End Function
End Class
