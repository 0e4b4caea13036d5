' Stand-in for ComponentOne's C1TrueDBGrid: a bound, read-only, full-row multi-select grid on a
' docked DataGridView with the C1 members the callers use; print/filter settings are stored only.
Namespace C1.Win.C1TrueDBGrid
  Public Class C1TrueDBGrid
    Inherits Control
    Implements ISupportInitialize
    Friend ReadOnly Grid As New GridView
    Friend ReadOnly Widths As New Dictionary(Of Integer, Integer)
    Private _source As Object, _member As String = ""
    Public ReadOnly Property Columns As C1DataColumnCollection
    Public ReadOnly Property SelectedRows As SelectedRowCollection
    Public ReadOnly Property Images As New List(Of Image)
    Public ReadOnly Property PreviewInfo As New PrintPreviewInfo
    Public ReadOnly Property PrintInfo As New PrintInfo
    Public Property FilterBar As Boolean
    Public Property GroupByCaption As String
    ''' <summary>
    ''' Only stored: in C1TrueDBGrid the PropBag holds the saved column and split layout, which this
    ''' stub never applies.
    ''' </summary>
    Public Property PropBag As String

    Public Sub New()
      Columns = New C1DataColumnCollection(Me)
      SelectedRows = New SelectedRowCollection(Me)
      With Grid
        .Dock = DockStyle.Fill
        .ReadOnly = True
        .AllowUserToAddRows = False
        .AllowUserToDeleteRows = False
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        .MultiSelect = True
        .AutoGenerateColumns = True
        AddHandler .Click, Sub(s, e) OnClick(e)
        AddHandler .DoubleClick, Sub(s, e) OnDoubleClick(e)
        AddHandler .MouseDown, Sub(s, e) OnMouseDown(e)
        AddHandler .ColumnAdded, Sub(s, e) ApplyWidth(e.Column.Index)
      End With
      Controls.Add(Grid)
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Public Property DataSource As Object
      Get
        Return _source
      End Get
      Set(value As Object)
        _source = value : Bind()
      End Set
    End Property

    ' A DataTable's own name as DataMember (as the callers pass it) means the table itself.
    Public Property DataMember As String
      Get
        Return _member
      End Get
      Set(value As String)
        _member = If(value, "") : Bind()
      End Set
    End Property

    Private Sub Bind()
      Grid.DataMember = ""
      Grid.DataSource = _source
      If TypeOf _source Is DataSet Then Grid.DataMember = _member
    End Sub

    ''' <summary>
    ''' C1TrueDBGrid allows editing unless AllowUpdate is set to False; here the grid starts read
    ''' only, so AllowUpdate reads False until it is set.
    ''' </summary>
    Public Property AllowUpdate As Boolean
      Get
        Return Not Grid.ReadOnly
      End Get
      Set(value As Boolean)
        Grid.ReadOnly = Not value
      End Set
    End Property

    Public Property AlternatingRows As Boolean
      Get
        Return Not Grid.AlternatingRowsDefaultCellStyle.BackColor.IsEmpty
      End Get
      Set(value As Boolean)
        Grid.AlternatingRowsDefaultCellStyle.BackColor = If(value, Color.AliceBlue, Color.Empty)
      End Set
    End Property

    ''' <summary>
    ''' The index is ignored, so every Splits(n) reaches the same columns, whereas C1TrueDBGrid
    ''' keeps separate display columns for each split.
    ''' </summary>
    Public ReadOnly Property Splits(index As Integer) As Split
      Get
        Return New Split(Me)
      End Get
    End Property

    ' Current row index, -1 if none. Setting it to a row outside the selection selects that row alone.
    Public Property Bookmark As Integer
      Get
        Return If(Grid.CurrentCell Is Nothing, -1, Grid.CurrentCell.RowIndex)
      End Get
      Set(value As Integer)
        If value < 0 OrElse value >= Grid.Rows.Count Then Return
        Dim col As DataGridViewColumn = Nothing
        For Each c As DataGridViewColumn In Grid.Columns
          If col Is Nothing AndAlso c.Visible Then col = c
        Next
        Dim keep = SelectedRows.ToList()
        If Not keep.Contains(value) Then keep = New List(Of Integer) From {value}
        If col IsNot Nothing Then Grid.CurrentCell = Grid.Rows(value).Cells(col.Index)
        Grid.ClearSelection()
        For Each r In keep : Grid.Rows(r).Selected = True : Next
      End Set
    End Property

    ' Row at a client y coordinate, -1 if none.
    Public Function RowContaining(y As Integer) As Integer
      Return Grid.HitTest(1, y).RowIndex
    End Function

    Friend Sub ApplyWidth(i As Integer)
      If Not Widths.ContainsKey(i) OrElse i >= Grid.Columns.Count Then Return
      Grid.Columns(i).Visible = Widths(i) > 0
      If Widths(i) > 0 Then Grid.Columns(i).Width = Widths(i)
    End Sub

    Protected Overrides Sub OnContextMenuStripChanged(e As EventArgs)
      Grid.ContextMenuStrip = ContextMenuStrip
      MyBase.OnContextMenuStripChanged(e)
    End Sub
  End Class

  ' A right click on a selected row leaves the selected rows as they are, as in C1TrueDBGrid;
  ' Mono's DataGridView selects the clicked row alone (after raising MouseDown).
  Friend Class GridView
    Inherits DataGridView

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
      Dim r = HitTest(e.X, e.Y).RowIndex
      Dim keep = If(e.Button = MouseButtons.Right AndAlso r >= 0 AndAlso Rows(r).Selected, SelectedRows.Cast(Of DataGridViewRow).ToList(), Nothing)
      MyBase.OnMouseDown(e)
      If keep IsNot Nothing Then keep.ForEach(Sub(row) row.Selected = True)
    End Sub
  End Class

  Public Class C1DataColumnCollection
    Private ReadOnly owner As C1TrueDBGrid

    Friend Sub New(owner As C1TrueDBGrid)
      Me.owner = owner
    End Sub

    Default Public ReadOnly Property Item(index As Integer) As C1DataColumn
      Get
        Return New C1DataColumn(owner, index)
      End Get
    End Property

    ' Looked up by data field name, ignoring case.
    Default Public ReadOnly Property Item(name As String) As C1DataColumn
      Get
        For Each c As DataGridViewColumn In owner.Grid.Columns
          If String.Equals(c.DataPropertyName, name, StringComparison.OrdinalIgnoreCase) Then Return New C1DataColumn(owner, c.Index)
        Next
        Throw New ArgumentException("No column " & name)
      End Get
    End Property
  End Class

  Public Class C1DataColumn
    Private ReadOnly owner As C1TrueDBGrid, index As Integer

    Friend Sub New(owner As C1TrueDBGrid, index As Integer)
      Me.owner = owner : Me.index = index
    End Sub

    ' Cell of the current row (Nothing if there is none).
    Public ReadOnly Property Value As Object
      Get
        Return If(owner.Bookmark < 0, Nothing, CellValue(owner.Bookmark))
      End Get
    End Property

    Public Function CellValue(row As Integer) As Object
      Return owner.Grid.Rows(row).Cells(index).Value
    End Function

    ' Display width (Splits(0).DisplayColumns(i)): 0 hides the column; kept across (re)binding.
    Public Property Width As Integer
      Get
        If owner.Widths.ContainsKey(index) Then Return owner.Widths(index)
        Return If(index < owner.Grid.Columns.Count, owner.Grid.Columns(index).Width, 0)
      End Get
      Set(value As Integer)
        owner.Widths(index) = value : owner.ApplyWidth(index)
      End Set
    End Property
  End Class

  ' Indexes of the selected rows in ascending order.
  Public Class SelectedRowCollection
    Private ReadOnly owner As C1TrueDBGrid

    Friend Sub New(owner As C1TrueDBGrid)
      Me.owner = owner
    End Sub

    Friend Function ToList() As List(Of Integer)
      Dim l As New List(Of Integer)
      For Each r As DataGridViewRow In owner.Grid.SelectedRows : l.Add(r.Index) : Next
      l.Sort()
      Return l
    End Function

    Public ReadOnly Property Count As Integer
      Get
        Return owner.Grid.SelectedRows.Count
      End Get
    End Property

    Default Public ReadOnly Property Item(i As Integer) As Integer
      Get
        Return ToList()(i)
      End Get
    End Property

    Public Sub Add(row As Integer)
      owner.Grid.Rows(row).Selected = True
    End Sub

    Public Sub Clear()
      owner.Grid.ClearSelection()
    End Sub
  End Class

  Public Class Split
    Private ReadOnly owner As C1TrueDBGrid

    Friend Sub New(owner As C1TrueDBGrid)
      Me.owner = owner
    End Sub

    Public ReadOnly Property DisplayColumns(index As Integer) As C1DataColumn
      Get
        Return New C1DataColumn(owner, index)
      End Get
    End Property
  End Class

  Public Class PrintPreviewInfo
    Public Property Location As Point
    Public Property Size As Size
    Public Property ZoomFactor As Double
  End Class

  Public Class PrintInfo
    Public Property PageSettings As System.Drawing.Printing.PageSettings
  End Class
End Namespace
