''' <summary>
''' Creates a data reconciliation application: the numeric inputs and outputs of the loaded data are
''' written to a PCA data file, its principal components are shown, and the components that explain
''' the share of the variance in TextBox2 are saved under the name in TextBox1 (model1.path\name.drc).
''' </summary>
Public Class DataRec_Create_Form
    Inherits Form

    Friend TextBox1 As New TextBox
    Friend TextBox2 As New TextBox With {.Text = "95"}
    Friend WithEvents Button1 As New Button
    Friend Label3 As New Label
    Friend DataGridView1 As New DataGridView
    ''' <summary>The PCA data file written by CreatePCAPatfile.</summary>
    Public OrigPatFileName As String
    Public ErrorMessage As String
    Public PCA As DataRecPCA

    Public Sub New()
        Text = All_Labels(5702, Language)
        Size = New Size(580, 420)
        Dim top As New Panel With {.Dock = DockStyle.Top, .Height = 100}
        top.Controls.Add(New Label With {.Text = All_Labels(5703, Language), .Left = 10, .Top = 13, .Width = 190})
        top.Controls.Add(New Label With {.Text = All_Labels(5704, Language), .Left = 10, .Top = 43, .Width = 190})
        TextBox1.SetBounds(200, 10, 220, 22)
        TextBox2.SetBounds(200, 40, 60, 22)
        Button1.SetBounds(440, 8, 110, 28)
        Button1.Text = All_Labels(5705, Language)
        Label3.SetBounds(10, 74, 550, 20)
        top.Controls.AddRange(New Control() {TextBox1, TextBox2, Button1, Label3})
        DataGridView1.Dock = DockStyle.Fill
        DataGridView1.ReadOnly = True
        DataGridView1.AllowUserToAddRows = False
        Controls.Add(DataGridView1)
        Controls.Add(top)
    End Sub

    ''' <summary>
    ''' Writes the complete rows of the numeric "E" and "A" parameters of the loaded data to file (.pat).
    ''' False with ErrorMessage when no data is loaded or there are fewer than two such parameters.
    ''' </summary>
    Public Function CreatePCAPatfile(ByVal file As String) As Boolean
        Dim AData(,) As String = Nothing
        With model1.Netz1
            If .NNDatages = 0 Then
                ErrorMessage = All_Labels(5700, Language)
                Return False
            End If
            Dim cols As New List(Of Integer)
            For j As Integer = 1 To .NNParamsges
                If (.iotyp(j) = "E" OrElse .iotyp(j) = "A") AndAlso .NNClnum(j) = 0 Then cols.Add(j)
            Next
            If cols.Count < 2 Then
                ErrorMessage = All_Labels(5701, Language)
                Return False
            End If
            .CopyPatFileData(AData)
            Dim lines As New List(Of String) From {String.Join(";", cols.Select(Function(j) .ParameterNames(j)))}
            For i As Integer = .FirstValidRow To .NNDatages
                Dim r As Integer = i
                If cols.All(Function(j) IsNumeric(AData(r, j))) Then
                    lines.Add(String.Join(";", cols.Select(Function(j) DataRecPCA.Num(CDbl(AData(r, j))))))
                End If
            Next
            System.IO.File.WriteAllLines(file, lines)
        End With
        Return True
    End Function

    ''' <summary>Computes the PCA of the PCA data file and lists the components.</summary>
    Private Sub DataRec_Create_Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        PCA = DataRecPCA.FromPatFile(OrigPatFileName)
        Dim table As New DataTable
        table.Columns.Add(All_Labels(5706, Language), GetType(Integer))
        table.Columns.Add(All_Labels(5707, Language), GetType(Double))
        table.Columns.Add(All_Labels(5708, Language), GetType(Double))
        table.Columns.Add(All_Labels(5709, Language), GetType(Double))
        Dim total As Double = PCA.Eigen.Sum, cum As Double = 0
        For k As Integer = 0 To PCA.Eigen.Length - 1
            cum += PCA.Eigen(k)
            table.Rows.Add(k + 1, Math.Round(PCA.Eigen(k), 4), Math.Round(100 * PCA.Eigen(k) / total, 2), Math.Round(100 * cum / total, 2))
        Next
        DataGridView1.DataSource = table
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        SaveApplication(model1.path & "\" & TextBox1.Text & ".drc")
    End Sub

    ''' <summary>Keeps the components that explain the share in TextBox2 (percent) and saves the application to file.</summary>
    Public Sub SaveApplication(ByVal file As String)
        PCA.SetKept(Val(TextBox2.Text))
        PCA.Save(file)
        Label3.Text = All_Labels(5719, Language) & PCA.Kept & "   " & All_Labels(5710, Language) & file
    End Sub

