Imports System.Runtime.InteropServices
Imports System.Text
''' <summary>
''' A window of another program, reached by its handle through user32. A handle of 0 is no window:
''' its texts are empty and Click/SetFocusWindow do nothing.
''' </summary>
Public Class cWindowInfo
    Public hwnd As Long = 0

    Private Const WM_GETTEXT As Integer = &HD
    Private Const WM_GETTEXTLENGTH As Integer = &HE
    Private Const BM_CLICK As Integer = &HF5

    <StructLayout(LayoutKind.Sequential)>
    Private Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    Private Declare Auto Function GetClassName Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal lpClassName As StringBuilder, ByVal nMaxCount As Integer) As Integer
    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As StringBuilder) As IntPtr
    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    Private Declare Function GetWindowRect Lib "user32.dll" (ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    Private Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean

    Public Sub New()
    End Sub
    Public Sub New(hwnd As Long)
        Me.hwnd = hwnd
    End Sub

    Private ReadOnly Property Handle As IntPtr
        Get
            Return New IntPtr(hwnd)
        End Get
    End Property

    Public ReadOnly Property ClassName As String
        Get
            If hwnd = 0 Then Return ""
            Dim sb As New StringBuilder(256)
            GetClassName(Handle, sb, sb.Capacity)
            Return sb.ToString()
        End Get
    End Property

    ''' <summary>WM_GETTEXT, which also reads the current text of another program's Edit control.</summary>
    Public ReadOnly Property Text As String
        Get
            If hwnd = 0 Then Return ""
            Dim len As Integer = SendMessage(Handle, WM_GETTEXTLENGTH, IntPtr.Zero, IntPtr.Zero).ToInt32()
            If len <= 0 Then Return ""
            Dim sb As New StringBuilder(len + 1)
            SendMessage(Handle, WM_GETTEXT, New IntPtr(sb.Capacity), sb)
            Return sb.ToString()
        End Get
    End Property

    Public ReadOnly Property ClassNameAndText As String
        Get
            Return ClassName & "::" & Text
        End Get
    End Property

    Public ReadOnly Property Lines As String()
        Get
            Dim t As String = Text
            If t = "" Then Return New String() {}
            Return t.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ControlChars.Lf)
        End Get
    End Property

    Public ReadOnly Property Rectangle As Rectangle
        Get
            Dim r As New RECT
            If hwnd = 0 OrElse Not GetWindowRect(Handle, r) Then Return Rectangle.Empty
            Return Rectangle.FromLTRB(r.Left, r.Top, r.Right, r.Bottom)
        End Get
    End Property

    Public Sub Click()
        If hwnd = 0 Then Return
        SendMessage(Handle, BM_CLICK, IntPtr.Zero, IntPtr.Zero)
    End Sub

    Public Sub SetFocusWindow()
        If hwnd = 0 Then Return
        SetForegroundWindow(Handle)
    End Sub

    ' The camera values below are read from an information text laid out as "name: value" lines
    ' under a header and a status line, the exposure line being "<elapsed> of <total> sec".

    ''' <summary>The text after "name:" on the first line that starts with name, else "".</summary>
    Private Function Value(name As String) As String
        For Each l As String In Lines
            l = l.Trim()
            If l.StartsWith(name, StringComparison.OrdinalIgnoreCase) AndAlso l.Contains(":") Then
                Return l.Substring(l.IndexOf(":") + 1).Trim()
            End If
        Next
        Return ""
    End Function

    ''' <summary>The numbers on the first line that contains "sec".</summary>
    Private Function SecNumbers() As List(Of Double)
        Dim li As New List(Of Double)
        For Each l As String In Lines
            If l.Contains("sec") Then
                For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(l, "[0-9]+(\.[0-9]+)?")
                    li.Add(Double.Parse(m.Value, Globalization.CultureInfo.InvariantCulture))
                Next
                Exit For
            End If
        Next
        Return li
    End Function

    Public ReadOnly Property Filename As String
        Get
            Return Value("File")
        End Get
    End Property

    Public ReadOnly Property FilterColor As String
        Get
            Return Value("Filter")
        End Get
    End Property

    ''' <summary>Seconds elapsed: the first number of the "sec" line.</summary>
    Public ReadOnly Property ExposeTime As Integer
        Get
            Dim li As List(Of Double) = SecNumbers()
            Return If(li.Count > 0, CInt(Math.Floor(li(0))), 0)
        End Get
    End Property

    ''' <summary>Total seconds: the last number of the "sec" line.</summary>
    Public ReadOnly Property ExposeMax As Integer
        Get
            Dim li As List(Of Double) = SecNumbers()
            Return If(li.Count > 0, CInt(Math.Round(li(li.Count - 1))), 0)
        End Get
    End Property

    Public ReadOnly Property SensorTemp As Single
        Get
            Dim m = System.Text.RegularExpressions.Regex.Match(Value("Temp"), "^[-+]?[0-9]+(\.[0-9]+)?")
            Return If(m.Success, Single.Parse(m.Value, Globalization.CultureInfo.InvariantCulture), 0)
        End Get
    End Property
End Class

''' <summary>Small helpers cMaxImDL uses.</summary>
Public Module μ
    ''' <summary>Debug trace, into the debug log file.</summary>
    Public Sub Log(text As String)
        DebugWriteLine(text)
    End Sub

    ''' <summary>The length to cut text to: n, at most the text's own length.</summary>
    Public Function BuffLen(text As String, n As Integer) As Integer
        If text Is Nothing Then Return 0
        Return Math.Max(0, Math.Min(text.Length, n))
    End Function
End Module
