Option Strict Off
Option Explicit On

Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

    Private Const DatabaseFileName As String = "NortaTec.mdb"
    Private Const DatabaseScriptName As String = "NortaTec.sql"

    ''' <summary>
    ''' Start-up: build and company from the assembly's company, the user's settings, the data
    ''' folder and database, the program limits and AHRI notices, then the CW coil's defaults.
    ''' </summary>
    Private Sub MainFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This assembly's attributes, which My.Application.Info gives when NortaTec.exe is the
        ' program that runs.
        Dim info As New ApplicationServices.AssemblyInfo(GetType(MainFrm).Assembly)
        Try
            SetCoilSelectionBuild(info.CompanyName)
            ' The Help menu's update items ask the updater of this build; the start-up makes no check.
            updater = New Updater(CType(CoilSelectionBuild, Updater.UpdateCompany))
            LoadUserSettings(Coil_Global.CompanyName)
            ACD.Initialize()

            ' The database sits beside the settings file, in the user's data folder.
            strDataPath = xmlSettings.settingPath
            AdvInitModule(Coil_Global.CompanyName, info.DirectoryPath)

            If Not IO.File.Exists(strDataPath & DatabaseFileName) Then
                IO.Directory.CreateDirectory(strDataPath)
                CreateDatabase(strDataPath & DatabaseFileName, IO.Path.Combine(info.DirectoryPath, DatabaseScriptName))
            End If
            Coildb = DAODatabase.DAODBEngine_definst.OpenDatabase(strDataPath & DatabaseFileName)
            rsTemp = Coildb.OpenRecordset("TempCoils", DAO.RecordsetTypeEnum.dbOpenTable)
            rsTemp.Index = "PrimaryKey"

            bolProgramLimits = True
            bolShowARInotices = True

            Versionlbl.Text = "Version " & info.Version.ToString(3)
            cboCoilType.Items.Add("CX Coil")
            cboCoilType.Items.Add(PRINOVIODesc)

            ' CW is the default coil, as after Delete Jobs.
            strCoilType = "CW"
            SeekValue = 1
            cboCoilType.SelectedIndex = 0
            bolLoadflag = False
            LoadControls()
            LoadDataToForm(False)
            cbMode.SelectedIndex = 0
            ResetDefaults((cbMode.Text))
            bolLoadflag = True
            startupDone = True
        Catch ex As Exception
            MessageBox.Show("Unable to open the coil database in " & strDataPath & "." & vbCrLf & ex.Message, "Start-up error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' First start: a new database from the schema-and-seed script that ships beside the exe.
    ''' </summary>
    Private Sub CreateDatabase(ByVal databaseFile As String, ByVal scriptFile As String)
        Dim db As DAO.Database = DAODatabase.DAODBEngine_definst.CreateDatabase(databaseFile, DAO.LanguageConstants.dbLangGeneral)
        db.Execute(IO.File.ReadAllText(scriptFile))
        db.Close()
    End Sub

    ''' <summary>
    ''' Keeps the coil on screen for the next start, records the version that ran and closes the
    ''' database.
    ''' </summary>
    Private Sub MainFrm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If startupDone AndAlso rsTemp IsNot Nothing Then
                SaveData(rsTemp, Me)
                rsTemp.Close()
            End If
            If Coildb IsNot Nothing Then Coildb.Close()
            If xmlSettings IsNot Nothing Then
                xmlSettings.Update("LastVersionRan", My.Application.Info.Version.ToString)
                xmlSettings.Save()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Close error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        rsTemp = Nothing
        Coildb = Nothing
        ' With the database closed, the handlers must not save into it (nor the circuit grid,
        ' whose selection Mono clears while disposing it, rerun the coil).
        bolLoadflag = False
        CoilsRan = False
        startupDone = False
    End Sub

End Class
