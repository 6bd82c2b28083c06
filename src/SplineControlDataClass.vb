''' <summary>
''' Holds the anchor points of one editable curve and the spline fitted through them, and tells
''' listeners when anchors move or the list changes. Every edit (move, insert, remove or replacing
''' the list) rebuilds the spline with RefreshSpline before raising its events, so a handler that
''' reads SplineValue sees the new curve. An anchor whose X breaks the left-to-right order is marked
''' in InvalidAnchorIndex and left out of the fit until it is moved back or removed. SplineValue
''' extends the curve linearly outside the first and last anchors and can blend it by ApplyPercent.
''' Clone copies the current anchors into a new object.
''' </summary>
Public Class SplineControlDataClass
	Public DataName As String
	Public LineColor As Color
	Public Diagonal As Boolean = True
	Private mAnchorList As List(Of PointF)
	Private mXMin As Double = 0
	Private mXMax As Double = 65535
	Private mYMin As Double = 0
	Private mYMax As Double = 65535
	''' <summary>
	''' The first two anchors at construction, kept so IsInitialState can tell whether the curve is
	''' still at its starting line.
	''' </summary>
	Private mInitialAnchorList As New List(Of PointF)
	Private mSpline As SplineClass
	Public HIndicatorType As eIndicatorType = eIndicatorType.Brightness
	Public VIndicatorType As eIndicatorType = eIndicatorType.Brightness

	'---------------------------------------------------------
	' イベント
	'---------------------------------------------------------
	Public Event AnchorListChanged(sender As Object, anchorList As List(Of PointF))
	''' <summary>
	''' Raised with the index and new location of the anchor that moved, was inserted, or now sits
	''' at a removed anchor's position.
	''' </summary>
	Public Event AnchorChanged(sender As Object, anchorIndex As Integer, anchorLocation As PointF)

	Public Sub New(dataName As String, lineColor As Color, diagonal As Boolean, xmin As Double, xmax As Double, ymin As Double, ymax As Double, HIndicatorType As eIndicatorType, VIndicatorType As eIndicatorType)
		Me.DataName = dataName
		Me.LineColor = lineColor
		Me.Diagonal = diagonal
		Me.XMin = xmin
		Me.XMax = xmax
		Me.YMin = ymin
		Me.YMax = ymax
		mAnchorList = New List(Of PointF)
		' A diagonal curve starts as the line from (xmin, ymin) to (xmax, ymax). Otherwise it
		' starts flat at mid height, for example at Y 32767.5 for the range 0 to 65535.
		If diagonal Then
			mAnchorList.Add(New PointF(CSng(xmin), CSng(ymin)))
			mAnchorList.Add(New PointF(CSng(xmax), CSng(ymax)))
		Else
			mAnchorList.Add(New PointF(CSng(xmin), CSng((ymin + ymax) / 2)))
			mAnchorList.Add(New PointF(CSng(xmax), CSng((ymin + ymax) / 2)))
		End If
		For i As Integer = 0 To 1
			mInitialAnchorList.Add(New PointF(AnchorList(i).X, AnchorList(i).Y))
		Next
		RaiseEvent AnchorListChanged(Me, mAnchorList)
		Me.HIndicatorType = HIndicatorType
		Me.VIndicatorType = VIndicatorType
	End Sub

	''' <summary>
	''' The points are copied into a new list, and the first two become the initial state, so the
	''' given list must hold at least two points. The spline is not built here, which is why Clone
	''' calls RefreshSpline.
	''' </summary>
	Public Sub New(dataName As String, lineColor As Color, diagonal As Boolean, xmin As Double, xmax As Double, ymin As Double, ymax As Double, HIndicatorType As eIndicatorType, VIndicatorType As eIndicatorType, initialAnchorPointList As List(Of PointF))
		Me.DataName = dataName
		Me.LineColor = lineColor
		Me.Diagonal = diagonal
		Me.XMin = xmin
		Me.XMax = xmax
		Me.YMin = ymin
		Me.YMax = ymax
		mAnchorList = New List(Of PointF)
		For i As Integer = 0 To initialAnchorPointList.Count - 1
			mAnchorList.Add(initialAnchorPointList(i))
		Next
		For i As Integer = 0 To 1
			mInitialAnchorList.Add(New PointF(AnchorList(i).X, AnchorList(i).Y))
		Next
		RaiseEvent AnchorListChanged(Me, mAnchorList)
		Me.HIndicatorType = HIndicatorType
		Me.VIndicatorType = VIndicatorType
	End Sub

	Public Function IsInitialState() As Boolean
		' The curve is in its initial state only with exactly two anchors that both equal the ones
		' recorded at construction.
		If AnchorList.Count <> 2 Then
			Return False
		End If
		If AnchorList(0).X = mInitialAnchorList(0).X And AnchorList(0).Y = mInitialAnchorList(0).Y Then
			If AnchorList(1).X = mInitialAnchorList(1).X And AnchorList(1).Y = mInitialAnchorList(1).Y Then
				Return True
			End If
		End If
		Return False
	End Function

	Public Function Clone() As SplineControlDataClass
		Dim ret As New SplineControlDataClass(DataName, LineColor, Diagonal, XMin, XMax, YMin, YMax, Me.HIndicatorType, Me.VIndicatorType, mAnchorList)
		' The constructor fills the anchors but builds no spline, so it is built here before the
		' clone is returned.
		ret.RefreshSpline()
		Return ret
	End Function

	Public Property XMin As Double
		Get
			Return mXMin
		End Get
		Set(value As Double)
			mXMin = value
		End Set
	End Property

	Public Property XMax As Double
		Get
			Return mXMax
		End Get
		Set(value As Double)
			mXMax = value
		End Set
	End Property

	Public Property YMin As Double
		Get
			Return mYMin
		End Get
		Set(value As Double)
			mYMin = value
		End Set
	End Property

	Public Property YMax As Double
		Get
			Return mYMax
		End Get
		Set(value As Double)
			mYMax = value
		End Set
	End Property

	Public Property AnchorList As List(Of PointF)
		Get
			If (mAnchorList Is Nothing) Then
				mAnchorList = New List(Of PointF)
				If Diagonal Then
					mAnchorList.Add(New PointF(CSng(mXMin), CSng(mYMin)))
					mAnchorList.Add(New PointF(CSng(mXMax), CSng(mYMax)))
				Else
					mAnchorList.Add(New PointF(CSng(mXMin), CSng((mYMin + mYMax) / 2)))
					mAnchorList.Add(New PointF(CSng(mXMax), CSng((mYMin + mYMax) / 2)))
				End If
				RefreshSpline()
			End If
			Return mAnchorList
		End Get
		Set(value As List(Of PointF))
			' The given list is stored itself, not copied. Handlers run after the spline is
			' rebuilt.
			mAnchorList = value
			RefreshSpline()
			RaiseEvent AnchorListChanged(Me, mAnchorList)
		End Set
	End Property

	Public Sub MoveAnchor(index As Integer, pt As PointF)
		If index < AnchorList.Count Then
			AnchorList(index) = New PointF(pt.X, pt.Y)
			' Only inner anchors are order-checked, against both neighbours. With anchors at X 0,
			' 100 and 200, moving index 1 to X 250 marks it invalid, and moving it back to X 150
			' clears the mark. End anchors never change the mark.
			If 0 < index And index < AnchorList.Count - 1 Then
				If AnchorList(index - 1).X < AnchorList(index).X And AnchorList(index).X < AnchorList(index + 1).X Then
					InvalidAnchorIndex = -1
				Else
					InvalidAnchorIndex = index
				End If
			End If
			RefreshSpline()
			RaiseEvent AnchorChanged(Me, index, AnchorList(index))
		End If
	End Sub

	Public Sub MoveAnchor(index As Integer, x As Double, y As Double)
		' Clamps the point into the value range first. For example, x = 70000 becomes 65535 with
		' the default XMax.
		If x > XMax Then x = XMax
		If x < XMin Then x = XMin
		If y > YMax Then y = YMax
		If y < YMin Then y = YMin
		MoveAnchor(index, New PointF(CSng(x), CSng(y)))
	End Sub

	Public Sub InsertAnchorPoint(x As Double)
		Dim index As Integer = 0
		' If x is not strictly between two neighbouring anchors, for example when it equals an
		' existing X, no point is inserted.
		For i As Integer = 0 To AnchorList.Count - 2
			' Y is taken from the current curve, so inserting a point does not change the curve's
			' value at x. An index of 0 means nothing was found, because a point is never inserted
			' before the first anchor.
			If AnchorList(i).X < x And x < AnchorList(i + 1).X Then
				index = i + 1
				Exit For
			End If
		Next
		If index = 0 Then Exit Sub
		Dim p As New PointF(CSng(x), CSng(SplineValue(x)))
		mAnchorList.Insert(index, p)
		RefreshSpline()
		RaiseEvent AnchorListChanged(Me, mAnchorList)
		RaiseEvent AnchorChanged(Me, index, AnchorList(index))
	End Sub


	Public Function InsertAnchorPoint(p As PointF) As Integer
		Dim index As Integer = 0
		For i As Integer = 0 To AnchorList.Count - 2
			If AnchorList(i).X < p.X And p.X < AnchorList(i + 1).X Then
				index = i + 1
				Exit For
			End If
		Next
		' Returns -1 when p.X is not strictly between two neighbouring anchors. Otherwise it
		' returns the index where p was inserted.
		If index = 0 Then Return -1
		Dim pp As New PointF(p.X, p.Y)
		mAnchorList.Insert(index, pp)
		RefreshSpline()
		RaiseEvent AnchorListChanged(Me, mAnchorList)
		RaiseEvent AnchorChanged(Me, index, AnchorList(index))
		Return index
	End Function

	Public Sub RemoveAnchorPoint(index As Integer)
		mAnchorList.RemoveAt(index)
		' Keeps the invalid mark on the same anchor. For example, if anchor 3 is invalid and
		' anchor 1 is removed, the mark moves to 2. Removing the marked anchor clears it.
		If InvalidAnchorIndex = index Then
			InvalidAnchorIndex = -1
		ElseIf InvalidAnchorIndex > index Then
			InvalidAnchorIndex -= 1
		End If
		RefreshSpline()
		RaiseEvent AnchorListChanged(Me, mAnchorList)
		' No AnchorChanged is raised when the last anchor was removed, since no anchor takes its
		' place.
		If index < mAnchorList.Count Then
			RaiseEvent AnchorChanged(Me, index, Me.AnchorList(index))
		End If
	End Sub

	''' <summary>
	''' Always builds the diagonal two-point line, whatever Diagonal is set to.
	''' </summary>
	Private Sub InitAnchorList()
		mAnchorList = New List(Of PointF)
		mAnchorList.Add(New PointF(CSng(mXMin), CSng(mYMin)))
		mAnchorList.Add(New PointF(CSng(mXMax), CSng(mYMax)))
		RaiseEvent AnchorListChanged(Me, mAnchorList)
	End Sub

	Private Sub CheckInitAnchor()
		If mAnchorList Is Nothing Then
			InitAnchorList()
		End If
	End Sub

	Private Property FirstAnchor As PointF
		Get
			CheckInitAnchor()
			Return mAnchorList(0)
		End Get
		Set(value As PointF)
			CheckInitAnchor()
			mAnchorList(0) = value
			RaiseEvent AnchorChanged(Me, 0, AnchorList(0))
		End Set
	End Property

	Private Property SecondAnchor As PointF
		Get
			CheckInitAnchor()
			Return mAnchorList(1)
		End Get
		Set(value As PointF)
			CheckInitAnchor()
			mAnchorList(1) = value
			RaiseEvent AnchorChanged(Me, 1, AnchorList(1))
		End Set
	End Property

	Private Property LastAnchor As PointF
		Get
			CheckInitAnchor()
			Return mAnchorList(mAnchorList.Count - 1)
		End Get
		Set(value As PointF)
			CheckInitAnchor()
			mAnchorList(mAnchorList.Count - 1) = value
			RaiseEvent AnchorChanged(Me, mAnchorList.Count - 1, AnchorList(mAnchorList.Count - 1))
		End Set
	End Property

	''' <summary>
	''' The anchor before the last one. It needs at least two anchors.
	''' </summary>
	Public Property LastSecondAnchor As PointF
		Get
			CheckInitAnchor()
			Return mAnchorList(mAnchorList.Count - 2)
		End Get
		Set(value As PointF)
			CheckInitAnchor()
			mAnchorList(mAnchorList.Count - 2) = value
			RaiseEvent AnchorChanged(Me, mAnchorList.Count - 2, AnchorList(mAnchorList.Count - 2))
		End Set
	End Property

	Public Function Distance(anchorIndex As Integer, pt As PointF) As Double
		' An index outside the list gives Double.MaxValue, which is larger than any real distance.
		If AnchorList.Count <= anchorIndex Then Return Double.MaxValue
		If anchorIndex < 0 Then Return Double.MaxValue
		Return Math.Sqrt((AnchorList(anchorIndex).X - pt.X) * (AnchorList(anchorIndex).X - pt.X) + (AnchorList(anchorIndex).Y - pt.Y) * (AnchorList(anchorIndex).Y - pt.Y))
	End Function

	Public Sub RefreshSpline()
		If (AnchorList Is Nothing) Then
			Return
		End If
		Dim cnt As Integer = AnchorList.Count
		' Leaves out the invalid anchor. For example, with four anchors and anchor 2 invalid, the
		' arrays hold anchors 0, 1 and 3, and SplineClass receives 2.
		If InvalidAnchorIndex >= 0 Then cnt -= 1
		Dim x(cnt - 1) As Double
		Dim y(cnt - 1) As Double
		Dim n As Integer = 0
		For i As Integer = 0 To AnchorList.Count - 1
			If i = InvalidAnchorIndex Then
				'何もしない。
			Else
				x(n) = AnchorList(i).X
				y(n) = AnchorList(i).Y
				n += 1
			End If
		Next i
		mSpline = New SplineClass(cnt - 1, x, y)
	End Sub

	Public Function SplineValue(x As Double, Optional UseApplyPercent As Boolean = False) As Double
		' With fewer than two anchors there is no curve, so the value is 0.
		If AnchorList.Count < 2 Then
			Return 0
		End If
		If (mSpline Is Nothing) Then
			RefreshSpline()
		End If
		' Left of the first anchor, the curve continues along the line through the first anchor
		' and the spline point 0.01 to its right. For example, with anchor (0, 0) and spline value
		' 0.02 at 0.01, the slope is 2, so x = -5 gives -10.
		If (x < FirstAnchor.X) Then
			Dim ww As Double = FirstAnchor.X + 0.01
			Dim hh As Double = mSpline(ww)
			'mSplineはx=0.1の地点を大きく超える点がある。
			Return (hh - FirstAnchor.Y) / (ww - FirstAnchor.X) * (x - FirstAnchor.X) + FirstAnchor.Y
		End If
		' Right of the last anchor, the line runs through the spline point 0.01 to the left and
		' the last anchor.
		If x > LastAnchor.X Then
			Dim ww As Double = LastAnchor.X - 0.01
			Dim hh As Double = mSpline(ww)
			'mSplineはx=0.1の地点を大きく超える点がある。
			Return (LastAnchor.Y - hh) / (LastAnchor.X - ww) * (x - ww) + hh
		End If
		If UseApplyPercent = True Then
			If ApplyPercent = 100 Then Return mSpline(x)
			' A diagonal curve is blended toward the identity line y = x. For example, with
			' ApplyPercent 50 and a spline value of 100 at x 60, the result is (5000 + 3000) / 100
			' = 80. A flat curve is instead scaled toward 0.
			If Diagonal Then
				Return (mSpline(x) * ApplyPercent + x * (100 - ApplyPercent)) / 100
			Else
				Return mSpline(x) * ApplyPercent / 100
			End If
		Else
			Return mSpline(x)
		End If
	End Function

	''' <summary>
	''' The index of the anchor left out of the fit, or -1 when every anchor is used.
	''' </summary>
	Public InvalidAnchorIndex As Integer = -1
	''' <summary>
	''' Percentage strength of the curve, used only when SplineValue is called with UseApplyPercent.
	''' At 100 the raw spline value is returned.
	''' </summary>
	Public ApplyPercent As Integer = 100
End Class
