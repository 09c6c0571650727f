' Numeric helpers the modules and windows call; their own source is not in the repository.
' Arrays come in several element types from the callers, so they are taken as Array and read
' through Num/Vec/Mat; results are written back into the caller's arrays.

Friend Module NumericArrays
    Friend Function Num(ByVal v As Object) As Double
        If v Is Nothing OrElse IsDBNull(v) Then Return 0
        Return CDbl(v)
    End Function
    Friend Function Vec(ByVal a As Array) As Double()
        Dim r(a.Length - 1) As Double
        For i As Integer = 0 To a.Length - 1
            r(i) = Num(a.GetValue(i))
        Next
        Return r
    End Function
    Friend Function Mat(ByVal a As Array) As Double(,)
        Dim r(a.GetLength(0) - 1, a.GetLength(1) - 1) As Double
        For i As Integer = 0 To a.GetLength(0) - 1
            For j As Integer = 0 To a.GetLength(1) - 1
                r(i, j) = Num(a.GetValue(i, j))
            Next
        Next
        Return r
    End Function
    Friend Sub Put(ByVal a As Array, ByVal value As Double, ByVal ParamArray index() As Integer)
        a.SetValue(Convert.ChangeType(value, a.GetType().GetElementType()), index)
    End Sub

    ''' <summary>Eigenvalues and eigenvectors (columns of vectors) of a symmetric matrix, Jacobi.</summary>
    Friend Sub SymmetricEigen(ByVal a(,) As Double, ByRef values() As Double, ByRef vectors(,) As Double)
        Dim n As Integer = a.GetLength(0)
        Dim m(n - 1, n - 1) As Double
        Array.Copy(a, m, a.Length)
        ReDim vectors(n - 1, n - 1)
        For i As Integer = 0 To n - 1 : vectors(i, i) = 1 : Next
        For sweep As Integer = 1 To 100
            Dim off As Double = 0
            For p As Integer = 0 To n - 2
                For q As Integer = p + 1 To n - 1
                    off += m(p, q) * m(p, q)
                Next
            Next
            If off < 1.0E-22 Then Exit For
            For p As Integer = 0 To n - 2
                For q As Integer = p + 1 To n - 1
                    If Math.Abs(m(p, q)) < 1.0E-300 Then Continue For
                    Dim theta As Double = (m(q, q) - m(p, p)) / (2 * m(p, q))
                    Dim t As Double = Math.Sign(theta) / (Math.Abs(theta) + Math.Sqrt(theta * theta + 1))
                    If theta = 0 Then t = 1
                    Dim c As Double = 1 / Math.Sqrt(t * t + 1), s As Double = t * c
                    For k As Integer = 0 To n - 1
                        Dim mkp As Double = m(k, p), mkq As Double = m(k, q)
                        m(k, p) = c * mkp - s * mkq : m(k, q) = s * mkp + c * mkq
                    Next
                    For k As Integer = 0 To n - 1
                        Dim mpk As Double = m(p, k), mqk As Double = m(q, k)
                        m(p, k) = c * mpk - s * mqk : m(q, k) = s * mpk + c * mqk
                    Next
                    For k As Integer = 0 To n - 1
                        Dim vkp As Double = vectors(k, p), vkq As Double = vectors(k, q)
                        vectors(k, p) = c * vkp - s * vkq : vectors(k, q) = s * vkp + c * vkq
                    Next
                Next
            Next
        Next
        ReDim values(n - 1)
        For i As Integer = 0 To n - 1 : values(i) = m(i, i) : Next
    End Sub

    ''' <summary>Euclidean distance of two rows.</summary>
    Friend Function RowDistance(ByVal x()() As Double, ByVal i As Integer, ByVal j As Integer) As Double
        Dim s As Double = 0
        For d As Integer = 0 To Math.Min(x(i).Length, x(j).Length) - 1
            s += (x(i)(d) - x(j)(d)) ^ 2
        Next
        Return Math.Sqrt(s)
    End Function
End Module

