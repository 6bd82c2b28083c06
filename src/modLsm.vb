''' <summary>
''' Fits a least-squares polynomial to (x, y) points. CoefficientCalc builds the normal equations
''' for the requested degree as an augmented matrix, and Gauss solves them by row reordering,
''' forward elimination and back substitution. The returned coefficients are in ascending powers of
''' x.
''' </summary>
Module modLsm

    Public Function CoefficientCalc(ByVal p_InputElementList As List(Of InputElement), ByVal p_Dimension As Integer) As Double()

        ' The degree becomes the coefficient count n; the matrix is declared one row and column
        ' larger than used, and only rows 0 to n-1 and columns 0 to n are filled, column n being
        ' the right-hand side.
        p_Dimension += 1

        Dim A(p_Dimension, p_Dimension + 1) As Double

        For y As Integer = 0 To p_Dimension - 1
            For x As Integer = 0 To p_Dimension
                A(y, x) = 0
            Next
        Next

        For y As Integer = 0 To p_Dimension - 1
            For x As Integer = 0 To p_Dimension - 1
                For z As Integer = 0 To p_InputElementList.Count - 1
                    ' Entry (y, x) is the sum of X^(y+x); since 0^0 is 1, A(0,0) is the point
                    ' count.
                    A(y, x) += p_InputElementList(z).XElement ^ (y + x)
                Next
            Next
        Next

        For y As Integer = 0 To p_Dimension - 1
            For z As Integer = 0 To p_InputElementList.Count - 1
                ' The right-hand side of row y is the sum of X^y * Y. Example, degree 1 with
                ' points (0,1) and (1,3): the rows become [2, 1 | 4] and [1, 1 | 3].
                A(y, p_Dimension) += p_InputElementList(z).XElement ^ y * p_InputElementList(z).YElement
            Next
        Next

        Return Gauss(A, p_Dimension)

    End Function

    Private Function Gauss(ByVal p_A As Double(,), ByVal p_Dimension As Integer) As Double()

        Dim MaxY As Double
        Dim MaxRow As Integer
        Dim Temp As Double
        Dim lpdata() As Double
        Dim lpCnt As Integer

        'find maximum element for each row
        For lpCnt = 0 To p_Dimension - 1
            MaxY = 0
            MaxRow = lpCnt
            For idx As Integer = lpCnt To p_Dimension - 1
                ' Before elimination, rows are reordered column by column so the largest magnitude
                ' from row lpCnt downward sits on the diagonal.
                If MaxY < Math.Abs(p_A(idx, lpCnt)) Then
                    MaxY = Math.Abs(p_A(idx, lpCnt))
                    MaxRow = idx
                End If
            Next
            'swap line
            If MaxRow <> lpCnt Then
                Temp = 0
                For idx As Integer = 0 To p_Dimension
                    Temp = p_A(lpCnt, idx)
                    p_A(lpCnt, idx) = p_A(MaxRow, idx)
                    p_A(MaxRow, idx) = Temp
                Next
            End If
        Next

        'forward elimination
        For lpCnt = 0 To p_Dimension - 1
            Dim Val As Double
            ' Each pivot row is divided by its diagonal and subtracted from the rows below; a zero
            ' diagonal gives infinities or NaN, not an exception. In the example, row 0 becomes
            ' [1, 0.5 | 2] and row 1 becomes [0, 0.5 | 1], then [0, 1 | 2].
            Val = p_A(lpCnt, lpCnt)
            p_A(lpCnt, lpCnt) = 1

            For idx As Integer = lpCnt + 1 To p_Dimension
                p_A(lpCnt, idx) /= Val
            Next
            For y As Integer = lpCnt + 1 To p_Dimension - 1
                Temp = p_A(y, lpCnt)
                For x As Integer = lpCnt + 1 To p_Dimension
                    p_A(y, x) -= Temp * p_A(lpCnt, x)
                Next
                p_A(y, lpCnt) = 0
            Next
        Next

        ' The array has n+1 elements; the last is never written and stays 0.
        ReDim lpdata(p_Dimension)
        For lpCnt = 0 To p_Dimension - 1
            lpdata(lpCnt) = 0
        Next

        'back substitution
        For lpCnt = p_Dimension - 1 To 0 Step -1
            ' Coefficient k is the right-hand side minus the already solved higher coefficients;
            ' the example gives 2 for x and 1 for the constant, so y = 1 + 2x.
            lpdata(lpCnt) = p_A(lpCnt, p_Dimension)
            For idx As Integer = p_Dimension - 1 To lpCnt + 1 Step -1
                lpdata(lpCnt) -= p_A(lpCnt, idx) * lpdata(idx)
            Next
        Next

        Return lpdata

    End Function

    Public Class InputElement

        Private m_XElement As Double
        Private m_YElement As Double

        Public Sub New()
            m_XElement = 0
            m_YElement = 0
        End Sub

        Public Sub New(ByVal p_XElement As Double, ByVal p_YElement As Double)
            m_XElement = p_XElement
            m_YElement = p_YElement
        End Sub

        Public Property XElement() As Double
            Get
                Return Me.m_XElement
            End Get
            Set(ByVal value As Double)
                Me.m_XElement = value
            End Set
        End Property

        Public Property YElement() As Double
            Get
                Return Me.m_YElement
            End Get
            Set(ByVal value As Double)
                Me.m_YElement = value
            End Set
        End Property

    End Class

End Module
