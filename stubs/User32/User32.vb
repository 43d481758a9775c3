' Stands in for SendMessage of user32.dll (Windows only), for the messages JalleLor.Dortatro's
' Control.SyntaxTextBox sends to itself: WM_SETREDRAW, EM_GETSCROLLPOS, EM_SETSCROLLPOS and
' EM_LINESCROLL. Linked into JalleLor.Dortatro by a Compile item. The window is found through
' Control.FromHandle. Redraw off/on suspends and resumes the control's layout (WinForms here has no
' public redraw switch; like the Windows flag, repeated calls don't nest). The scroll messages move
' the text box's own scroll bars, which Mono's TextBoxBase keeps in its hscroll and vscroll fields,
' in pixels; EM_LINESCROLL counts one line as the font height and scrolls vertically only.
Imports System.Reflection

Friend Module User32

    Private Const WM_SETREDRAW As Integer = &HB
    Private Const EM_LINESCROLL As Integer = &HB6
    Private Const EM_GETSCROLLPOS As Integer = &H400 + 221
    Private Const EM_SETSCROLLPOS As Integer = &H400 + 222
    Private ReadOnly RedrawOff As New HashSet(Of IntPtr)

    Friend Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        Dim Target As System.Windows.Forms.Control = System.Windows.Forms.Control.FromHandle(hWnd)
        If Target Is Nothing Then Return IntPtr.Zero
        Select Case msg
            Case WM_SETREDRAW
                If wParam = IntPtr.Zero Then
                    If RedrawOff.Add(hWnd) Then Target.SuspendLayout()
                ElseIf RedrawOff.Remove(hWnd) Then
                    Target.ResumeLayout()
                End If
            Case EM_LINESCROLL
                Dim Bar As ScrollBar = ScrollBarOf(Target, "vscroll")
                If Bar Is Nothing Then Return IntPtr.Zero
                MoveTo(Bar, Bar.Value + lParam.ToInt32() * Target.Font.Height)
                Return New IntPtr(1)
        End Select
        Return IntPtr.Zero
    End Function

    Friend Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByRef lParam As Point) As Integer
        Dim Target As System.Windows.Forms.Control = System.Windows.Forms.Control.FromHandle(hWnd)
        Dim Horizontal As ScrollBar = ScrollBarOf(Target, "hscroll")
        Dim Vertical As ScrollBar = ScrollBarOf(Target, "vscroll")
        If Horizontal Is Nothing OrElse Vertical Is Nothing Then Return 0
        Select Case msg
            Case EM_GETSCROLLPOS
                lParam = New Point(Horizontal.Value, Vertical.Value)
            Case EM_SETSCROLLPOS
                MoveTo(Horizontal, lParam.X)
                MoveTo(Vertical, lParam.Y)
            Case Else
                Return 0
        End Select
        Return 1
    End Function

    Private Function ScrollBarOf(ByVal Target As System.Windows.Forms.Control, ByVal Name As String) As ScrollBar
        If Not TypeOf Target Is TextBoxBase Then Return Nothing
        Dim Field As FieldInfo = GetType(TextBoxBase).GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic)
        If Field Is Nothing Then Return Nothing
        Return TryCast(Field.GetValue(Target), ScrollBar)
    End Function

    ' A scroll bar's value stops where its last page begins, as a window's scroll position does.
    Private Sub MoveTo(ByVal Bar As ScrollBar, ByVal Value As Integer)
        Bar.Value = Math.Max(Bar.Minimum, Math.Min(Value, Math.Max(Bar.Minimum, Bar.Maximum - Bar.LargeChange + 1)))
    End Sub

End Module
