''' <summary>
''' Builds a surface point set from two pasted, tab-separated tables and logs the coefficients it
''' gets back. AnalizeTable parses a table into the shared fields data, colcount and rowcount, which
''' later calls overwrite. Button2_Click parses the count table first and copies its grid into
''' weight. It then parses the data table and stops if the two grid shapes differ. In each grid, row
''' 0 holds x values and column 0 holds y values. Each inner cell whose count passes a threshold
''' becomes a point for a cPlane, and the form logs its a, b and c.
''' </summary>
Public Class frmHeimenKinji
    Public Sub LogWrite(ByVal text As String)
        ' The caret moves to the end with an empty selection, so assigning SelectedText appends
        ' the text instead of replacing what is already there.
        rtfResult.SelectionStart = rtfResult.Text.Length
        rtfResult.SelectionLength = 0
        rtfResult.SelectedText = text
    End Sub

    Public Sub LogWriteln(ByVal text As String)
        Call LogWrite(text & vbCrLf)
    End Sub
    ''' <summary>
    ''' Grids are indexed as (column, row).
    ''' </summary>
    Dim data(,) As Double
    Dim weight(,) As Double
    Dim colcount As Integer
    Dim rowcount As Integer
    Public Sub AnalizeTable(tableText As String)
        Dim row() As String
        ' Converting CRLF to LF lets a single-character split work, and removing percent signs
        ' lets a cell such as "12%" parse as 12.
        row = tableText.Replace(vbCrLf, vbLf).Replace("%", "").Split(vbLf.ToCharArray)
        colcount = 0
        rowcount = 0
        For Each rowtext As String In row
            Dim col() As String
            col = rowtext.Split(vbTab.ToCharArray)
            ' The first pass finds the widest row, and only rows with exactly that many fields are
            ' counted and stored. For rows with 4, 4 and 1 fields, colcount is 4, rowcount is 2
            ' and the short row is skipped.
            If colcount < col.Count() Then colcount = col.Count()
        Next
        If colcount <> 0 Then
            For Each rowtext As String In row
                Dim col() As String
                col = rowtext.Split(vbTab.ToCharArray)
                If colcount = col.Count() Then
                    rowcount += 1
                End If
            Next
            If rowcount <> 0 Then
                Dim row_n As Integer
                ReDim data(colcount - 1, rowcount - 1)
                row_n = 0
                For Each rowtext As String In row
                    Dim col() As String
                    col = rowtext.Split(vbTab.ToCharArray)
                    If colcount = col.Count() Then
                        Dim col_n As Integer
                        col_n = 0
                        For Each coltext As String In col
                            ' Non-numeric cells, such as header labels, are stored as 0.
                            If IsNumeric(coltext) = True Then
                                data(col_n, row_n) = Double.Parse(coltext)
                            Else
                                data(col_n, row_n) = 0
                            End If
                            col_n += 1
                        Next
                        row_n += 1
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Call AnalizeTable(rtfCountTable.Text)
        If rowcount > 0 And colcount > 0 Then
            ' The count grid is copied because the next AnalizeTable call overwrites data.
            ReDim weight(colcount - 1, rowcount - 1)
            For col_n As Integer = 0 To colcount - 1 Step 1
                For row_n As Integer = 0 To rowcount - 1 Step 1
                    weight(col_n, row_n) = data(col_n, row_n)
                Next
            Next
        End If
        Dim bkcolcount As Integer = colcount
        Dim bkrowcount As Integer = rowcount
        Call AnalizeTable(rtfDataTable.Text)
        If bkcolcount <> colcount Then
            Call LogWriteln("データテーブルとカウントテーブルの列数が違います.")
            Exit Sub
        End If
        If bkrowcount <> rowcount Then
            Call LogWriteln("データテーブルとカウントテーブルの行数が違います.")
            Exit Sub
        End If
        Dim ts As New cPlane
        ' Both loops start at 1 because row 0 and column 0 hold the axis values, not measurements.
        For row_n As Integer = 1 To rowcount - 1 Step 1
            For col_n As Integer = 1 To colcount - 1 Step 1
                Dim x As Double
                Dim y As Double
                Dim z As Double
                x = data(col_n, 0)
                y = data(0, row_n)
                z = data(col_n, row_n)
                ' CInt rounds the square root. A count of 9 gives 3 and is kept, while a count of
                ' 6 gives about 2.45, rounds to 2 and is skipped.
                If CInt(Math.Sqrt(weight(col_n, row_n))) > 2 Then
                    ts.AddPoint(New PointF3D(x, y, z))
                End If
            Next
        Next
        ' The return value is discarded.
        Call ts.GetZ(0, 0)
        Call LogWriteln("近似平面係数")
        Call LogWriteln("a = " & ts.a)
        Call LogWriteln("b = " & ts.b)
        Call LogWriteln("c = " & ts.c)
        Call LogWriteln("")
    End Sub
End Class
