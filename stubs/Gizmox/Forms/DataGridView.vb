' Stand-in for Visual WebGUI (Gizmox.WebGUI.Forms): the data grid, its rows, columns and cell styles.
' The grid raises its cell and sort events with the Visual WebGUI event data types and makes its rows
' DataGridViewRow instances of this namespace. DataGridViewColumn is the class the typed columns derive
' from; each typed column sets its WinForms cell template and hands its own members on to it.
Imports System.Drawing
Imports SWF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    Partial Public Class DataGridView
        Inherits SWF.DataGridView

        ''' <summary>Raised when the user changes which columns are visible in the column chooser.</summary>
        Public Event ColumnChooserColumnsVisibilityChanged As EventHandler(Of ColumnChooserColumnsVisibilityChangedEventArgs)

        ' The cell events, with the Visual WebGUI event data type.
        Public Shadows Event CellClick As DataGridViewCellEventHandler
        Public Shadows Event CellContentClick As DataGridViewCellEventHandler
        Public Shadows Event CellDoubleClick As DataGridViewCellEventHandler
        Public Shadows Event CellEndEdit As DataGridViewCellEventHandler
        Public Shadows Event CellValueChanged As DataGridViewCellEventHandler

        Public Sub New()
            RowTemplate = New DataGridViewRow()
        End Sub

        Public Property ShowColumnChooser As Boolean
        Public Property UseInternalPaging As Boolean
        Public Property ItemsPerPage As Integer
        Public Property AllowDragTargetsPropagation As Boolean

        ''' <summary>Raises ColumnChooserColumnsVisibilityChanged for the columns whose visibility the user changed.</summary>
        Public Sub OnColumnChooserColumnsVisibilityChanged(changed As List(Of DataGridViewColumn))
            RaiseEvent ColumnChooserColumnsVisibilityChanged(Me, New ColumnChooserColumnsVisibilityChangedEventArgs(changed))
        End Sub

        Private Shared Function Args(e As SWF.DataGridViewCellEventArgs) As DataGridViewCellEventArgs
            Return If(TryCast(e, DataGridViewCellEventArgs), New DataGridViewCellEventArgs(e.ColumnIndex, e.RowIndex))
        End Function

        Protected Overrides Sub OnCellClick(e As SWF.DataGridViewCellEventArgs)
            Dim g = Args(e)
            MyBase.OnCellClick(g)
            ' As in Visual WebGUI, a mouse click on a check box cell reaches the handlers once the box has changed
            ' (Mono raises CellClick when the button goes down and changes the box when it comes up).
            If MouseButtons <> SWF.MouseButtons.None AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso
                TypeOf Rows(e.RowIndex).Cells(e.ColumnIndex) Is SWF.DataGridViewCheckBoxCell Then
                _cliqueNaCaixa = g
                Return
            End If
            RaiseEvent CellClick(Me, g)
        End Sub

        Private _cliqueNaCaixa As DataGridViewCellEventArgs

        Protected Overrides Sub OnMouseClick(e As SWF.MouseEventArgs)
            MyBase.OnMouseClick(e)
            If _cliqueNaCaixa Is Nothing Then Return
            Dim g = _cliqueNaCaixa
            _cliqueNaCaixa = Nothing
            If IsCurrentCellInEditMode Then CommitEdit(SWF.DataGridViewDataErrorContexts.Commit)
            RaiseEvent CellClick(Me, g)
        End Sub

        Protected Overrides Sub OnCellContentClick(e As SWF.DataGridViewCellEventArgs)
            Dim g = Args(e)
            MyBase.OnCellContentClick(g)
            RaiseEvent CellContentClick(Me, g)
        End Sub

        Protected Overrides Sub OnCellDoubleClick(e As SWF.DataGridViewCellEventArgs)
            Dim g = Args(e)
            MyBase.OnCellDoubleClick(g)
            RaiseEvent CellDoubleClick(Me, g)
        End Sub

        Protected Overrides Sub OnCellEndEdit(e As SWF.DataGridViewCellEventArgs)
            Dim g = Args(e)
            MyBase.OnCellEndEdit(g)
            RaiseEvent CellEndEdit(Me, g)
        End Sub

        Protected Overrides Sub OnCellValueChanged(e As SWF.DataGridViewCellEventArgs)
            If _adicionandoLinha Then Return
            Dim g = Args(e)
            MyBase.OnCellValueChanged(g)
            RaiseEvent CellValueChanged(Me, g)
        End Sub

        ''' <summary>True while Rows.Add(values) fills a new row: its values are no change of a cell (as in Visual WebGUI).</summary>
        Private _adicionandoLinha As Boolean

        Protected Overrides Function CreateRowsInstance() As SWF.DataGridViewRowCollection
            Return New Linhas(Me)
        End Function

        ''' <summary>Rows.Add(values) fills the new row without raising CellValueChanged (Mono adds the row before its values).</summary>
        Private Class Linhas
            Inherits SWF.DataGridViewRowCollection

            Private ReadOnly _grelha As DataGridView

            Public Sub New(grelha As DataGridView)
                MyBase.New(grelha)
                _grelha = grelha
            End Sub

            Public Overrides Function Add(ParamArray values() As Object) As Integer
                _grelha._adicionandoLinha = True
                Try
                    Return MyBase.Add(values)
                Finally
                    _grelha._adicionandoLinha = False
                End Try
            End Function
        End Class

        Protected Overrides Sub OnSortCompare(e As SWF.DataGridViewSortCompareEventArgs)
            Dim g As New DataGridViewSortCompareEventArgs(e.Column, e.CellValue1, e.CellValue2, e.RowIndex1, e.RowIndex2)
            MyBase.OnSortCompare(g)
            e.SortResult = g.SortResult
            e.Handled = g.Handled
        End Sub

    End Class

    ''' <summary>A row of the grid (the grid's row template is one, and WinForms clones the template's type).</summary>
    Public Class DataGridViewRow
        Inherits SWF.DataGridViewRow
    End Class

    Public Class DataGridViewCellStyle
        Inherits SWF.DataGridViewCellStyle
    End Class

    Public Class DataGridViewColumnHeaderCell
        Inherits SWF.DataGridViewColumnHeaderCell
    End Class

    Public Class DataGridViewColumn
        Inherits SWF.DataGridViewColumn

        Public Sub New(cellTemplate As SWF.DataGridViewCell)
            MyBase.New(cellTemplate)
        End Sub

        ''' <summary>Leaves the column out of the column chooser.</summary>
        Public Property IsExcludedFromColumnChooser As Boolean

        ''' <summary>The column's width; a width below the least (as screens compute for a narrow grid) gives the least.</summary>
        Public Shadows Property Width As Integer
            Get
                Return MyBase.Width
            End Get
            Set(value As Integer)
                MyBase.Width = Math.Max(value, MinimumWidth)
            End Set
        End Property
    End Class

    Public Class DataGridViewTextBoxColumn
        Inherits DataGridViewColumn
        Public Sub New()
            MyBase.New(New SWF.DataGridViewTextBoxCell())
        End Sub
    End Class

    ''' <summary>A text column whose values follow a mask (Mask).</summary>
    Public Class DataGridViewMaskedTextBoxColumn
        Inherits DataGridViewColumn
        Public Sub New()
            MyBase.New(New SWF.DataGridViewTextBoxCell())
        End Sub

        Public Property Mask As String
    End Class

    Public Class DataGridViewCheckBoxColumn
        Inherits DataGridViewColumn
        Public Sub New()
            MyBase.New(New SWF.DataGridViewCheckBoxCell())
        End Sub
    End Class

    Public Class DataGridViewButtonColumn
        Inherits DataGridViewColumn
        Public Sub New()
            MyBase.New(New SWF.DataGridViewButtonCell())
        End Sub
    End Class

    Public Class DataGridViewImageColumn
        Inherits DataGridViewColumn
        Public Sub New()
            MyBase.New(New DataGridViewImageCell())
        End Sub

        Private ReadOnly Property Template As SWF.DataGridViewImageCell
            Get
                Return CType(CellTemplate, SWF.DataGridViewImageCell)
            End Get
        End Property

        ''' <summary>The image of the cells that have no value of their own.</summary>
        Public Property Image As Image
            Get
                Return CType(DefaultCellStyle.NullValue, Image)
            End Get
            Set(value As Image)
                DefaultCellStyle.NullValue = value
            End Set
        End Property

        Public Property ImageLayout As SWF.DataGridViewImageCellLayout
            Get
                Return Template.ImageLayout
            End Get
            Set(value As SWF.DataGridViewImageCellLayout)
                Template.ImageLayout = value
            End Set
        End Property

        Public Property ValuesAreIcons As Boolean
            Get
                Return Template.ValueIsIcon
            End Get
            Set(value As Boolean)
                Template.ValueIsIcon = value
            End Set
        End Property
    End Class

    ''' <summary>An image cell whose value may also be a ResourceHandle; a cell with no image draws nothing.</summary>
    Public Class DataGridViewImageCell
        Inherits SWF.DataGridViewImageCell

        Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As SWF.DataGridViewCellStyle,
                                                       valueTypeConverter As System.ComponentModel.TypeConverter, formattedValueTypeConverter As System.ComponentModel.TypeConverter,
                                                       context As SWF.DataGridViewDataErrorContexts) As Object
            Dim handle = TryCast(value, Common.Resources.ResourceHandle)
            If handle IsNot Nothing Then Return handle.ToImage()
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return If(TryCast(cellStyle.NullValue, Image), Nenhuma)
            Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
        End Function

        Private Shared ReadOnly Nenhuma As New Bitmap(1, 1)

        ''' <summary>A new row's cell holds no image (Mono's holds its missing-image mark).</summary>
        Public Overrides ReadOnly Property DefaultNewRowValue As Object
            Get
                Return Nothing
            End Get
        End Property
    End Class

    Public Class DataGridViewComboBoxColumn
        Inherits DataGridViewColumn
        Public Sub New()
            MyBase.New(New DataGridViewComboBoxCell())
        End Sub

        Private ReadOnly Property Template As SWF.DataGridViewComboBoxCell
            Get
                Return CType(CellTemplate, SWF.DataGridViewComboBoxCell)
            End Get
        End Property

        Public Property DisplayStyleForCurrentCellOnly As Boolean
            Get
                Return Template.DisplayStyleForCurrentCellOnly
            End Get
            Set(value As Boolean)
                Template.DisplayStyleForCurrentCellOnly = value
            End Set
        End Property
    End Class

    ''' <summary>A combo cell shows the text (DisplayMember) of the item of its list whose ValueMember is the cell's value.</summary>
    Public Class DataGridViewComboBoxCell
        Inherits SWF.DataGridViewComboBoxCell

        Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As SWF.DataGridViewCellStyle,
                                                       valueTypeConverter As System.ComponentModel.TypeConverter, formattedValueTypeConverter As System.ComponentModel.TypeConverter,
                                                       context As SWF.DataGridViewDataErrorContexts) As Object
            Dim fonte = If(TypeOf DataSource Is System.ComponentModel.IListSource, CType(DataSource, System.ComponentModel.IListSource).GetList(), DataSource)
            If value IsNot Nothing AndAlso TypeOf fonte Is IEnumerable AndAlso ValueMember <> "" AndAlso DisplayMember <> "" Then
                For Each item In CType(fonte, IEnumerable)
                    Dim campos = System.ComponentModel.TypeDescriptor.GetProperties(item)
                    If Convert.ToString(campos(ValueMember).GetValue(item)) = Convert.ToString(value) Then Return Convert.ToString(campos(DisplayMember).GetValue(item))
                Next
            End If
            Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
        End Function
    End Class

    ''' <summary>A column of links; ClientMode and Url are kept as set. An empty link colour is the default one, as in Visual WebGUI.</summary>
    Public Class DataGridViewLinkColumn
        Inherits DataGridViewColumn
        Public Sub New()
            MyBase.New(New SWF.DataGridViewLinkCell())
        End Sub

        Private ReadOnly Property Template As SWF.DataGridViewLinkCell
            Get
                Return CType(CellTemplate, SWF.DataGridViewLinkCell)
            End Get
        End Property

        Private Shared ReadOnly Padrao As New SWF.DataGridViewLinkCell()

        Public Property ClientMode As Boolean
        Public Property Url As String

        Public Property LinkColor As Color
            Get
                Return Template.LinkColor
            End Get
            Set(value As Color)
                Template.LinkColor = If(value.IsEmpty, Padrao.LinkColor, value)
            End Set
        End Property

        Public Property ActiveLinkColor As Color
            Get
                Return Template.ActiveLinkColor
            End Get
            Set(value As Color)
                Template.ActiveLinkColor = If(value.IsEmpty, Padrao.ActiveLinkColor, value)
            End Set
        End Property

        Public Property VisitedLinkColor As Color
            Get
                Return Template.VisitedLinkColor
            End Get
            Set(value As Color)
                Template.VisitedLinkColor = If(value.IsEmpty, Padrao.VisitedLinkColor, value)
            End Set
        End Property

        Public Property TrackVisitedState As Boolean
            Get
                Return Template.TrackVisitedState
            End Get
            Set(value As Boolean)
                Template.TrackVisitedState = value
            End Set
        End Property
    End Class

End Namespace
