' Locates the MaxIm DL main window and its Camera Control dialog through Win32 window enumeration,
' then tracks the camera status text shown in that dialog. InspectWindows collects window handles
' into a shared list through a callback and matches them by class and text. It then builds a
' CameraInfoClass from the handles it found. That class is refreshed by polling: each status
' change in the Camera 1 text opens, updates or closes an image record. Camera 2 status changes
' feed guiding lines into a cGuideInfo, whose statistics are copied into the current Camera 1
' record.
Imports System.Runtime.InteropServices
Imports System.Text

Public Class cMaxImDL
    Public winCamera1Info As New cWindowInfo
    Public winCamera2Info As New cWindowInfo
    Public winMaxImDL As New cWindowInfo
    Public winCameraControl As New cWindowInfo
    Public winCamera1Group As New cWindowInfo
    Public winCoolersGroup As New cWindowInfo
    Public winCameraControlTab As New cWindowInfo
    Public winCameraExposeEdit As New cWindowInfo
    Public winStartButton As New cWindowInfo
    Public winStopButton As New cWindowInfo
    Public winCamera1Condition As New cWindowInfo

    Public LoadComplete As Boolean = False


    Public WithEvents CameraInfo As CameraInfoClass

    Public StartTotalMin As Double = 0
    Public EndTotalMin As Double = 0

    Public Exposing As Boolean = False

    Private Declare Auto Function FindWindowEx Lib "user32.dll" (ByVal parentHandle As IntPtr, ByVal childAfter As IntPtr, ByVal lclassName As String, ByVal windowTitle As String) As IntPtr
    Private Declare Auto Function FindWindow Lib "user32.dll" (ByVal lpClassName As [String], ByVal lpWindowName As [String]) As IntPtr
    Private Declare Auto Function GetWindowText Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal lpString As StringBuilder, ByVal cch As Integer) As Integer
    Private Declare Auto Function GetWindowTextLength Lib "user32.dll" (ByVal hwnd As IntPtr) As Integer
    Private Declare Function EnumChildWindows Lib "user32" (ByVal hWnd As IntPtr, ByVal lpEnumFunc As EnumerateWindowsCallback, ByVal lParam As Integer) As Integer
    Private Declare Function EnumWindows Lib "user32" (ByVal lpEnumFunc As EnumerateWindowsCallback, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' Filled by EnumChildWindowsProc and read straight after each enumeration, so it must be
    ''' cleared before every EnumWindows or EnumChildWindows call.
    ''' </summary>
    Private Shared wHandles As New List(Of Integer)

    Private Delegate Function EnumerateWindowsCallback(ByVal hWnd As IntPtr, ByVal lParam As Integer) As Integer


    ''' <summary>
    ''' Resets every tracked handle to 0 first, so a control that is not found in this pass stays 0
    ''' rather than keeping a handle from an earlier call.
    ''' </summary>
    Public Sub InspectWindows()
        winCamera1Info.hwnd = 0
        winCamera2Info.hwnd = 0
        winMaxImDL.hwnd = 0
        winCameraControl.hwnd = 0
        winCamera1Group.hwnd = 0
        winCoolersGroup.hwnd = 0
        winCameraControlTab.hwnd = 0
        winCameraExposeEdit.hwnd = 0
        winStartButton.hwnd = 0
        winStopButton.hwnd = 0
        winCamera1Condition.hwnd = 0
        ' Marks that a progress bar has already been enumerated; the first Edit seen after it is
        ' taken as the Camera 1 condition field.
        Dim hProgressBar As Long = 0

        wHandles.Clear()
        EnumWindows(AddressOf EnumChildWindowsProc, 0)
        Dim w As cWindowInfo, h As Long
        For Each h In wHandles
            w = New cWindowInfo(h)
            ' Takes the first top-level window whose class begins with "Afx:" and whose title
            ' begins with "MaxIm DL", and stops searching there.
            If w.ClassName.StartsWith("Afx:") AndAlso w.Text.StartsWith("MaxIm DL") Then
                winMaxImDL.hwnd = h
                Exit For
            End If
        Next

        wHandles.Clear()
        ' "#32770" is the standard Win32 dialog class, so this matches only a dialog titled
        ' exactly "Camera Control"; a zero handle skips all child matching.
        h = FindWindow("#32770", "Camera Control")
        If h Then
            winCameraControl.hwnd = h
            EnumChildWindows(h, AddressOf EnumChildWindowsProc, 0)
            Dim r As Rectangle
            For Each h In wHandles
                w = New cWindowInfo(h)
                ' The Case labels match the class name and the window text joined by "::", for
                ' example "Button::Start".
                Select Case w.ClassNameAndText
                    Case "Button::Coolers"
                        winCoolersGroup.hwnd = h
                    Case "Button::Camera 1"
                        r = w.Rectangle
                        ' Only a "Camera 1" button taller than 100 pixels is accepted, so a
                        ' smaller control with the same text does not replace the group box.
                        If r.Height > 100 Then
                            winCamera1Group.hwnd = h
                        End If

                    Case "Button::Start"
                        ' Keeps the first Start button in enumeration order; later buttons with
                        ' the same text are ignored.
                        If winStartButton.hwnd = 0 Then
                            winStartButton.hwnd = h
                        End If
                    Case "Button::Stop"
                        If winStopButton.hwnd = 0 Then
                            winStopButton.hwnd = h
                        End If

                    Case Else
                        If w.ClassName = "msctls_progress32" Then
                            hProgressBar = h
                        ElseIf w.ClassName = "Edit" And hProgressBar > 0 And winCamera1Condition.hwnd = 0 Then
                            winCamera1Condition.hwnd = h
                        End If
                End Select
            Next

            ' A second pass over the same handles matches by prefix, because these controls carry
            ' variable text after the fixed part.
            For Each h In wHandles
                w = New cWindowInfo(h)
                Dim cnt As String = w.ClassNameAndText
                If cnt.StartsWith("Edit::Camera 1 Information") Then
                    winCamera1Info.hwnd = w.hwnd
                ElseIf cnt.StartsWith("Edit::Camera 2 Information") Then
                    winCamera2Info.hwnd = w.hwnd
                ElseIf cnt.StartsWith("SysTabControl32::") Then
                    winCameraControlTab.hwnd = w.hwnd
                ElseIf cnt.StartsWith("Edit::") And cnt.EndsWith(" sec.") Then
                    winCameraExposeEdit.hwnd = w.hwnd
                End If
            Next
        End If

        ' A new CameraInfoClass is created on every call, so the image list and status history
        ' start over each time windows are inspected.
        CameraInfo = New CameraInfoClass(winCamera1Info, winCamera2Info, winCamera1Condition)
    End Sub

    Private Shared Function EnumChildWindowsProc(ByVal hWnd As Integer, ByVal lParam As Integer) As Integer
        On Error Resume Next
        wHandles.Add(hWnd)
        Return 1 ' コールバックを継続
    End Function

    ''' <summary>
    ''' Waits while keeping the UI responsive. A value of 1.5 seconds becomes 1500 milliseconds, and
    ''' DoEvents runs repeatedly until that time has passed.
    ''' </summary>
    Private Sub wait(ByVal sec As Single)
        Dim sTime As DateTime = Now + New TimeSpan(0, 0, 0, 0, sec * 1000)
        Do While sTime > Now
            Application.DoEvents()
        Loop
    End Sub


End Class

''' <summary>
''' Turns changes in the Camera 1 and Camera 2 information texts into exposure records and events.
''' RefreshInfo must be called periodically, because nothing here watches the windows.
''' </summary>
Public Class CameraInfoClass
    Private winCamera1Info As New cWindowInfo
    Private winCamera2Info As New cWindowInfo
    Private winCamera1Condition As New cWindowInfo

    ''' <summary>
    ''' Holds completed exposures in the order they ended; each record is added once, when Camera 1
    ''' leaves the Exposing status.
    ''' </summary>
    Public ImageList As New List(Of cImageFileData)

    Public WithEvents GuideInfo As New cGuideInfo

    Public Camera1InfoText As String
    Public Camera2InfoText As String
    Public ImageData As New cImageFileData

    Public Event Camera1InfoChanged(ByRef sender As Object)
    Public Event Camera2InfoChanged(ByRef sender As Object)

    Public Event GuideDataAppended(ByRef sender As Object, ByRef text As String, dx As Single, dy As Single)
    Public Event Camera1ListUpdated(ByRef sender As Object)

    Public Event Camera1StartExpose(ByRef sender As Object, imagename As String)
    Public Event Camera1EndExpose(ByRef sender As Object)

    Public Sub New(Camera1Info As cWindowInfo, Camera2info As cWindowInfo, camera1Condition As cWindowInfo)
        winCamera1Info = Camera1Info
        winCamera2Info = Camera2info
        winCamera1Condition = camera1Condition
    End Sub

    Public Sub RefreshInfo()
        RefreshCamera1()
        RefreshCamera2()
    End Sub

    Public ReadOnly Property Camera1Condition As String
        Get
            Return winCamera1Condition.Text
        End Get
    End Property

    Private prevCamera1Status As String = ""
    Public Camera1Status As String = ""

    Private Sub RefreshCamera1()

        Try

            Dim txt As String = winCamera1Info.Text
            μ.Log("Camera1 refresh : " & txt.Substring(0, μ.BuffLen(txt, 30)))

            ' Unchanged text, or text without the expected header, ends the call early; the
            ' Finally block still runs and copies Camera1Status into prevCamera1Status.
            If txt = Camera1InfoText Then
                Exit Sub
            End If
            If Not txt.StartsWith("Camera 1 Information") Then
                Exit Sub
            End If
            Camera1InfoText = txt

            Dim lines() As String = winCamera1Info.Lines
            ' A status line that contains "sec" is appended to the status, so the status changes
            ' as the seconds change. Each change refreshes the running record below. Text with
            ' fewer than three lines has no seconds line to append.
            Camera1Status = lines(1)
            If lines.Length > 2 AndAlso lines(2).Contains("sec") Then
                Camera1Status &= lines(2)
            End If

            If prevCamera1Status = Camera1Status Then
                Exit Sub
            End If

            μ.Log("Camera1Status : " & Camera1Status)

            ' Example: the previous status "Idle" followed by "Exposing Light 12 sec" opens a new
            ' record. A change from "... 12 sec" to "... 11 sec" only updates the existing record
            ' below.
            If Camera1Status.StartsWith("Exposing") Then
                'Exposing
                If Not prevCamera1Status.StartsWith("Exposing") Or ImageData Is Nothing Then
                    ImageData = New cImageFileData
                    With ImageData
                        .ExposeStartTime = DateTime.Now
                        .FileName = winCamera1Info.Filename
                        .OriginalFileName = .FileName
                        .FilterName = winCamera1Info.FilterColor
                        .ExposeMax = winCamera1Info.ExposeMax
                        .SensorTemp = winCamera1Info.SensorTemp
                        ' Dark frames use no filter, so the filter name read from the window is
                        ' cleared.
                        If Camera1InfoText.Contains("Exposing Dark") Then
                            .FilterName = ""
                        End If
                        RaiseEvent Camera1StartExpose(Me, .FileName)
                    End With
                End If
                With ImageData
                    .ExposeEndTime = DateTime.Now
                    .ExposeTime = winCamera1Info.ExposeTime
                    .SensorTemp = winCamera1Info.SensorTemp
                    ' The guide statistics are recomputed over the span from the exposure start to
                    ' now, so they grow with the exposure until it ends.
                    .LostRatio = GuideInfo.LostRatio(.ExposeStartTime, .ExposeEndTime, .ExposeMax)
                    .X_RMS = GuideInfo.XRMS(.ExposeStartTime, .ExposeEndTime)
                    .Y_RMS = GuideInfo.YRMS(.ExposeStartTime, .ExposeEndTime)
                    .MaxError = GuideInfo.MaxError(.ExposeStartTime, .ExposeEndTime)
                    RaiseEvent Camera1InfoChanged(Me)
                End With
            Else
                If prevCamera1Status.StartsWith("Exposing") Then
                    RaiseEvent Camera1EndExpose(Me)
                End If
                ' A DateTime compared with Nothing is compared with DateTime.MinValue, so only a
                ' record whose start time was set is added to the list.
                If ImageData Is Nothing = False AndAlso ImageData.ExposeStartTime > Nothing Then
                    ImageList.Add(ImageData)
                    ImageData = Nothing
                    RaiseEvent Camera1ListUpdated(Me)
                End If
                Exit Sub
            End If


        Catch ex As Exception

        Finally
            ' Runs on every exit path, including the early Exit Sub lines and swallowed
            ' exceptions, so the next call compares against the latest status.
            prevCamera1Status = Camera1Status
        End Try
    End Sub

    Private prevCamera2Status As String = ""
    Public Camera2Status As String = ""

    Private Sub RefreshCamera2()

        Try

            Dim txt As String = winCamera2Info.Text

            If txt = Camera2InfoText Then
                Exit Sub
            End If
            If Not txt.StartsWith("Camera 2 Information") Then
                Exit Sub
            End If
            Camera2InfoText = txt

            Dim lines() As String = winCamera2Info.Lines
            ' Unlike Camera 1, only the second line is used as the status, so a change in the
            ' seconds text alone does not count as a status change here.
            Camera2Status = lines(1)

            If prevCamera2Status = Camera2Status Then
                Exit Sub
            End If

            If Camera2Status.StartsWith("Exposing") Then
                ' Runs only at the change into Exposing. It scans from the last line upward and
                ' adds just the most recent guiding line, one containing "Star faded" or "X Err:",
                ' to GuideInfo.
                If Not prevCamera2Status.StartsWith("Exposing") Then
                    For I = lines.Count - 1 To 0 Step -1
                        If lines(I).Contains("Star faded") Or lines(I).Contains("X Err:") Then
                            GuideInfo.Add(lines(I))
                            Exit For
                        End If
                    Next
                End If
            End If


        Catch ex As Exception

        Finally
            prevCamera2Status = Camera2Status
        End Try

    End Sub

    ''' <summary>
    ''' Passes guide data on to listeners, turning the starfaded flag into the text "Star faded" or
    ''' an empty string.
    ''' </summary>
    Private Sub GuideInfo_DataAppended(ByRef sender As Object, dx As Single, dy As Single, starfaded As Boolean) Handles GuideInfo.DataAppended
        RaiseEvent GuideDataAppended(Me, IIf(starfaded, "Star faded", ""), dx, dy)
    End Sub
End Class
