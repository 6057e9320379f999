''' <summary>
''' Lets the user pick an Excel workbook and loads a string grid from it for the named interaction.
''' Each browse makes a fresh GraphMaker and passes the file path and the stored row and column
''' bounds to GetGraphObject. The OK button turns on only once a grid comes back. After the dialog
''' closes, the caller reads ExcelCollection, RowCount and ColumnCount. On Excel versions below 12,
''' the file dialog lists only .xls files.
''' </summary>
Public Class frmGraph
#Region "Consts"
    Private Const CLASSNAME As String = "frmGraph"
#End Region
#Region "Properties"
    Private interactionNameValue As String
    Private graphMakerInstance As GraphMaker
    ''' <summary>
    ''' Stays Nothing until a browse runs; every browse overwrites it with GetGraphObject's latest
    ''' result, which may be Nothing.
    ''' </summary>
    Private ExcelCollectionValue As String(,) = Nothing
    ''' <summary>
    ''' Bounds passed to GetGraphObject; the single-argument constructor leaves all four at zero.
    ''' </summary>
    Private MinRow As Short
    Private MinColumn As Short
    Private MaxRow As Short
    Private MaxColumn As Short

    Public ReadOnly Property ExcelCollection() As String(,)
        Get
            Return ExcelCollectionValue
        End Get
    End Property
  
    Public Property InteractionName() As String
        Get
            Return interactionNameValue
        End Get
        Set(ByVal value As String)
            interactionNameValue = value
        End Set
    End Property

    ''' <summary>
    ''' Both are copied from the GraphMaker after each browse, even when no grid was returned.
    ''' </summary>
    Private _RowCount As Integer
    Private _ColumnCount As Integer

    Public Property RowCount() As Integer
        Get
            Return _RowCount
        End Get
        Set(ByVal value As Integer)
            _RowCount = value
        End Set
    End Property

    Public Property ColumnCount() As Integer
        Get
            Return _ColumnCount
        End Get
        Set(ByVal value As Integer)

            _ColumnCount = value
        End Set
    End Property
#End Region

#Region "Constructor"
    ' Adding the parmeter as Interaction Name for form.
    Public Sub New(ByVal InteractionName As String)
        ' Any failure, such as a missing icon file, is logged and skips the remaining setup steps.
        Try
            InitializeComponent()
            Me.InteractionName = InteractionName
            graphMakerInstance = New GraphMaker()

            'Set icon
            Dim ImagePath As String = Utils.INIManager.ApplicationInstallPath()
            Dim Name As String = Utils.INIManager.ApplicationName & ".ico"
            ' The icon path is the install folder plus the application name with ".ico", so folder
            ' X and name Y give X\Y.ico.
            Icon = New Drawing.Icon(IO.Path.Combine(ImagePath, Name))
            ' OK stays off until a browse yields a grid.
            btnOK.Enabled = False
            lblBrowseText.Text = Utils.GetString(243)
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".New()")
        End Try
    End Sub
    ''' <summary>
    ''' Same setup as the constructor above, but it also stores the bounds that limit which cells
    ''' GetGraphObject reads.
    ''' </summary>
    Public Sub New(ByVal InteractionName As String, ByVal MinRow As Short, _
                    ByVal MaxRow As Short, ByVal MinColumn As Short, ByVal MaxColumn As Short)
        Try
            InitializeComponent()
            Me.InteractionName = InteractionName
            graphMakerInstance = New GraphMaker()
            Me.MinColumn = MinColumn
            Me.MinRow = MinRow
            Me.MaxColumn = MaxColumn
            Me.MaxRow = MaxRow

            'Set icon
            Dim ImagePath As String = Utils.INIManager.ApplicationInstallPath()
            Dim Name As String = Utils.INIManager.ApplicationName & ".ico"
            Icon = New Drawing.Icon(IO.Path.Combine(ImagePath, Name))
            btnOK.Enabled = False
            lblBrowseText.Text = Utils.GetString(243)
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".New()")
        End Try
    End Sub
#End Region

#Region "Events"
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' With no grid loaded, OK reports Cancel, so a caller checking for OK can rely on
        ' ExcelCollection being non-null.
        If ExcelCollection Is Nothing Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim ExcelFileName As Object = Nothing
        If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim ExportPath As String = OpenFileDialog.FileName
            txtExcelPath.Text = ExportPath
            ' A new GraphMaker per browse keeps RowCount and ColumnCount tied to this file alone.
            graphMakerInstance = New GraphMaker()
            ExcelCollectionValue = graphMakerInstance.GetGraphObject(InteractionName, ExportPath, MinRow, MaxRow, MinColumn, MaxColumn)
            If ExcelCollection Is Nothing Then
                ' Clears the path box so it never shows a file that produced no grid.
                txtExcelPath.Text = String.Empty
            Else
                btnOK.Enabled = True
            End If

            ' Consider the valid rows and columns only.
            RowCount = graphMakerInstance.RowCount
            ColumnCount = graphMakerInstance.ColumnCount
        End If
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' When the form is shown with ShowDialog, closing it this way returns DialogResult.Cancel.
        Me.Close()
    End Sub
#End Region

#Region "FormEvents"
    Private Sub frmGraph_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'If Office version is 2003 then show only 2003 version (.xls) file
        If (Utils.GetVersion(Utils.MSApplications.EXCEL) < 12) Then
            OpenFileDialog.Filter = "Excel 97-2003 Workbook(*.xls)|*.xls"
        End If
    End Sub
#End Region

End Class