''' <summary>
''' Truncated singular value decomposition of a sparse matrix held column by column: column c
''' has its entries at ptr(c) to ptr(c + 1) - 1, with row index idx(e) and value vals(e).
''' s(a) gets the singular values, largest first, and u(a, r) the row coordinates of axis a.
''' While AppState.elp is 222 the column coordinates are also put in AppState.epu(a, c).
''' </summary>
Public NotInheritable Class Calculator
    Public Shared Sub SparseSvd(ByVal nCols As Integer, ByVal nRows As Integer, ByVal nnz As Integer, ByVal idx() As Integer, ByVal ptr() As Integer, ByVal vals() As Double, ByVal s() As Double, ByVal u(,) As Double)
        Dim k As Integer = Math.Min(u.GetLength(0), Math.Min(nRows, nCols))
        If k < 1 Then Exit Sub
        Dim rnd As New Random(1)
        Dim v(nCols - 1, k - 1) As Double, w(nRows - 1, k - 1) As Double
        For c As Integer = 0 To nCols - 1
            For a As Integer = 0 To k - 1 : v(c, a) = rnd.NextDouble() - 0.5 : Next
        Next
        Orthonormalize(v)
        ' Subspace iteration on A'A, then a Rayleigh-Ritz step to separate the axes.
        For iteration As Integer = 1 To 150
            Multiply(nCols, idx, ptr, vals, v, w, False)
            Dim z(nCols - 1, k - 1) As Double
            Multiply(nCols, idx, ptr, vals, z, w, True)
            Dim change As Double = 0
            Orthonormalize(z)
            For c As Integer = 0 To nCols - 1
                For a As Integer = 0 To k - 1
                    change = Math.Max(change, Math.Abs(Math.Abs(z(c, a)) - Math.Abs(v(c, a))))
                Next
            Next
            v = z
            If change < 0.000000001 Then Exit For
        Next
        Multiply(nCols, idx, ptr, vals, v, w, False)
        Dim h(k - 1, k - 1) As Double
        For a As Integer = 0 To k - 1
            For b As Integer = 0 To k - 1
                For r As Integer = 0 To nRows - 1 : h(a, b) += w(r, a) * w(r, b) : Next
            Next
        Next
        Dim lambda() As Double = Nothing, q(,) As Double = Nothing
        SymmetricEigen(h, lambda, q)
        Dim order() As Integer = Enumerable.Range(0, k).OrderByDescending(Function(a) lambda(a)).ToArray()
        For a As Integer = 0 To k - 1
            Dim src As Integer = order(a)
            Dim sv As Double = Math.Sqrt(Math.Max(lambda(src), 0))
            Dim col(nCols - 1) As Double, row(nRows - 1) As Double
            For c As Integer = 0 To nCols - 1
                For b As Integer = 0 To k - 1 : col(c) += v(c, b) * q(b, src) : Next
            Next
            For r As Integer = 0 To nRows - 1
                For b As Integer = 0 To k - 1 : row(r) += w(r, b) * q(b, src) : Next
                If sv > 0 Then row(r) /= sv
            Next
            ' Sign fixed so that the largest column coordinate is positive.
            Dim big As Integer = 0
            For c As Integer = 1 To nCols - 1
                If Math.Abs(col(c)) > Math.Abs(col(big)) Then big = c
            Next
            Dim sign As Double = If(col(big) < 0, -1, 1)
            If a < s.Length Then s(a) = sv
            For r As Integer = 0 To Math.Min(nRows, u.GetLength(1)) - 1 : u(a, r) = sign * row(r) : Next
            If AppState.elp = 222 Then
                For c As Integer = 0 To Math.Min(nCols, AppState.epu.GetLength(1)) - 1
                    AppState.epu(a, c) = sign * col(c)
                Next
            End If
        Next
    End Sub

    Public Shared Sub ayp(ByVal nCols As Integer, ByVal nRows As Integer, ByVal nnz As Integer, ByVal idx() As Integer, ByVal ptr() As Integer, ByVal vals() As Double, ByVal s() As Double, ByVal u(,) As Double)
        SparseSvd(nCols, nRows, nnz, idx, ptr, vals, s, u)
    End Sub

    Public Shared Sub ComputeFactors(ByVal nCols As Integer, ByVal nRows As Integer, ByVal nnz As Integer, ByVal idx() As Integer, ByVal ptr() As Integer, ByVal vals() As Double, ByVal s() As Double, ByVal u(,) As Double)
        SparseSvd(nCols, nRows, nnz, idx, ptr, vals, s, u)
    End Sub

    ''' <summary>The same decomposition for a symmetric matrix stored row by row.</summary>
    Public Shared Sub SparseEigen(ByVal nCols As Integer, ByVal nRows As Integer, ByVal nnz As Integer, ByVal idx() As Integer, ByVal ptr() As Integer, ByVal vals() As Double, ByVal s() As Double, ByVal u(,) As Double)
        SparseSvd(nCols, nRows, nnz, idx, ptr, vals, s, u)
    End Sub

    ' w = A v, or v += A'w when transposed.
    Private Shared Sub Multiply(ByVal nCols As Integer, ByVal idx() As Integer, ByVal ptr() As Integer, ByVal vals() As Double, ByVal v(,) As Double, ByVal w(,) As Double, ByVal transposed As Boolean)
        Dim k As Integer = v.GetLength(1)
        If Not transposed Then Array.Clear(w, 0, w.Length)
        For c As Integer = 0 To nCols - 1
            For e As Integer = ptr(c) To ptr(c + 1) - 1
                Dim r As Integer = idx(e)
                For a As Integer = 0 To k - 1
                    If transposed Then v(c, a) += vals(e) * w(r, a) Else w(r, a) += vals(e) * v(c, a)
                Next
            Next
        Next
    End Sub

    Private Shared Sub Orthonormalize(ByVal v(,) As Double)
        Dim n As Integer = v.GetLength(0), k As Integer = v.GetLength(1)
        For a As Integer = 0 To k - 1
            ' Twice, so that a column that is almost nothing (a rank-deficient axis) still comes
            ' out orthogonal to the others.
            For pass As Integer = 1 To 2
                For b As Integer = 0 To a - 1
                    Dim dot As Double = 0
                    For i As Integer = 0 To n - 1 : dot += v(i, a) * v(i, b) : Next
                    For i As Integer = 0 To n - 1 : v(i, a) -= dot * v(i, b) : Next
                Next
            Next
            Dim norm As Double = 0
            For i As Integer = 0 To n - 1 : norm += v(i, a) * v(i, a) : Next
            norm = Math.Sqrt(norm)
            For i As Integer = 0 To n - 1 : v(i, a) = If(norm > 1.0E-300, v(i, a) / norm, 0) : Next
        Next
    End Sub
End Class

''' <summary>Upper tail probability of the chi-square distribution.</summary>
Public NotInheritable Class Calculator2
    ''' <summary>P(X > x) for X chi-square with df degrees of freedom.</summary>
    Public Shared Function ChiSquareTail(ByVal df As Double, ByVal x As Double) As Double
        If x <= 0 Then Return 1
        Dim a As Double = df / 2, z As Double = x / 2
        Dim lg As Double = LogGamma(a)
        If z < a + 1 Then
            ' Series for the lower regularized gamma function.
            Dim term As Double = 1 / a, sum As Double = term, ap As Double = a
            For n As Integer = 1 To 500
                ap += 1 : term *= z / ap : sum += term
                If Math.Abs(term) < Math.Abs(sum) * 1.0E-15 Then Exit For
            Next
            Return 1 - sum * Math.Exp(-z + a * Math.Log(z) - lg)
        End If
        ' Continued fraction for the upper regularized gamma function.
        Dim b As Double = z + 1 - a, c As Double = 1.0E+300, d As Double = 1 / b, h As Double = d
        For i As Integer = 1 To 500
            Dim an As Double = -i * (i - a)
            b += 2
            d = an * d + b : If Math.Abs(d) < 1.0E-300 Then d = 1.0E-300
            c = b + an / c : If Math.Abs(c) < 1.0E-300 Then c = 1.0E-300
            d = 1 / d
            Dim delta As Double = d * c
            h *= delta
            If Math.Abs(delta - 1) < 1.0E-15 Then Exit For
        Next
        Return Math.Exp(-z + a * Math.Log(z) - lg) * h
    End Function

    Private Shared Function LogGamma(ByVal x As Double) As Double
        Dim coef() As Double = {76.180091729471457, -86.505320329416776, 24.014098240830911, -1.231739572450155, 0.001208650973866179, -0.000005395239384953}
        Dim y As Double = x, tmp As Double = x + 5.5
        tmp -= (x + 0.5) * Math.Log(tmp)
        Dim ser As Double = 1.0000000001900149
        For Each cf As Double In coef
            y += 1 : ser += cf / y
        Next
        Return -tmp + Math.Log(2.5066282746310007 * ser / x)
    End Function
End Class

''' <summary>
''' Agglomerative hierarchical clustering of n cases from the condensed distance vector the
''' callers build: slot 1 onward, column by column, pairs (2,1), (3,1) … (n,1), (3,2) …
''' Merges(step) holds the two cluster numbers joined and the height. BuildClusters also cuts the
''' tree into the requested number of groups (Membership, 1-based). Linkage: 1 Ward, 2 single,
''' 3 complete, 5 weighted, any other code average. Fewer than two cases set ReadMode 77.
''' </summary>
Public NotInheritable Class Clusterer
    Public Shared MergeFirst() As Integer
    Public Shared MergeSecond() As Integer
    Public Shared MergeHeight() As Double
    Public Shared Membership() As Integer

    Public Shared Sub Cluster(ByVal n As Integer, ByVal cols As Integer, ByVal method As Integer, ByVal distances As Array)
        If n < 2 Then
            AppState.ReadMode = 77
            Exit Sub
        End If
        Dim d(n, n) As Double
        Dim pos As Integer = 1
        For j As Integer = 1 To n - 1
            For i As Integer = j + 1 To n
                d(i, j) = Num(distances.GetValue(pos)) : d(j, i) = d(i, j)
                pos += 1
            Next
        Next
        Dim size(n) As Integer, active(n) As Boolean, label(n) As Integer
        For i As Integer = 1 To n : size(i) = 1 : active(i) = True : label(i) = i : Next
        ReDim MergeFirst(n - 1), MergeSecond(n - 1), MergeHeight(n - 1)
        For [step] As Integer = 1 To n - 1
            Dim a As Integer = 0, b As Integer = 0, best As Double = Double.MaxValue
            For i As Integer = 1 To n
                If Not active(i) Then Continue For
                For j As Integer = i + 1 To n
                    If active(j) AndAlso d(i, j) < best Then best = d(i, j) : a = i : b = j
                Next
            Next
            If a = 0 Then Exit For
            MergeFirst([step]) = label(a) : MergeSecond([step]) = label(b) : MergeHeight([step]) = best
            ' Lance-Williams update of the distances to the merged cluster, kept in slot a.
            For k As Integer = 1 To n
                If Not active(k) OrElse k = a OrElse k = b Then Continue For
                Dim na As Double = size(a), nb As Double = size(b), nk As Double = size(k)
                Dim dak As Double = d(a, k), dbk As Double = d(b, k), nd As Double
                Select Case method
                    Case 1 : nd = ((na + nk) * dak + (nb + nk) * dbk - nk * best) / (na + nb + nk)
                    Case 2 : nd = Math.Min(dak, dbk)
                    Case 3 : nd = Math.Max(dak, dbk)
                    Case 5 : nd = (dak + dbk) / 2
                    Case Else : nd = (na * dak + nb * dbk) / (na + nb)
                End Select
                d(a, k) = nd : d(k, a) = nd
            Next
            size(a) += size(b) : active(b) = False
            label(a) = n + [step]
        Next
    End Sub

    Public Shared Sub RunClustering(ByVal n As Integer, ByVal cols As Integer, ByVal method As Integer, ByVal distances As Array)
        Cluster(n, cols, method, distances)
    End Sub

    Public Shared Sub BuildClusters(ByVal n As Integer, ByVal cols As Integer, ByVal groups As Integer, ByVal distances As Array)
        Cluster(n, cols, 4, distances)
        If n >= 2 Then Cut(n, groups)
    End Sub

    ''' <summary>Membership of each case once the last merges are undone, leaving the given number of groups.</summary>
    Public Shared Sub Cut(ByVal n As Integer, ByVal groups As Integer)
        groups = Math.Max(1, Math.Min(groups, n))
        Dim parent(2 * n) As Integer
        For s As Integer = 1 To n - groups
            parent(MergeFirst(s)) = n + s : parent(MergeSecond(s)) = n + s
        Next
        Dim number As New Dictionary(Of Integer, Integer)
        ReDim Membership(n)
        For i As Integer = 1 To n
            Dim node As Integer = i
            While parent(node) <> 0 : node = parent(node) : End While
            If Not number.ContainsKey(node) Then number(node) = number.Count + 1
            Membership(i) = number(node)
        Next
    End Sub
End Class

''' <summary>
''' A tree of numbered nodes: leaves 1..n carry a name and a size, every other node is known by
''' its number. Links run child to parent; parent 0 marks the root. The tree is written as nested
''' name/size/children records, added to AppState.CsvBuffer and saved to the given file.
''' </summary>
Public NotInheritable Class DendrogramTree
    Private ReadOnly _leaves As Integer
    Private ReadOnly _names() As String
    Private ReadOnly _sizes() As Double
    Private ReadOnly _parent As New Dictionary(Of Integer, Integer)
    Private ReadOnly _children As New Dictionary(Of Integer, List(Of Integer))

    Public Sub New(ByVal leaves As Integer, ByVal names As Array, ByVal sizes As Array)
        _leaves = leaves
        ReDim _names(leaves), _sizes(leaves)
        For i As Integer = 0 To Math.Min(leaves, names.Length - 1)
            _names(i) = Convert.ToString(names.GetValue(i))
        Next
        For i As Integer = 0 To Math.Min(leaves, sizes.Length - 1)
            _sizes(i) = Num(sizes.GetValue(i))
        Next
    End Sub

    Public Sub Merge(ByVal child As Integer, ByVal parent As Integer)
        If child < 1 Then Throw New ArgumentOutOfRangeException(NameOf(child))
        If child = parent Then Throw New ArgumentException(NameOf(parent))
        _parent(child) = parent
        If Not _children.ContainsKey(parent) Then _children(parent) = New List(Of Integer)
        _children(parent).Add(child)
    End Sub

    Public Sub AddNode(ByVal child As Integer, ByVal parent As Integer)
        Merge(child, parent)
    End Sub

    Public Sub AddLink(ByVal child As Integer, ByVal parent As Integer)
        Merge(child, parent)
    End Sub

    Public Function ToText() As String
        Dim roots As List(Of Integer) = If(_children.ContainsKey(0), _children(0), New List(Of Integer))
        If roots.Count = 0 Then roots = _parent.Values.Where(Function(p) p <> 0 AndAlso Not _parent.ContainsKey(p)).Distinct().ToList()
        Dim sb As New System.Text.StringBuilder
        For Each r As Integer In roots
            If sb.Length > 0 Then sb.Append(","c)
            Write(r, sb)
        Next
        Return sb.ToString()
    End Function

    ' A node with children is a joined node even where its id is within the leaf count: the
    ' clustering numbers joined nodes from one past the largest index its records name (ExportForm.4).
    Private Function Size(ByVal node As Integer) As Double
        If _children.ContainsKey(node) Then Return _children(node).Sum(Function(c) Size(c))
        If node >= 1 AndAlso node <= _leaves Then Return _sizes(node)
        Return 0
    End Function

    Private Sub Write(ByVal node As Integer, ByVal sb As System.Text.StringBuilder)
        Dim name As String = If(node >= 1 AndAlso node <= _leaves AndAlso Not _children.ContainsKey(node), _names(node), String.Empty)
        sb.Append("{""name"":""").Append(Replace(Replace(name, "\", "\\"), """", "\""")).Append("""")
        sb.Append(",""size"":").Append(Size(node).ToString(Globalization.CultureInfo.InvariantCulture))
        If _children.ContainsKey(node) AndAlso node <> 0 Then
            sb.Append(",""children"":[")
            For i As Integer = 0 To _children(node).Count - 1
                If i > 0 Then sb.Append(","c)
                Write(_children(node)(i), sb)
            Next
            sb.Append("]"c)
        End If
        sb.Append("}"c)
    End Sub

    Public Sub SaveToFile(ByVal path As String)
        Dim text As String = ToText()
        AppState.CsvBuffer &= text
        System.IO.File.WriteAllText(path, text)
    End Sub

    Public Sub WriteTree(ByVal path As String)
        SaveToFile(path)
    End Sub

    Public Sub ExportCsv(ByVal path As String)
        SaveToFile(path)
    End Sub
End Class

''' <summary>
''' Iterative non-linear mapping (Sammon): points of any dimension are laid out in the given
''' number of dimensions so that their distances follow the original ones. Each Iterate moves
''' every pair along their difference by lambda times the relative distance error, with a step
''' that shrinks over maxIterations passes.
''' </summary>
Public Class AnalysisData
    Protected _output()() As Double
    Protected _distances(,) As Double
    Protected ReadOnly _maxIterations As Double
    Protected ReadOnly _dimensions As Integer
    Protected ReadOnly _lambda As Double
    Protected _iteration As Integer

    Public Sub New(ByVal maxIterations As Double, ByVal dimensions As Integer, ByVal lambda As Double)
        _maxIterations = Math.Max(1, maxIterations)
        _dimensions = Math.Max(1, dimensions)
        _lambda = If(lambda > 0, lambda, 1)
    End Sub

    Public Sub SetPoints(ByVal points()() As Double)
        Dim rnd As New Random(0)
        SetPoints(points, Function() rnd.NextDouble())
    End Sub

    Protected Sub SetPoints(ByVal points()() As Double, ByVal draw As Func(Of Double))
        Dim n As Integer = points.Length
        ReDim _distances(n - 1, n - 1)
        For i As Integer = 0 To n - 1
            For j As Integer = i + 1 To n - 1
                _distances(i, j) = RowDistance(points, i, j) : _distances(j, i) = _distances(i, j)
            Next
        Next
        ReDim _output(n - 1)
        For i As Integer = 0 To n - 1
            _output(i) = New Double(_dimensions - 1) {}
            For d As Integer = 0 To _dimensions - 1 : _output(i)(d) = draw() : Next
        Next
        _iteration = 0
    End Sub

    Public Sub Iterate()
        If _output Is Nothing Then Exit Sub
        Dim n As Integer = _output.Length
        Dim rate As Double = Math.Min(0.5, _lambda / (_lambda + _iteration * 10 / _maxIterations)) * 0.5
        For i As Integer = 0 To n - 1
            For j As Integer = i + 1 To n - 1
                Dim target As Double = _distances(i, j)
                Dim current As Double = Math.Max(RowDistance(_output, i, j), 0.000000001)
                Dim factor As Double = rate * (target - current) / current
                For d As Integer = 0 To _dimensions - 1
                    Dim move As Double = factor * (_output(i)(d) - _output(j)(d)) / 2
                    _output(i)(d) += move : _output(j)(d) -= move
                Next
            Next
        Next
        _iteration += 1
    End Sub

    Public Function GetPoints() As Double()()
        Return _output
    End Function

    Public Function cio() As Double()()
        Return GetPoints()
    End Function
    Public Sub cio(ByVal points()() As Double)
        SetPoints(points)
    End Sub
    Public Sub gki()
        Iterate()
    End Sub
    Public Function ReadSom() As Double()()
        Return GetPoints()
    End Function
    Public Sub ReadSom(ByVal points()() As Double)
        SetPoints(points)
    End Sub
    Public Sub Cycle()
        Iterate()
    End Sub
End Class

''' <summary>Sammon mapping run for a fixed number of passes; the start layout is drawn with Rnd.</summary>
Public NotInheritable Class SammonBis
    Inherits AnalysisData

    Public Sub New(ByVal data()() As Double, ByVal dimensions As Integer, ByVal iterations As Integer)
        MyBase.New(iterations, dimensions, 1)
        SetPoints(data, Function() CDbl(Rnd()))
    End Sub

    Public Sub SMapping()
        For i As Integer = 1 To CInt(_maxIterations) : Iterate() : Next
    End Sub

    Public Function Result() As Double()()
        Return GetPoints()
    End Function
End Class

''' <summary>
''' Mixture weights by maximum likelihood (EM): for each case (a run of items with counts) the
''' weights of the profiles (rows of profiles, each a distribution over the items) that best
''' explain its counts. Results are written to results(case, profile), 1-based.
''' </summary>
Public NotInheritable Class Optimizer
    Public Shared Sub Solve(ByVal profileCount As Integer, ByVal caseWeights As Array, ByVal profiles As Array, ByVal results As Array,
                            ByVal caseCount As Integer, ByVal itemCount As Integer, ByVal starts As Array, ByVal items As Array, ByVal counts As Array, ByVal totals As Array)
        Dim p(,) As Double = Mat(profiles)
        Dim st() As Double = Vec(starts), it() As Double = Vec(items), ct() As Double = Vec(counts)
        For c As Integer = 1 To caseCount
            Dim first As Integer = CInt(st(c)), last As Integer = CInt(st(c + 1)) - 1
            Dim theta(profileCount) As Double
            For k As Integer = 1 To profileCount : theta(k) = 1 / profileCount : Next
            If first < 1 OrElse last < first Then Continue For
            For iteration As Integer = 1 To 200
                Dim nxt(profileCount) As Double, total As Double = 0
                For e As Integer = first To last
                    Dim item As Integer = CInt(it(e))
                    If item < 0 OrElse item >= p.GetLength(1) Then Continue For
                    Dim mix As Double = 0
                    For k As Integer = 1 To profileCount : mix += theta(k) * p(k, item) : Next
                    If mix <= 0 Then Continue For
                    For k As Integer = 1 To profileCount
                        nxt(k) += ct(e) * theta(k) * p(k, item) / mix
                    Next
                    total += ct(e)
                Next
                If total <= 0 Then Exit For
                Dim change As Double = 0
                For k As Integer = 1 To profileCount
                    nxt(k) /= total
                    change = Math.Max(change, Math.Abs(nxt(k) - theta(k)))
                Next
                theta = nxt
                If change < 0.0000001 Then Exit For
            Next
            For k As Integer = 1 To profileCount
                If c < results.GetLength(0) AndAlso k < results.GetLength(1) Then Put(results, theta(k), c, k)
            Next
        Next
    End Sub

    Public Shared Sub Optimize(ByVal profileCount As Integer, ByVal caseWeights As Array, ByVal profiles As Array, ByVal results As Array,
                               ByVal caseCount As Integer, ByVal itemCount As Integer, ByVal starts As Array, ByVal items As Array, ByVal counts As Array, ByVal totals As Array)
        Solve(profileCount, caseWeights, profiles, results, caseCount, itemCount, starts, items, counts, totals)
    End Sub
End Class

''' <summary>
''' Document classification by repeated two-way splits (spherical 2-means on unit-length
''' document vectors): the largest class is split until the class limit is reached or no class
''' can be split. Returns the class of each document (1-based, 0 for a document without terms).
''' </summary>
Friend Module DocumentClassifier
    Friend Function Classify(ByVal docs As List(Of Dictionary(Of Integer, Double)), ByVal maxClasses As Integer) As Integer()
        Dim n As Integer = docs.Count
        Dim cls(n - 1) As Integer
        For Each d As Dictionary(Of Integer, Double) In docs
            Dim norm As Double = Math.Sqrt(d.Values.Sum(Function(x) x * x))
            If norm > 0 Then
                For Each key As Integer In d.Keys.ToList() : d(key) /= norm : Next
            End If
        Next
        Dim count As Integer = 0
        For i As Integer = 0 To n - 1
            If docs(i).Count > 0 Then cls(i) = 1 : count = 1
        Next
        Dim blocked As New HashSet(Of Integer)
        While count > 0 AndAlso count < maxClasses
            Dim target As Integer = Enumerable.Range(1, count).Where(Function(c) Not blocked.Contains(c)).
                OrderByDescending(Function(c) cls.Count(Function(x) x = c)).FirstOrDefault()
            If target = 0 Then Exit While
            Dim members As List(Of Integer) = Enumerable.Range(0, n).Where(Function(i) cls(i) = target).ToList()
            If members.Count < 2 Then blocked.Add(target) : Continue While
            ' Seeds: the member farthest from the first, then the member farthest from that one.
            Dim a As Integer = members.OrderBy(Function(i) Dot(docs(i), docs(members(0)))).First()
            Dim b As Integer = members.OrderBy(Function(i) Dot(docs(i), docs(a))).First()
            Dim ca As Dictionary(Of Integer, Double) = New Dictionary(Of Integer, Double)(docs(a))
            Dim cb As Dictionary(Of Integer, Double) = New Dictionary(Of Integer, Double)(docs(b))
            Dim side As New Dictionary(Of Integer, Boolean)
            For iteration As Integer = 1 To 20
                Dim moved As Boolean = False
                For Each i As Integer In members
                    Dim toB As Boolean = Dot(docs(i), cb) > Dot(docs(i), ca)
                    If Not side.ContainsKey(i) OrElse side(i) <> toB Then moved = True
                    side(i) = toB
                Next
                ca = Centroid(docs, members.Where(Function(i) Not side(i)))
                cb = Centroid(docs, members.Where(Function(i) side(i)))
                If Not moved Then Exit For
            Next
            Dim second As List(Of Integer) = members.Where(Function(i) side(i)).ToList()
            If second.Count = 0 OrElse second.Count = members.Count Then blocked.Add(target) : Continue While
            count += 1
            For Each i As Integer In second : cls(i) = count : Next
        End While
        Return cls
    End Function

    Friend Function Dot(ByVal x As Dictionary(Of Integer, Double), ByVal y As Dictionary(Of Integer, Double)) As Double
        Dim s As Double = 0
        For Each kv As KeyValuePair(Of Integer, Double) In x
            Dim v As Double
            If y.TryGetValue(kv.Key, v) Then s += kv.Value * v
        Next
        Return s
    End Function

    Friend Function Centroid(ByVal docs As List(Of Dictionary(Of Integer, Double)), ByVal members As IEnumerable(Of Integer)) As Dictionary(Of Integer, Double)
        Dim c As New Dictionary(Of Integer, Double)
        For Each i As Integer In members
            For Each kv As KeyValuePair(Of Integer, Double) In docs(i)
                Dim v As Double
                c.TryGetValue(kv.Key, v)
                c(kv.Key) = v + kv.Value
            Next
        Next
        Dim norm As Double = Math.Sqrt(c.Values.Sum(Function(x) x * x))
        If norm > 0 Then
            For Each key As Integer In c.Keys.ToList() : c(key) /= norm : Next
        End If
        Return c
    End Function
End Module

''' <summary>
''' Classes the documents of a term-by-document table held term by term (0-based blocks
''' rowStart(t) to rowStart(t + 1) - 1, document docIndex(e), weight weights(e)) into at most
''' maxGroups classes. assignments(document + 1) gets the class, AppState.ClusterResult the
''' number of classes; pairCounts(g, g) the class sizes and pairCounts(g, h) the terms two classes
''' share, pairScores(g, h) the cosine of their centroids and centroids(g, h) its distance 1 - cosine.
''' </summary>
Public NotInheritable Class WeightCalculator
    Public Shared Sub ComputeClusters(ByVal maxGroups As Integer, ByVal assignments As Array, ByVal documentCount As Integer, ByVal termCount As Integer, ByVal entryCount As Integer,
                                      ByVal rowStart As Array, ByVal docIndex As Array, ByVal weights As Array, ByVal pairCounts As Array, ByVal pairScores As Array, ByVal centroids As Array)
        Dim docs As New List(Of Dictionary(Of Integer, Double))
        For i As Integer = 0 To documentCount - 1 : docs.Add(New Dictionary(Of Integer, Double)) : Next
        For t As Integer = 0 To termCount - 1
            For e As Integer = CInt(rowStart.GetValue(t)) To CInt(rowStart.GetValue(t + 1)) - 1
                Dim d As Integer = CInt(docIndex.GetValue(e))
                If d >= 0 AndAlso d < documentCount Then docs(d)(t) = Num(weights.GetValue(e))
            Next
        Next
        Dim cls() As Integer = Classify(docs, maxGroups)
        Dim groups As Integer = If(cls.Length = 0, 0, cls.Max())
        For i As Integer = 0 To documentCount - 1
            If i + 1 < assignments.Length Then Put(assignments, cls(i), i + 1)
        Next
        Dim cents As New List(Of Dictionary(Of Integer, Double))
        cents.Add(Nothing)
        For g As Integer = 1 To groups
            Dim gg As Integer = g
            cents.Add(Centroid(docs, Enumerable.Range(0, documentCount).Where(Function(i) cls(i) = gg)))
        Next
        For g As Integer = 1 To Math.Min(groups, pairCounts.GetLength(0) - 1)
            For h As Integer = 1 To Math.Min(groups, pairCounts.GetLength(1) - 1)
                Dim gg As Integer = g, hh As Integer = h
                Dim common As Integer = If(g = h, cls.Count(Function(x) x = gg), cents(g).Keys.Where(Function(k) cents(hh).ContainsKey(k)).Count())
                Dim cosine As Double = Dot(cents(g), cents(h))
                Put(pairCounts, common, g, h)
                Put(pairScores, cosine, g, h)
                Put(centroids, 1 - cosine, g, h)
            Next
        Next
        AppState.ClusterResult = CShort(groups)
    End Sub
End Class

''' <summary>
''' Classes the documents of a term table held term by term with 1-based blocks
''' (rowStarts(t) to rowStarts(t + 1) - 1, document docIds(e), weight weights(e)) into at most
''' lineCount classes. The class of each document is left in Classes (1-based by document).
''' </summary>
Public NotInheritable Class StatsCalculator
    Public Shared Classes() As Integer

    Public Shared Sub Calculate(ByVal lineCount As Integer, ByVal unitWeights As Array, ByVal termCount As Integer, ByVal documentCount As Integer, ByVal entryCount As Integer,
                                ByVal rowStarts As Array, ByVal docIds As Array, ByVal weights As Array, ByVal rowCounts As Array, ByVal columnCounts As Array, ByVal cumulative As Array)
        Dim docs As New List(Of Dictionary(Of Integer, Double))
        For i As Integer = 0 To documentCount - 1 : docs.Add(New Dictionary(Of Integer, Double)) : Next
        For t As Integer = 1 To termCount
            Dim first As Integer = CInt(rowStarts.GetValue(t)), last As Integer = CInt(rowStarts.GetValue(t + 1)) - 1
            If first < 1 Then Continue For
            For e As Integer = first To last
                Dim d As Integer = CInt(docIds.GetValue(e)) - 1
                If d >= 0 AndAlso d < documentCount Then docs(d)(t) = Num(weights.GetValue(e)) * Num(unitWeights.GetValue(t))
            Next
        Next
        Dim cls() As Integer = Classify(docs, lineCount)
        ReDim Classes(documentCount)
        For i As Integer = 0 To documentCount - 1 : Classes(i + 1) = cls(i) : Next
    End Sub
End Class

''' <summary>
''' Correspondence analysis of a table whose column 0 holds the labels and whose other columns
''' hold counts. The result (label, coordinates on the first two axes and, where the caller gives
''' one weight per label, that weight) is stored under tableName through AppState.SaveTable when
''' save is True.
''' </summary>
Public NotInheritable Class DataProcessor
    Public Shared Sub Process(ByVal table As DataTable, ByVal matrix As Object, ByVal labels As Object, ByVal count As Integer, ByVal weights As Object, ByVal tableName As String, ByVal save As Boolean)
        Dim rows As Integer = table.Rows.Count, cols As Integer = table.Columns.Count - 1
        Dim result As New DataTable
        result.Columns.Add(table.Columns(0).ColumnName)
        result.Columns.Add("1", GetType(Double)) : result.Columns.Add("2", GetType(Double))
        Dim withWeights As Boolean = count > 0 AndAlso TypeOf weights Is Array AndAlso CType(weights, Array).Length > rows
        If withWeights Then result.Columns.Add("3", GetType(Double))
        Dim coords(,) As Double = RowCoordinates(table, 2)
        For r As Integer = 0 To rows - 1
            Dim row As DataRow = result.NewRow()
            row(0) = table.Rows(r)(0)
            row(1) = coords(r, 0) : row(2) = coords(r, 1)
            If withWeights Then row(3) = Num(CType(weights, Array).GetValue(r + 1))
            result.Rows.Add(row)
        Next
        If save Then AppState.SaveTable(result, tableName)
    End Sub

    ''' <summary>Row principal coordinates of the table's count columns on the first axes.</summary>
    Public Shared Function RowCoordinates(ByVal table As DataTable, ByVal axes As Integer) As Double(,)
        Dim rows As Integer = table.Rows.Count, cols As Integer = table.Columns.Count - 1
        Dim n(rows - 1, Math.Max(cols, 1) - 1) As Double, total As Double = 0
        For r As Integer = 0 To rows - 1
            For c As Integer = 0 To cols - 1
                n(r, c) = Num(table.Rows(r)(c + 1)) : total += n(r, c)
            Next
        Next
        Dim result(Math.Max(rows, 1) - 1, axes - 1) As Double
        If total <= 0 OrElse cols < 1 Then Return result
        Dim rm(rows - 1) As Double, cm(cols - 1) As Double
        For r As Integer = 0 To rows - 1
            For c As Integer = 0 To cols - 1
                rm(r) += n(r, c) / total : cm(c) += n(r, c) / total
            Next
        Next
        ' Standardized residuals, column by column, decomposed by Calculator.SparseSvd.
        Dim idx As New List(Of Integer), vals As New List(Of Double), ptr(cols) As Integer
        For c As Integer = 0 To cols - 1
            ptr(c) = idx.Count
            For r As Integer = 0 To rows - 1
                If rm(r) > 0 AndAlso cm(c) > 0 Then
                    idx.Add(r) : vals.Add((n(r, c) / total - rm(r) * cm(c)) / Math.Sqrt(rm(r) * cm(c)))
                End If
            Next
        Next
        ptr(cols) = idx.Count
        Dim s(axes) As Double, u(axes - 1, rows) As Double
        Calculator.SparseSvd(cols, rows, idx.Count, idx.ToArray(), ptr, vals.ToArray(), s, u)
        For r As Integer = 0 To rows - 1
            For a As Integer = 0 To axes - 1
                If rm(r) > 0 Then result(r, a) = u(a, r) * s(a) / Math.Sqrt(rm(r))
            Next
        Next
        Return result
    End Function

    Public Shared Sub fc(ByVal table As DataTable, ByVal matrix As Object, ByVal labels As Object, ByVal count As Integer, ByVal weights As Object, ByVal tableName As String, ByVal save As Boolean)
        Process(table, matrix, labels, count, weights, tableName, save)
    End Sub
    Public Shared Sub BuildChartData(ByVal table As DataTable, ByVal matrix As Object, ByVal labels As Object, ByVal count As Integer, ByVal weights As Object, ByVal tableName As String, ByVal save As Boolean)
        Process(table, matrix, labels, count, weights, tableName, save)
    End Sub
    Public Shared Sub ComputeMatrix(ByVal table As DataTable, ByVal matrix As Object, ByVal labels As Object, ByVal count As Integer, ByVal weights As Object, ByVal tableName As String, ByVal save As Boolean)
        Process(table, matrix, labels, count, weights, tableName, save)
    End Sub
    Public Shared Sub ComputeTables(ByVal table As DataTable, ByVal matrix As Object, ByVal labels As Object, ByVal count As Integer, ByVal weights As Object, ByVal tableName As String, ByVal save As Boolean)
        Process(table, matrix, labels, count, weights, tableName, save)
    End Sub
    Public Shared Sub BuildMatrix(ByVal table As DataTable, ByVal matrix As Object, ByVal labels As Object, ByVal count As Integer, ByVal weights As Object, ByVal tableName As String, ByVal save As Boolean)
        Process(table, matrix, labels, count, weights, tableName, save)
    End Sub
End Class

''' <summary>
''' k-means on the point file the callers write (first line: point count and dimension count,
''' then one line of separated values per point). Centres go to centers(cluster, dimension), the
''' cluster of each point to Membership (both 1-based).
''' </summary>
Public NotInheritable Class DataProcessor2
    Public Shared Membership() As Integer

    Public Shared Function ReadPoints(ByVal path As String) As Double()()
        Dim sep As String = StringTable2.GetString(858397869)
        Dim lines() As String = System.IO.File.ReadAllLines(path)
        Dim pts As New List(Of Double())
        For i As Integer = 1 To lines.Length - 1
            Dim parts() As String = lines(i).Split(New String() {sep}, StringSplitOptions.RemoveEmptyEntries)
            If parts.Length > 0 Then pts.Add(parts.Select(Function(p) Val(p)).ToArray())
        Next
        Return pts.ToArray()
    End Function

    Public Shared Function KMeans(ByVal pts()() As Double, ByVal k As Integer, ByRef centres()() As Double) As Integer()
        Dim n As Integer = pts.Length
        Dim cls(n - 1) As Integer
        k = Math.Min(k, n)
        ReDim centres(k - 1)
        For c As Integer = 0 To k - 1 : centres(c) = CType(pts(c * n \ Math.Max(k, 1)).Clone(), Double()) : Next
        For iteration As Integer = 1 To 100
            Dim moved As Boolean = False
            For i As Integer = 0 To n - 1
                Dim best As Integer = 0
                For c As Integer = 1 To k - 1
                    If Dist(pts(i), centres(c)) < Dist(pts(i), centres(best)) Then best = c
                Next
                If cls(i) <> best OrElse iteration = 1 Then moved = moved Or cls(i) <> best : cls(i) = best
            Next
            For c As Integer = 0 To k - 1
                Dim cc As Integer = c
                Dim members() As Integer = Enumerable.Range(0, n).Where(Function(i) cls(i) = cc).ToArray()
                If members.Length = 0 Then Continue For
                For d As Integer = 0 To centres(c).Length - 1
                    Dim dd As Integer = d
                    centres(c)(d) = members.Average(Function(i) If(dd < pts(i).Length, pts(i)(dd), 0))
                Next
            Next
            If Not moved AndAlso iteration > 1 Then Exit For
        Next
        Return cls
    End Function

    Private Shared Function Dist(ByVal a() As Double, ByVal b() As Double) As Double
        Dim s As Double = 0
        For d As Integer = 0 To Math.Min(a.Length, b.Length) - 1 : s += (a(d) - b(d)) ^ 2 : Next
        Return s
    End Function

    Private Shared Sub Run(ByVal path As String, ByVal k As Integer, ByVal centers As Array)
        Dim pts()() As Double = ReadPoints(path)
        If pts.Length = 0 OrElse k < 1 Then Exit Sub
        Dim centres()() As Double = Nothing
        Dim cls() As Integer = KMeans(pts, k, centres)
        ReDim Membership(pts.Length)
        For i As Integer = 0 To pts.Length - 1 : Membership(i + 1) = cls(i) + 1 : Next
        For c As Integer = 0 To centres.Length - 1
            For d As Integer = 0 To centres(c).Length - 1
                If c + 1 < centers.GetLength(0) AndAlso d + 1 < centers.GetLength(1) Then Put(centers, centres(c)(d), c + 1, d + 1)
            Next
        Next
    End Sub

    Public Shared Sub ClusterPoints(ByVal k As Integer, ByVal centers As Array)
        Run(AppState.WorkFolder & StringTable2.GetString(858415475), k, centers)
    End Sub

    Public Shared Sub esempio_semplificato(ByVal k As Integer, ByVal centers As Array)
        Run(AppState.DataFolder & StringTable2.GetString(858415475), k, centers)
    End Sub

    ''' <summary>The reference profile: every mode equally likely in every row.</summary>
    Public Shared Sub BuildReferenceMatrix(ByVal rows As Integer, ByVal reference As Array)
        Dim modes As Integer = reference.GetLength(1) - 1
        For r As Integer = 1 To Math.Min(rows, reference.GetLength(0) - 1)
            For m As Integer = 1 To modes : Put(reference, 1 / modes, r, m) : Next
        Next
    End Sub
End Class

''' <summary>
''' Ward clustering of the records (rows 1..records of data, variables 1..variables):
''' membership(record, level) is the class of the record when the tree is cut into level + 1
''' classes, categories(level) the height of that cut, for levels 1 to 19; clusters the number of
''' classes chosen (DataImportModule.12 marks it and takes it as the count of active variables): the
''' one whose next merge rises most, as a ratio, above the merge that formed it.
''' </summary>
Public NotInheritable Class CategoryCalculator
    Public Shared Sub calcola_categorie(ByVal records As Integer, ByVal variables As Integer, ByVal data As Array, ByRef clusters As Integer,
                                        ByRef membership(,) As Integer, ByRef categories() As Double)
        Dim x(records - 1)() As Double
        For r As Integer = 0 To records - 1
            x(r) = New Double(variables - 1) {}
            For v As Integer = 0 To variables - 1 : x(r)(v) = Num(data.GetValue(r + 1, v + 1)) : Next
        Next
        Dim dist(records * (records - 1) \ 2) As Double, pos As Integer = 1
        For j As Integer = 0 To records - 2
            For i As Integer = j + 1 To records - 1
                dist(pos) = RowDistance(x, i, j) ^ 2 : pos += 1
            Next
        Next
        Clusterer.Cluster(records, records, 1, dist)
        Dim levels As Integer = 19
        ReDim membership(records, levels)
        ReDim categories(Math.Max(records, levels))
        For level As Integer = 1 To levels
            Dim groups As Integer = Math.Min(level + 1, records)
            Clusterer.Cut(records, groups)
            For r As Integer = 1 To records : membership(r, level) = Clusterer.Membership(r) : Next
            If records - groups >= 1 Then categories(level) = Clusterer.MergeHeight(records - groups + 1)
        Next
        clusters = 2
        For groups As Integer = 3 To levels
            If categories(groups) > 0 AndAlso categories(groups - 1) * categories(clusters) > categories(clusters - 1) * categories(groups) Then clusters = groups
        Next
    End Sub
End Class

''' <summary>Cosine similarity of the two matrix columns named by each pair (1-based), kept in PairScores.</summary>
Public NotInheritable Class Analyzer
    Public Shared PairScores() As Double

    Public Shared Sub ey(ByVal columnCount As Integer, ByVal rowCount As Integer, ByVal unitCount As Integer, ByVal columnLabels As Object, ByVal rowLabels As Object, ByVal matrix As Array,
                         ByVal terms As Object, ByVal termCount As Integer, ByVal pairIds As Array, ByVal pairFirst As Array, ByVal pairSecond As Array, ByVal pairCount As Integer)
        Dim m(,) As Double = Mat(matrix)
        ReDim PairScores(pairCount)
        For k As Integer = 1 To pairCount
            Dim a As Integer = CInt(Num(pairFirst.GetValue(k))), b As Integer = CInt(Num(pairSecond.GetValue(k)))
            If a < 0 OrElse b < 0 OrElse a >= m.GetLength(1) OrElse b >= m.GetLength(1) Then Continue For
            Dim dot As Double = 0, na As Double = 0, nb As Double = 0
            For r As Integer = 0 To m.GetLength(0) - 1
                dot += m(r, a) * m(r, b) : na += m(r, a) ^ 2 : nb += m(r, b) ^ 2
            Next
            If na > 0 AndAlso nb > 0 Then PairScores(k) = dot / Math.Sqrt(na * nb)
        Next
    End Sub
End Class

''' <summary>
''' Writes the column summary of a matrix (rows 1..rowCount, columns 1..columnCount): column name,
''' column total and the weight the caller computed, saved under tableName.
''' </summary>
Public NotInheritable Class ReportWriter
    Public Shared Sub WriteReport(ByVal categoryCount As Integer, ByVal categories As DataTable, ByVal rowCount As Integer, ByVal matrix As Array, ByVal columnNames As Array,
                                  ByVal columnCount As Integer, ByVal weights As Array, ByVal tableName As String)
        Dim result As New DataTable
        result.Columns.Add("0") : result.Columns.Add("1", GetType(Double)) : result.Columns.Add("2", GetType(Double))
        For c As Integer = 1 To columnCount
            Dim total As Double = 0
            For r As Integer = 1 To Math.Min(rowCount, matrix.GetLength(0) - 1)
                total += Num(matrix.GetValue(r, c))
            Next
            result.Rows.Add(Convert.ToString(columnNames.GetValue(c)), total, If(c < weights.Length, Num(weights.GetValue(c)), 0))
        Next
        AppState.SaveTable(result, tableName)
    End Sub
End Class
