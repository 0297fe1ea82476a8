' Holds the state of one chart display (its data, title, scale, chart type and sizes), so Reset
' can clear it in one call. DataSourceItem carries one named, colored series of values and says
' when that series has nothing to plot.
Imports PAAServices.Graficos

Public Class GrafSession

    Public Property DataSource As List(Of InfoGrafico)
    Public Property CurrentChartEscala As Integer
    Public Property CurrentChartTitle As String
    Public Property SelectedChartType As ChartType
    Public Property PercentageChar As Boolean
    Public Property CurrentWidth As Integer
    Public Property CurrentHeight As Integer
    Public Property PopupWidth As Integer
    Public Property PopupHeight As Integer
    Public Property RedLineVal As Integer
    Public Property IdGraph As Integer
    Public Property AnoLetivo As Integer

    ''' <summary>
    ''' Clears the data, title, sizes and ids and sets the type back to Bars; RedLineVal keeps its
    ''' current value.
    ''' </summary>
    Public Sub Reset()
        DataSource = Nothing
        SelectedChartType = ChartType.Bars
        CurrentChartTitle = ""
        CurrentChartEscala = 0
        PercentageChar = False
        CurrentWidth = 0
        CurrentHeight = 0
        PopupWidth = 0
        PopupHeight = 0
        IdGraph = 0
        AnoLetivo = 0
    End Sub


    ''' <summary>
    ''' Bars is member zero, so it is also the value an unset ChartType holds.
    ''' </summary>
    Enum ChartType
        Bars
        Donut
        StackedBars
    End Enum

    Public Class DataSourceItem

        Public Property DataFileds As Double()
        Public Property NameField As String
        Public Property SerieName As String
        Public Property ColorField As String

        Public Function IsEmpty() As Boolean
            ' Empty means no values at all or values that sum to zero, so {2, -2} also counts as
            ' empty.
            Return If(Me.DataFileds.Count = 0, True, Me.DataFileds.Sum(Function(x)
                                                                           Return x
                                                                       End Function) = 0)
        End Function

        Public Sub New(nameField As String, serieName As String, dataFileds As Double(), colorField As String)
            Me.DataFileds = dataFileds
            Me.NameField = nameField
            Me.ColorField = colorField
            Me.SerieName = serieName
        End Sub

    End Class
End Class
