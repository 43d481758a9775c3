' Finds the Windows system directory through a Win32 call, and sends a print request either to
' batch printing or, after filling a shared structure, to single-record printing. Any exception
' during printing is caught, and the user chooses whether to see its full text.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.Win32
Partial Module Coil_General

    Public Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    Public Function GetWindowsSysDir() As String
        ' This code will return the SYSTEM subdirectory that resides
        ' beneath the Windows directory.
        Dim strBuffer As String
        ' The API writes the path into this preallocated buffer of &H91 characters and returns how
        ' many it copied.
        strBuffer = New String(VB.ControlChars.NullChar, &H91) ' Set up strBuffer for Api call
        Dim nLenCopied = GetSystemDirectory(strBuffer, &H91) ' Call Api function
        strBuffer = VB.Left(strBuffer, nLenCopied) ' Trim off Nulls
        ' A trailing backslash is added so callers can append file names, e.g.
        ' "C:\Windows\system32" becomes "C:\Windows\system32\".
        If Microsoft.VisualBasic.Right(strBuffer, 1) <> "\" Then
            GetWindowsSysDir = strBuffer & "\"
        Else
            GetWindowsSysDir = strBuffer
        End If
    End Function

    Dim sngYStart, sngYFinal As Single

    Dim dbsourc As DAO.Database
    Dim dbnew As DAO.Database
    Dim rsourc As DAO.Recordset
    Dim rdestin As DAO.Recordset

    Sub PrintToPrinter(ByVal printerName As String, Optional ByVal Copies As Integer = 1)
        Try

            If bolBatchPrinting = True Then
                GoPrintBatch(printerName, Copies)
            Else
                Dim bolPassHeaderInfo As Boolean = False
                AssignToStructure(bolPassHeaderInfo)

                ' When the structure's TGPM is still zero, it is taken from the current rsTemp
                ' record.
                If ACD.TGPM = 0 Then ACD.TGPM = rsTemp.Fields("TGPM").Value
                GoPrintSingle(printerName, Copies)
            End If
        Catch Ex As Exception

            ' Cancel discards the exception silently.
            If MessageBox.Show("Printing error.  Display error message?", "Printing Error", MessageBoxButtons.OKCancel, MessageBoxIcon.Stop) = DialogResult.OK Then
                MessageBox.Show(Ex.ToString(), "Error Message", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If

        End Try

    End Sub

End Module
