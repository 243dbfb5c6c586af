Imports MitaRio.Algebra
Imports MitaRio.Geometry
Imports MitaRio.Trigonometry

Public Class VectorAndMatrixTests
    <Fact>
    Public Sub Vector2_ArithmeticIsElementwiseAndOrderSensitive()
        Assert.Equal({4.0, 6.0}, Vector2.Plus({1.0, 2.0}, {3.0, 4.0}))
        Assert.Equal({3.0, 8.0}, Vector2.Prod({1.0, 2.0}, {3.0, 4.0}))
        ' With the scalar first, each element is taken from it: 10 - 1 = 9; with the vector first,
        ' 1 - 10 = -9.
        Assert.Equal({9.0, 8.0}, Vector2.Rest(10, {1.0, 2.0}))
        Assert.Equal({-9.0, -8.0}, Vector2.Rest({1.0, 2.0}, 10))
        Assert.Equal(10.0, Vector2.Summation({1.0, 2.0, 3.0, 4.0}))
        Assert.Equal({3.0, -3.0, 0.0}, Vector2.RoundMax({2.3, -2.3, 0.5}))
    End Sub

    <Fact>
    Public Sub Vector2_OrderingCopiesOrSortsInPlace()
        Dim v() As Double = {4.0, 3.0, 2.0, 1.0}
        ' Order_MinToMax returns a sorted copy and leaves v unchanged.
        Assert.Equal({1.0, 2.0, 3.0, 4.0}, Vector2.Order_MinToMax(v))
        Assert.Equal({4.0, 3.0, 2.0, 1.0}, v)
        ' MinToMax works on v itself, so afterwards the returned array and v hold the same values.
        Assert.Equal({1.0, 3.0, 2.0, 4.0}, Vector2.MinToMax(v))
        Assert.Equal({1.0, 3.0, 2.0, 4.0}, v)
        ' An empty input throws rather than returning a value.
        Assert.Throws(Of InvalidOperationException)(Function() Vector2.MaxValue({}))
    End Sub

    <Fact>
    Public Sub Matrix2_TurnsCornersByTrueMatrixProduct()
        ' This makes 2 rows of 3 columns, every entry 1.
        Dim corners()() As Double = Matrix2.GetMatrix_m_by_n(2, 3, 1)
        Assert.Equal({1.0, 1.0, 1.0}, corners(1))
        corners(0) = {1, 0, 5}
        corners(1) = {0, 2, 5}
        ' A quarter turn counterclockwise about Z, corners as row vectors.
        Dim rotation()() As Double = {New Double() {0, 1, 0}, New Double() {-1, 0, 0}, New Double() {0, 0, 1}}
        ' The row (0,2,5) times the rotation gives x = 2·(-1) = -2, y = 0 and z = 5, and the row
        ' (1,0,5) gives (0,1,5); the columns below collect these.
        Dim turned()() As Double = Matrix2.Prod(corners, rotation)
        Assert.Equal({0.0, -2.0}, Matrix2.GetArray_Col(turned, 0))
        Assert.Equal({1.0, 0.0}, Matrix2.GetArray_Col(turned, 1))
        Assert.Equal({5.0, 5.0}, Matrix2.GetArray_Col(turned, 2))
        ' A 1×2 matrix times a 2×3 matrix gives a 1×3 result: 1·3+2·6 = 15, 1·4+2·7 = 18 and
        ' 1·5+2·8 = 21.
        Dim wide()() As Double = Matrix2.Prod({New Double() {1, 2}}, {New Double() {3, 4, 5}, New Double() {6, 7, 8}})
        Assert.Equal({15.0, 18.0, 21.0}, wide(0))
    End Sub
End Class

Public Class TrigonometryTests
    <Fact>
    Public Sub DegreesAndRadiansAgree()
        ' Each comparison is to 12 decimal places.
        Assert.Equal(0.5, Degrees.Cos(60), 12)
        Assert.Equal(1.0, Degrees.Sin(90), 12)
        Assert.Equal(90.0, Degrees.Acos(0), 12)
        Assert.Equal(Math.PI, Base.DegToRad(180.0), 12)
        Assert.Equal(180.0, Base.RadToDeg(Math.PI), 12)
        Assert.Equal(Radians.Sin(Math.PI / 6), Degrees.Sin(30), 12)
        Assert.Equal({0.0, Math.PI}, Base.DegToRad({0.0, 180.0}))
        ' 2 is outside the cosine's range, so the result is NaN rather than an exception.
        Assert.True(Double.IsNaN(Radians.Acos(2)))
    End Sub
End Class

Public Class GeometryTests
    <Fact>
    Public Sub Line_EquationsThroughTwoPoints()
        Assert.Equal(2.0, Line.Slope({0, 0}, {2, 4}))
        ' Through (1,2) with slope 3, y at x = 4 is 2 + 3·(4 - 1) = 11.
        Assert.Equal(11.0, Line.Eval_Y({1, 2}, 3, 4))
        Assert.Equal(1.0, Line.Eval_X({1, 2}, 3, 2))
        Assert.Equal(100.0, Line.Eval_Y({0, 0}, {3, 1}, 300))
        ' 99.9 = 0.333 × 300, so Slope returns 1/3 as 0.333 here, while the two-point overload
        ' reaches exactly 100.
        Assert.Equal(99.9, Line.Eval_Y({0, 0}, Line.Slope({0, 0}, {3, 1}), 300))
        Assert.Equal({1.0, 2.0}, Line.GetMiddlePoint({0, 0}, {2, 4}))
    End Sub

    <Fact>
    Public Sub PointInfo_DistancesAndMidpoint()
        Dim origin As New PointInfo(0, 0)
        Dim p As New PointInfo(3, -4)
        Assert.Equal(5.0, origin.GetDistanceTo(p))
        ' The vertical and horizontal distances are absolute, so the -4 offset gives 4.
        Assert.Equal(4.0, origin.GetVerticalDistanceTo(p))
        Assert.Equal(3.0, origin.GetHorizontalDistanceTo(p))
        Dim middle As PointInfo = origin.GetMiddlePointTo(p)
        Assert.Equal({1.5, -2.0}, middle.ToArray())
        ' Dx moves only X, from 3 to 4.
        Assert.Equal({4.0, -4.0}, p.GetPointToDxDy(Dx:=1).ToArray())
        ' 4 = √(5² - 3²) for length 5 over a distance of 3; with length 2, shorter than 3, the
        ' result is 0.
        Assert.Equal(4.0, origin.GetLinearDistance(5, New PointInfo(3, 0)))
        Assert.Equal(0.0, origin.GetLinearDistance(2, New PointInfo(3, 0)))
    End Sub
End Class

Public Class NumericTests
    <Fact>
    Public Sub NewtonRaphson_FindsRootOfCosMinusCube()
        Dim rows As New Windows.Forms.ListView()
        ' Starting from 1.0, each iteration adds a row to the list view.
        Dim root As Double = New Numeric.NewtonRaphsonClass().NewtonR(1.0, rows)
        Assert.Equal(0.865474, root, 5)
        Assert.InRange(rows.Items.Count, 2, 10)
        ' The last row's second column holds the root's ToString text.
        Assert.Equal(root.ToString, rows.Items(rows.Items.Count - 1).SubItems(1).Text)
    End Sub
End Class
