' Small types the modules and windows use whose own source is not in the repository.

''' <summary>A decoded item held by DecodeState.</summary>
Friend NotInheritable Class Token
End Class

''' <summary>How an ExportItem replacement is applied by HtmlEntityDecoder.</summary>
Public Enum DataSource
    RegularExpression
    PlainText
End Enum

''' <summary>Workers FormBuilder keeps as fields.</summary>
Public NotInheritable Class ExcelWorker
End Class

Public NotInheritable Class CsvWorker
End Class

''' <summary>
''' The program's image and page-template resources. The resource file itself is not in the
''' repository: every image is a blank placeholder and every header/footer template is empty.
''' </summary>
Public NotInheritable Class ImageResources
    Private Shared Function Blank() As System.Drawing.Image
        Return New System.Drawing.Bitmap(16, 16)
    End Function
    Private Shared Function Template() As String
        Return String.Empty
    End Function

    Public Shared ReadOnly Property CollapseImage As System.Drawing.Image
        Get
            Return Blank()
        End Get
    End Property
    Public Shared ReadOnly Property ExpandImage As System.Drawing.Image
        Get
            Return Blank()
        End Get
    End Property
    Public Shared ReadOnly Property ToggleImageOn As System.Drawing.Image
        Get
            Return Blank()
        End Get
    End Property
    Public Shared ReadOnly Property ToggleImageOff As System.Drawing.Image
        Get
            Return Blank()
        End Get
    End Property
    Public Shared ReadOnly Property _Collapse As System.Drawing.Image
        Get
            Return Blank()
        End Get
    End Property
    Public Shared ReadOnly Property _Expand As System.Drawing.Image
        Get
            Return Blank()
        End Get
    End Property
    Public Shared ReadOnly Property Grafico24 As System.Drawing.Image
        Get
            Return Blank()
        End Get
    End Property
    Public Shared ReadOnly Property DownRightArrow As System.Drawing.Image
        Get
            Return Blank()
        End Get
    End Property
    Public Shared ReadOnly Property DownLeftArrow As System.Drawing.Image
        Get
            Return Blank()
        End Get
    End Property
    Public Shared ReadOnly Property Reload01 As System.Drawing.Image
        Get
            Return Blank()
        End Get
    End Property
    Public Shared ReadOnly Property button_cancel As System.Drawing.Image
        Get
            Return Blank()
        End Get
    End Property
    Public Shared ReadOnly Property CommandCodesImage As System.Drawing.Image
        Get
            Return Blank()
        End Get
    End Property
    Public Shared ReadOnly Property pic_vsExpand As System.Drawing.Image
        Get
            Return Blank()
        End Get
    End Property
    Public Shared ReadOnly Property pic_vsCollapse As System.Drawing.Image
        Get
            Return Blank()
        End Get
    End Property
    Public Shared ReadOnly Property pic_Traverse As System.Drawing.Image
        Get
            Return Blank()
        End Get
    End Property
    Public Shared ReadOnly Property eyz As System.Drawing.Image
        Get
            Return Blank()
        End Get
    End Property
    Public Shared Function eyq() As System.Drawing.Image
        Return Blank()
    End Function
    Public Shared Function eyj() As System.Drawing.Image
        Return Blank()
    End Function
    Public Shared Function ezm() As System.Drawing.Image
        Return Blank()
    End Function
    Public Shared Function fap() As System.Drawing.Image
        Return Blank()
    End Function
    Public Shared Function fag() As System.Drawing.Image
        Return Blank()
    End Function
    Public Shared Function gnf() As System.Drawing.Image
        Return Blank()
    End Function
    Public Shared Function gnc() As System.Drawing.Image
        Return Blank()
    End Function
    Public Shared Function SmartUpImage() As System.Drawing.Image
        Return Blank()
    End Function
    Public Shared Function SmartDownImage() As System.Drawing.Image
        Return Blank()
    End Function
    Public Shared Function CollapseIcon() As System.Drawing.Image
        Return Blank()
    End Function
    Public Shared Function ExpandIcon() As System.Drawing.Image
        Return Blank()
    End Function
    Public Shared Function ClusterIcon() As System.Drawing.Image
        Return Blank()
    End Function
    Public Shared Function GetDefaultImage() As System.Drawing.Image
        Return Blank()
    End Function
    Public Shared Function OffRed() As System.Drawing.Image
        Return Blank()
    End Function
    Public Shared Function OnGreen() As System.Drawing.Image
        Return Blank()
    End Function

    Public Shared Function ezf() As String
        Return Template()
    End Function
    Public Shared Function gmr() As String
        Return Template()
    End Function
    Public Shared Function gna() As String
        Return Template()
    End Function
    Public Shared Function gmm() As String
        Return Template()
    End Function
    Public Shared Function GetChartHeader() As String
        Return Template()
    End Function
    Public Shared Function GetChartFooter() As String
        Return Template()
    End Function
    Public Shared Function ReportHeader() As String
        Return Template()
    End Function
    Public Shared Function ReportFooter() As String
        Return Template()
    End Function
    Public Shared Function ExampleReportHeader() As String
        Return Template()
    End Function
    Public Shared Function ExampleReportFooter() As String
        Return Template()
    End Function
    Public Shared Function GetReportHeader() As String
        Return Template()
    End Function
    Public Shared Function GetReportHeaderAlt() As String
        Return Template()
    End Function
    Public Shared Function GetReportFooter() As String
        Return Template()
    End Function
    Public Shared Function GetReportFooterAlt() As String
        Return Template()
    End Function
    Public Shared Function HeaderScript() As String
        Return Template()
    End Function
    Public Shared Function FooterScript() As String
        Return Template()
    End Function
    Public Shared Function NetworkScriptHeader() As String
        Return Template()
    End Function
    Public Shared Function NetworkScriptFooter() As String
        Return Template()
    End Function
    Public Shared Function SimilarityScriptHeader() As String
        Return Template()
    End Function
    Public Shared Function SimilarityScriptFooter() As String
        Return Template()
    End Function
    Public Shared Function DendrogramScriptHeader() As String
        Return Template()
    End Function
    Public Shared Function DendrogramScriptFooter() As String
        Return Template()
    End Function
    Public Shared Function TreeScriptHeader() As String
        Return Template()
    End Function
    Public Shared Function TreeScriptFooter() As String
        Return Template()
    End Function
    Public Shared Function RadialScriptHeader() As String
        Return Template()
    End Function
    Public Shared Function RadialScriptFooter() As String
        Return Template()
    End Function
    ' Same slots as gna/gmm in the page builders (MainForm10.34 and .35).
    Public Shared Function ReturnLocalDateDMY() As String
        Return Template()
    End Function
    Public Shared Function ReturnTimeStamp() As String
        Return Template()
    End Function
End Class

''' <summary>
''' Fills a ListView from a query (one column per field, one item per row) and sorts it by a
''' clicked column, marking that column's header with the ascending or descending prefix.
''' </summary>
Public NotInheritable Class ColumnLoader
    Implements IComparer

    Private _column As Integer
    Private _descending As Boolean

    Public Sub LoadColumns(ByVal list As ListView, ByVal sql As String, ByRef extra As String)
        Dim table As DataTable = AppState.QueryTable(sql)
        list.View = View.Details
        For Each column As DataColumn In table.Columns
            list.Columns.Add(column.ColumnName & extra)
        Next
        For Each row As DataRow In table.Rows
            Dim item As New ListViewItem(Convert.ToString(row(0)))
            For c As Integer = 1 To table.Columns.Count - 1
                item.SubItems.Add(Convert.ToString(row(c)))
            Next
            list.Items.Add(item)
        Next
    End Sub

    Public Sub FillListView(ByVal list As ListView, ByVal sql As String, ByRef extra As String)
        LoadColumns(list, sql, extra)
    End Sub

    Public Sub SortItems(ByVal list As ListView, ByVal sender As Object, ByVal e As ColumnClickEventArgs, ByVal header As ColumnHeader)
        Dim ascending As String = StringTable2.GetText(858447806)
        Dim descending As String = StringTable2.GetText(858464935)
        ' A second click on the same column reverses the order.
        _column = e.Column
        _descending = Strings.Left(header.Text, ascending.Length) = ascending
        Dim bare As String = header.Text
        If bare.StartsWith(ascending) Then bare = bare.Substring(ascending.Length)
        If bare.StartsWith(descending) Then bare = bare.Substring(descending.Length)
        header.Text = If(_descending, descending, ascending) & bare
        list.ListViewItemSorter = Me
        list.Sort()
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim a As String = CType(x, ListViewItem).SubItems(_column).Text
        Dim b As String = CType(y, ListViewItem).SubItems(_column).Text
        Dim result As Integer
        If IsNumeric(a) AndAlso IsNumeric(b) Then
            result = CDbl(a).CompareTo(CDbl(b))
        Else
            result = String.Compare(a, b, StringComparison.CurrentCultureIgnoreCase)
        End If
        Return If(_descending, -result, result)
    End Function
End Class

''' <summary>
''' The short-index string table FormTabCharts.8 reads as wrd(n). Like StringTable2, it hides the
''' program's strings and hands back the index as text.
''' </summary>
Public Module MyStatistic
    Public Function wrd(ByVal n As Integer) As String
        Return n.ToString()
    End Function
End Module
