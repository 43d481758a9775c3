' Wraps one shared NotifyIcon behind static members so the application has a single tray icon,
' balloon messages and an optional append-only text log. Only the Icon property creates the icon
' object, so Icon must be set before Visible, Text, ContextMenu or Message, which otherwise throw
' through Exists. Message shows a balloon and, when asked, appends a timestamped entry to the file
' named by LogFile; clicking a balloon opens that file in Notepad. CleanUp disposes the icon, and
' setting Icon afterwards creates a fresh one.
Imports System.Windows.Forms

Public Class Tray
#Region " Declarations "
	Private Shared WithEvents mTrayIcon As NotifyIcon
	Private Shared mLogFile As String
#End Region

#Region " Helpers "
	''' <summary>
	''' Creates the icon lazily; repeated calls keep the existing instance.
	''' </summary>
	Private Shared Sub Create()
		If mTrayIcon Is Nothing Then
			mTrayIcon = New NotifyIcon()
		End If
	End Sub

	''' <summary>
	''' Guard for every member except Icon and LogFile; it throws before Create has run or after
	''' CleanUp.
	''' </summary>
	Private Shared Function Exists() As Boolean
		If mTrayIcon Is Nothing Then
			Throw New System.Exception("Icon for JalleLor.Tray not set.")
		End If

		Return True
	End Function
#End Region

	' Current tray icon
#Region " Properties "
	Public Shared Property Visible() As Boolean
		Get
			If Exists() = True Then
				Return mTrayIcon.Visible
			End If

			Return False
		End Get
		Set(value As Boolean)
			If Exists() = True Then
				mTrayIcon.Visible = value
			End If
		End Set
	End Property

	Public Shared Property Text() As String
		Get
			If Exists() = True Then
				Return mTrayIcon.Text
			End If

			Return vbNullString
		End Get
		Set(value As String)
			If Exists() = True Then
				mTrayIcon.Text = value
			End If
		End Set
	End Property

	Public Shared Property Icon() As Drawing.Icon
		Get
			Create()

			Return mTrayIcon.Icon
		End Get
		Set(value As Drawing.Icon)
			Create()

			mTrayIcon.Icon = value
		End Set
	End Property

	Public Shared Property LogFile() As String
		Get
			Return mLogFile
		End Get
		Set(value As String)
			mLogFile = value
		End Set
	End Property
#End Region

	' Properties that are write only
#Region " Write Only "
	' Writes a simple message, balloons are NOT to be used in desktop applications
	Public Enum MessageType
		''' <summary>
		''' Message maps None, and any value not listed here, to a balloon with no icon through its
		''' Case Else.
		''' </summary>
		[Error] = -2
		None = -1
		Information = 0
		Warning = 1
	End Enum

	Public Shared WriteOnly Property ContextMenu() As ContextMenuStrip
		Set(value As ContextMenuStrip)
			If Exists() = True Then
				mTrayIcon.ContextMenuStrip = value
			End If
		End Set
	End Property

	''' <summary>
	''' Every balloon is requested with a 10000 ms timeout, whatever its type.
	''' </summary>
	Public Shared Sub Message(ByVal Title As String, ByVal Text As String, Optional ByVal Type As MessageType = MessageType.Information, Optional ByVal Log As Boolean = False)
		If Exists() = True Then
			Select Case Type
				Case MessageType.Error
					mTrayIcon.ShowBalloonTip(10000, Title, Text, ToolTipIcon.Error)
				Case MessageType.Information
					mTrayIcon.ShowBalloonTip(10000, Title, Text, ToolTipIcon.Info)
				Case MessageType.Warning
					mTrayIcon.ShowBalloonTip(10000, Title, Text, ToolTipIcon.Warning)
				Case Else
					mTrayIcon.ShowBalloonTip(10000, Title, Text, ToolTipIcon.None)
			End Select

			' Add the message to the log file
			Try
				' Logging failures, such as an unset or unwritable LogFile, are swallowed by the
				' empty Catch, and the balloon has already been shown.
				If Log = True Then
					Using LogWriter As New System.IO.StreamWriter(mLogFile, True)

						Select Case Type
							Case MessageType.Error
								' The header is a type banner, then the month, day and year as
								' unpadded numbers, then the long time string.
								LogWriter.WriteLine(("====== Error ====== " & Now.Month & " " & Now.Day & " " & Now.Year & " " & Now.ToLongTimeString).Replace(vbLf, vbCrLf))
							Case MessageType.Information
								LogWriter.WriteLine(("=== Information === " & Now.Month & " " & Now.Day & " " & Now.Year & " " & Now.ToLongTimeString).Replace(vbLf, vbCrLf))
							Case MessageType.Warning
								LogWriter.WriteLine(("===== Warning ===== " & Now.Month & " " & Now.Day & " " & Now.Year & " " & Now.ToLongTimeString).Replace(vbLf, vbCrLf))
							Case Else
								LogWriter.WriteLine(("===== Message ===== " & Now.Month & " " & Now.Day & " " & Now.Year & " " & Now.ToLongTimeString).Replace(vbLf, vbCrLf))
						End Select

						LogWriter.WriteLine(Title.Replace(vbLf, vbCrLf))
						LogWriter.WriteLine(Text.Replace(vbLf, vbCrLf))
						' Writing vbCrLf with WriteLine adds two line breaks after the text,
						' leaving two blank lines between entries.
						LogWriter.WriteLine(vbCrLf)
						LogWriter.Close()
					End Using
				End If
			Catch : End Try
		End If
	End Sub
#End Region

	' Cleans variables
#Region " CleanUp "
	''' <summary>
	''' Errors, such as calling this before the icon exists, are ignored; the icon is hidden before
	''' it is disposed.
	''' </summary>
	Public Shared Sub CleanUp()
		Try
			mTrayIcon.Visible = False
			mTrayIcon.Dispose()
			mTrayIcon = Nothing
		Catch : End Try
	End Sub
#End Region

#Region " Events "
	Public Delegate Sub ClickEventHandler()
	Public Shared Event Click As ClickEventHandler

	' Open the log file
	Private Shared Sub mTrayIcon_BalloonTipClicked(ByVal sender As Object, ByVal e As EventArgs) Handles mTrayIcon.BalloonTipClicked
		Try
			' Starts Notepad without focus and without waiting; the path is quoted so spaces in it
			' survive.
			Shell("notepad.exe """ & mLogFile & """", AppWinStyle.NormalNoFocus, False)
		Catch : End Try
	End Sub

	' Notify the control that its icon was clicked
	Private Shared Sub mTrayIcon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mTrayIcon.Click
		' Forwards icon clicks to subscribers of the shared Click event, without a sender.
		RaiseEvent Click()
	End Sub
#End Region
End Class