End Class

''' <summary>
''' A principal component analysis of standardised columns (mean 0, standard deviation 1): the data
''' reconciliation application. A row is reconciled by projecting it onto the kept components.
''' </summary>
Public Class DataRecPCA

    Private Shared ReadOnly Inv As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
    Private Const FileHead As String = "NNTool2018 data reconciliation"

    Public Names() As String
    Public Mean() As Double
    Public Std() As Double
    ''' <summary>The eigenvalues of the correlation matrix, largest first (not stored in the file).</summary>
    Public Eigen() As Double
    ''' <summary>V(column, component): the eigenvectors in the order of Eigen.</summary>
    Public V(,) As Double
    ''' <summary>The number of components kept, the first ones of V.</summary>
    Public Kept As Integer

    Friend Shared Function Num(ByVal v As Double) As String
        Return v.ToString("R", Inv)
    End Function

    ''' <summary>The PCA of a .pat file whose cells are all numeric; all components are kept.</summary>
    Public Shared Function FromPatFile(ByVal file As String) As DataRecPCA
        Dim net As New NNToolNet
        net.LoadData(file)
        Dim p As Integer = net.spaltenzahl, n As Integer = net.NNDatages
        Dim pca As New DataRecPCA With {.Names = net.ColumnNames.Skip(1).ToArray}
        ReDim pca.Mean(p - 1), pca.Std(p - 1)
        Dim z(n - 1, p - 1) As Double
        For j As Integer = 0 To p - 1
            For i As Integer = 0 To n - 1
                z(i, j) = CDbl(net.RawData(i + 1, j + 1))
                pca.Mean(j) += z(i, j) / n
            Next
            For i As Integer = 0 To n - 1
                pca.Std(j) += (z(i, j) - pca.Mean(j)) ^ 2 / (n - 1)
            Next
            pca.Std(j) = Math.Sqrt(pca.Std(j))
            If pca.Std(j) = 0 Then pca.Std(j) = 1
            For i As Integer = 0 To n - 1
                z(i, j) = (z(i, j) - pca.Mean(j)) / pca.Std(j)
            Next
        Next
        Dim r(p - 1, p - 1) As Double
        For j As Integer = 0 To p - 1
            For k As Integer = 0 To p - 1
                For i As Integer = 0 To n - 1
                    r(j, k) += z(i, j) * z(i, k) / (n - 1)
                Next
            Next
        Next
        Dim d() As Double = Nothing, vec(,) As Double = Nothing
        Jacobi(r, d, vec)
        Dim order() As Integer = Enumerable.Range(0, p).OrderByDescending(Function(k) d(k)).ToArray
        pca.Eigen = order.Select(Function(k) d(k)).ToArray
        ReDim pca.V(p - 1, p - 1)
        For j As Integer = 0 To p - 1
            For k As Integer = 0 To p - 1
                pca.V(j, k) = vec(j, order(k))
            Next
        Next
        pca.Kept = p
        Return pca
    End Function

    ''' <summary>Eigenvalues d and eigenvectors (columns of v) of the symmetric matrix a, by Jacobi rotations; a is changed.</summary>
    Private Shared Sub Jacobi(ByVal a(,) As Double, ByRef d() As Double, ByRef v(,) As Double)
        Dim n As Integer = a.GetLength(0)
        ReDim v(n - 1, n - 1), d(n - 1)
        For i As Integer = 0 To n - 1
            v(i, i) = 1
        Next
        For sweep As Integer = 1 To 100
            Dim off As Double = 0
            For p As Integer = 0 To n - 2
                For q As Integer = p + 1 To n - 1
                    off += a(p, q) ^ 2
                Next
            Next
            If off < 1.0E-24 Then Exit For
            For p As Integer = 0 To n - 2
                For q As Integer = p + 1 To n - 1
                    If a(p, q) = 0 Then Continue For
                    Dim theta As Double = (a(q, q) - a(p, p)) / (2 * a(p, q))
                    Dim t As Double = 1 / (Math.Abs(theta) + Math.Sqrt(theta * theta + 1))
                    If theta < 0 Then t = -t
                    Dim c As Double = 1 / Math.Sqrt(t * t + 1), s As Double = t * c
                    For k As Integer = 0 To n - 1
                        Dim akp As Double = a(k, p), akq As Double = a(k, q)
                        a(k, p) = c * akp - s * akq
                        a(k, q) = s * akp + c * akq
                    Next
                    For k As Integer = 0 To n - 1
                        Dim apk As Double = a(p, k), aqk As Double = a(q, k)
                        a(p, k) = c * apk - s * aqk
                        a(q, k) = s * apk + c * aqk
                        Dim vkp As Double = v(k, p), vkq As Double = v(k, q)
                        v(k, p) = c * vkp - s * vkq
                        v(k, q) = s * vkp + c * vkq
                    Next
                Next
            Next
        Next
        For i As Integer = 0 To n - 1
            d(i) = a(i, i)
        Next
    End Sub

    ''' <summary>Keeps the fewest components (at least one) that explain share percent of the variance.</summary>
    Public Sub SetKept(ByVal share As Double)
        Dim total As Double = Eigen.Sum, cum As Double = Eigen(0)
        Kept = 1
        Do While Kept < Eigen.Length AndAlso 100 * cum / total < share
            cum += Eigen(Kept)
            Kept += 1
        Loop
    End Sub

    ''' <summary>Writes the column names, means, standard deviations and the kept eigenvectors (plain text).</summary>
    Public Sub Save(ByVal file As String)
        Dim lines As New List(Of String) From {FileHead, "Columns;" & String.Join(";", Names),
            "Mean;" & String.Join(";", Mean.Select(AddressOf Num)), "Std;" & String.Join(";", Std.Select(AddressOf Num))}
        For k As Integer = 0 To Kept - 1
            Dim c As Integer = k
            lines.Add("V;" & String.Join(";", Enumerable.Range(0, Names.Length).Select(Function(j) Num(V(j, c)))))
        Next
        System.IO.File.WriteAllLines(file, lines)
    End Sub

    ''' <summary>Reads what Save wrote.</summary>
    Public Shared Function Load(ByVal file As String) As DataRecPCA
        Dim lines() As String = System.IO.File.ReadAllLines(file)
        If lines.Length < 5 OrElse lines(0) <> FileHead Then Throw New System.IO.InvalidDataException(file)
        Dim nums = Function(line As String) line.Split(";"c).Skip(1).Select(Function(t) Double.Parse(t, Inv)).ToArray
        Dim pca As New DataRecPCA With {.Names = lines(1).Split(";"c).Skip(1).ToArray, .Mean = nums(lines(2)), .Std = nums(lines(3))}
        pca.Kept = lines.Length - 4
        ReDim pca.V(pca.Names.Length - 1, pca.Kept - 1)
        For k As Integer = 0 To pca.Kept - 1
            Dim vk() As Double = nums(lines(4 + k))
            For j As Integer = 0 To vk.Length - 1
                pca.V(j, k) = vk(j)
            Next
        Next
        Return pca
    End Function

    ''' <summary>The reconciled row: x standardised, projected onto the kept components and transformed back.</summary>
    Public Function Reconcile(ByVal x() As Double) As Double()
        Dim p As Integer = Names.Length
        Dim z() As Double = Enumerable.Range(0, p).Select(Function(j) (x(j) - Mean(j)) / Std(j)).ToArray
        Dim zr(p - 1) As Double
        For k As Integer = 0 To Kept - 1
            Dim t As Double = 0
            For j As Integer = 0 To p - 1
                t += z(j) * V(j, k)
            Next
            For j As Integer = 0 To p - 1
                zr(j) += t * V(j, k)
            Next
        Next
        Return Enumerable.Range(0, p).Select(Function(j) Mean(j) + Std(j) * zr(j)).ToArray
    End Function

End Class
