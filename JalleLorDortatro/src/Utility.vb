Imports IWshRuntimeLibrary
Imports System.Security.Principal
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Reflection
Imports System.Threading

Public Class Utility

#Region "Properties"

    ''' <summary>
    ''' Reports the bitness of the operating system, not of the running process, so a 32-bit process
    ''' on 64-bit Windows still gets True.
    ''' </summary>
    Shared ReadOnly Property Is64Bit() As Boolean
        Get
            If Environment.Is64BitOperatingSystem Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gives the folder of the assembly that holds this class, not necessarily the startup
    ''' executable's folder, and always ends with the separator so callers can append a file name
    ''' directly, as LoadObject does.
    ''' </summary>
    Shared ReadOnly Property AppPath() As String
        Get
            Return System.IO.Path.GetDirectoryName([Assembly].GetExecutingAssembly().Location) & System.IO.Path.DirectorySeparatorChar
        End Get
    End Property

    Shared ReadOnly Property WinDir() As String
        Get
            ' Tries SystemRoot first, then windir. If neither is set it falls back to /etc.
            ' Whichever value wins, a trailing separator is added exactly once.
            Dim Dir As String = Environment.GetEnvironmentVariable("SystemRoot")
            If Dir = Nothing Then Dir = Environment.GetEnvironmentVariable("windir")
            ' Without Windows, /etc holds the system-wide settings files.
            If Dir = Nothing Then Dir = "/etc"
            If Not Dir.EndsWith(System.IO.Path.DirectorySeparatorChar) Then Dir += System.IO.Path.DirectorySeparatorChar
            Return Dir
        End Get
    End Property

    Shared ReadOnly Property WinSysDir() As String
        Get
            ' Unlike WinDir, this appends a literal backslash rather than the platform separator.
            Dim Dir As String = Environment.SystemDirectory
            If Not Dir.EndsWith("\") Then Dir += "\"
            Return Dir
        End Get
    End Property

    Shared ReadOnly Property PrevInstance() As Boolean
        Get
            ' GetProcessesByName includes the current process, so an upper bound above 0 means at
            ' least two processes share this name. Names ending in VSHOST, as used by the Visual
            ' Studio hosting process, never count as a previous instance.
            If Not Process.GetCurrentProcess().ProcessName.ToUpper().EndsWith("VSHOST") _
              And Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName).GetUpperBound(0) > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Shared ReadOnly Property Machine() As String
        Get
            ' Returns the local computer name, which Log writes into each record.
            Return SystemInformation.ComputerName
        End Get
    End Property

    Shared ReadOnly Property User() As String
        Get
            Return WindowsIdentity.GetCurrent().Name
        End Get
    End Property

#End Region

#Region "Math"

    ''' <summary>
    ''' Pumps pending Windows Forms messages so the UI stays responsive during long loops on the UI
    ''' thread.
    ''' </summary>
    Shared Sub DoEvents()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Converts degrees to radians, e.g. 180 gives Math.PI. SolveRPN's trig operators expect
    ''' radians.
    ''' </summary>
    Shared Function Rad(Degrees As Double) As Double
        Return Math.PI * Degrees / 180
    End Function

    ''' <summary>
    ''' Converts radians back to degrees, e.g. Math.PI / 2 gives 90.
    ''' </summary>
    Shared Function Degree(Rad As Double) As Double
        Return Rad * 180 / Math.PI
    End Function

    ''' <summary>
    ''' Rounds a decimal string to the nearest eighth. For example, "3.37" splits into 3 and "37",
    ''' which is scaled to thousandths as 370. Then 370 / 125 = 2.96, CInt makes that 3, and 3 ×
    ''' 0.125 = 0.375, giving 3.375.
    ''' </summary>
    Shared Function ConvertToEighth(Value As String) As Double
        Dim DotLocation As Integer = InStr(1, Value, ".")

        ' Without a dot the string is parsed as is and returns unrounded, so "3" gives 3 and "abc"
        ' gives 0.
        If DotLocation <= 0 Then
            ConvertToEighth = Val(Value)
            Exit Function
        End If

        Dim Int As Integer = CInt(Val(Left(Value, DotLocation - 1)))
        Dim Frac As String = Right(Value, Len(Value) - DotLocation)
        Dim DecVal As Double

        ' Pads the fraction to three digits, so the value is in thousandths: "5" gives 500 and
        ' "05" gives 50. Longer fractions keep only their first three digits, so "0625" gives 62.
        Select Case Len(Frac)
            Case 1
                DecVal = Val(Frac) * 100
            Case 2
                DecVal = Val(Frac) * 10
            Case 3
                DecVal = Val(Frac)
            Case Else
                DecVal = Val(Left(Frac, 3))
        End Select

        ' CInt rounds to the nearest step of 125 thousandths, and an exact half goes to the even
        ' step.
        DecVal = CInt(DecVal / 125) * 0.125
        ConvertToEighth = Int + DecVal
    End Function

#End Region

#Region "Window"

    ''' <summary>
    ''' TargetName is the process name without the .exe extension. Every matching process is killed,
    ''' and each one gets up to three seconds to exit before the next is handled.
    ''' </summary>
    Shared Sub CloseApp(ByVal TargetName As String)
        Dim AppP() As Process = Process.GetProcessesByName(TargetName)

        For Each App As Process In AppP
            App.Kill()
            App.WaitForExit(3000)
        Next
    End Sub

    ''' <summary>
    ''' Blocks for about Seconds seconds in quarter-second steps while still pumping messages. Zero
    ''' or a negative value returns at once.
    ''' </summary>
    Shared Sub Wait(Seconds As Integer)
        For I As Integer = 1 To Seconds * 4
            System.Windows.Forms.Application.DoEvents()
            Thread.Sleep(250)
        Next
    End Sub

    ''' <summary>
    ''' Uses the Windows Script Host COM object to write a .lnk file at File. Nothing is created on
    ''' disk until Save runs.
    ''' </summary>
    Shared Sub ShortCut(File As String, Target As String, Description As String, WorkingDirectory As String, Optional Arguments As String = "")
        Dim WSh As WshShell = New WshShell
        Dim SC As IWshRuntimeLibrary.IWshShortcut = CType(WSh.CreateShortcut(File), IWshRuntimeLibrary.IWshShortcut)

        SC.TargetPath = Target
        ' Window style 1 opens the target in a normal window.
        SC.WindowStyle = 1
        SC.Description = Description
        SC.WorkingDirectory = WorkingDirectory
        ' Takes the icon from index 0 of the target itself.
        SC.IconLocation = Target & ", 0"
        SC.Arguments = Arguments

        SC.Save()
    End Sub

#End Region

#Region "System"

    ''' <summary>
    ''' Appends one comma-separated record to File, creating the file if it does not exist. Each
    ''' record holds the time stamp, machine, user, assembly name and Description.
    ''' </summary>
    Shared Sub Log(Description As String, Optional File As String = "D:\Brarotia_Log.csv")
        Dim F As StreamWriter

        F = New StreamWriter(File, True)

        F.Write(Now & "," & Machine & "," & User & "," &
                My.Application.Info.AssemblyName & "," & Description & vbCrLf)

        F.Close()
    End Sub

    ''' <summary>
    ''' Converts an infix expression into a space-separated postfix string for SolveRPN, using Stack
    ''' as the operator stack and PushPopRPN for precedence. For example, "3 + 4 * 2" becomes "3 4 2
    ''' * +". The doubled spaces are harmless because SolveRPN skips empty pieces.
    ''' </summary>
    Shared Function ToRPN(Expression As String) As String
        Dim I As Integer
        Dim Value As String = ""
        Dim Result As String = ""
        Dim Stack As New Collection

        For I = 0 To Expression.Length - 1
            Select Case Expression(I)
                Case "+", "-", "*", "/", "\", "^", ")"
                    ' A minus arriving while no operand is being built starts a signed number, so
                    ' "-4" stays one token. If a space follows that lone minus, it is pushed as an
                    ' operator instead.
                    If Expression(I) = "-" And Value = "" Then
                        Value += "-"
                        Continue For
                    End If
                    ' An operator or closing parenthesis ends the current operand, which is
                    ' emitted before the operator goes through the stack. Spaces alone do not end
                    ' an operand.
                    Result += Value & " "
                    Value = ""
                    Result += PushPopRPN(Stack, Expression(I))
                    Continue For
                Case "("
                    Result += PushPopRPN(Stack, Expression(I))
                    Continue For
                Case " "
                    If Value = "-" Then
                        Result += PushPopRPN(Stack, Value)
                        Value = ""
                    End If
                    Continue For
                Case Else
                    Value += Expression(I)
            End Select

            ' Letters collect in Value until they spell a known function name. That name is then
            ' pushed like an operator, so the operand that follows is emitted before it.
            Select Case Value.ToUpper
                Case "_ABS", "_CEILING", "_FLOOR", "_CINT", "_INT", "_VAL", "_CBOOL", "_TRUNK2", "_TRUNK3", "_TRUNK4",
                    "_SIN", "_COS", "_TAN", "_ASIN", "_ACOS", "_ATAN", ".INT", ".VAL"
                    Result += " "
                    Result += PushPopRPN(Stack, Value)
                    Value = ""
            End Select
        Next

        If Value <> "" Then Result += Value & " "

        ' Anything left on the operator stack is emitted from the top down, which puts the most
        ' recently pushed operator first.
        For I = Stack.Count To 1 Step -1
            Result += " "
            Result &= Stack(I)
        Next

        Return Result
    End Function

    ''' <summary>
    ''' Pushes Token onto the Collection's 1-based stack, or first pops the operators it must follow
    ''' and returns them as postfix text. When the top has the same or higher rank, it is popped and
    ''' the check recurses against the new top. An incoming ")" loops, popping until it finds "(",
    ''' which is discarded and not emitted.
    ''' </summary>
    Private Shared Function PushPopRPN(Stack As Collection, Token As String) As String
        Dim Value As String = ""

        If Stack.Count = 0 Then
            Stack.Add(Token)
        Else
            Do
                ' Function names rank with "*", "/" and "\". Above "+" or "-", only "+", "-" and
                ' "^" pop the top. Above a higher-ranked top, every arithmetic operator pops it.
                Select Case Stack(Stack.Count).ToString.ToUpper
                    Case "+", "-"
                        Select Case Token
                            Case "+", "-", "^"
                                Value = Stack(Stack.Count) & " "
                                Stack.Remove(Stack.Count)
                                Value &= PushPopRPN(Stack, Token)
                            Case ")"
                                Value &= Stack(Stack.Count) & " "
                                Stack.Remove(Stack.Count)
                            Case Else
                                Stack.Add(Token)
                        End Select

                    Case "*", "/", "\", "_ABS", "_CEILING", "_FLOOR", "_CINT", "_INT", "_VAL", "_CBOOL",
                        "_TRUNK2", "_TRUNK3", "_TRUNK4", "_SIN", "_COS", "_TAN", "_ASIN", "_ACOS", "_ATAN", ".ABS", ".CEILING",
                        ".FLOOR", ".CINT", ".INT", ".VAL", ".CBOOL", ".SIN", ".COS", ".TAN", ".ASIN", ".ACOS", ".ATAN"

                        Select Case Token
                            Case "+", "-", "*", "/", "\", "^"
                                Value = Stack(Stack.Count) & " "
                                Stack.Remove(Stack.Count)
                                Value &= PushPopRPN(Stack, Token)
                            Case ")"
                                Value &= Stack(Stack.Count) & " "
                                Stack.Remove(Stack.Count)
                            Case Else
                                Stack.Add(Token)
                        End Select

                    Case "^"
                        Select Case Token
                            Case "+", "-", "*", "/", "\", "^"
                                Value = Stack(Stack.Count) & " "
                                Stack.Remove(Stack.Count)
                                Value &= PushPopRPN(Stack, Token)
                            Case ")"
                                Value &= Stack(Stack.Count) & " "
                                Stack.Remove(Stack.Count)
                            Case Else
                                Stack.Add(Token)
                        End Select

                    Case "("
                        Select Case Token
                            Case ")"
                                Stack.Remove(Stack.Count)
                                Exit Do
                            Case Else
                                Stack.Add(Token)
                        End Select
                End Select
            Loop While Token = ")"
        End If

        Return Value
    End Function

    ''' <summary>
    ''' Evaluates a postfix string. Each Variables entry is a "name=value" string that is
    ''' substituted into the text before evaluation.
    ''' </summary>
    Shared Function SolveRPN(Expression As String, Optional Variables As ArrayList = Nothing) As Double
        Dim Stack As New Collection
        Dim Value As Double
        Dim I As Integer

        If Not Variables Is Nothing AndAlso Variables.Count > 0 Then
            For I = 0 To Variables.Count - 1
                ' A name at the very start of the expression is replaced once as a prefix.
                ' Elsewhere a name is replaced only where it has a space on both sides, so it
                ' cannot match part of a longer token.
                If Expression.StartsWith(Variables(I).ToString.Split("="c)(0).Trim) Then
                    Expression = Variables(I).ToString.Split("="c)(1).Trim &
                                    Expression.Substring(Variables(I).ToString.Split("="c)(0).Trim.Length)
                Else
                    Expression = Expression.Replace(" " & Variables(I).ToString.Split("="c)(0).Trim & " ",
                        " " & Variables(I).ToString.Split("="c)(1).Trim & " ")
                End If
            Next
        End If

        For Each s As String In Expression.Split(" "c)
            If s.Length > 0 Then
                Select Case s.ToUpper
                    Case "+"
                        ' Binary operators take the second item from the top as the left operand.
                        ' For example, "10 4 -" pushes 10 and then 4, and gives 10 − 4 = 6.
                        Value = Val(Stack(Stack.Count - 1)) + Val(Stack(Stack.Count))
                        Stack.Remove(Stack.Count)
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "-"
                        Value = Val(Stack(Stack.Count - 1)) - Val(Stack(Stack.Count))
                        Stack.Remove(Stack.Count)
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "*"
                        Value = Val(Stack(Stack.Count - 1)) * Val(Stack(Stack.Count))
                        Stack.Remove(Stack.Count)
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "/"
                        Value = Val(Stack(Stack.Count - 1)) / Val(Stack(Stack.Count))
                        Stack.Remove(Stack.Count)
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "\"
                        ' Integer division first rounds both operands to Long, so 7.6 \ 2 is
                        ' computed as 8 \ 2 = 4.
                        Value = CLng(Val(Stack(Stack.Count - 1))) \ CLng(Val(Stack(Stack.Count)))
                        Stack.Remove(Stack.Count)
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "^"
                        Value = Val(Stack(Stack.Count - 1)) ^ Val(Stack(Stack.Count))
                        Stack.Remove(Stack.Count)
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "_ABS", ".ABS"
                        Value = Math.Abs(Val(Stack(Stack.Count)))
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "_CEILING", ".CEILING"
                        Value = Math.Ceiling(Val(Stack(Stack.Count)))
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "_FLOOR", ".FLOOR"
                        Value = Math.Floor(Val(Stack(Stack.Count)))
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "_CINT", ".CINT"
                        Value = CInt(Val(Stack(Stack.Count)))
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "_INT", ".INT"
                        Value = Int(Val(Stack(Stack.Count)))
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "_VAL", ".VAL"
                        Value = Val(Stack(Stack.Count))
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "_CBOOL", ".BOOL"
                        Value = Math.Abs(Val(CBool(Stack(Stack.Count))))
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "_TRUNK2"
                        ' Rounds to two decimals using Math.Round's default even-rounding of
                        ' halves. The TRUNK3 and TRUNK4 cases follow with three and four decimals.
                        Value = Math.Round(Stack(Stack.Count), 2)
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "_TRUNK3"
                        Value = Math.Round(Stack(Stack.Count), 3)
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "_TRUNK4"
                        Value = Math.Round(Stack(Stack.Count), 4)
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    ' The trig cases take and return radians. Use Rad and Degree to convert.
                    Case "_SIN", ".SIN"
                        Value = Math.Sin(Stack(Stack.Count))
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "_COS", ".COS"
                        Value = Math.Cos(Stack(Stack.Count))
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "_TAN", ".TAN"
                        Value = Math.Tan(Stack(Stack.Count))
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "_ASIN", ".ASIN"
                        Value = Math.Asin(Stack(Stack.Count))
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "_ACOS", ".ACOS"
                        Value = Math.Acos(Stack(Stack.Count))
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "_ATAN", ".ATAN"
                        Value = Math.Atan(Stack(Stack.Count))
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case "_SQRT", ".SQRT"
                        Value = Math.Sqrt(Stack(Stack.Count))
                        Stack.Remove(Stack.Count)
                        Stack.Add(Value)
                    Case ""
                        Continue For
                    ' Any unrecognised token is pushed as its raw text. Val converts it only when
                    ' an operator consumes it, so a misspelled name becomes 0 at that point.
                    Case Else
                        Stack.Add(s)
                End Select
            End If
        Next

        ' A well-formed expression leaves exactly one value. Stack(1) on an empty Collection
        ' throws, and the Catch turns that into the empty-stack exception.
        Try
            If Stack.Count > 1 Then
                Throw New Exception("Stack has too many values." & vbLf & "Check Expression for possible errors.")
            Else
                SolveRPN = Stack(1)
            End If
        Catch
            Throw New Exception("Stack is empty." & vbLf & "Check Expression for possible errors.")
        End Try

        Return SolveRPN
    End Function

    ''' <summary>
    ''' Loads AssemblyName.dll from AppPath as a byte array and creates the first exported type
    ''' whose simple Name equals TypeName. The namespace is ignored, and the type is built with its
    ''' parameterless constructor. Returns Nothing when no type matches.
    ''' </summary>
    Shared Function LoadObject(AssemblyName As String, TypeName As String) As Object
        Dim Reader As FileStream
        Dim Stream As New MemoryStream
        Dim types() As Type
        Dim ExportedType As Type
        Dim O As Object

        Reader = New FileStream(AppPath & AssemblyName & ".dll", FileMode.Open, FileAccess.Read)

        Dim Bytecount As Integer
        Dim Buffer(1024) As Byte

        ' The whole file is copied into memory first, so Assembly.Load works from bytes rather
        ' than from the path.
        Do
            Bytecount = 0
            Bytecount = Reader.Read(Buffer, 0, 1024)
            Stream.Write(Buffer, 0, Bytecount)
        Loop Until Bytecount <= 0

        types = [Assembly].Load(Stream.ToArray).GetExportedTypes

        For Each ExportedType In types
            If ExportedType.Name = TypeName Then
                O = Activator.CreateInstance(ExportedType)
                Reader.Close()
                Return O
            End If
        Next

        Reader.Close()
        Return Nothing
    End Function

#End Region

#Region "Cryptography"

    ''' <summary>
    ''' Writes the contents of Stream to File, DES-encrypted with a key derived by CreateKey and the
    ''' fixed IV in mVector. Decrypt must use the same Key to recover the data. Any failure is
    ''' rethrown with an "Error in Encryption" prefix.
    ''' </summary>
    Public Shared Sub Encrypt(Stream As MemoryStream, File As String, Key As String)
        Try
            Dim Buffer(4096) As Byte
            Dim BytesCopied As Long = 0
            Dim Count As Integer
            Dim EncFile As FileStream
            Dim EncStream As CryptoStream
            Dim StreamLength As Long

            EncFile = New FileStream(File, FileMode.OpenOrCreate, FileAccess.Write)
            ' OpenOrCreate does not truncate an existing file, so the length is reset to stop old
            ' trailing bytes from surviving a shorter write.
            EncFile.SetLength(0)
            ' Reading always starts from the beginning of Stream, wherever its position was left
            ' by the caller.
            Stream.Position = 0
            StreamLength = Stream.Length
            Dim DESProv As New DESCryptoServiceProvider()
            EncStream = New CryptoStream(EncFile, DESProv.CreateEncryptor(CreateKey(Key), mVector),
                                         CryptoStreamMode.Write)

            While BytesCopied < StreamLength
                Count = Stream.Read(Buffer, 0, 4096)
                EncStream.Write(Buffer, 0, Count)
                ' Count / BlockSize * BlockSize is evaluated in floating point and equals Count,
                ' so the loop ends once every source byte has been passed to the cipher.
                BytesCopied = Convert.ToInt32(BytesCopied + (Count / DESProv.BlockSize * DESProv.BlockSize))
            End While

            ' FlushFinalBlock writes the padded last block. Without it the file would be cut short
            ' and could not be decrypted.
            EncStream.FlushFinalBlock()
            EncStream.Close()
        Catch ex As Exception
            Throw New Exception("Error in Encryption: " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reverses Encrypt. The file is read in chunks and pushed through a decrypting CryptoStream
    ''' into a new MemoryStream, which is rewound and returned for the caller to read and dispose. A
    ''' wrong key or damaged file typically fails at FlushFinalBlock with a padding error, which
    ''' comes back with an "Error in Decryption" prefix.
    ''' </summary>
    Public Shared Function Decrypt(File As String, Key As String) As MemoryStream
        Try
            Dim Buffer(4096) As Byte
            Dim BytesCopied As Long = 0
            Dim Count As Integer
            Dim EncFile As FileStream
            Dim EncStream As CryptoStream
            Dim StreamLength As Long
            Dim DecStream As MemoryStream

            DecStream = New MemoryStream
            EncFile = New FileStream(File, FileMode.Open, FileAccess.Read)
            StreamLength = EncFile.Length
            Dim DESProv As New DESCryptoServiceProvider()
            EncStream = New CryptoStream(DecStream, DESProv.CreateDecryptor(CreateKey(Key), mVector),
                                         CryptoStreamMode.Write)

            While BytesCopied < StreamLength
                Count = EncFile.Read(Buffer, 0, 4096)
                EncStream.Write(Buffer, 0, Count)
                BytesCopied = Convert.ToInt32(BytesCopied + (Count / DESProv.BlockSize * DESProv.BlockSize))
            End While
            EncStream.FlushFinalBlock()
            DecStream.Position = 0
            EncFile.Close()

            Return DecStream
        Catch ex As Exception
            Throw New Exception("Error in Decryption: " + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Fixed 8-byte initialization vector shared by Encrypt and Decrypt. Changing it makes existing
    ''' files unreadable.
    ''' </summary>
    Private Shared mVector() As Byte = {&H11, &H22, &H33, &H44, &H55, &H66, &H77, &H88}

    ''' <summary>
    ''' Derives the 8-byte DES key from Key. The ASCII bytes of Key are written into a zeroed
    ''' 129-byte buffer, the whole buffer is hashed with SHA-1, and the first 8 hash bytes become
    ''' the key.
    ''' </summary>
    Private Shared Function CreateKey(ByVal Key As String) As Byte()
        Dim ReturnVal(7) As Byte
        Dim ByteStr(128) As Byte
        Dim ASCII As New ASCIIEncoding()
        Dim Cpt As New SHA1CryptoServiceProvider()
        Dim Hash() As Byte

        ' The Nothing arguments pass 0 as both the char index and the byte index. A Key longer
        ' than the 129-byte buffer makes GetBytes throw.
        ASCII.GetBytes(Key, Nothing, Key.Length, ByteStr, Nothing)
        Hash = Cpt.ComputeHash(ByteStr)

        For Cpt1 As Integer = 0 To 7
            ReturnVal(Cpt1) = Hash(Cpt1)
        Next

        Return ReturnVal
    End Function

#End Region

End Class
